Public Class Lisans

    Dim anahtar As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Lisans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        txtLisans.Text = rkApp.GetValue("MiviLioRestaurantLicence", "").ToString()
        rkApp.Close()

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        rkApp.SetValue("MiviLioRestaurantLicence", txtLisans.Text)
        rkApp.Close()
        Me.Close()

    End Sub

End Class
