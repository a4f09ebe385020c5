''' <summary>
''' Texte der aktuellen Sprache, nach Gruppen: TE (Programm), Fehler, CAD und Regist (E-Mail).
''' </summary>
Module Messages

    Public TE(99), Fehler(99), CAD(99), Regist(99) As String

    ''' <summary>
    ''' Liest Sprache\SpracheN.txt (N = SprachNr) im Programmordner, eine Zeile je Text in der
    ''' Form Gruppe(Nr)=Text. Gibt False, wenn die Datei fehlt oder nicht lesbar ist.
    ''' </summary>
    Public Function AktuelleSpracheEinlesen() As Boolean
        Try
            Dim Datei As String = IO.Path.Combine(Reg.Lesen("TaEm", "PfadApp"), "Sprache", "Sprache" & AppDefinitions.SprachNr & ".txt")
            For Each Zeile As String In IO.File.ReadAllLines(Datei, Text.Encoding.UTF8)
                Dim Teile() As String = Zeile.Split({"("c, ")"c}, 3)
                If Teile.Length < 3 OrElse Not Teile(2).StartsWith("=") Then Continue For
                Dim Nr As Integer = CInt(Teile(1))
                Dim Inhalt As String = Teile(2).Substring(1)
                Select Case Teile(0)
                    Case "TE" : TE(Nr) = Inhalt
                    Case "Fehler" : Fehler(Nr) = Inhalt
                    Case "CAD" : CAD(Nr) = Inhalt
                    Case "Regist" : Regist(Nr) = Inhalt
                End Select
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
