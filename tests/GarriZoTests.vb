' Run under Mono with HOME set to an empty folder, so that the registry written here is not the
' user's own, and with CUPS running the cups-pdf queue PDF as the default printer.
Public Class GarriZoTests

    ''' <summary>
    ''' This is a relative path under HKEY_CURRENT_USER, the same Run key the dialogs address by its
    ''' full name, so Deger and Kaydet read and write what the program itself sees.
    ''' </summary>
    Const anahtar As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Shared ReadOnly ornekler As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/orders")
    ''' <summary>
    ''' The home folder comes from the sixth colon-separated field of the user's passwd entry, not
    ''' from HOME, which the run points at an empty folder. The PDF subfolder is created if it is
    ''' missing.
    ''' </summary>
    Shared ReadOnly pdfKlasoru As String = IO.Directory.CreateDirectory(IO.Path.Combine(Calistir("getent", "passwd " & Environment.UserName).Split(":"c)(5), "PDF")).FullName

    <Fact>
    Sub Baslat_PencereKaynaklarKayitVeTepsi()
        Dim f As New Form1
        f.Show()
        Assert.Equal("Mivilio.at Print Service V6", f.Text)
        Assert.Equal(New Drawing.Size(241, 142), f.PictureBox1.Image.Size)
        Assert.NotNull(f.NotifyIcon1.Icon)
        ' At startup the form records its own executable path in the Run key.
        Assert.Equal(Application.ExecutablePath, Deger("MiviLioAtPrintService"))
        Assert.False(f.NotifyIcon1.Visible)
        ' The form hides itself shortly after it is shown. Bekle keeps pumping messages until that
        ' happens, and the tray icon appears at the same moment.
        Bekle(Function() Not f.Visible)
        Assert.False(f.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        f.Dispose()
    End Sub

    <Fact>
    Sub Ausblenden_Zeigen()
        Dim f As New Form1
        f.Show()
        ' The form and the tray icon are never visible together: hiding the form shows the icon,
        ' and Zeigen reverses both.
        f.SymbolStatusToolStripMenuItem.PerformClick()
        Assert.False(f.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        f.ZeigenToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        Assert.False(f.NotifyIcon1.Visible)
        f.Dispose()
    End Sub

    <Fact>
    Sub Schliessen_BeideMenues()
        ' Each menu item gets a fresh form, because a click disposes the form it belongs to.
        For Each menu In New Func(Of Form1, ToolStripMenuItem)() {Function(f) f.WeggangToolStripMenuItem, Function(f) f.SchließenToolStripMenuItem}
            Dim f As New Form1
            f.Show()
            menu(f).PerformClick()
            Assert.True(f.IsDisposed)
            ' Takes the quit message that Application.Exit leaves for this thread.
            Application.DoEvents()
        Next
    End Sub

    <Fact>
    Sub Temizle_Kurallari()
        ' Real CR and LF characters are removed, and so is the literal backslash text "\r\n". For
        ' example, "c\r\nd" becomes "cd".
        Assert.Equal("abcd", Form1.Temizle("a" & vbCrLf & "b" & vbCr & "c\r\nd"))
        ' Runs of spaces collapse to one, and spaces at the ends are trimmed.
        Assert.Equal("ab c", Form1.Temizle(" a  b   c "))
        ' UTF-8 text that was read as single-byte characters is turned back into the intended
        ' letters.
        Assert.Equal("Käse € ß ö ü ç ş", Form1.Temizle("KÃ¤se â" & ChrW(&H82) & "¬ Ã" & ChrW(&H9F) & " Ã¶ Ã¼ Ã§ ÅŸ"))
    End Sub

    <Fact>
    Sub LizenzNr_Lisans()
        Kaydet("MiviLioRestaurantLicence", "1")
        ' MenudenKaydet's Shown handler only runs if the menu opens this default instance.
        Dim d = Global.GarriZo.My.MyProject.Forms.Lisans
        Dim gezeigt As String = Nothing
        MenudenKaydet(Function(f) f.LizenzNrToolStripMenuItem, d, Sub()
                                                                       gezeigt = d.txtLisans.Text
                                                                       d.txtLisans.Text = "4711"
                                                                   End Sub)
        Assert.Equal("1", gezeigt)
        Assert.Equal("4711", Deger("MiviLioRestaurantLicence"))
    End Sub

    <Fact>
    Sub Printer_Yazici()
        Kaydet("MiviLioRestaurantPrintName", "")
        Dim d = Global.GarriZo.My.MyProject.Forms.Yazici
        ' Setting SelectedItem only has an effect if an installed printer is named PDF, because
        ' the list is filled from the installed printers.
        MenudenKaydet(Function(f) f.PrinterToolStripMenuItem, d, Sub() d.cmbYazici.SelectedItem = "PDF")
        Assert.Equal("PDF", Deger("MiviLioRestaurantPrintName"))
    End Sub

    <Fact>
    Sub Kopienzahl_Kopya()
        Kaydet("MiviLioRestaurantPrintCopy", 3)
        Dim d = Global.GarriZo.My.MyProject.Forms.Kopya
        Dim gezeigt As Decimal
        MenudenKaydet(Function(f) f.KopienzahlToolStripMenuItem, d, Sub()
                                                                        gezeigt = d.nudKopya.Value
                                                                        d.nudKopya.Value = 2
                                                                    End Sub)
        ' NumericUpDown.Value is a Decimal, hence 3D. The registry gives back the Integer 2,
        ' because Kopya writes the count with CInt.
        Assert.Equal(3D, gezeigt)
        Assert.Equal(2, Deger("MiviLioRestaurantPrintCopy"))
    End Sub

    <Fact>
    Sub Sorgu_LisansVeSureyle()
        Using sunucu As New Sunucu(GeciciKlasor())
            Kaydet("MiviLioRestaurantLicence", Nothing)
            Kaydet("MiviLioRestaurantPingTime", Nothing)
            Dim f As New Form1
            f.Show()
            Tik(f)
            ' With no ping time stored, the tick falls back to 60000 ms.
            Assert.Equal(60000, f.Timer1.Interval)
            Kaydet("MiviLioRestaurantLicence", "123")
            Kaydet("MiviLioRestaurantPingTime", 5)
            Tik(f)
            ' The ping time is in seconds: 5 × 1000 gives 5000 ms.
            Assert.Equal(5000, f.Timer1.Interval)
            ' There is exactly one request, so the earlier tick without a licence asked the server
            ' nothing.
            Assert.Equal({"/PrintService/Order/123"}, sunucu.Istekler())
            ' The temporary folder has no licence folder, so the server answers with an empty body
            ' and nothing is printed.
            Assert.Equal("", f.lblTarih.Text)
            f.Dispose()
        End Using
    End Sub

    <Fact>
    Sub Siparis_YazdirilirVeOnaylanir()
        Using sunucu As New Sunucu(ornekler)
            Kaydet("MiviLioRestaurantLicence", "4711")
            Kaydet("MiviLioRestaurantPrintCopy", 2)
            Kaydet("MiviLioRestaurantPrintName", "PDF")
            Dim onceki = IO.Directory.GetFiles(pdfKlasoru)
            Dim f As New Form1
            f.Show()
            ' The start time is set one second early, so a time shown without fractions of a
            ' second still falls in range.
            Dim basla = Now.AddSeconds(-1)
            ' Nothing means no message box appeared during the tick.
            Assert.Null(Tik(f))
            Assert.InRange(CDate(f.lblTarih.Text), basla, Now)
            ' A copy count of 2 yields two PDFs.
            Dim sayfalar = YeniPdfler(onceki, 2)
            For Each sayfa In sayfalar
                Assert.Contains("1 x Käsespätzle 9,50 €", Calistir("pdftotext", sayfa & " -"))
                Assert.Equal(1, ResimSayisi(sayfa))
            Next
            ' The sequence is one poll, then an order request and a logo request for each copy,
            ' with the confirmation only after both copies.
            Assert.Equal({"/PrintService/Order/4711", "/PrintService/Order/4711", "/logo.png", "/PrintService/Order/4711", "/logo.png", "/PrintService/Order/OK/1001"}, sunucu.Istekler())
            ' Once order 1001 is confirmed, the server has nothing left for this licence.
            Assert.Equal("", New Net.WebClient().DownloadString("http://printer.mivilio.example/PrintService/Order/4711"))
            f.Dispose()
        End Using
    End Sub

    <Fact>
    Sub Yazdir_Kurallari()
        Dim klasor = GeciciKlasor()
        IO.Directory.CreateDirectory(klasor & "/5")
        ' a.xml is written first, so the server, which hands out the oldest unconfirmed file by
        ' write time, serves order 77 before 78.
        IO.File.WriteAllText(klasor & "/5/a.xml", Siparis("77", Oge("text", "KÃ¤se  Brot"), Oge("image", "file://" & ornekler & "/logo.png")))
        IO.File.WriteAllText(klasor & "/5/b.xml", Siparis("78"))
        Using sunucu As New Sunucu(klasor)
            ' No printer name: the default printer; no copy count: one copy; text through Temizle;
            ' an image that is not http(s) is left out.
            Kaydet("MiviLioRestaurantLicence", "5")
            Kaydet("MiviLioRestaurantPrintName", "")
            Kaydet("MiviLioRestaurantPrintCopy", Nothing)
            Dim onceki = IO.Directory.GetFiles(pdfKlasoru)
            Dim f As New Form1
            f.Show()
            Assert.Null(Tik(f))
            ' With the copy count deleted, exactly one copy is printed.
            Dim sayfa = YeniPdfler(onceki, 1).Single()
            Assert.Contains("KäseBrot", Calistir("pdftotext", sayfa & " -"))
            Assert.Equal(0, ResimSayisi(sayfa))
            Assert.Equal("/PrintService/Order/OK/77", sunucu.Istekler().Last())

            ' A printer that does not exist: the message box shows the failure, the order is not
            ' confirmed, and polling goes on once the box is closed.
            Kaydet("MiviLioRestaurantPrintName", "Nirgendwo")
            ' Order 78 is served next. A printer that does not exist makes the tick show a message
            ' box with non-empty text.
            Assert.False(String.IsNullOrEmpty(Tik(f)))
            ' The last request is still the poll, and no confirmation for 78 is sent.
            Assert.Equal("/PrintService/Order/5", sunucu.Istekler().Last())
            Assert.True(f.Timer1.Enabled)
            f.Dispose()
        End Using
    End Sub

    ' The order server stand-in in its own process on a free loopback port, with this process's web
    ' requests sent to it, as http_proxy does when the program runs.
    Class Sunucu
        Implements IDisposable

        ReadOnly islem As Process
        ''' <summary>
        ''' Lines arrive on the asynchronous reader's thread, so every access goes through SyncLock.
        ''' </summary>
        ReadOnly cikti As New List(Of String)

        Sub New(klasor As String)
            ' A listener on port 0 receives a free port from the operating system. It is stopped
            ' again so the server process can bind that port.
            Dim bos As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            bos.Start()
            Dim port = CType(bos.LocalEndpoint, Net.IPEndPoint).Port
            bos.Stop()
            islem = New Process With {.StartInfo = New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}""", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OrderServer.exe"), port, klasor)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}}
            AddHandler islem.OutputDataReceived, Sub(s, e)
                                                     SyncLock cikti
                                                         If e.Data IsNot Nothing Then cikti.Add(e.Data)
                                                     End SyncLock
                                                 End Sub
            islem.Start()
            islem.BeginOutputReadLine()
            ' The server prints its "Listening on" line after binding, so waiting for it ensures
            ' the first request finds the server ready.
            Bekle(Function() Satirlar().Length > 0)
            ' Every WebRequest and WebClient in this process now goes through the server, even for
            ' hosts that do not resolve. The server reads the path from the proxy-form request
            ' line.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        End Sub

        Function Satirlar() As String()
            SyncLock cikti
                Return cikti.ToArray()
            End SyncLock
        End Function

        ' The paths requested so far, in order.
        Function Istekler() As String()
            ' The output is read asynchronously, so a short pause lets lines for requests that
            ' just finished arrive.
            Threading.Thread.Sleep(300)
            ' Only request paths begin with "/", so this drops the "Listening on" line.
            Return Satirlar().Where(Function(s) s.StartsWith("/")).ToArray()
        End Function

        Sub Dispose() Implements IDisposable.Dispose
            islem.Kill()
        End Sub

    End Class

    ' Opens the dialog through Form1's menu as a user does, lets giris read and set its control,
    ' and saves.
    Sub MenudenKaydet(menu As Func(Of Form1, ToolStripMenuItem), dialog As Form, giris As Action)
        Dim f As New Form1
        ' The handler runs while the dialog is open, so reading and setting its controls and
        ' saving all happen during the menu click.
        Dim gosterildi As EventHandler = Sub()
                                             giris()
                                             CType(dialog.Controls("btnKaydet"), Button).PerformClick()
                                         End Sub
        AddHandler dialog.Shown, gosterildi
        menu(f).PerformClick()
        ' Removing the handler and disposing the dialog means later tests get a fresh default
        ' instance with no leftover handler.
        RemoveHandler dialog.Shown, gosterildi
        dialog.Dispose()
        f.Dispose()
    End Sub

    ' Lets Timer1 tick once, as it does after its interval, and returns the text of the message box
    ' that the tick showed, closing it.
    Shared Function Tik(f As Form1) As String
        Dim mesaj As String = Nothing
        ' Every 200 ms this timer closes any open message box. It reads the box's text from Mono's
        ' MessageBoxForm through its non-public msgbox_text field.
        Dim kapatici As New Timer With {.Interval = 200}
        AddHandler kapatici.Tick, Sub()
                                      For Each k In Application.OpenForms.Cast(Of Form)().Where(Function(o) o.GetType().Name = "MessageBoxForm").ToList()
                                          mesaj = k.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(k)
                                          k.Close()
                                      Next
                                  End Sub
        kapatici.Start()
        ' An interval of 1 makes the timer fire almost at once. The tick then sets its real
        ' interval, such as 60000 or ping time × 1000, and that change is how Bekle knows the tick
        ' has finished.
        f.Timer1.Interval = 1
        Bekle(Function() f.Timer1.Interval <> 1)
        kapatici.Dispose()
        ' The result is Nothing when no box was shown.
        Return mesaj
    End Function

    Shared Sub Bekle(kosul As Func(Of Boolean))
        Dim sure = Stopwatch.StartNew()
        ' Bekle pumps messages every 20 ms so timers and forms on this thread keep running. After
        ' 30 s it returns without error, leaving the following assertion to fail.
        Do Until kosul() OrElse sure.ElapsedMilliseconds > 30000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' The PDF files that cups-pdf has written since, once the queue is empty.
    Shared Function YeniPdfler(onceki As String(), adet As Integer) As String()
        ' The wait ends once at least adet new files exist and lpstat lists no pending jobs for
        ' the PDF queue, so the files are complete.
        Bekle(Function() IO.Directory.GetFiles(pdfKlasoru).Except(onceki).Count() >= adet AndAlso Calistir("lpstat", "-o PDF") = "")
        Return IO.Directory.GetFiles(pdfKlasoru).Except(onceki).ToArray()
    End Function

    Shared Function ResimSayisi(pdf As String) As Integer
        ' pdfimages -list prints two header lines and then one line per image. For example, 3
        ' non-empty lines give 1 image.
        Return Calistir("pdfimages", "-list " & pdf).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length - 2
    End Function

    Shared Function Calistir(program As String, argumanlar As String) As String
        Dim p = Process.Start(New ProcessStartInfo(program, argumanlar) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' All output is read before WaitForExit, so a full pipe cannot block the child process.
        Dim cikti = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return cikti
    End Function

    Shared Function Siparis(siparisNo As String, ParamArray ogeler As String()) As String
        ' The orderID item always comes first; the server looks for it to match confirmations.
        Return "<order>" & Oge("orderID", siparisNo) & String.Concat(ogeler) & "</order>"
    End Function

    Shared Function Oge(tip As String, metin As String) As String
        ' Values are inserted without XML escaping, so they must contain no quotes or ampersands.
        Return String.Format("<item type=""{0}"" text=""{1}"" font=""Arial"" font-size=""12"" font-weight=""bold"" corner-left=""10"" corner-top=""10"" />", tip, metin)
    End Function

    Shared Function GeciciKlasor() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    End Function

    Shared Function Deger(ad As String) As Object
        ' CreateSubKey opens the key, or creates it in an empty registry. It returns Nothing when
        ' the value is unset.
        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey(anahtar).GetValue(ad)
    End Function

    Shared Sub Kaydet(ad As String, deger As Object)
        Dim rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(anahtar)
        ' Nothing deletes the value. False means no error is raised when the value is already
        ' absent.
        If deger Is Nothing Then rk.DeleteValue(ad, False) Else rk.SetValue(ad, deger)
        rk.Close()
    End Sub

End Class
