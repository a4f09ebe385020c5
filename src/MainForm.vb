''' <summary>
''' Main window: on load it reads the template and LISP data and lists the templates. Moving the
''' mouse over the template image B maps the pointer to a field and shows that field's comment as a
''' tooltip. A left click runs the field's code through BricsCadBridge, chosen by its first word.
''' The handlers share their state through AppDefinitions.Menü: aktiv indexes Menü.Datei, and
''' FeldSuchen leaves CodeAk, ActiveComment and ActiveArea there for the mouse handlers to read.
''' List entries are added in the order of Menü.Datei, so a list index is also an index into
''' Menü.Datei.
''' </summary>
Public Class MainForm
    Public aktuall As Boolean   ' False, solange die Vorlagenliste gefüllt oder umgeschaltet wird

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Messages.TE(0)
        AppDefinitions.Menü.aktiv = -2                          'gespeicherte Vorlage aktivieren
        ' CreateDirectory does nothing when the folder exists; with no stored path Reg.Lesen gives
        ' a folder under the user's documents, so a first start has the folder before the LISP
        ' data are read.
        IO.Directory.CreateDirectory(Reg.Lesen("TaEm", "PfadLSP"))
        Datei.LISPdatenEinlesen()
        Datei.DatenEinlesen()
        ListeFüllen()
    End Sub

    ''' <summary>
    ''' Füllt die Vorlagenliste in der Reihenfolge von Menü.Datei und wählt die aktive Vorlage.
    ''' </summary>
    Private Sub ListeFüllen()
        ' While this is False the SelectedIndexChanged handler ignores the Clear and the
        ' SelectedIndex set below, so refilling neither rewrites the stored name nor redisplays
        ' the template.
        aktuall = False
        mnuListe.Items.Clear()
        If AppDefinitions.Menü.Datei IsNot Nothing Then
            For Each Vorlage As MenuFile In AppDefinitions.Menü.Datei
                ' If with two operands takes BereichsNamen and falls back to Namen only when it is
                ' Nothing.
                mnuListe.Items.Add(If(Vorlage.BereichsNamen, Vorlage.Namen))
            Next
        End If
        ' A negative aktiv, such as -1 when no template was read, or one past the list leaves
        ' nothing selected instead of throwing.
        If AppDefinitions.Menü.aktiv >= 0 AndAlso AppDefinitions.Menü.aktiv < mnuListe.Items.Count Then mnuListe.SelectedIndex = AppDefinitions.Menü.aktiv
        aktuall = True
    End Sub

    Private Sub mnuListe_SelectedIndexChanged(sender As Object, e As EventArgs) Handles mnuListe.SelectedIndexChanged
        If aktuall AndAlso mnuListe.SelectedIndex >= 0 Then
            ' The chosen template's Namen is stored so the next start can pick it again.
            Reg.Schreiben("TaEm", "MENUNamen", AppDefinitions.Menü.Datei(mnuListe.SelectedIndex).Namen)
            Datei.GewähltesMenuAnzeigen()
        End If
    End Sub

