<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lisans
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
        Me.txtLisans = New System.Windows.Forms.TextBox()
        Me.btnKaydet = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtLisans
        '
        Me.txtLisans.Location = New System.Drawing.Point(12, 12)
        Me.txtLisans.Name = "txtLisans"
        Me.txtLisans.Size = New System.Drawing.Size(200, 20)
        Me.txtLisans.TabIndex = 0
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
        'Lisans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 75)
        Me.Controls.Add(Me.btnKaydet)
        Me.Controls.Add(Me.txtLisans)
        Me.Name = "Lisans"
        Me.Text = "Lizenz-Nr"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents txtLisans As System.Windows.Forms.TextBox
    Friend WithEvents btnKaydet As System.Windows.Forms.Button

End Class
