''' <summary>
''' Sprachauswahl und kleine gemeinsame Dienste der Fenster.
''' </summary>
Module LanguageSelector

    Public Sub init()
        AppDefinitions.SprachNr = Val(Reg.Lesen("TaEm", "Sprache"))       '0 = Deutsch
        AppDefinitions.Produktnamen = My.Application.Info.ProductName
    End Sub

    ''' <summary>
    ''' Ein Text mit einem Eintrag je Sprache, getrennt durch "|", in Sprachreihenfolge; gibt den
    ''' der aktuellen Sprache, den ersten, wenn es weniger Einträge gibt.
    ''' </summary>
    Public Function SpracheWählen(Text As String) As String
        Dim Texte() As String = Text.Split("|"c)
        If AppDefinitions.SprachNr < Texte.Length Then Return Texte(AppDefinitions.SprachNr)
        Return Texte(0)
    End Function

    Public Sub Stautsanzeige(Text As String, Farbe As Color)
        MainForm.Status.ForeColor = Farbe
        MainForm.Status.Text = Text
    End Sub

    ''' <summary>
    ''' Wartet Sekunden lang, die Fenster bleiben dabei bedienbar.
    ''' </summary>
    Public Sub Anhalten(Sekunden As Double)
        Dim Uhr As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop While Uhr.Elapsed.TotalSeconds < Sekunden
    End Sub

    ''' <summary>
    ''' Zeigt die aktuelle Bemerkung (Menü.ActiveComment) als Tooltip über dem Vorlagenbild.
    ''' </summary>
    Public Sub ToolTipAnzeigen(Sekunden As Double)
        Dim Punkt As Point = MainForm.B.PointToClient(Cursor.Position)
        MainForm.ToolTip.Show(AppDefinitions.Menü.ActiveComment, MainForm.B, Punkt.X + 16, Punkt.Y + 16, CInt(Sekunden * 1000))
    End Sub

    ''' <summary>
    ''' True, wenn alle Bits von Bit in Wert gesetzt sind (5 enthält 4, 1 nicht).
    ''' </summary>
    Public Function BitInBytevorhanden(Wert As Integer, Bit As Integer) As Boolean
        Return (Wert And Bit) = Bit
    End Function

    Public Function OS64Bit() As String
        Return If(Environment.Is64BitOperatingSystem, "64 Bit", "32 Bit")
    End Function

    ''' <summary>
    ''' Hält ein verschobenes Fenster im Arbeitsbereich seines Bildschirms.
    ''' </summary>
    Public Sub FormMove(Fenster As Form)
        Dim Bereich As Rectangle = Screen.FromControl(Fenster).WorkingArea
        Fenster.Left = Math.Max(Bereich.Left, Math.Min(Fenster.Left, Bereich.Right - Fenster.Width))
        Fenster.Top = Math.Max(Bereich.Top, Math.Min(Fenster.Top, Bereich.Bottom - Fenster.Height))
    End Sub

    ''' <summary>
    ''' Öffnet die Hilfeseite im Browser: online, sonst aus dem lokalen Hilfeordner.
    ''' </summary>
    Public Sub HilfeDateiStart(Datei As String)
        Dim Seite As String = If(InternetOk(), AppDefinitions.HilfeInternetPfad, Reg.Lesen("Pfad", "Hilfe")) & Datei
        Try
            Process.Start(Seite)
        Catch ex As Exception
            MsgBox(Messages.Fehler(21) & vbNewLine & Seite, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, Messages.TE(0))
        End Try
    End Sub

    ''' <summary>
    ''' Ob der Hilfeserver antwortet; False bei jedem Fehler.
    ''' </summary>
    Public Function InternetOk() As Boolean
        Try
            Dim Anfrage As Net.WebRequest = Net.WebRequest.Create(AppDefinitions.HilfeInternetPfad)
            Anfrage.Timeout = 3000
            Anfrage.GetResponse().Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
