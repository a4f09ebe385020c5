<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class eMailAnzeige
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(eMailAnzeige))
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.eMailsenden = New System.Windows.Forms.ToolStripButton()
        Me.eMaiDrucken = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser
        '
        Me.WebBrowser.AllowNavigation = False
        Me.WebBrowser.AllowWebBrowserDrop = False
        Me.WebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(413, 498)
        Me.WebBrowser.TabIndex = 5
        Me.WebBrowser.TabStop = False
        Me.WebBrowser.WebBrowserShortcutsEnabled = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(44, 35)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.eMailsenden, Me.eMaiDrucken})
        Me.ToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip.Location = New System.Drawing.Point(0, 498)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(413, 40)
        Me.ToolStrip.TabIndex = 8
        '
        'eMailsenden
        '
        Me.eMailsenden.AutoSize = False
        Me.eMailsenden.AutoToolTip = False
        Me.eMailsenden.CheckOnClick = True
        Me.eMailsenden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.eMailsenden.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMailsenden.Image = My.Resources.Resources.eMailSenden
        Me.eMailsenden.ImageTransparentColor = System.Drawing.Color.White
        Me.eMailsenden.Margin = New System.Windows.Forms.Padding(100, 0, 0, 0)
        Me.eMailsenden.Name = "eMailsenden"
        Me.eMailsenden.Size = New System.Drawing.Size(50, 40)
        Me.eMailsenden.Text = "eMailsenden"
        '
        'eMaiDrucken
        '
        Me.eMaiDrucken.AutoSize = False
        Me.eMaiDrucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.eMaiDrucken.Image = My.Resources.Resources.eMailDrucken1
        Me.eMaiDrucken.ImageTransparentColor = System.Drawing.Color.White
        Me.eMaiDrucken.Margin = New System.Windows.Forms.Padding(100, 0, 0, 0)
        Me.eMaiDrucken.Name = "eMaiDrucken"
        Me.eMaiDrucken.Size = New System.Drawing.Size(50, 40)
        '
        'eMailAnzeige
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(413, 538)
        Me.Controls.Add(Me.WebBrowser)
        Me.Controls.Add(Me.ToolStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eMailAnzeige"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eMailAnzeige"
        Me.TopMost = True
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents eMailsenden As System.Windows.Forms.ToolStripButton
    Friend WithEvents eMaiDrucken As System.Windows.Forms.ToolStripButton
End Class
