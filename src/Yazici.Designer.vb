<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Yazici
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
        Me.cmbYazici = New System.Windows.Forms.ComboBox()
        Me.btnKaydet = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbYazici
        '
        Me.cmbYazici.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYazici.Location = New System.Drawing.Point(12, 12)
        Me.cmbYazici.Name = "cmbYazici"
        Me.cmbYazici.Size = New System.Drawing.Size(200, 20)
        Me.cmbYazici.TabIndex = 0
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
        'Yazici
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 75)
        Me.Controls.Add(Me.btnKaydet)
        Me.Controls.Add(Me.cmbYazici)
        Me.Name = "Yazici"
        Me.Text = "Printer"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents cmbYazici As System.Windows.Forms.ComboBox
    Friend WithEvents btnKaydet As System.Windows.Forms.Button

End Class
