<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrinterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopienzahlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LizenzNrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WeggangToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SymbolStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblTarih = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchließenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.SymbolStatusToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(338, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrinterToolStripMenuItem, Me.KopienzahlToolStripMenuItem, Me.LizenzNrToolStripMenuItem, Me.WeggangToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.SettingsToolStripMenuItem.Text = "Einstellungen"
        '
        'PrinterToolStripMenuItem
        '
        Me.PrinterToolStripMenuItem.Name = "PrinterToolStripMenuItem"
        Me.PrinterToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.PrinterToolStripMenuItem.Text = "Printer"
        '
        'KopienzahlToolStripMenuItem
        '
        Me.KopienzahlToolStripMenuItem.Name = "KopienzahlToolStripMenuItem"
        Me.KopienzahlToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.KopienzahlToolStripMenuItem.Text = "Kopienzahl"
        '
        'LizenzNrToolStripMenuItem
        '
        Me.LizenzNrToolStripMenuItem.Name = "LizenzNrToolStripMenuItem"
        Me.LizenzNrToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.LizenzNrToolStripMenuItem.Text = "Lizenz-Nr"
        '
        'WeggangToolStripMenuItem
        '
        Me.WeggangToolStripMenuItem.Name = "WeggangToolStripMenuItem"
        Me.WeggangToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.WeggangToolStripMenuItem.Text = "Schließen"
        '
        'SymbolStatusToolStripMenuItem
        '
        Me.SymbolStatusToolStripMenuItem.Name = "SymbolStatusToolStripMenuItem"
        Me.SymbolStatusToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.SymbolStatusToolStripMenuItem.Text = "Ausblenden"
        '
        'lblTarih
        '
        Me.lblTarih.AutoSize = True
        Me.lblTarih.Location = New System.Drawing.Point(131, 186)
        Me.lblTarih.Name = "lblTarih"
        Me.lblTarih.Size = New System.Drawing.Size(0, 13)
        Me.lblTarih.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 186)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Letztes Update : "
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeigenToolStripMenuItem, Me.SchließenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(126, 48)
        '
        'ZeigenToolStripMenuItem
        '
        Me.ZeigenToolStripMenuItem.Name = "ZeigenToolStripMenuItem"
        Me.ZeigenToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.ZeigenToolStripMenuItem.Text = "Zeigen"
        '
        'SchließenToolStripMenuItem
        '
        Me.SchließenToolStripMenuItem.Name = "SchließenToolStripMenuItem"
        Me.SchließenToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.SchließenToolStripMenuItem.Text = "Schließen"
        '
        'Timer1
        '
        Me.Timer1.Interval = 30000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "MiviLio.at Print Service"
        Me.NotifyIcon1.Visible = True
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.mivilio_logo
        Me.PictureBox1.Location = New System.Drawing.Point(50, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(241, 142)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(338, 217)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTarih)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "Mivilio.at Print Service V6"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LizenzNrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrinterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WeggangToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTarih As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZeigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchließenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents KopienzahlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
