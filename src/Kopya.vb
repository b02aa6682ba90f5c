Public Class Kopya

    Dim anahtar As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Kopya_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        nudKopya.Value = CInt(rkApp.GetValue("MiviLioRestaurantPrintCopy", 1))
        rkApp.Close()

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        Dim rkApp = My.Computer.Registry.CurrentUser.CreateSubKey(anahtar)
        rkApp.SetValue("MiviLioRestaurantPrintCopy", CInt(nudKopya.Value))
        rkApp.Close()
        Me.Close()

    End Sub

End Class
