' STAND-IN for the BackupIx backup server: its accounts, computers, folders, files, versions and
' blocks, kept in memory and, when a state file is given, written to it after each change (see the
' top of Program.vb), and the work of each operation (codes: see the top of Program.vb).
' Names of folders and files arrive encrypted as hex and stay opaque; a file's folder path arrives
' in ServerInitialiseFileTransfer.fileDir as its names joined by "\".

<Serializable>
Friend Class Account
    Public Name, Password, Email As String
    Public Created As Date = DateTime.Now
    Public Expiration As Date? = Nothing
    Public Computers As New List(Of Computer)
End Class

<Serializable>
Friend Class Computer
    Public Id As Long
    Public Name As String
    Public Key As String = ""
    Public Quota As Long = 5368709120
    Public Backups As New List(Of Long)
    Public OpenBackup As Long
    Public Dirs As New List(Of Folder)
    Public Files As New List(Of BackedFile)
End Class

<Serializable>
Friend Class Folder
    Public Id, ParentId As Long
    Public Name As String
End Class

<Serializable>
Friend Class BackedFile
    Public Id, DirId As Long
    Public Name, Created As String
    Public Status As String = ""
    Public StatusDate As String = ""
    Public Versions As New List(Of Version)
End Class

<Serializable>
Friend Class Version
    Public Id As Long
    Public Number, FileLen, NumberOfBlocks As Integer
    Public Modified, Hash, Compression, Encryption As String
    Public Blocks As New Dictionary(Of Integer, Block)
    Public Function Complete() As Boolean
        Return Blocks.Count = NumberOfBlocks AndAlso Blocks.Values.All(Function(b) b.Data IsNot Nothing)
    End Function
End Class

<Serializable>
Friend Class Block
    Public Id, Size As Long
    Public Length As Integer
    Public Sha512, Ripemd, Encryption As String
    Public Data As String
End Class

