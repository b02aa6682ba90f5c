''' <summary>
''' Fills cmbYazici with the names of the installed printers, then shows the saved printer name, or
''' an empty box when none is saved. On save, the box's text is written back and the form closes,
''' whether that text was picked from the list or typed.
''' </summary>
Public Class Yazici

    Dim anahtar As String = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Yazici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmbYazici.Items.Clear()
        For Each yaziciAdi As String In Printing.PrinterSettings.InstalledPrinters
            cmbYazici.Items.Add(yaziciAdi)
        Next

        cmbYazici.Text = My.Computer.Registry.GetValue(anahtar, "MiviLioRestaurantPrintName", "")

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        My.Computer.Registry.SetValue(anahtar, "MiviLioRestaurantPrintName", cmbYazici.Text)
        Me.Close()

    End Sub

End Class
