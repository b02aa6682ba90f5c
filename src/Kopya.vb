''' <summary>
''' Shows the saved print copy count in nudKopya when the form loads (1 when none is saved). On save
''' it writes the chosen count back as a whole number and closes.
''' </summary>
Public Class Kopya

    Dim anahtar As String = "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Sub Kopya_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        nudKopya.Value = CInt(My.Computer.Registry.GetValue(anahtar, "MiviLioRestaurantPrintCopy", 1))

    End Sub

    Private Sub btnKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaydet.Click

        My.Computer.Registry.SetValue(anahtar, "MiviLioRestaurantPrintCopy", CInt(nudKopya.Value))
        Me.Close()

    End Sub

End Class
