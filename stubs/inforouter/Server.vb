' Stand-in for the document server's SOAP web service (srv.asmx), which can't be had here. It
' serves the calls that JalreZo's inforouter.srv client makes, over HTTP on 127.0.0.1, for real:
' users, libraries and property sets come from data.xml beside it; folders and documents are real
' folders and files under the data folder that it is given, a document's property row is kept
' beside it as <document>.properties.xml. Start: mono inforouter-stub.exe PORT DATAFOLDER
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml

Public Module Server
    Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Const ServiceNamespace As String = "urn:inforouter"

    Private data As XmlDocument
    Private root As String
    Private ReadOnly tickets As New Dictionary(Of String, String)
    Private ReadOnly uploads As New Dictionary(Of String, MemoryStream)
    Private ReadOnly granted As New Dictionary(Of String, Integer)

    ' zlib's crc32 (uLong is 64 bits wide on Linux).
    <DllImport("libz.so.1")>
    Private Function crc32(crc As ULong, buffer As Byte(), length As UInteger) As ULong
    End Function

    Sub Main(args As String())
        Start(Integer.Parse(args(0)), args(1))
        Console.WriteLine("srv.asmx served on http://127.0.0.1:" & args(0) & "/ from " & root)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Serves srv.asmx on 127.0.0.1:port from the data folder, on a background thread.</summary>
    Public Function Start(port As Integer, folder As String) As HttpListener
        data = New XmlDocument()
        data.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml"))
        root = Path.GetFullPath(folder)
        For Each library As XmlElement In data.SelectNodes("/server/library")
            Directory.CreateDirectory(Path.Combine(root, library.GetAttribute("name")))
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Threading.Thread(
            Sub()
                Do While listener.IsListening
                    Try
                        Answer(listener.GetContext())
                    Catch ex As Exception
                    End Try
                Loop
            End Sub)
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Answer(context As HttpListenerContext)
        Dim request As New XmlDocument()
        request.Load(context.Request.InputStream)
        Dim body As XmlNode = request.GetElementsByTagName("Body", SoapNamespace)(0)
        Dim callElement As XmlElement = body.SelectSingleNode("*")
        Dim args As New List(Of String)
        For Each arg As XmlElement In callElement.SelectNodes("*")
            args.Add(arg.InnerText)
        Next
        Dim result As XmlElement
        SyncLock data
            result = Dispatch(callElement.LocalName, args)
        End SyncLock
        Dim method As String = callElement.LocalName
        Dim xml As String = "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" &
            "<" & method & "Response xmlns=""" & ServiceNamespace & """><" & method & "Result>" & result.OuterXml &
            "</" & method & "Result></" & method & "Response></soap:Body></soap:Envelope>"
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(xml)
        context.Response.ContentType = "text/xml; charset=utf-8"
        ' Each answer closes its connection, so that no client reuses one that the listener dropped.
        context.Response.KeepAlive = False
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function Dispatch(method As String, args As List(Of String)) As XmlElement
        If method = "AuthenticateUser" Then
            Dim user As XmlElement = data.SelectSingleNode("/server/user[@name=" & Quote(args(0)) & "]")
            If user Is Nothing OrElse user.GetAttribute("password") <> args(1) Then Return Refuse("Invalid user name or password.")
            Dim ticket As String = Guid.NewGuid().ToString("N")
            tickets(ticket) = user.GetAttribute("name")
            Return Reply("ticket", ticket)
        End If
        If Not tickets.ContainsKey(args(0)) Then Return Refuse("Invalid authentication ticket.")
        Dim userName As String = tickets(args(0))
        Select Case method
            Case "GetDomains"
                Dim response As XmlElement = Reply()
                For Each library As XmlElement In data.SelectNodes("/server/library")
                    Dim domain As XmlElement = Child(response, "domain")
                    domain.SetAttribute("DomainName", library.GetAttribute("name"))
                    domain.SetAttribute("IsHidden", If(library.GetAttribute("hidden") = "true", "TRUE", "FALSE"))
                Next
                Return response
            Case "GetAccessList"
                Dim library As XmlElement = FindLibrary(args(1))
                If library Is Nothing Then Return Refuse("Library not found: " & args(1))
                Dim level As String = AccessLevel(library, userName)
                If userName <> "sysadmin" And level <> "Full Control" Then Return Refuse("Insufficient rights (" & level & ")")
                Dim response As XmlElement = Reply()
                For Each access As XmlElement In library.SelectNodes("access")
                    Dim user As XmlElement = Child(response, "User")
                    user.SetAttribute("UserName", access.GetAttribute("user"))
                    user.SetAttribute("Rights", access.GetAttribute("level"))
                Next
                Return response
            Case "GetFolders"
                Dim folder As String = FolderPath(args(1))
                If folder Is Nothing OrElse Not Directory.Exists(folder) Then Return Refuse("Folder not found: " & args(1))
                Dim response As XmlElement = Reply()
                For Each subfolder As String In Directory.GetDirectories(folder)
                    Child(response, "folder").SetAttribute("Name", Path.GetFileName(subfolder))
                Next
                Return response
            Case "GetFolder"
                Dim folder As String = FolderPath(args(1))
                If folder Is Nothing OrElse Not Directory.Exists(folder) Then Return Refuse("Folder not found: " & args(1))
                Dim response As XmlElement = Reply()
                Child(response, "folder").SetAttribute("Name", Path.GetFileName(folder))
                Return response
            Case "CreateFolder"
                Dim folder As String = FolderPath(args(1))
                If folder Is Nothing Then Return Refuse("Invalid path: " & args(1))
                Directory.CreateDirectory(folder)
                Return Reply()
            Case "GetPropertySetDefinitions1"
                Dim library As XmlElement = FindLibrary(args(1))
                If library Is Nothing Then Return Refuse("Library not found: " & args(1))
                Dim response As XmlElement = Reply()
                Dim sets As XmlElement = Child(response, "propertysets")
                For Each propertyset As XmlElement In library.SelectNodes("propertyset")
                    Dim item As XmlElement = Child(sets, "propertyset")
                    For Each name As String In {"Name", "Caption", "SystemUseOnly"}
                        item.SetAttribute(name, propertyset.GetAttribute(name))
                    Next
                Next
                Return response
            Case "GetPropertySetDefinition"
                Dim propertyset As XmlElement = FindPropertySet(args(1))
                If propertyset Is Nothing Then Return Refuse("Property set not found: " & args(1))
                Dim response As XmlElement = Reply()
                Dim definition As XmlElement = Child(response, "propertyset")
                definition.SetAttribute("Name", propertyset.GetAttribute("Name"))
                Child(definition, "description").InnerText = propertyset.GetAttribute("Caption")
                Dim fields As XmlElement = Child(definition, "fields")
                For Each field As XmlElement In propertyset.SelectNodes("field")
                    fields.AppendChild(response.OwnerDocument.ImportNode(field, False))
                Next
                Return response
            Case "AddPropertySetRow"
                Dim document As String = FolderPath(args(1))
                If document Is Nothing OrElse Not File.Exists(document) Then Return Refuse("Document not found: " & args(1))
                Dim problem As String = CheckRow(args(2))
                If problem <> "" Then Return Refuse(problem)
                File.WriteAllText(document & ".properties.xml", args(2))
                Return Reply()
            Case "DeleteDocument"
                Dim document As String = FolderPath(args(1))
                If document Is Nothing OrElse Not File.Exists(document) Then Return Refuse("Document not found: " & args(1))
                File.Delete(document)
                File.Delete(document & ".properties.xml")
                Return Reply()
            Case "UploadDocument"
                Return Store(args(1), Convert.FromBase64String(args(2)))
            Case "CreateUploadHandler"
                Dim handler As String = Guid.NewGuid().ToString("N")
                uploads(handler) = New MemoryStream()
                granted(handler) = Math.Min(Integer.Parse(args(1)), Integer.Parse(data.DocumentElement.GetAttribute("maxchunk")))
                Dim response As XmlElement = Reply("UploadHandler", handler)
                response.SetAttribute("ChunkSize", granted(handler).ToString())
                Return response
            Case "UploadFileChunk"
                If Not uploads.ContainsKey(args(1)) Then Return Refuse("Unknown upload handler.")
                Dim chunk As Byte() = Convert.FromBase64String(args(2))
                If chunk.Length > granted(args(1)) Then Return Refuse("Chunk larger than the granted size.")
                If Crc(chunk) <> Convert.ToUInt32(args(3), 16) Then
                    Dim retry As XmlElement = Refuse("Chunk checksum mismatch.")
                    retry.SetAttribute("tryagain", "true")
                    Return retry
                End If
                uploads(args(1)).Write(chunk, 0, chunk.Length)
                If args(4) <> "true" Then Return Reply()
                Return Reply("filehexcrc", Crc(uploads(args(1)).ToArray()).ToString("X"))
            Case "UploadDocumentWithHandler"
                If Not uploads.ContainsKey(args(2)) Then Return Refuse("Unknown upload handler.")
                Dim response As XmlElement = Store(args(1), uploads(args(2)).ToArray())
                uploads.Remove(args(2))
                Return response
        End Select
        Return Refuse("Unknown method: " & method)
    End Function

    ''' <summary>Checks a property row against its set: known fields, values of their type and length, required ones given.</summary>
    Private Function CheckRow(xml As String) As String
        Dim row As New XmlDocument()
        row.LoadXml(xml)
        Dim setElement As XmlElement = row.SelectSingleNode("//propertyset")
        Dim propertyset As XmlElement = FindPropertySet(setElement.GetAttribute("Name"))
        If propertyset Is Nothing Then Return "Property set not found: " & setElement.GetAttribute("Name")
        Dim values As XmlElement = setElement.SelectSingleNode("propertyrow")
        For Each value As XmlAttribute In values.Attributes
            Dim field As XmlElement = propertyset.SelectSingleNode("field[@FieldName=" & Quote(value.Name) & "]")
            If field Is Nothing Then Return "Unknown field: " & value.Name
            Dim ok As Boolean = True
            Select Case field.GetAttribute("DataType")
                Case "NUMBER"
                    ok = Decimal.TryParse(value.Value, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Nothing)
                Case "DATE"
                    ok = Date.TryParseExact(value.Value, "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing)
                Case "CHAR"
                    ok = value.Value.Length <= Integer.Parse(field.GetAttribute("DataLength"))
            End Select
            If Not ok And value.Value <> "" Then Return "Invalid value for " & value.Name & ": " & value.Value
        Next
        For Each field As XmlElement In propertyset.SelectNodes("field[@Required='TRUE']")
            If values.GetAttribute(field.GetAttribute("FieldName")) = "" Then Return "Required field missing: " & field.GetAttribute("FieldName")
        Next
        Return ""
    End Function

    Private Function Store(documentPath As String, content As Byte()) As XmlElement
        Dim document As String = FolderPath(documentPath)
        If document Is Nothing OrElse Not Directory.Exists(Path.GetDirectoryName(document)) Then Return Refuse("Folder not found: " & documentPath)
        File.WriteAllBytes(document, content)
        Return Reply()
    End Function

    ''' <summary>The local path of a server path that starts with a library, or Nothing.</summary>
    Private Function FolderPath(serverPath As String) As String
        Dim parts As String() = serverPath.Split(New Char() {"/"c, "\"c}, StringSplitOptions.RemoveEmptyEntries)
        If parts.Length = 0 OrElse FindLibrary(parts(0)) Is Nothing OrElse parts.Contains("..") Then Return Nothing
        Return Path.Combine(root, Path.Combine(parts))
    End Function

    Private Function FindLibrary(name As String) As XmlElement
        Return data.SelectSingleNode("/server/library[@name=" & Quote(name) & "]")
    End Function

    Private Function FindPropertySet(name As String) As XmlElement
        For Each propertyset As XmlElement In data.SelectNodes("//propertyset")
            If String.Equals(propertyset.GetAttribute("Name"), name, StringComparison.OrdinalIgnoreCase) Then Return propertyset
        Next
        Return Nothing
    End Function

    Private Function AccessLevel(library As XmlElement, userName As String) As String
        For Each access As XmlElement In library.SelectNodes("access")
            If String.Equals(access.GetAttribute("user"), userName, StringComparison.OrdinalIgnoreCase) Then Return access.GetAttribute("level")
        Next
        Return "No Access"
    End Function

    Private Function Crc(bytes As Byte()) As UInteger
        Return CUInt(crc32(0, bytes, CUInt(bytes.Length)))
    End Function

    Private Function Quote(text As String) As String
        If text.Contains("'") Then Return """" & text & """"
        Return "'" & text & "'"
    End Function

    Private Function Reply(Optional name As String = Nothing, Optional value As String = Nothing) As XmlElement
        Dim response As XmlElement = New XmlDocument().CreateElement("response")
        response.SetAttribute("success", "true")
        If name IsNot Nothing Then response.SetAttribute(name, value)
        Return response
    End Function

    Private Function Refuse(message As String) As XmlElement
        Dim response As XmlElement = Reply("error", message)
        response.SetAttribute("success", "false")
        Return response
    End Function

    Private Function Child(parent As XmlElement, name As String) As XmlElement
        Return parent.AppendChild(parent.OwnerDocument.CreateElement(name))
    End Function
End Module
