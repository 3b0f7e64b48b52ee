' STAND-IN for the BackupIx backup server (the SOAP web services that LibraryIx's
' webservice/*/Reference.vb clients call). The real server cannot be had; this small program does
' its work in memory. Not for production.
'
' Start:   mono BackupServer.exe [PORT] [--state=FILE] [user:password ...]
'          PORT defaults to 8089. It listens on http://localhost:PORT/ and http://127.0.0.1:PORT/ and
'          answers the method element of the SOAP body, whatever the URL path. Each user:password
'          given creates an account unless it exists (standing in for the sign-up site, no e-mail,
'          no checks).
' State:   without --state everything is forgotten when it stops. With it, the state (accounts,
'          computers, keys, folders, files, versions, blocks, trash, last id) is read from FILE when
'          it exists and written to FILE after each call that changes something. Delete FILE to
'          start afresh.
' Wire:    SOAP 1.1 RPC/encoded as Mono's SoapHttpClientProtocol sends it. Parameters are read by
'          element name (Mono leaves out a parameter that is Nothing). The answer is
'          <tns:MethodResponse> in the request's namespace with one element, "rc" ("fileId" for
'          ServerInitialiseBackup and ServerInitialiseFileTransfer), typed xsd:long or xsd:int as in
'          Reference.vb; records and arrays (soapenc:arrayType) carry xsi:type tns:Computer etc.
' Billing: the expiration date is billing. It is the account's creation date (unpaid) unless a
'          test sets it with this control call (tests only):
'              GET http://localhost:PORT/control/expiration?user=U&date=yyyy-MM-dd
'          (without date: back to unpaid). It answers "OK", or 404 / 400.
'
' Return codes (rc). Every call checks username + password (or passwordHash) first.
'   Common: -3 wrong username or password, -2 computer not registered for this account.
'   ServerCheckUser                1 ok
'   ServerCheckUserComputer        1 computer registered for this account, 0 not registered
'   ServerRegisterUserComputer     1 ok (account + computer), -40000 username exists, -41000 e-mail
'                                  exists, -10000 username under 3 chars, -11000 username not
'                                  [A-Za-z0-9._@-], -20000 password under 6 chars, -21000 password
'                                  with blanks, -30000 bad e-mail, -30 no computer name
'   ServerRegisterComputer         1 ok (also when already registered), -30 no computer name
'   ServerChangePassword           1 ok, -10 new password refused (rules as above)
'   ServerRegisterPassphrase       1 ok (stores the encrypted computer name), -10 empty
'   ServerCheckPassphrase          1 same as stored, -30 differs, -31 none stored yet
'   ServerInitialiseBackup         backupId > 0 (stores the key if none yet), -30 key differs
'   ServerInitialiseFileTransfer   versionId > 0, -10 unknown backupId, -11 numberOfBlocks < 0
'   ServerInitialiseBlockTransfer  blockId > 0, -999 same block (hashes, length, encryption) already
'                                  stored for this computer: linked, nothing to send; -10 unknown
'                                  version or other file hash; -12 blockNumber out of 1..numberOfBlocks
'   ServerBlockTransfer            1 ok, -10 unknown block, -11 RIPEMD160 differs from the
'                                  initialisation's, -12 data not Base64
'   ServerBackupComplete           1 ok, -10 no backup open
'   ServerDeleteDir                1 ok, -30 holds folders, -40 holds files (trash included), -10 unknown
'   ServerDeleteFile               1 ok, -20 protected, -10 unknown
'   ServerUndeleteFile             1 ok, -10 unknown          ServerUnprotectFile  1 ok, -10 unknown
'   ServerProtectFile              1 ok, -21 deleted, -10 unknown
'   ServerPurgeFile                1 ok (keeps the newest versionsToKeep), -20 protected, -11
'                                  versionsToKeep < 1, -10 unknown
'   ServerEraseDeletedFiles        1 ok (erases the computer's files with status "D")
'   Operations that answer a record or an array (ServerListComputer, ServerListDir, ServerListFiles,
'   ServerListVersions, ServerListDeletedFiles, ServerGetComputerInfo, ServerBlockReceive) answer a
'   SOAP fault (HTTP 500, faultstring "Erreur <code>") instead of a code.
'   Operations on an id (dir, file, version) look it up among all computers of the account.
Module Program

    Private ReadOnly LongResults As String() = {"ServerBackupComplete", "ServerChangePassword", "ServerCheckPassphrase", "ServerCheckUser", "ServerCheckUserComputer", "ServerInitialiseBackup", "ServerInitialiseBlockTransfer", "ServerInitialiseFileTransfer", "ServerRegisterComputer", "ServerRegisterPassphrase", "ServerRegisterUserComputer"}
    Private ReadOnly IntegerResults As String() = {"ServerBlockTransfer", "ServerDeleteDir", "ServerDeleteFile", "ServerEraseDeletedFiles", "ServerProtectFile", "ServerPurgeFile", "ServerUndeleteFile", "ServerUnprotectFile"}
    Private ReadOnly RecordResults As String() = {"ServerListComputer", "ServerListDir", "ServerListFiles", "ServerListVersions", "ServerListDeletedFiles", "ServerGetComputerInfo", "ServerBlockReceive"}

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        For Each stateFile As String In args.Skip(1).Where(Function(x) x.StartsWith("--state="))
            Store.Open(stateFile.Substring(8))
        Next
        For Each account As String In args.Skip(1).Where(Function(x) Not x.StartsWith("--state="))
            Dim i As Integer = account.IndexOf(":"c)
            If i > 0 AndAlso Not Store.Accounts.Any(Function(x) x.Name = account.Substring(0, i)) Then Store.AddAccount(account.Substring(0, i), account.Substring(i + 1), "")
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Serveur de sauvegarde (remplaçant) à l'écoute sur le port " & port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Serve(context)
            Catch ex As Exception
                Console.WriteLine("Erreur : " & ex.Message)
                context.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Serve(ByVal context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        If request.Url.AbsolutePath.StartsWith("/control/", StringComparison.OrdinalIgnoreCase) Then
            Dim status As Integer = Store.Control(request.Url.AbsolutePath, request.QueryString("user"), request.QueryString("date"))
            Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") & " " & request.Url.PathAndQuery & " -> " & status)
            Send(context, status, "text/plain", If(status = 200, "OK", "Erreur"))
            Return
        End If
        Dim body As String
        Using reader As New IO.StreamReader(request.InputStream, Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using
        Dim method As String = "?"
        Dim result As Object
        Dim answer As String
        Try
            Dim doc As New XmlDocument()
            doc.LoadXml(body)
            Dim soapBody As XmlElement = Elements(doc.DocumentElement).First(Function(e) e.LocalName = "Body")
            Dim call_ As XmlElement = Elements(soapBody).First()
            method = call_.LocalName
            If Not LongResults.Concat(IntegerResults).Concat(RecordResults).Contains(method) Then Throw New InvalidOperationException("Opération inconnue : " & method)
            Dim a As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each p As XmlElement In Elements(call_)
                a(p.LocalName) = ValueOf(soapBody, p)
            Next
            result = Store.Answer(method, a)
            If Not RecordResults.Contains(method) AndAlso Not method.StartsWith("ServerCheck") Then Store.Save()
            If TypeOf result Is Long AndAlso RecordResults.Contains(method) Then
                answer = Fault("Erreur " & result)
            Else
                If IntegerResults.Contains(method) Then result = CInt(result)
                Dim name As String = If(method = "ServerInitialiseBackup" OrElse method = "ServerInitialiseFileTransfer", "fileId", "rc")
                answer = Envelope(call_.NamespaceURI, "<tns:" & method & "Response>" & Encode(name, result) & "</tns:" & method & "Response>")
            End If
        Catch ex As Exception
            result = ex.Message
            answer = Fault(ex.Message)
        End Try
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") & " " & method & " -> " & Describe(result))
        Send(context, If(answer.Contains("<soap:Fault>"), 500, 200), "text/xml; charset=utf-8", answer)
    End Sub

    Private Function Elements(ByVal node As XmlNode) As IEnumerable(Of XmlElement)
        Return node.ChildNodes.OfType(Of XmlElement)()
    End Function

    ' A parameter's text; a multi-reference (href="#id") is followed to its element in the body.
    Private Function ValueOf(ByVal soapBody As XmlElement, ByVal p As XmlElement) As String
        Dim href As String = p.GetAttribute("href")
        If href.StartsWith("#") Then
            p = Elements(soapBody).FirstOrDefault(Function(e) e.GetAttribute("id") = href.Substring(1))
            If p Is Nothing Then Return ""
        End If
        Return p.InnerText
    End Function

    Private Function Encode(ByVal name As String, ByVal value As Object) As String
        If TypeOf value Is Long Then Return "<" & name & " xsi:type=""xsd:long"">" & value & "</" & name & ">"
        If TypeOf value Is Integer Then Return "<" & name & " xsi:type=""xsd:int"">" & value & "</" & name & ">"
        If TypeOf value Is String Then Return "<" & name & " xsi:type=""xsd:string"">" & Security.SecurityElement.Escape(value) & "</" & name & ">"
        Dim text As New StringBuilder()
        If TypeOf value Is RecordArray Then
            Dim list As RecordArray = value
            text.Append("<" & name & " xsi:type=""soapenc:Array"" soapenc:arrayType=""tns:" & list.TypeName & "[" & list.Items.Count & "]"">")
            For Each item As Record In list.Items
                text.Append(Encode("item", item))
            Next
        Else
            Dim item As Record = value
            text.Append("<" & name & " xsi:type=""tns:" & item.TypeName & """>")
            For i As Integer = 0 To item.Fields.Length - 1 Step 2
                text.Append(Encode(item.Fields(i), If(item.Fields(i + 1), "")))
            Next
        End If
        Return text.Append("</" & name & ">").ToString()
    End Function

    Private Function Envelope(ByVal ns As String, ByVal content As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:soapenc=""http://schemas.xmlsoap.org/soap/encoding/"" " &
            "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""" & If(ns = "", "", " xmlns:tns=""" & Security.SecurityElement.Escape(ns) & """") & ">" &
            "<soap:Body soap:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">" & content & "</soap:Body></soap:Envelope>"
    End Function

    Private Function Fault(ByVal message As String) As String
        Return Envelope("", "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Security.SecurityElement.Escape(message) & "</faultstring></soap:Fault>")
    End Function

    Private Function Describe(ByVal result As Object) As String
        If TypeOf result Is RecordArray Then Return CType(result, RecordArray).Items.Count & " " & CType(result, RecordArray).TypeName
        If TypeOf result Is Record Then Return CType(result, Record).TypeName
        Return CStr(result)
    End Function

    Private Sub Send(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal contentType As String, ByVal text As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(text)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module

''' <summary>A SOAP record: its type name (Computer, Directory, ...) and its fields as name, value pairs.</summary>
Friend Class Record
    Public ReadOnly TypeName As String
    Public ReadOnly Fields As Object()
    Public Sub New(ByVal typeName As String, ByVal ParamArray fields As Object())
        Me.TypeName = typeName
        Me.Fields = fields
    End Sub
End Class

Friend Class RecordArray
    Public ReadOnly TypeName As String
    Public ReadOnly Items As List(Of Record)
    Public Sub New(ByVal typeName As String, ByVal items As IEnumerable(Of Record))
        Me.TypeName = typeName
        Me.Items = items.ToList()
    End Sub
End Class
