''' <summary>
''' Loads the stored licence number into txtLisans when the form opens, leaving the box empty when
''' none is saved. On save it writes the text back unchanged and closes.
''' </summary>
Public Class Lisans

    Dim anahtar As String = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Lisans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtLisans.Text = My.Computer.Registry.GetValue(anahtar, "MiviLioRestaurantLicence", "")

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        My.Computer.Registry.SetValue(anahtar, "MiviLioRestaurantLicence", txtLisans.Text)
        Me.Close()

    End Sub

End Class
