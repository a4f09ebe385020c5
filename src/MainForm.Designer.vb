<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.mnuListe = New System.Windows.Forms.ComboBox()
        Me.LispListe = New System.Windows.Forms.ComboBox()
        Me.LispÖffnen = New System.Windows.Forms.Button()
        Me.B = New System.Windows.Forms.PictureBox()
        Me.StatusLeiste = New System.Windows.Forms.StatusStrip()
        Me.Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMenüLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinlesen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAngebot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegistrierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAktivierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInformationen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBeenden = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.B, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusLeiste.SuspendLayout()
        Me.mnuPmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuListe
        '
        Me.mnuListe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuListe.Location = New System.Drawing.Point(12, 12)
        Me.mnuListe.Name = "mnuListe"
        Me.mnuListe.Size = New System.Drawing.Size(300, 21)
        Me.mnuListe.TabIndex = 0
        '
        'LispListe
        '
        Me.LispListe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LispListe.Location = New System.Drawing.Point(330, 12)
        Me.LispListe.Name = "LispListe"
        Me.LispListe.Size = New System.Drawing.Size(200, 21)
        Me.LispListe.TabIndex = 1
        '
        'LispÖffnen
        '
        Me.LispÖffnen.Location = New System.Drawing.Point(540, 11)
        Me.LispÖffnen.Name = "LispÖffnen"
        Me.LispÖffnen.Size = New System.Drawing.Size(100, 23)
        Me.LispÖffnen.TabIndex = 2
        Me.LispÖffnen.Text = "LISP laden"
        '
        'B
        '
        Me.B.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B.BackColor = System.Drawing.Color.White
        Me.B.ContextMenuStrip = Me.mnuPmenu
        Me.B.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B.Location = New System.Drawing.Point(12, 44)
        Me.B.Name = "B"
        Me.B.Size = New System.Drawing.Size(776, 510)
        Me.B.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.B.TabIndex = 3
        Me.B.TabStop = False
        '
        'StatusLeiste
        '
        Me.StatusLeiste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status})
        Me.StatusLeiste.Location = New System.Drawing.Point(0, 566)
        Me.StatusLeiste.Name = "StatusLeiste"
        Me.StatusLeiste.Size = New System.Drawing.Size(800, 22)
        Me.StatusLeiste.TabIndex = 4
        '
        'Status
        '
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(0, 17)
        '
        'mnuPmenu
        '
        Me.mnuPmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStarten, Me.mnuMenüLaden, Me.mnuEinlesen, Me.mnuAngebot, Me.mnuRegistrierung, Me.mnuAktivierung, Me.mnuInformationen, Me.mnuBeenden})
        Me.mnuPmenu.Name = "mnuPmenu"
        '
        'mnuStarten
        '
        Me.mnuStarten.Name = "mnuStarten"
        Me.mnuStarten.Text = "BricsCAD starten"
        '
        'mnuMenüLaden
        '
        Me.mnuMenüLaden.Name = "mnuMenüLaden"
        Me.mnuMenüLaden.Text = "Menü in BricsCAD laden"
        '
        'mnuEinlesen
        '
        Me.mnuEinlesen.Name = "mnuEinlesen"
        Me.mnuEinlesen.Text = "Vorlagen neu einlesen"
        '
        'mnuAngebot
        '
        Me.mnuAngebot.Name = "mnuAngebot"
        Me.mnuAngebot.Tag = "ANG"
        Me.mnuAngebot.Text = "Angebot anfordern"
        '
        'mnuRegistrierung
        '
        Me.mnuRegistrierung.Name = "mnuRegistrierung"
        Me.mnuRegistrierung.Tag = "REG"
        Me.mnuRegistrierung.Text = "Registrierungscode anfordern"
        '
        'mnuAktivierung
        '
        Me.mnuAktivierung.Name = "mnuAktivierung"
        Me.mnuAktivierung.Tag = "AKA"
        Me.mnuAktivierung.Text = "Aktivierungscode anfordern"
        '
        'mnuInformationen
        '
        Me.mnuInformationen.Name = "mnuInformationen"
        Me.mnuInformationen.Text = "Informationen"
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Name = "mnuBeenden"
        Me.mnuBeenden.Text = "Beenden"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 588)
        Me.ContextMenuStrip = Me.mnuPmenu
        Me.Controls.Add(Me.B)
        Me.Controls.Add(Me.LispÖffnen)
        Me.Controls.Add(Me.LispListe)
        Me.Controls.Add(Me.mnuListe)
        Me.Controls.Add(Me.StatusLeiste)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MainForm"
        CType(Me.B, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusLeiste.ResumeLayout(False)
        Me.StatusLeiste.PerformLayout()
        Me.mnuPmenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuListe As System.Windows.Forms.ComboBox
    Friend WithEvents LispListe As System.Windows.Forms.ComboBox
    Friend WithEvents LispÖffnen As System.Windows.Forms.Button
    Friend WithEvents B As System.Windows.Forms.PictureBox
    Friend WithEvents StatusLeiste As System.Windows.Forms.StatusStrip
    Friend WithEvents Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuStarten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMenüLaden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinlesen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAngebot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegistrierung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAktivierung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInformationen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBeenden As System.Windows.Forms.ToolStripMenuItem
End Class
