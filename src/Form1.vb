' Polls an order service for the licence number stored in the current user's Run registry key and
' prints each pending order as a receipt. Timer1_Tick reads the licence and poll interval, builds
' Url, and on a non-empty reply plays a sound and calls Yazdir. Yazdir reads the printer name and
' copy count from the same key and prints. The pd_PrintPage handler downloads the XML at Url
' again, draws its item elements and captures SiparisNo, which Yazdir then sends back as an
' acknowledgement. Timer2 hides the window to the tray once, and baslangicaEkle registers the
' executable to start with Windows.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Text
Imports System.Net
Imports Microsoft.Win32


Public Class Form1

    ''' <summary>
    ''' Writable handle opened when the form is constructed and used only by baslangicaEkle; the
    ''' other methods open their own read-only handles by the path in anahtar.
    ''' </summary>
    Dim rkApp As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
    Dim anahtar As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Dim LisansYol As String = ""
    Dim LisansNo As String = ""
    Dim YaziciYol As String = ""
    Dim YaziciAd As String = ""
    ''' <summary>
    ''' Read again before each print run; every copy is sent as a separate print job.
    ''' </summary>
    Dim YazdirmaAdet As Integer = 1
    ''' <summary>
    ''' Set on each poll and read again by pd_PrintPage to load the order XML, so it must be
    ''' assigned before Yazdir runs.
    ''' </summary>
    Dim Url As String = ""
    Dim Url2 As String = ""
    ''' <summary>
    ''' Filled from the "orderID" item while the page is drawn; if an order has no such item, it
    ''' keeps the previous order's number.
    ''' </summary>
    Dim SiparisNo As String = ""
    ''' <summary>
    ''' Poll interval in seconds; the first tick replaces this value with the registry value or 60.
    ''' </summary>
    Dim PingTime As Integer = 30


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        NotifyIcon1.Visible = False

        ' Timer1 drives polling; Timer2 fires once to send the window to the tray.
        Timer1.Start()
        Timer2.Start()

        baslangicaEkle()


    End Sub

    ''' <summary>
    ''' Any exception or an unavailable network yields an empty string, so callers treat a failed
    ''' request the same as an empty reply.
    ''' </summary>
    Private Function GetSourceCode(ByVal url As String) As String
        Try
            If My.Computer.Network.IsAvailable Then
                Dim request As HttpWebRequest = HttpWebRequest.Create(url)
                Dim response As HttpWebResponse = request.GetResponse()
                Using stream As New StreamReader(response.GetResponseStream, Encoding.UTF8)
                    Return stream.ReadToEnd
                End Using

            Else
                Return ""

            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function
    Public Sub ZilCal()

        My.Computer.Audio.Play(My.Resources.zil, AudioPlayMode.Background)

    End Sub

    Private Sub LizenzNrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LizenzNrToolStripMenuItem.Click

        Lisans.ShowDialog()

    End Sub

    Private Sub PrinterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterToolStripMenuItem.Click

        Yazici.ShowDialog()

    End Sub

    Private Sub WeggangToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WeggangToolStripMenuItem.Click

        Application.Exit()


    End Sub

    Private Sub SymbolStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SymbolStatusToolStripMenuItem.Click

        NotifyIcon1.Visible = True
        Me.Hide()

    End Sub

    Private Sub ZeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeigenToolStripMenuItem.Click

        Me.Show()
        NotifyIcon1.Visible = False

    End Sub

    Private Sub SchließenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchließenToolStripMenuItem.Click

        Application.Exit()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' This local handle shadows the writable rkApp field and is opened read-only.
        Dim rkApp As RegistryKey = Registry.CurrentUser.OpenSubKey(anahtar, False)

        If (rkApp IsNot Nothing) Then


            LisansNo = rkApp.GetValue("MiviLioRestaurantLicence", "").ToString()

            If Not rkApp.GetValue("MiviLioRestaurantPingTime") Is Nothing Then
                ' For example, a stored value of 45 sets the interval to 45000 ms, and a missing
                ' value gives 60000 ms; the new interval applies to the following ticks.
                PingTime = CInt(rkApp.GetValue("MiviLioRestaurantPingTime"))
            Else
                PingTime = 60
            End If

            Timer1.Interval = PingTime * 1000
        End If
        rkApp.Close()

        ' With no licence number stored, the tick makes no request.
        If LisansNo.Length > 0 Then
            If My.Computer.Network.IsAvailable Then

                Url = String.Format("http://printer.mivilio.example/PrintService/Order/{0}", LisansNo)
                ' Any non-empty body counts as a pending order. The body itself is discarded,
                ' because pd_PrintPage downloads it again from Url.
                If GetSourceCode(Url) <> "" Then

                    lblTarih.Text = DateTime.Now

                    ZilCal()
                    Yazdir()

                End If
            End If
        End If


    End Sub

    Private Sub Yazdir()

        Try

            ' Polling is paused while printing, and starts again once the order is printed or the
            ' error has been shown.
            Timer1.Stop()

            Dim pd As New PrintDocument

            AddHandler pd.PrintPage, AddressOf pd_PrintPage

            Dim rkAppy As RegistryKey = Registry.CurrentUser.OpenSubKey(anahtar, False)
            If (rkAppy IsNot Nothing) Then
                YaziciAd = rkAppy.GetValue("MiviLioRestaurantPrintName", "").ToString()

                If Not rkAppy.GetValue("MiviLioRestaurantPrintCopy") Is Nothing Then
                    YazdirmaAdet = CInt(rkAppy.GetValue("MiviLioRestaurantPrintCopy"))

                Else
                    YazdirmaAdet = 1
                End If

            End If
            rkAppy.Close()

            ' Copies stays at 1 because the loop below repeats the whole job, and each pd.Print
            ' raises PrintPage anew.
            pd.PrinterSettings.Copies = 1

            If YaziciAd.Length > 0 Then
                pd.PrinterSettings.PrinterName = YaziciAd
            End If

            If pd.PrinterSettings.IsValid Then


                ' With a copy count of 3 this sends three jobs. A count of 0 or less prints
                ' nothing but still sends the acknowledgement.
                For i As Integer = 1 To YazdirmaAdet

                    pd.Print()

                Next

                ' Reached only when every Print call returned without an exception; the service's
                ' reply to the acknowledgement is ignored.
                Dim OkUrl As String = String.Format("http://printer.mivilio.example/PrintService/Order/OK/{0}", SiparisNo)

                GetSourceCode(OkUrl)
            Else
                ' The message is shown by the Catch below, and no acknowledgement is sent for this
                ' order.
                Throw New Exception("Falsche Namen des Druckers")
            End If

            Timer1.Start()

        Catch ex As Exception
            MsgBox(ex.Message)
            Timer1.Start()
        End Try

    End Sub

    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim g As Graphics = ev.Graphics


        ' Each rendered page opens a new reader on Url, so every copy fetches the order again and
        ' may differ from the reply checked in Timer1_Tick.
        Dim reader As New XmlTextReader(Url)
        reader.DtdProcessing = DtdProcessing.Ignore

        Dim doc As New XmlDocument

        Try
            doc.Load(reader)

            ' The counter and attribute values live outside the element loop. They carry over from
            ' one item to the next, so an item that omits an attribute reuses the earlier value.
            Dim atributSayisi As Short = 0
            Dim sAtributTip As String = ""
            Dim sAtributMetin As String = ""
            Dim sAtributFont As String = "Arial"
            Dim sAtributFontBoyutu As Single = 12
            Dim sAtributFontKalinligi As FontStyle = FontStyle.Regular
            Dim sAtributSolKose As Integer = 0
            Dim sAtributUstKose As Integer = 0

            For Each eleman As XmlElement In doc.SelectNodes("//*")

                Select Case eleman.Name

                    Case "item"

                        Dim resim As Bitmap
                        Dim point As Point

                        For Each attr As XmlAttribute In eleman.Attributes

                            Select Case attr.Name

                                Case "type"
                                    atributSayisi += 1
                                    sAtributTip = attr.Value


                                Case "text"
                                    atributSayisi += 1
                                    sAtributMetin = attr.Value

                                Case "font"
                                    atributSayisi += 1
                                    sAtributFont = attr.Value

                                Case "font-size"
                                    atributSayisi += 1
                                    ' The implicit conversion from String to Single follows the
                                    ' current culture. A non-numeric value throws, which ends the
                                    ' page and surfaces as Yazdir's message box.
                                    sAtributFontBoyutu = attr.Value

                                Case "font-weight"
                                    atributSayisi += 1
                                    Select Case attr.Value

                                        Case "regular"
                                            sAtributFontKalinligi = FontStyle.Regular
                                        Case "bold"
                                            sAtributFontKalinligi = FontStyle.Bold
                                        Case "italic"
                                            sAtributFontKalinligi = FontStyle.Italic
                                        Case "underline"
                                            sAtributFontKalinligi = FontStyle.Underline
                                        Case Else
                                            sAtributFontKalinligi = FontStyle.Regular
                                    End Select



                                Case "corner-left"
                                    atributSayisi += 1
                                    sAtributSolKose = attr.Value

                                Case "corner-top"
                                    atributSayisi += 1
                                    sAtributUstKose = attr.Value

                            End Select

                            ' Drawing happens right after the seventh recognised attribute has
                            ' been read, and the count is reset. Recognised attributes beyond that
                            ' point start a new count.
                            If atributSayisi = 7 Then

                                atributSayisi = 0

                                Select Case sAtributTip

                                    Case "orderID"
                                        Me.SiparisNo = sAtributMetin

                                    Case "image"

                                        Dim resimUri As Uri = Nothing
                                        ' Only absolute http or https addresses are downloaded;
                                        ' any other value draws nothing and raises no error.
                                        If Uri.TryCreate(sAtributMetin, UriKind.Absolute, resimUri) AndAlso (resimUri.Scheme = Uri.UriSchemeHttp OrElse resimUri.Scheme = Uri.UriSchemeHttps) Then

                                            Dim wc As New WebClient
                                            resim = Image.FromStream(New MemoryStream(wc.DownloadData(resimUri)))

                                            point = New Point(sAtributSolKose, sAtributUstKose)
                                            g.InterpolationMode = Drawing2D.InterpolationMode.High
                                            g.DrawImage(resim, point)
                                            resim.Dispose()
                                            wc.Dispose()
                                        End If

                                    Case "text"
                                        ' Text is cleaned by Temizle before drawing, and its
                                        ' top-left corner is placed at the corner-left and
                                        ' corner-top values.
                                        g.DrawString(Temizle(sAtributMetin), New Font(sAtributFont, sAtributFontBoyutu, sAtributFontKalinligi), Brushes.Black, sAtributSolKose, sAtributUstKose)
                                End Select
                            End If
                        Next
                End Select
            Next

        Catch ex As Exception

            ' Only the message is kept. The exception leaves pd.Print and is caught in Yazdir,
            ' which shows it and restarts polling.
            Throw New Exception(ex.Message)

        Finally
            reader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The executable path is written when the value is missing or differs from the current
    ''' location; any registry error is ignored.
    ''' </summary>
    Private Sub baslangicaEkle()

        Try
            If rkApp.GetValue("MiviLioAtPrintService") Is Nothing Then
                rkApp.SetValue("MiviLioAtPrintService", Application.ExecutablePath)
            Else
                Dim sPath As String = CStr(rkApp.GetValue("MiviLioAtPrintService"))
                If sPath <> Application.ExecutablePath Then
                    rkApp.SetValue("MiviLioAtPrintService", Application.ExecutablePath)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After its first tick, the window moves to the tray icon and this timer stops for good.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        NotifyIcon1.Visible = True
        Me.Hide()
        Timer2.Stop()

    End Sub

    ''' <summary>
    ''' Removes line breaks, the literal four-character text \r\n and runs of double spaces, then
    ''' swaps a fixed set of character sequences for single characters and trims the result.
    ''' </summary>
    Public Shared Function Temizle(ByVal data As String) As String
        data = Replace(data, vbNewLine, "")
        data = Replace(data, vbCr, "")
        data = Replace(data, "\r\n", "")
        data = Replace(data, vbCr, "")
        ' Each pair of spaces is removed outright, so four spaces between words leave none and
        ' three leave one.
        data = Replace(data, "  ", "")
        ' The replacements run in this order, and each works on the output of the previous one. A
        ' sequence already replaced earlier is no longer present for a later line to match.
        data = Replace(data, "â" & ChrW(&H82) & "¬", "€")
        data = Replace(data, "Ã¤", "ä")
        data = Replace(data, "Ã" & ChrW(&H9F), "ß")
        data = Replace(data, "Ã¶", "ö")
        data = Replace(data, "Ã¼", "ü")
        data = Replace(data, "ÅŸ", "ş")
        data = Replace(data, "ÄŸ", "g")
        data = Replace(data, "Ã§", "ç")
        data = Replace(data, "Ä±", "ı")
        data = Replace(data, "Ä°", "I")
        data = Replace(data, "Ä" & ChrW(&H9E), "G")
        data = Replace(data, "Ãœ", "Ü")
        data = Replace(data, "Å" & ChrW(&H9E), "Ş")
        data = Replace(data, "Ã‡", "Ç")
        data = Replace(data, "Ã–", "Ö")
        data = Replace(data, "Ã¶", "o")
        data = Replace(data, "Ã–", "Ö")
        data = Replace(data, "Ãœ", "Ü")
        data = Trim(data)
        Return data

    End Function


    Private Sub KopienzahlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KopienzahlToolStripMenuItem.Click

        Kopya.ShowDialog()

    End Sub

End Class
