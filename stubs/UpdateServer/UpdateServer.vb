' Stand-in for the update server http://update.renvenor.example/battery/tool, which can't be had
' here. An HttpListener on the port given first on the command line (prefix http://*:PORT/, which
' under Mono also answers requests sent to it as a proxy) serves the files of the folder given
' second by the last segment of the requested path (version.txt, Battery-Tool.exe), and answers 404
' for what the folder lacks. The program reaches it through http_proxy.
Module UpdateServer

    Sub Main(ByVal Args As String())
        Dim Server As New Net.HttpListener()
        Server.Prefixes.Add("http://*:" & Args(0) & "/")
        Server.Start()
        Console.WriteLine("Update-Server auf Port " & Args(0) & " für " & Args(1))
        Do
            Dim Anfrage As Net.HttpListenerContext = Server.GetContext()
            Dim Datei As String = IO.Path.Combine(Args(1), Anfrage.Request.Url.Segments.Last())
            Console.WriteLine(Anfrage.Request.Url.ToString())
            If IO.File.Exists(Datei) Then
                Dim Inhalt As Byte() = IO.File.ReadAllBytes(Datei)
                Anfrage.Response.ContentLength64 = Inhalt.Length
                Anfrage.Response.OutputStream.Write(Inhalt, 0, Inhalt.Length)
            Else
                Anfrage.Response.StatusCode = 404
            End If
            Anfrage.Response.Close()
        Loop
    End Sub
End Module
