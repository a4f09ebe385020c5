''' <summary>
''' Shows a news page in an embedded browser, taken from the web when LanguageSelector.InternetOk
''' reports a connection and otherwise from the help folder named in the registry. Load parks the
''' window far below the screen. Once the page has loaded, the window is sized from a marker in the
''' page, put at the bottom right of the primary screen and slid upward. The close button slides it
''' back down before closing. Me.Tag carries the upward slide's target top from the load handler to
''' the close handler.
''' </summary>
Public Class Informationen

    Private Sub Informationen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Top = 3000
        If LanguageSelector.InternetOk() Then
            ' Online: http of Hilfedatei!!!
            WebBrowser.Navigate(New Uri("http://www.vendor.example/Info/News/News.html"))
        Else
            ' Offline
            WebBrowser.Navigate(New Uri(Reg.Lesen("Pfad", "Hilfe") & "Info\News.html"))
        End If
    End Sub

    Private Sub WebBrowser_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser.DocumentCompleted
        ' größe markieren
        Dim Bildschirme As Object = Screen.AllScreens
        Dim Bildschirm As Screen
        Dim ScreenNr As Integer
        Dim Hoehe As Integer
        Dim Breite As Integer
        ' Only the primary screen's working area is used. If no screen reports Primary, Hoehe and
        ' Breite stay 0 and the window starts at the top-left edge.
        For ScreenNr = 0 To Bildschirme.length - 1
            Bildschirm = Bildschirme(ScreenNr)
            If Bildschirm.Primary Then
                Hoehe = Bildschirm.WorkingArea.Height
                Breite = Bildschirm.WorkingArea.Width
            End If
        Next
        Dim toUpper As String = WebBrowser.DocumentText.ToUpper
        Dim Anfang = InStr(toUpper, "<INFO")
        ' Eine Seite ohne Größenmarke (z. B. eine Fehlerseite) behält die Fenstergröße.
        If Anfang > 0 Then
            Dim Ende = InStr(toUpper.Substring(Anfang), ">")
            ' The marker is read from the upper-cased text. For "<INFO 400 300>", InStr gives 1
            ' and the ">" lies 13 characters into Substring(1). Substring(6, 7) then yields "400
            ' 300", which sets a width of 400 and a height of 300. The two numbers must be
            ' separated by exactly one space.
            Dim teilen As String() = toUpper.Substring(Anfang + 5, Ende - 6).Split(" "c)
            Me.Width = teilen(0)
            Me.Height = teilen(1)
        End If
        ' Positionieren
        Me.Top = Hoehe
        Me.Left = Breite - Me.Width
        ' Ziel oben
        Me.Tag = Hoehe - Me.Height
        ' jetzt noch anzeigen
        Me.Visible = True
        For i As Integer = Me.Top To CInt(Me.Tag) Step -2
            Me.Top = i
            LanguageSelector.Anhalten(0.01)
        Next
    End Sub

    Private Sub beenden_Click(sender As Object, e As EventArgs) Handles beenden.Click
        ' This slides back down two pixels at a time, to Tag plus Height, which is the primary
        ' screen's bottom edge that the upward slide started from.
        For i As Short = Me.Top To Me.Tag + Me.Height Step 2
            Me.Top = i
            LanguageSelector.Anhalten(0.01)
        Next
        Me.Close()
    End Sub

End Class
