' STAND-IN: a small working replacement for the update web service that ADXchkin asks for newer
' builds, which cannot be had here. `mono UpdateServer.exe <folder> [prefix]` answers, on an
' HttpListener (prefix default http://localhost:8731/), the SOAP 1.1 document/literal requests of
' the two proxies ADXchkin uses, dispatched on the SOAPAction header:
'   adxchg getADXUpgrade, adxchg chkADXAppUpgrade and HFileServ GetADXUp.
' Anything else gets a SOAP fault. The answers come from <folder>/builds.xml, rows of mode, version,
' bid and file (a file in the folder). The login is not checked: this is no sign-in service.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text

Module UpdateServer
    Const AdxNs As String = "http://tempuri.org/adxchg"
    Const FileNs As String = "http://tempuri.org/HookExchange/HFileServ"
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private folder As String

    Sub Main(ByVal args() As String)
        folder = args(0)
        Dim listener As New HttpListener
        listener.Prefixes.Add(If(args.Length > 1, args(1), "http://localhost:8731/"))
        listener.Start()
        Console.WriteLine("Update stand-in listening on " & String.Join(" ", listener.Prefixes))
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
            Finally
                ctx.Response.Close()
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim request As New XmlDocument
        request.Load(ctx.Request.InputStream)
        Dim action As String = If(ctx.Request.Headers("SOAPAction"), "").Trim(""""c)
        Dim op As String = action.Substring(action.LastIndexOf("/"c) + 1)
        Dim arg = Function(name As String) request.GetElementsByTagName(name, action.Substring(0, action.LastIndexOf("/"c)))(0).InnerText
        Console.WriteLine(op)
        Select Case action
            Case AdxNs & "/getADXUpgrade"
                Dim build As DataRow = Newest(arg("mode"), arg("version"))
                Reply(ctx, AdxNs, op, Sub(w) w.WriteString(If(build Is Nothing, "", arg("mode") & build("bid"))))
            Case AdxNs & "/chkADXAppUpgrade"
                Reply(ctx, AdxNs, op, Sub(w) w.WriteString(If(Newest(arg("appName"), arg("version")) Is Nothing, "False", "True")))
            Case FileNs & "/GetADXUp"
                Reply(ctx, FileNs, op, Sub(w) WriteChunk(w, CInt(arg("BuildID")), CInt(arg("FChunk"))))
            Case Else
                Fault(ctx, "Unknown SOAPAction: " & action)
        End Select
    End Sub

    Private Function Builds() As DataTable
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(folder, "builds.xml"))
        Return ds.Tables(0)
    End Function

    Private Function Number(ByVal version As Object) As Double
        Return Double.Parse(CStr(version), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The newest build of the mode whose version is above the given one, or Nothing.</summary>
    Private Function Newest(ByVal mode As String, ByVal version As String) As DataRow
        Dim best As DataRow = Nothing
        For Each row As DataRow In Builds().Rows
            If CStr(row("mode")) = mode AndAlso Number(row("version")) > Number(version) AndAlso
                (best Is Nothing OrElse Number(row("version")) > Number(best("version"))) Then best = row
        Next
        Return best
    End Function

    ''' <summary>
    ''' Writes chunk 0 to 10 of a build as cXFile: chunks 0 to 9 hold tbytes \ 10 bytes each, chunk 10
    ''' the rest. Build 0 is the newest ADXchkin build; an unknown build has tbytes 0.
    ''' </summary>
    Private Sub WriteChunk(ByVal w As XmlWriter, ByVal bid As Integer, ByVal chunk As Integer)
        Dim build As DataRow = If(bid = 0, Newest("ADXchkin", "0"), Nothing)
        For Each row As DataRow In Builds().Rows
            If bid <> 0 AndAlso CInt(row("bid")) = bid Then build = row
        Next
        Dim bytes() As Byte = If(build Is Nothing, New Byte() {}, File.ReadAllBytes(Path.Combine(folder, CStr(build("file")))))
        Dim size As Integer = bytes.Length \ 10
        Dim start As Integer = chunk * size
        Dim length As Integer = If(chunk < 10, size, bytes.Length - start)
        w.WriteElementString("filename", FileNs, If(build Is Nothing, "", CStr(build("file"))))
        w.WriteElementString("tbytes", FileNs, bytes.Length.ToString())
        w.WriteElementString("bbytes", FileNs, length.ToString())
        w.WriteStartElement("fbytes", FileNs)
        w.WriteBase64(bytes, start, length)
        w.WriteEndElement()
    End Sub

    Private Sub Reply(ByVal ctx As HttpListenerContext, ByVal ns As String, ByVal op As String, ByVal result As Action(Of XmlWriter))
        Send(ctx, 200, Sub(w)
                           w.WriteStartElement(op & "Response", ns)
                           w.WriteStartElement(op & "Result", ns)
                           result(w)
                           w.WriteEndElement()
                           w.WriteEndElement()
                       End Sub)
    End Sub

    Private Sub Fault(ByVal ctx As HttpListenerContext, ByVal message As String)
        Send(ctx, 500, Sub(w)
                           w.WriteStartElement("soap", "Fault", SoapNs)
                           w.WriteElementString("faultcode", "soap:Client")
                           w.WriteElementString("faultstring", message)
                           w.WriteEndElement()
                       End Sub)
    End Sub

    Private Sub Send(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal body As Action(Of XmlWriter))
        Dim buffer As New MemoryStream
        Using w As XmlWriter = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartElement("soap", "Envelope", SoapNs)
            w.WriteStartElement("soap", "Body", SoapNs)
            body(w)
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = buffer.Length
        ctx.Response.OutputStream.Write(buffer.ToArray(), 0, CInt(buffer.Length))
    End Sub
End Module
