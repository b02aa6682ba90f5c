' Stand-in for the order server at printer.mivilio.example, which cannot be had here; not the real
' server. Started as "mono OrderServer.exe PORT FOLDER", it listens on 127.0.0.1:PORT, takes
' requests in proxy form (the program reaches it through http_proxy) and writes each requested
' path. FOLDER holds one folder per licence number with that licence's order files, and any other
' file that an order points at.
Module OrderServer

    Dim klasor As String
    Dim onaylananlar As New List(Of String)

    Sub Main(ByVal args As String())

        klasor = args(1)
        Dim dinleyici As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        dinleyici.Start()
        Console.WriteLine("Listening on " & dinleyici.LocalEndpoint.ToString())

        Do
            Using istemci = dinleyici.AcceptTcpClient(), akis = istemci.GetStream()
                Dim okuyucu As New IO.StreamReader(akis)
                Dim istek As String() = okuyucu.ReadLine().Split(" "c)
                Do While okuyucu.ReadLine() <> ""
                Loop

                Dim yol As String = Uri.UnescapeDataString(New Uri(New Uri("http://localhost/"), istek(1)).AbsolutePath)
                Console.WriteLine(yol)
                Dim govde As Byte() = Cevapla(yol)
                Dim durum As String = If(govde Is Nothing, "404 Not Found", "200 OK")
                If govde Is Nothing Then govde = New Byte() {}

                Dim baslik As Byte() = Text.Encoding.ASCII.GetBytes(String.Format("HTTP/1.1 {0}" & vbCrLf & "Content-Length: {1}" & vbCrLf & "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf, durum, govde.Length))
                akis.Write(baslik, 0, baslik.Length)
                akis.Write(govde, 0, govde.Length)
            End Using
        Loop

    End Sub

    ''' <summary>
    ''' The body for a path: the licence's oldest unconfirmed order, nothing after a confirmation,
    ''' else the file under the folder (Nothing when there is none).
    ''' </summary>
    Function Cevapla(ByVal yol As String) As Byte()

        If yol.StartsWith("/PrintService/Order/OK/") Then
            Dim siparisNo As String = yol.Substring("/PrintService/Order/OK/".Length)
            For Each dosya As String In IO.Directory.GetFiles(klasor, "*.xml", IO.SearchOption.AllDirectories)
                Dim doc As New Xml.XmlDocument
                doc.Load(dosya)
                Dim oge As Xml.XmlNode = doc.SelectSingleNode("//item[@type='orderID']")
                If oge IsNot Nothing AndAlso oge.Attributes("text").Value = siparisNo AndAlso Not onaylananlar.Contains(dosya) Then
                    onaylananlar.Add(dosya)
                End If
            Next
            Return New Byte() {}
        End If

        If yol.StartsWith("/PrintService/Order/") Then
            Dim lisansKlasoru As String = IO.Path.Combine(klasor, yol.Substring("/PrintService/Order/".Length))
            If IO.Directory.Exists(lisansKlasoru) Then
                For Each dosya As String In IO.Directory.GetFiles(lisansKlasoru, "*.xml").OrderBy(Function(d) IO.File.GetLastWriteTimeUtc(d)).ThenBy(Function(d) d)
                    If Not onaylananlar.Contains(dosya) Then Return IO.File.ReadAllBytes(dosya)
                Next
            End If
            Return New Byte() {}
        End If

        Dim yerel As String = IO.Path.Combine(klasor, yol.TrimStart("/"c))
        If IO.File.Exists(yerel) Then Return IO.File.ReadAllBytes(yerel)
        Return Nothing

    End Function

End Module
