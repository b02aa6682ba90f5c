Public Class Yazici

    Dim anahtar As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Yazici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmbYazici.Items.Clear()
        For Each yaziciAdi As String In Printing.PrinterSettings.InstalledPrinters
            cmbYazici.Items.Add(yaziciAdi)
        Next

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        cmbYazici.Text = rkApp.GetValue("MiviLioRestaurantPrintName", "").ToString()
        rkApp.Close()

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        rkApp.SetValue("MiviLioRestaurantPrintName", cmbYazici.Text)
        rkApp.Close()
        Me.Close()

    End Sub

End Class
