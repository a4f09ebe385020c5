Imports System.ComponentModel
Imports System.Management
Imports System.Net
Imports System.Net.Mail


''' <summary>
''' Builds an HTML request text for a quote, a registration code or an activation code from registry
''' values. The form then shows it, prints it or mails it. Art is read once in Load and chooses the
''' text, the subject and the help page.
''' </summary>
Public Class eMailAnzeige
    Dim eMailText As String
    Dim Art As String
    Public Aktuall As Boolean ' damit der Eintrag in der Tiefe, nach dem Log, nicht befolgt wird

    Private Sub eMailAnzeige_Load(sender As Object, e As EventArgs) Handles Me.Load
        ToolStrip.Cursor = Cursors.Hand
        Dim eMail = "info@vendor.example"
        Dim Umbruch As String = "<br/>"
        ' Eighteen non-breaking spaces indent each line, because HTML would collapse ordinary
        ' spaces.
        Dim Trenner As String = New String(ChrW(160), 18)
        Art = Reg.Lesen("TaEm", "Anzeige")
        eMailsenden.ToolTipText = Messages.Regist(24)
        eMaiDrucken.ToolTipText = Messages.Regist(25)
        ' For an Art other than the three cases, eMailText stays Nothing and the title and size
        ' keep their designer values. The following &= still works, because VB concatenation
        ' treats Nothing as an empty string.
        Select Case Art
            Case "ANG"
                Text = Messages.TE(0) & " - " & Messages.Regist(26)
                eMailText = "<b>" & Messages.Regist(27) & "</b>" & Umbruch
                Width = 530
                Height = 600
                ' Margin is a Padding structure, so it is copied, changed and assigned back. The
                ' left margin shifts the send button to suit each variant's window width.
                Dim Rand = eMailsenden.Margin
                Rand.Left = 130
                eMailsenden.Margin = Rand
            Case "REG"
                Text = Messages.TE(0) & " - " & Messages.Regist(28)
                eMailText = "<b>" & Messages.Regist(29) & "</b>" & Umbruch
                Width = 600
                Height = 630
                Dim Rand = eMailsenden.Margin
                Rand.Left = 200
                eMailsenden.Margin = Rand
            Case "AKA"
                Text = Messages.TE(0) & " - " & Messages.Regist(30)
                eMailText = "<b>" & Messages.Regist(31) & "</b>" & Umbruch
                Width = 550
                Height = 620
                Dim Rand = eMailsenden.Margin
                Rand.Left = 175
                eMailsenden.Margin = Rand
        End Select
        eMailText &= Trenner & "Beispielfirma - KonstruktionsSoftware" & Umbruch _
            & Trenner & "Musterstraße 1" & Umbruch _
            & Trenner & "D-12345 Musterstadt" & Umbruch _
            & Trenner & "Tel:   ++49 (0) 12 34 - 56 78 90" & Umbruch _
            & Trenner & "Fax:   ++49 (0) 12 34 - 56 78 91" & Umbruch _
            & Trenner & eMail & Umbruch _
            & Trenner & "www.vendor.example" & Umbruch & Umbruch
        ' Customer details come from the REG section via Reg.AskLesen. The product name and the
        ' running assembly version are joined by a slash padded with non-breaking spaces.
        eMailText &= "<b>Für:</b>" & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Firma") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Anrede") & " " & Reg.AskLesen("REG", "Vornamen") & " " & Reg.AskLesen("REG", "Namen") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Strasse") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "PLZ") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Ort") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Land") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "eMail") & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Haendler") & Umbruch _
            & Trenner & AppDefinitions.Produktnamen & ChrW(160) & ChrW(160) & "/" & ChrW(160) & ChrW(160) & My.Application.Info.Version.ToString & Umbruch _
            & Trenner & Reg.AskLesen("REG", "Bem") & Umbruch
        Select Case Art
            Case "ANG"
                eMailText &= Umbruch & Umbruch & "<b>" & Messages.Regist(32) & "</b>"
            Case "REG"
                ' REG and AKA append the code from Sicherheit.AnCodeErstellen under the label
                ' Regist(33), followed by their own instructions. ANG only adds a closing bold
                ' line.
                eMailText &= Trenner & Messages.Regist(33) & ":" & ChrW(160) & ChrW(160) & ChrW(160) & Sicherheit.AnCodeErstellen() & Umbruch & Umbruch & Umbruch _
                          & "<b>" & Messages.Regist(34) & "</b>" & Umbruch _
                          & Trenner & Messages.Regist(35) & Umbruch _
                          & Trenner & Messages.Regist(36) & Umbruch _
                          & Trenner & Messages.Regist(37) & Umbruch _
                          & Trenner & Messages.Regist(38)
            Case "AKA"
                eMailText &= Trenner & Messages.Regist(33) & ":" & ChrW(160) & ChrW(160) & ChrW(160) & Sicherheit.AnCodeErstellen() & Umbruch & Umbruch & Umbruch _
                          & "<b>" & Messages.Regist(39) & "</b>" & Umbruch _
                          & Trenner & Messages.Regist(40) & Umbruch _
                          & Trenner & Messages.Regist(41) & Umbruch _
                          & Trenner & Messages.Regist(42)
        End Select
        ' eMailText is kept in the field, so the send handler mails exactly the HTML shown here.
        WebBrowser.DocumentText = "<html><body>" & eMailText & "</body></html>"
        ' akt
        Aktuall = True
    End Sub

#Region "Eigene Cursor + Iconset"
    Private Sub eMailAnzeige_Move(sender As Object, e As EventArgs) Handles Me.Move
        ' Aktuall is set only at the end of Load, so FormMove runs only for moves after the form
        ' has been built.
        If Aktuall Then
            LanguageSelector.FormMove(Me)
        End If
    End Sub
#End Region

    Private Sub eMailAnzeige_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyValue = Keys.Escape Then Me.Close()
    End Sub

    Private Sub eMailsenden_Click(sender As Object, e As EventArgs) Handles eMailsenden.Click
        Try
            Dim Domänenendung As String = ".de"
            Dim eMailAbsender As String
            Dim Betreff As String = ""
            Dim ServerSmtp As String
            Dim PasswortMail As String

            ' The subject follows the same Art. An unknown Art leaves the subject empty.
            Select Case Art
                Case "ANG"
                    Betreff = Messages.Regist(43) ' Angebotsanforderung
                Case "REG"
                    Betreff = Messages.Regist(44) ' Registrierungscode
                Case "AKA"
                    Betreff = Messages.Regist(45) ' Aktivierungscode
            End Select

            eMailAbsender = "PROG_REG@vendor.example"


            ServerSmtp = "smtp.strato" & Domänenendung
            PasswortMail = "<SMTP_PASSWORD>"
            ' bekommen wir via reg
            Dim eMailKunde As String = Reg.AskLesen("REG", "eMail")
            ' The MailMessage constructor takes the sender first. The customer's registry address
            ' is therefore the sender and eMailAbsender the recipient, while the SMTP login below
            ' uses eMailAbsender. An empty or malformed customer address throws here and ends up
            ' in the Catch.
            Dim msg As New System.Net.Mail.MailMessage(eMailKunde, eMailAbsender)
            msg.IsBodyHtml = True
            msg.Body = eMailText
            msg.Priority = MailPriority.Normal
            Dim smtp As New System.Net.Mail.SmtpClient
            smtp.Host = ServerSmtp
            smtp.Port = 25
            smtp.UseDefaultCredentials = False ' wichtig, sonst kommt Fehlermeldung
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.Credentials = New NetworkCredential(eMailAbsender, PasswortMail)
            msg.Subject = Betreff
            ' Send is synchronous, so the success message and Close happen only after the server
            ' has accepted the message.
            smtp.Send(msg)
            MsgBox(Messages.Regist(46), MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
            Me.Close()
        Catch ex As Exception
            ' Any failure unchecks the send button and shows Err.Description and Err.Number. The
            ' form stays open, so sending can be retried.
            eMailsenden.Checked = False
            MsgBox(Messages.Regist(47) & vbNewLine & Err.Description & vbNewLine & "#" & Err.Number, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal)
        End Try
    End Sub

    Private Sub eMaiDrucken_Click(sender As Object, e As EventArgs) Handles eMaiDrucken.Click
        ' Prints the HTML currently shown in the browser, not a separately built copy.
        WebBrowser.ShowPrintPreviewDialog()
    End Sub
    Private Sub eMailAnzeige_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        Dim inhalt As String
        ' Each variant opens its own help page. For an unknown Art the handler returns without
        ' showing help.
        Select Case Art
            Case "ANG"
                inhalt = "angebotsformular.html"
            Case "REG"
                inhalt = "registrierungscodeformular.html"
            Case "AKA"
                inhalt = "aktivierungscodeformular.html"
            Case Else
                Exit Sub
        End Select
        LanguageSelector.HilfeDateiStart(inhalt)
    End Sub


End Class
