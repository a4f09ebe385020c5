' Refusing stand-in for the licence check: the check of an activation against the maker's key
' cannot be had here and is not rebuilt, so every installation is the unregistered edition.
Module Sicherheit

    ''' <summary>
    ''' Setzt AppDefinitions.VersionsNr. Ohne Prüfung der Aktivierung bleibt es die
    ''' unregistrierte Version 0.
    ''' </summary>
    Public Sub VersionsNrErstellen()
        AppDefinitions.VersionsNr = 0
    End Sub

    ''' <summary>
    ''' Anforderungscode dieses Rechners aus Rechner- und Benutzernamen, zum Vorlesen in
    ''' Vierergruppen geteilt, z.B. "1A2B-3C4D-5E6F-7A8B".
    ''' </summary>
    Public Function AnCodeErstellen() As String
        Dim Daten() As Byte = Text.Encoding.UTF8.GetBytes(Environment.MachineName & "|" & Environment.UserName)
        Dim Prüfsumme() As Byte
        Using Hash = Security.Cryptography.SHA256.Create()
            Prüfsumme = Hash.ComputeHash(Daten)
        End Using
        Dim Code As String = BitConverter.ToString(Prüfsumme, 0, 8).Replace("-", "")
        Return String.Join("-", Code.Substring(0, 4), Code.Substring(4, 4), Code.Substring(8, 4), Code.Substring(12, 4))
    End Function

End Module