Friend Module Store

    Friend ReadOnly Accounts As New List(Of Account)
    Private lastId As Long
    Private statePath As String

    ''' <summary>Carries on from the state file when it exists; Save writes it again.</summary>
    Public Sub Open(ByVal path As String)
        statePath = path
        If Not IO.File.Exists(path) Then Return
        Using stream As IO.Stream = IO.File.OpenRead(path)
            Dim state As Object() = New BinaryFormatter().Deserialize(stream)
            Accounts.AddRange(state(0))
            lastId = state(1)
        End Using
    End Sub

    Public Sub Save()
        If statePath Is Nothing Then Return
        Using stream As IO.Stream = IO.File.Create(statePath)
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(stream, New Object() {Accounts, lastId})
        End Using
    End Sub

    Private Function NewId() As Long
        lastId += 1
        Return lastId
    End Function

    Private Function Stamp(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    Private Function Same(ByVal x As String, ByVal y As String) As Boolean
        Return String.Equals(x, y, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function AddAccount(ByVal name As String, ByVal password As String, ByVal email As String) As Account
        Dim account As New Account With {.Name = name, .Password = password, .Email = email}
        Accounts.Add(account)
        Return account
    End Function

    ''' <summary>Control calls for tests: /control/expiration?user=U[&amp;date=yyyy-MM-dd]. Returns the HTTP status.</summary>
    Public Function Control(ByVal path As String, ByVal user As String, ByVal dateText As String) As Integer
        Dim account As Account = Accounts.FirstOrDefault(Function(x) x.Name = user)
        If Not Same(path, "/control/expiration") OrElse account Is Nothing Then Return 404
        Dim d As Date
        If String.IsNullOrEmpty(dateText) Then
            account.Expiration = Nothing
        ElseIf Date.TryParseExact(dateText, {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then
            account.Expiration = d
        Else
            Return 400
        End If
        Save()
        Return 200
    End Function

    Private Function PasswordRefused(ByVal password As String) As Boolean
        Return password.Length < 6 OrElse password.Any(Function(c) Char.IsWhiteSpace(c) OrElse Char.IsControl(c))
    End Function

    ''' <summary>
    ''' Does one operation. Returns a code (Long), an id (Long), a Record or a RecordArray.
    ''' </summary>
    Public Function Answer(ByVal method As String, ByVal a As Dictionary(Of String, String)) As Object
        Dim arg = Function(name As String) If(a.ContainsKey(name), a(name), "")
        Dim num = Function(name As String) As Long
                      Dim n As Long
                      Long.TryParse(arg(name), n)
                      Return n
                  End Function
        Dim username As String = arg("username")
        Dim password As String = If(a.ContainsKey("password"), a("password"), arg("passwordHash"))
        Dim computerName As String = arg("computerName")

        If method = "ServerRegisterUserComputer" Then
            If Accounts.Any(Function(x) Same(x.Name, username)) Then Return -40000L
            If arg("email") <> "" AndAlso Accounts.Any(Function(x) Same(x.Email, arg("email"))) Then Return -41000L
            If username.Length < 3 Then Return -10000L
            If Not Regex.IsMatch(username, "^[A-Za-z0-9._@-]+$") Then Return -11000L
            If password.Length < 6 Then Return -20000L
            If PasswordRefused(password) Then Return -21000L
            If Not Regex.IsMatch(arg("email"), "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then Return -30000L
            If computerName = "" Then Return -30L
            AddAccount(username, password, arg("email")).Computers.Add(New Computer With {.Id = NewId(), .Name = computerName})
            Return 1L
        End If

        Dim acc As Account = Accounts.FirstOrDefault(Function(x) x.Name = username AndAlso x.Password = password)
        If acc Is Nothing Then Return -3L
        Dim comp As Computer = acc.Computers.FirstOrDefault(Function(c) Same(c.Name, computerName))
        ' Operations on an id find it among all the account's computers.
        Dim allFiles = acc.Computers.SelectMany(Function(c) c.Files)
        Dim file As BackedFile = allFiles.FirstOrDefault(Function(f) f.Id = num("fileId"))

        Select Case method
            Case "ServerCheckUser"
                Return 1L
            Case "ServerCheckUserComputer"
                Return If(comp Is Nothing, 0L, 1L)
            Case "ServerRegisterComputer"
                If computerName = "" Then Return -30L
                If comp Is Nothing Then acc.Computers.Add(New Computer With {.Id = NewId(), .Name = computerName})
                Return 1L
            Case "ServerListComputer"
                Return New RecordArray("Computer", acc.Computers.Select(Function(c) New Record("Computer", "computerId", c.Id, "computerName", c.Name)))
            Case "ServerDeleteDir"
                Dim owner As Computer = acc.Computers.FirstOrDefault(Function(c) c.Dirs.Any(Function(d) d.Id = num("dirId")))
                If owner Is Nothing Then Return -10L
                If owner.Dirs.Any(Function(d) d.ParentId = num("dirId")) Then Return -30L
                If owner.Files.Any(Function(f) f.DirId = num("dirId")) Then Return -40L
                owner.Dirs.RemoveAll(Function(d) d.Id = num("dirId"))
                Return 1L
            Case "ServerListVersions"
                If file Is Nothing Then Return -10L
                Return New RecordArray("Version", file.Versions.OrderBy(Function(v) v.Number).Select(Function(v) New Record("Version",
                    "versionId", v.Id, "dateTimeModified", v.Modified, "numberOfBlocks", v.NumberOfBlocks, "transferComplete", If(v.Complete(), 1, 0),
                    "versionNumber", v.Number, "fileLen", v.FileLen, "fileHashCode", v.Hash, "compression", v.Compression, "encryption", v.Encryption)))
            Case "ServerBlockReceive"
                Dim v As Version = allFiles.SelectMany(Function(f) f.Versions).FirstOrDefault(Function(x) x.Id = num("versionId"))
                Dim n As Integer = CInt(num("blockNumber"))
                If v Is Nothing OrElse v.Hash <> arg("fileHashCode") OrElse Not v.Blocks.ContainsKey(n) OrElse v.Blocks(n).Data Is Nothing Then Return -10L
                Dim b As Block = v.Blocks(n)
                Return New Record("Block", "blockId", b.Id, "hashCodeRIPEMD160", b.Ripemd, "encryption", b.Encryption, "data", b.Data)
            Case "ServerDeleteFile", "ServerUndeleteFile", "ServerProtectFile", "ServerUnprotectFile", "ServerPurgeFile"
                If file Is Nothing Then Return -10L
                Return ChangeFile(method, file, CInt(num("versionsToKeep")))
        End Select

        ' The operations below work on the named computer.
        If comp Is Nothing Then Return -2L
        Select Case method
            Case "ServerChangePassword"
                If PasswordRefused(arg("newPassword")) Then Return -10L
                acc.Password = arg("newPassword")
                Return 1L
            Case "ServerRegisterPassphrase"
                If arg("encryptedComputerName") = "" Then Return -10L
                comp.Key = arg("encryptedComputerName")
                Return 1L
            Case "ServerCheckPassphrase"
                If comp.Key = "" Then Return -31L
                Return If(Same(comp.Key, arg("encryptedComputerName")), 1L, -30L)
            Case "ServerInitialiseBackup"
                If comp.Key = "" Then comp.Key = arg("encryptedComputerName")
                If Not Same(comp.Key, arg("encryptedComputerName")) Then Return -30L
                comp.OpenBackup = NewId()
                comp.Backups.Add(comp.OpenBackup)
                Return comp.OpenBackup
            Case "ServerInitialiseFileTransfer"
                If Not comp.Backups.Contains(num("backupId")) Then Return -10L
                If num("numberOfBlocks") < 0 Then Return -11L
                Return AddVersion(comp, arg("fileDir"), arg("fileName"), New Version With {.Id = NewId(), .FileLen = CInt(num("fileLen")),
                    .Modified = arg("dateTimeModified"), .NumberOfBlocks = CInt(num("numberOfBlocks")), .Hash = arg("fileHashCodeBase64"),
                    .Compression = arg("compression"), .Encryption = arg("encryption")})
            Case "ServerInitialiseBlockTransfer"
                Dim v As Version = comp.Files.SelectMany(Function(f) f.Versions).FirstOrDefault(Function(x) x.Id = num("versionId"))
                Dim n As Integer = CInt(num("blockNumber"))
                If v Is Nothing OrElse v.Hash <> arg("fileVersionHashCodeBase64") Then Return -10L
                If n < 1 OrElse n > v.NumberOfBlocks Then Return -12L
                Dim stored As Block = StoredBlocks(comp).FirstOrDefault(Function(b) b.Sha512 = arg("hashCodeSHA512Base64") AndAlso b.Ripemd = arg("hashCodeRIPEMD160Base64") AndAlso b.Length = num("blockLength") AndAlso b.Encryption = arg("encryption"))
                If stored IsNot Nothing Then
                    v.Blocks(n) = stored
                    Return -999L
                End If
                v.Blocks(n) = New Block With {.Id = NewId(), .Length = CInt(num("blockLength")), .Sha512 = arg("hashCodeSHA512Base64"), .Ripemd = arg("hashCodeRIPEMD160Base64"), .Encryption = arg("encryption")}
                Return v.Blocks(n).Id
            Case "ServerBlockTransfer"
                Dim b As Block = comp.Files.SelectMany(Function(f) f.Versions).SelectMany(Function(v) v.Blocks.Values).FirstOrDefault(Function(x) x.Id = num("blockId"))
                If b Is Nothing Then Return -10L
                If b.Ripemd <> arg("hashCodeRIPEMD160Base64") Then Return -11L
                Try
                    b.Size = Convert.FromBase64String(arg("blockBase64")).Length
                Catch ex As FormatException
                    Return -12L
                End Try
                b.Data = arg("blockBase64")
                Return 1L
            Case "ServerBackupComplete"
                If comp.OpenBackup = 0 Then Return -10L
                comp.OpenBackup = 0
                Return 1L
            Case "ServerEraseDeletedFiles"
                comp.Files.RemoveAll(Function(f) f.Status = "D")
                Return 1L
            Case "ServerListDir"
                Return New RecordArray("Directory", comp.Dirs.Select(Function(d) New Record("Directory", "dirId", d.Id, "dirName", d.Name, "parentDirId", d.ParentId)))
            Case "ServerListFiles"
                Return New RecordArray("File", comp.Files.Where(Function(f) f.DirId = num("dirId") AndAlso f.Status <> "D" AndAlso f.Versions.Count > 0).Select(Function(f) FileRecord(f)))
            Case "ServerListDeletedFiles"
                Return New RecordArray("DeletedFile", comp.Files.Where(Function(f) f.Status = "D").Select(Function(f) New Record("DeletedFile",
                    "dirId", f.DirId, "dirName", comp.Dirs.Where(Function(d) d.Id = f.DirId).Select(Function(d) d.Name).FirstOrDefault(),
                    "fileId", f.Id, "fileName", f.Name, "status", f.Status, "dateTimeStatus", f.StatusDate,
                    "dateTimeModified", f.Versions.Last().Modified, "fileLen", f.Versions.Last().FileLen)))
            Case "ServerGetComputerInfo"
                Return New Record("ComputerInfo", "computerId", comp.Id, "quota", comp.Quota, "expirationDate", Stamp(If(acc.Expiration, acc.Created)),
                    "numberOfFiles", CLng(comp.Files.Count), "totalFileVolume", StoredBlocks(comp).Sum(Function(b) b.Size), "encryptedComputerName", comp.Key)
        End Select
        Throw New InvalidOperationException("Opération inconnue : " & method)
    End Function

    ''' <summary>The distinct blocks of a computer whose data has arrived.</summary>
    Private Function StoredBlocks(ByVal comp As Computer) As IEnumerable(Of Block)
        Return comp.Files.SelectMany(Function(f) f.Versions).SelectMany(Function(v) v.Blocks.Values).Where(Function(b) b.Data IsNot Nothing).Distinct()
    End Function

    Private Function AddVersion(ByVal comp As Computer, ByVal fileDir As String, ByVal fileName As String, ByVal v As Version) As Long
        Dim parentId As Long = 0
        For Each part As String In fileDir.Split("\"c).Where(Function(p) p <> "")
            Dim folder As Folder = comp.Dirs.FirstOrDefault(Function(d) d.ParentId = parentId AndAlso Same(d.Name, part))
            If folder Is Nothing Then
                folder = New Folder With {.Id = NewId(), .ParentId = parentId, .Name = part}
                comp.Dirs.Add(folder)
            End If
            parentId = folder.Id
        Next
        Dim file As BackedFile = comp.Files.FirstOrDefault(Function(f) f.DirId = parentId AndAlso Same(f.Name, fileName))
        If file Is Nothing Then
            file = New BackedFile With {.Id = NewId(), .DirId = parentId, .Name = fileName, .Created = Stamp(DateTime.Now)}
            comp.Files.Add(file)
        End If
        ' A file backed up again exists again.
        If file.Status = "D" Then file.Status = ""
        v.Number = If(file.Versions.Count = 0, 1, file.Versions.Max(Function(x) x.Number) + 1)
        file.Versions.Add(v)
        Return v.Id
    End Function

    Private Function FileRecord(ByVal f As BackedFile) As Record
        Dim v As Version = f.Versions.OrderBy(Function(x) x.Number).Last()
        Return New Record("File", "fileId", f.Id, "fileName", f.Name, "versionId", v.Id, "dateTimeCreated", f.Created,
            "dateTimeModified", v.Modified, "fileLen", v.FileLen, "versionNumber", v.Number, "status", f.Status, "dateTimeStatus", f.StatusDate)
    End Function

    ''' <summary>Status changes ("" normal, "D" deleted, "P" protected) and purge.</summary>
    Private Function ChangeFile(ByVal method As String, ByVal file As BackedFile, ByVal versionsToKeep As Integer) As Long
        Dim status As String = file.Status
        Select Case method
            Case "ServerDeleteFile"
                If status = "P" Then Return -20L
                status = "D"
            Case "ServerUndeleteFile"
                If status = "D" Then status = ""
            Case "ServerProtectFile"
                If status = "D" Then Return -21L
                status = "P"
            Case "ServerUnprotectFile"
                If status = "P" Then status = ""
            Case "ServerPurgeFile"
                If status = "P" Then Return -20L
                If versionsToKeep < 1 Then Return -11L
                file.Versions = file.Versions.OrderByDescending(Function(v) v.Number).Take(versionsToKeep).OrderBy(Function(v) v.Number).ToList()
        End Select
        If status <> file.Status Then
            file.Status = status
            file.StatusDate = Stamp(DateTime.Now)
        End If
        Return 1L
    End Function

End Module
