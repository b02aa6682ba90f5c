<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Kopya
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
        Me.nudKopya = New System.Windows.Forms.NumericUpDown()
        Me.btnKaydet = New System.Windows.Forms.Button()
        CType(Me.nudKopya, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudKopya
        '
        Me.nudKopya.Location = New System.Drawing.Point(12, 12)
        Me.nudKopya.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudKopya.Name = "nudKopya"
        Me.nudKopya.Size = New System.Drawing.Size(200, 20)
        Me.nudKopya.TabIndex = 0
        '
        'btnKaydet
        '
        Me.btnKaydet.Location = New System.Drawing.Point(12, 40)
        Me.btnKaydet.Name = "btnKaydet"
        Me.btnKaydet.Size = New System.Drawing.Size(200, 23)
        Me.btnKaydet.TabIndex = 1
        Me.btnKaydet.Text = "Speichern"
        Me.btnKaydet.UseVisualStyleBackColor = True
        '
        'Kopya
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 75)
        Me.Controls.Add(Me.btnKaydet)
        Me.Controls.Add(Me.nudKopya)
        Me.Name = "Kopya"
        Me.Text = "Kopienzahl"
        CType(Me.nudKopya, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents nudKopya As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnKaydet As System.Windows.Forms.Button

End Class
