''' <summary>
''' Einstellungen unter HKEY_CURRENT_USER\Software\ASK_TablettEmulator\18\Bereich.
''' </summary>
Module Reg

    ''' <summary>
    ''' Gibt den gespeicherten Wert als Text zurück; ein nicht gespeicherter Wert gibt seine
    ''' Vorgabe. Pfade enden mit dem Verzeichnistrenner, denn Aufrufer hängen Dateinamen direkt an.
    ''' </summary>
    Public Function Lesen(Bereich As String, Schlüssel As String) As String
        Dim Wert As Object = My.Computer.Registry.GetValue(AppKeyLOCAL & AppSubKey & Bereich, Schlüssel, Nothing)
        If Wert IsNot Nothing Then Return Wert.ToString

        Dim Trenner As String = IO.Path.DirectorySeparatorChar
        Dim Programm As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Trenner) & Trenner
        Dim Eigene As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "TablettEmulator18") & Trenner
        Select Case Bereich & "\" & Schlüssel
            Case "TaEm\PfadApp" : Return Programm
            Case "TaEm\PfadVorlagen" : Return Eigene & "Vorlagen" & Trenner
            Case "TaEm\PfadMnu" : Return Eigene & "Menü" & Trenner
            Case "TaEm\PfadLSP" : Return Eigene & "LSP" & Trenner
            Case "Pfad\Hilfe" : Return Programm & "Hilfe" & Trenner
            Case "TaEm\mnuStartPrüfen" : Return "True"      'Erststart: Vorlagen kopieren
        End Select
        Return ""
    End Function

    Public Sub Schreiben(Bereich As String, Schlüssel As String, Wert As Object)
        My.Computer.Registry.SetValue(AppKeyLOCAL & AppSubKey & Bereich, Schlüssel, Wert)
    End Sub

    ''' <summary>
    ''' Liest die Registrierdaten des Kunden; "" wenn nichts gespeichert ist.
    ''' </summary>
    Public Function AskLesen(Bereich As String, Schlüssel As String) As String
        Return My.Computer.Registry.GetValue(AppKeyRegName & Bereich, Schlüssel, "") & ""
    End Function

End Module