#Region "Vorlagenbild"
    ''' <summary>
    ''' Sucht das Feld unter dem Bildpunkt X, Y und setzt Menü.CodeAk, ActiveComment und
    ''' ActiveArea; alle bleiben leer, wo kein Feld ist. Die Felder eines Bereichs sind Quadrate
    ''' der Seite Sprung, zeilenweise von links oben gezählt.
    ''' </summary>
    Private Sub FeldSuchen(X As Integer, Y As Integer)
        With AppDefinitions.Menü
            .CodeAk = "" : .ActiveComment = "" : .ActiveArea = ""
            ' Returns with all three values empty when no template is active, before Datei(aktiv)
            ' could be indexed with a negative number.
            If .aktiv < 0 Then Exit Sub
            Dim Vorlage As MenuFile = .Datei(.aktiv)
            ' Pixels per template unit, over the area plus both margins. Example: B 400 wide,
            ' KorrLi 10, BereichX 180, KorrRe 10 gives 2; X = 50 then gives Int(25) - 10 = 15 in
            ' area coordinates.
            .VerkleinerungX = B.Width / (Vorlage.KorrLi + Vorlage.BereichX + Vorlage.KorrRe)
            .VerkleinerungY = B.Height / (Vorlage.KorrOb + Vorlage.BereichY + Vorlage.KorrUn)
            ' Int rounds down, so points in the left or top margin give negative coordinates that
            ' fall outside every area.
            .PointerX = Int(X / .VerkleinerungX) - Vorlage.KorrLi
            .PointerY = Int(Y / .VerkleinerungY) - Vorlage.KorrOb
            For Each Bereich As MenuArea In Vorlage.Bereich
                If Bereich.Left <= .PointerX AndAlso .PointerX < Bereich.Right AndAlso Bereich.Top <= .PointerY AndAlso .PointerY < Bereich.Bottom Then
                    ' Row-major count with (Right - Left) \ Sprung fields per row. Example: Left
                    ' 100, Right 200, Top 0, Sprung 20 gives 5 per row; pointer (145, 25) is row
                    ' 1, column 2, so Nr = 1 * 5 + 2 = 7.
                    Dim Nr As Integer = ((.PointerY - Bereich.Top) \ Bereich.Sprung) * ((Bereich.Right - Bereich.Left) \ Bereich.Sprung) + (.PointerX - Bereich.Left) \ Bereich.Sprung
                    ' Fields past the last command stay empty, area name included.
                    If Nr < Bereich.Befehle.Length Then
                        .CodeAk = Bereich.Befehle(Nr).Code
                        .ActiveComment = Bereich.Befehle(Nr).Comment
                        .ActiveArea = Bereich.Namen
                    End If
                    ' The first area containing the pointer ends the search even when it has no
                    ' command there, so later areas are never tried.
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Sub B_MouseMove(sender As Object, e As MouseEventArgs) Handles B.MouseMove
        FeldSuchen(e.X, e.Y)
        ' Only a change of comment touches the tooltip, so moving inside one field does not show
        ' it again on every pixel.
        If AppDefinitions.Menü.ToolTipText = AppDefinitions.Menü.ActiveComment Then Exit Sub
        AppDefinitions.Menü.ToolTipText = AppDefinitions.Menü.ActiveComment
        If AppDefinitions.Menü.ToolTipText = "" Then
            ToolTip.Hide(B)
        Else
            ToolTip.Show(AppDefinitions.Menü.ToolTipText, B, e.X + 16, e.Y + 16)
        End If
    End Sub

    ''' <summary>
    ''' Führt den Code des angeklickten Feldes nach seinem ersten Wort aus.
    ''' </summary>
    Private Sub B_MouseClick(sender As Object, e As MouseEventArgs) Handles B.MouseClick
        If e.Button <> MouseButtons.Left Then Exit Sub
        FeldSuchen(e.X, e.Y)
        Dim Befehl As String = AppDefinitions.Menü.CodeAk
        If Befehl = "" Then Exit Sub
        ' The whole code, keyword included, goes to the handler; a code whose first word matches
        ' none, such as "^C^CLINE;", is sent as a command unless it begins with TE_PM.
        Select Case Befehl.Split(" "c)(0)
            Case "OSNAPE" : BricsCadBridge.OSNAPE(Befehl)
            Case "LISP" : BricsCadBridge.LISP(Befehl)
            Case "FAS" : BricsCadBridge.LoadFasFile(Befehl)
            Case Else
                If Befehl.StartsWith("TE_PM") Then
                    BricsCadBridge.LaunchPowerMenu(Befehl)
                Else
                    BricsCadBridge.CommandSend(Befehl)
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Lädt die gewählte LISP-Datei und ruft die gleichnamige Funktion auf.
    ''' </summary>
    Private Sub LispÖffnen_Click(sender As Object, e As EventArgs) Handles LispÖffnen.Click
        Dim Name As String = IO.Path.GetFileNameWithoutExtension(LispListe.Text)
        ' The file name without extension serves as both the file to load and the function to
        ' call, e.g. "LISP Kreise Kreise".
        BricsCadBridge.LISP("LISP " & Name & " " & Name)
    End Sub

#Region "Popmenü"
    Private Sub mnuStarten_Click(sender As Object, e As EventArgs) Handles mnuStarten.Click
        BricsCadBridge.Starten()
    End Sub

    Private Sub mnuMenüLaden_Click(sender As Object, e As EventArgs) Handles mnuMenüLaden.Click
        ' MenüErstellen runs only when Start reports True.
        If BricsCadBridge.Start() Then BricsCadBridge.MenüErstellen()
    End Sub

    Private Sub mnuEinlesen_Click(sender As Object, e As EventArgs) Handles mnuEinlesen.Click
        Datei.DatenEinlesen()
        ' Refilled after reading so list indices still match Menü.Datei.
        ListeFüllen()
    End Sub

    ''' <summary>
    ''' Angebot, Registrierungs- oder Aktivierungscode anfordern; die Art steht im Tag.
    ''' </summary>
    Private Sub mnuAnfordern_Click(sender As Object, e As EventArgs) Handles mnuAngebot.Click, mnuRegistrierung.Click, mnuAktivierung.Click
        ' One handler serves all three items; the request type from the item's Tag is written
        ' before the dialog is created, and Using disposes the modal dialog when it closes.
        Reg.Schreiben("TaEm", "Anzeige", sender.Tag)
        Using Fenster As New eMailAnzeige
            Fenster.ShowDialog()
        End Using
    End Sub

    Private Sub mnuInformationen_Click(sender As Object, e As EventArgs) Handles mnuInformationen.Click
        Informationen.Show()
    End Sub

    Private Sub mnuBeenden_Click(sender As Object, e As EventArgs) Handles mnuBeenden.Click
        Me.Close()
    End Sub
#End Region

End Class
