Imports System.Security.Cryptography
Imports LibraryIx
Imports LibraryIx.WebServices

''' <summary>
''' LibraryIx's jobs, through its own calls, against the server stand-in (see TestSupport).
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' The passphrase behind every upload; Key.ToUpper() serves as a wrong passphrase in the
    ''' negative cases.
    ''' </summary>
    Private Const Key As String = "0123456789abcdefghijklmnopqrstuv"
    Private ReadOnly pc As String = Environment.MachineName
    ''' <summary>
    ''' Each test instance gets its own working folder from Prepare for the files it writes.
    ''' </summary>
    Private ReadOnly dir As String = TestSupport.Prepare()

    Private Shared ReadOnly random As New Random()

    Private Shared Function RandomBytes(ByVal count As Integer) As Byte()
        ' An array of count bytes (data(count - 1) has upper bound count - 1), filled with random
        ' values.
        Dim data(count - 1) As Byte
        random.NextBytes(data)
        Return data
    End Function

    ''' <summary>
    ''' This computer's name encrypted with the passphrase and hex encoded is the token the server
    ''' stores for the passphrase; a different passphrase gives a different token, which
    ''' ServerCheckPassphrase rejects.
    ''' </summary>
    Private Shared Function EncryptedName(ByVal passphrase As String) As String
        Return Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(passphrase, Utilities.string2byte(Environment.MachineName)))
    End Function

    ' Backs up content as L\folder\name the way the backup service does: gzip, blocks of 128 bytes
    ' (encrypted with the computer's passphrase when asked), MD5 as RestoreEngine checks it (of
    ' hashedContent when given, as a damaged backup would declare it); with compression "NONE" the
    ' content is stored as it is.
    Private Function Upload(ByVal folder As String, ByVal name As String, ByVal content As Byte(), ByVal encrypt As Boolean, ByRef hash As String, ByRef blocks As Integer, Optional ByVal hashedContent As Byte() = Nothing, Optional ByVal compression As String = "GZIP") As Long
        ' RestoreEngine decrypts blocks with the local passphrase, so it must match the Key used
        ' to encrypt them below.
        UserInfos.SetLocalPassphrase(Key)
        ' Other tests change this computer's passphrase on the server: this one's first
        ServerRegisterPassphrase(User, Pass, pc, EncryptedName(Key))
        File.WriteAllBytes(Path.Combine(dir, "up"), content)
        Assert.True(Utilities.CompressFile(Path.Combine(dir, "up"), Path.Combine(dir, "up.gz")))
        ' The file is always compressed, but the compressed bytes are sent only for "GZIP";
        ' otherwise the raw content is split into blocks.
        Dim gz As Byte() = If(compression = "GZIP", File.ReadAllBytes(Path.Combine(dir, "up.gz")), content)
        ' The MD5 is turned into hex text, then into ASCII bytes, and hash is those bytes in
        ' Base64; giving hashedContent makes the declared MD5 differ from the real content.
        Dim hex As Byte() = Text.Encoding.ASCII.GetBytes(Utilities.byte2hex(MD5.Create().ComputeHash(If(hashedContent, content))))
        Dim encryption As String = If(encrypt, "RIJND", "NONE")
        hash = Convert.ToBase64String(hex)
        ' Ceiling division: 300 bytes give (300 + 127) \ 128 = 3 blocks of 128, 128 and 44 bytes;
        ' 0 bytes give 0 blocks.
        blocks = (gz.Length + 127) \ 128
        Dim backupId As Long = New webservice.ServerInitialiseBackup.filewsdl().ServerInitialiseBackup(User, Pass, pc, EncryptedName(Key))
        ' The "L\" prefix files the folder under a top folder "L", which the file listing test
        ' finds as its parent; both sizes, the block count, the hash and both method names are
        ' declared before any block is sent.
        Dim versionId As Long = New webservice.ServerInitialiseFileTransfer.filewsdl().ServerInitialiseFileTransfer(User, Pass, pc, backupId, name, "L\" & folder, content.Length, "2024-01-01 10:00:00", gz.Length, blocks, hash, compression, encryption)
        For i As Integer = 1 To blocks
            ' Block i holds bytes (i - 1) * 128 up to i * 128 - 1, and the last block holds what
            ' is left.
            Dim block As Byte() = gz.Skip((i - 1) * 128).Take(128).ToArray()
            ' Each block is encrypted on its own, so the length, SHA-512 and RIPEMD-160 sent for
            ' it are those of the encrypted bytes.
            If encrypt Then block = SymetricEncryption.encryptRijndaelWithPassPhrase(Key, block)
            Dim sha As Byte() = SHA512.Create().ComputeHash(block), ripe As Byte() = RIPEMD160.Create().ComputeHash(block)
            Dim blockId As Long
            ' Two steps for each block: the first registers its number, size and hashes and
            ' returns blockId, and the second sends the data under that id.
            Assert.Equal(ServerInitialiseBlockTransferReturnCode.Ok, ServerInitialiseBlockTransfer(User, Pass, versionId, hex, i, block.Length, sha, ripe, encryption, blockId))
            Assert.Equal(ServerBlockTransferReturnCode.Ok, ServerBlockTransfer(User, Pass, blockId, sha, ripe, "GZIP", block))
        Next
        ' Closes the backup session opened at the start; the server answers 1 when it succeeds.
        Assert.Equal(1L, New webservice.ServerBackupComplete.filewsdl().ServerBackupComplete(User, Pass, pc, "1"))
        Return versionId
    End Function

    <Fact>
    Public Sub SettingsAreInitialisedStoredAndReadBack()
        ' Initialising resets every setting to its default, such as VersionsToKeep "3" and
        ' BlockSize 262144.
        Assert.True(SettingManager.InitialiseApplicationSettings())
        Assert.Equal("3", SettingManager.GetApplicationSetting("VersionsToKeep"))
        Assert.Equal(262144.0, SettingManager.GetApplicationSettingDbl("BlockSize"))
        ' An unknown setting reads as "" instead of failing.
        Assert.Equal("", SettingManager.GetApplicationSetting("NoSuchSetting"))
        ' A value that is not a date is still stored; reading it as a date gives year 1753 and
        ' reading it as a number gives 0, without an exception.
        Assert.True(SettingManager.SetApplicationSetting("LastBackupStart", "pas une date"))
        Assert.Equal(1753, SettingManager.GetApplicationSettingDate("LastBackupStart").Year)
        Assert.Equal(0.0, SettingManager.GetApplicationSettingDbl("LastBackupStart"))
    End Sub

    <Fact>
    Public Sub FolderAndPassphraseListsRoundTrip()
        Dim folders As New System.Collections.ObjectModel.Collection(Of DirectoryToBackup)
        folders.Add(New DirectoryToBackup With {.directoryName = "c:\docs", .includeSubDirectories = True, .versions = 3})
        folders.Add(New DirectoryToBackup With {.directoryName = "d:\images", .versions = 1, .encryption = True})
        ' The separators ";" and "#" and an escaped-looking "%3B" in a folder name have to survive
        ' the round trip unchanged.
        folders.Add(New DirectoryToBackup With {.directoryName = "e:\do;re#mi %3B", .versions = 2})
        Dim folderList As New DirectoryListManager
        folderList.SaveDirectoryList(folders)
        Assert.Equal(3, folderList.CountDirectories())
        Dim back = folderList.GetDirectoryList()
        ' Assert.Equal compares the two collections item by item, in order.
        Assert.Equal(folders, back)
        ' A stored list that does not parse counts no folder
        SettingManager.SetApplicationSetting("DirectoryList", "c:\docs")
        Assert.Equal(0, folderList.CountDirectories())

        SettingManager.SetApplicationSetting("ComputerList", "")
        Dim computers As New ComputerListManager
        Assert.Equal("", computers.GetComputerPassphrase("PC1"))
        computers.SetComputerPassphrase("PC1", "ancienne")
        computers.SetComputerPassphrase("PC2", "deux")
        ' Setting PC1 a second time leaves only the later passphrase readable.
        computers.SetComputerPassphrase("PC1", "nouvelle")
        computers.SetComputerPassphrase("PC3", "t;r#o%23is")
        Assert.Equal("nouvelle", computers.GetComputerPassphrase("PC1"))
        Assert.Equal("deux", computers.GetComputerPassphrase("PC2"))
        Assert.Equal("t;r#o%23is", computers.GetComputerPassphrase("PC3"))
        ' The stored list holds only uppercase hex digits, so the special characters in PC3's
        ' passphrase never appear in it as they are.
        Assert.Matches("^[0-9A-F]+$", SettingManager.GetApplicationSetting("ComputerList"))
    End Sub

    <Fact>
    Public Sub LocalCredentialsAreStoredEncrypted()
        UserInfos.SetLocalUsername("jean")
        UserInfos.SetLocalPassword("secret")
        Assert.Equal("jean", UserInfos.GetLocalUsername())
        Assert.Equal("secret", UserInfos.GetLocalPassword())
        ' The password setting holds only hex digits, never the plain password.
        Assert.Matches("^[0-9A-F]+$", SettingManager.GetApplicationSetting("Password"))
        ' A short passphrase fails the check, while Key passes it.
        Assert.False(UserInfos.CheckPassphrase("courte"))
        Assert.True(UserInfos.CheckPassphrase(Key))
        UserInfos.SetLocalPassphrase(Key)
        Assert.Equal(Key, UserInfos.GetLocalPassphrase())
    End Sub

    <Fact>
    Public Sub EncryptionAndHex()
        Dim data As Byte() = {0, 1, 163, 255}
        ' Two uppercase hex digits per byte: 163 gives A3 and 255 gives FF.
        Assert.Equal("0001A3FF", Utilities.byte2hex(data))
        Assert.Equal(data, Utilities.hex2byte("0001A3FF"))
        ' Odd-length input and non-hex digits both return Nothing rather than throwing.
        Assert.Null(Utilities.hex2byte("ABC"))
        Assert.Null(Utilities.hex2byte("0G"))
        Dim secret As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(Key, data)
        Assert.NotEqual(data, secret)
        Assert.Equal(data, SymetricEncryption.decryptRijndaelWithPassPhrase(Key, secret))
        ' Decrypting with the key in uppercase does not give the original bytes back.
        Assert.NotEqual(data, SymetricEncryption.decryptRijndaelWithPassPhrase(Key.ToUpper(), secret))
        Assert.Equal(data, SymetricEncryption.DecodeHexStringToByteArray(SymetricEncryption.EncodeByteArrayToHexString(data)))
        ' The string and byte conversions keep accented characters through a round trip.
        Assert.Equal("été", Utilities.byte2string(Utilities.string2byte("été")))
    End Sub

    <Fact>
    Public Sub FileCompressionAndPaths()
        Dim source As String = Path.Combine(dir, "plain.txt")
        File.WriteAllText(source, New String("a"c, 5000))
        Assert.True(Utilities.CompressFile(source, source & ".gz"))
        ' 5000 repeated characters compress to fewer than 5000 bytes.
        Assert.True(New FileInfo(source & ".gz").Length < 5000)
        Assert.True(Utilities.DecompressFile(source & ".gz", source & ".back"))
        Assert.Equal(File.ReadAllText(source), File.ReadAllText(source & ".back"))
        ' A file that is not gzip makes DecompressFile return False.
        Assert.False(Utilities.DecompressFile(source, source & ".bad"))
        ' Both backslash and slash act as separators; a name without one is returned whole, and
        ' the path part has no trailing separator.
        Assert.Equal("escape.hlp", Utilities.GetFileName("c:\winnt\system32\escape.hlp"))
        Assert.Equal("escape.hlp", Utilities.GetFileName("escape.hlp"))
        Assert.Equal("c:\winnt\system32", Utilities.GetFilePath("c:\winnt\system32\escape.hlp"))
        Assert.Equal("escape.hlp", Utilities.GetFileName("/home/jean/escape.hlp"))
        Assert.Equal("/home/jean", Utilities.GetFilePath("/home/jean/escape.hlp"))
        ' 2097152 is 2 × 1048576, so it is shown as "2 Mo".
        Assert.Equal("2 Mo", Utilities.FormatFileSize(2097152))
    End Sub

    <Fact>
    Public Sub LogKeepsDebugEntriesOnlyInDebugMode()
        ' Deleting the log first means only the lines written by this test are counted.
        File.Delete(Path.Combine(dir, "BackupIx.log"))
        ' Before DebugMode is "1", the DEBUG line is dropped while the ERROR line is kept; after
        ' it, DEBUG lines are written too, so two lines are expected.
        Utilities.Log("DEBUG", "cachée")
        Utilities.Log("ERROR", "montrée")
        SettingManager.SetApplicationSetting("DebugMode", "1")
        Utilities.Log("DEBUG", "tracée")
        Dim log As New LogManager, lines As New List(Of String)
        ' ReadLogFile returns one line per call and Nothing once the file is exhausted.
        Dim line As String = log.ReadLogFile()
        While line IsNot Nothing
            lines.Add(line)
            line = log.ReadLogFile()
        End While
        Assert.Equal(2, lines.Count)
        Assert.EndsWith(" ERROR montrée", lines(0))
        Assert.EndsWith(" DEBUG tracée", lines(1))
    End Sub

    <Fact>
    Public Sub ServerInfosTestsConnectionSpeedAndComputerInfo()
        Dim message As String = Nothing, speed As Double
        ' A successful connection test leaves message empty.
        Assert.True(ServerInfos.TestServerConnection(message))
        Assert.Equal("", message)
        Assert.True(ServerInfos.TestUploadSpeed(speed))
        Assert.True(speed > 0)
        ' The server root is the scheme, host and port of the ServerCheckUser address.
        Dim server As String = New Uri(LibraryIx.My.MySettings.Default.BackupIx_webservice_ServerCheckUser_filewsdl).GetLeftPart(UriPartial.Authority)
        Using web As New Net.WebClient
            ' This request must answer "OK"; GetComputerInfo then has to report an expiration date
            ' containing 2030.
            Assert.Equal("OK", web.DownloadString(server & "/control/expiration?user=" & User & "&date=2030-06-30").Trim())
        End Using
        Assert.True(ServerInfos.GetComputerInfo())
        Assert.Contains("2030", SettingManager.GetApplicationSetting("ServerExpirationDate"))
        Assert.NotEqual("0", SettingManager.GetApplicationSetting("ServerQuota"))
        ' With a wrong local password the connection test fails and fills message.
        UserInfos.SetLocalPassword("faux!!")
        Assert.False(ServerInfos.TestServerConnection(message))
        Assert.NotEqual("", message)
    End Sub

    <Fact>
    Public Sub AccountCallsReachTheServer()
        Dim other As String = "lib" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Assert.Equal(ServerRegisterUserComputerReturnCode.Ok, ServerRegisterUserComputer(other, Pass, other & "@example.com"))
        ' Registering the same name again fails as already existing, even with a different mail
        ' address.
        Assert.Equal(ServerRegisterUserComputerReturnCode.ServerErrorUsernameAlreadyExist, ServerRegisterUserComputer(other, Pass, other & "@example.org"))
        Assert.Equal(ServerRegisterComputerReturnCode.Ok, ServerRegisterComputer(User, Pass))
        Assert.Equal(ServerCheckUserReturnCode.Ok, ServerCheckUser(User, Pass, ""))
        Assert.Equal(ServerCheckUserReturnCode.ServerErrorCheckUsername, ServerCheckUser(User, "faux!!", ""))
        ' NO because this computer was registered on the account two lines earlier.
        Assert.Equal(ServerCheckUserComputerReturnCode.NO, ServerCheckUserComputer(User, Pass))
        Assert.Contains(pc, ServerListComputer(User, Pass).Select(Function(c) c.computerName))
        Assert.Equal(ServerChangePasswordReturnCode.Ok, ServerChangePassword(User, Pass, "autre12"))
        Assert.Equal(ServerCheckUserReturnCode.Ok, ServerCheckUser(User, "autre12", ""))
        ' The password is changed back at once, so that later calls with Pass keep working.
        Assert.Equal(ServerChangePasswordReturnCode.Ok, ServerChangePassword(User, "autre12", Pass))
        Assert.Equal(ServerRegisterPassphraseReturnCode.Ok, ServerRegisterPassphrase(User, Pass, pc, EncryptedName(Key)))
        Assert.Equal(ServerCheckPassphraseReturnCode.Ok, ServerCheckPassphrase(User, Pass, pc, EncryptedName(Key)))
        Assert.Equal(ServerCheckPassphraseReturnCode.ServerErrorWrongPassphrase, ServerCheckPassphrase(User, Pass, pc, EncryptedName(Key.ToUpper())))
    End Sub

    <Fact>
    Public Sub FileCallsReachTheServer()
        Dim folder As String = Guid.NewGuid().ToString("N"), name As String = "fichier", hash As String = Nothing, blocks As Integer
        ' Two uploads under the same folder and name become two versions of one file; hash and
        ' blocks keep the second upload's values.
        Upload(folder, name, RandomBytes(200), True, hash, blocks)
        Dim versionId As Long = Upload(folder, name, RandomBytes(300), True, hash, blocks)
        Dim folders = ServerListDir(User, Pass, pc)
        Dim top = folders.Single(Function(d) d.dirName = "L"), sub1 = folders.Single(Function(d) d.dirName = folder)
        Assert.Equal(top.dirId, sub1.parentDirId)
        Dim fileId As Long = ServerListFiles(User, Pass, pc, sub1.dirId).Single().fileId
        Assert.Equal(2, ServerListVersions(User, Pass, pc, fileId).Length)
        ' Purging down to 1 version keeps only the latest one, whose id and hash must be the
        ' second upload's.
        Assert.True(ServerPurgeFile(User, Pass, fileId, name, 1))
        Dim kept = ServerListVersions(User, Pass, pc, fileId).Single()
        Assert.Equal(versionId, kept.versionId)
        Assert.Equal(hash, kept.fileHashCode)
        Assert.Equal("RIJND", ServerBlockReceive(User, Pass, versionId, hash, blocks).encryption)
        ' A wrong password makes ServerBlockReceive return Nothing.
        Assert.Null(ServerBlockReceive(User, "faux!!", versionId, hash, 1))

        Assert.Equal(ServerProtectFileReturnCode.Ok, ServerProtectFile(User, Pass, pc, fileId, name))
        ' A protected file cannot be deleted until it is unprotected; a deleted file appears in
        ' the deleted list and can be undeleted.
        Assert.Equal(ServerDeleteFileReturnCode.ServerErrorFileProtected, ServerDeleteFile(User, Pass, pc, fileId, name))
        Assert.Equal(ServerUnprotectFileReturnCode.Ok, ServerUnprotectFile(User, Pass, pc, fileId, name))
        Assert.Equal(ServerDeleteFileReturnCode.Ok, ServerDeleteFile(User, Pass, pc, fileId, name))
        Assert.Contains(fileId, ServerListDeletedFiles(User, Pass, pc).Select(Function(f) f.fileId))
        Assert.Equal(ServerUndeleteFileReturnCode.Ok, ServerUndeleteFile(User, Pass, pc, fileId, name))
        Assert.Equal(ServerDeleteFileReturnCode.Ok, ServerDeleteFile(User, Pass, pc, fileId, name))
        ' The folder still holds the deleted file and "L" still holds the folder, so both
        ' deletions are refused until ServerEraseDeletedFiles removes the file.
        Assert.Equal(ServerDeleteDirReturnCode.ServerErrorDirHasFiles, ServerDeleteDir(User, Pass, sub1.dirId, folder))
        Assert.Equal(ServerDeleteDirReturnCode.ServerErrorDirHasFolders, ServerDeleteDir(User, Pass, top.dirId, "L"))
        Assert.True(ServerEraseDeletedFiles(User, Pass, pc))
        Assert.Equal(ServerDeleteDirReturnCode.Ok, ServerDeleteDir(User, Pass, sub1.dirId, folder))
    End Sub

    <Fact>
    Public Sub ProxyFromTheSettingsCarriesTheCalls()
        ' Port 0 lets the system choose a free port, which the proxy settings then point at.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        For Each setting As String() In {New String() {"ProxyNeeded", "1"}, New String() {"ProxyServer", "127.0.0.1"}, New String() {"ProxyPort", CStr(CType(listener.LocalEndpoint, Net.IPEndPoint).Port)}, New String() {"ProxyUsername", "pu"}, New String() {"ProxyPassWord", "pp"}, New String() {"ProxyDomain", "dom"}}
            SettingManager.SetApplicationSetting(setting(0), setting(1))
        Next
        ' The proxy asks for credentials once, then notes what came back.
        Dim seen As New List(Of String)
        ' Runs on another thread as a proxy for two connections: each request's header lines go
        ' into seen and each one gets a 407 Basic challenge, so the second request should carry
        ' the credentials.
        Dim proxy = Threading.Tasks.Task.Run(
            Sub()
                For i As Integer = 1 To 2
                    Using client = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream())
                        Dim line As String = reader.ReadLine(), length As Integer = 0
                        While line <> ""
                            seen.Add(line)
                            ' 16 is the length of "Content-Length: ", so the remainder of the line
                            ' is the body length.
                            If line.StartsWith("Content-Length: ") Then length = CInt(line.Substring(16))
                            line = reader.ReadLine()
                        End While
                        ' The whole request is read first, so that the reply never cuts its body off.
                        reader.ReadBlock(New Char(length) {}, 0, length)
                        Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 407 Proxy Authentication Required" & vbCrLf & "Proxy-Authenticate: Basic realm=""p""" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                        client.GetStream().Write(reply, 0, reply.Length)
                    End Using
                Next
            End Sub)
        Dim settings = LibraryIx.My.MySettings.Default, url As String = settings.BackupIx_webservice_ServerCheckUser_filewsdl
        ' The service address is changed to a host that can only be reached through the proxy, and
        ' the Finally block puts the real one back for the other tests.
        settings("BackupIx_webservice_ServerCheckUser_filewsdl") = "http://backup.example/ServerCheckUser"
        Try
            ' Since the proxy answers 407 to both requests, the call ends with
            ' WebserviceAccessFailed.
            Assert.Equal(ServerCheckUserReturnCode.WebserviceAccessFailed, ServerCheckUser(User, Pass, ""))
        Finally
            settings("BackupIx_webservice_ServerCheckUser_filewsdl") = url
            listener.Stop()
        End Try
        Assert.Contains("POST http://backup.example/ServerCheckUser HTTP/1.1", seen)
        Assert.Contains("Proxy-Authorization: Basic " & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("dom\pu:pp")), seen)
        Assert.False(NeedsProxy(url))
    End Sub

    <Fact>
    Public Sub RestoreEngineRebuildsFromBlocksAndRefusesAWrongMd5()
        ' Four cases: with a damaged MD5 the restore must fail and leave no file, and otherwise it
        ' must rebuild the exact content, with or without encryption.
        For Each damaged As Boolean In {False, True}
            For Each encrypt As Boolean In {True, False}
                Dim content As Byte() = RandomBytes(1000), name As String = "restaure" & encrypt.ToString(), engine As New RestoreEngine
                ' Upload fills the engine's hash and block count through its ByRef arguments.
                engine.serverVersionId = Upload(Guid.NewGuid().ToString("N"), name, content, encrypt, engine.fileVersionHash, engine.numberOfBlocks, If(damaged, RandomBytes(10), Nothing))
                engine.fileDir = dir
                engine.fileName = name
                engine.compression = "GZIP"
                ' The file is removed first, so finding it afterwards proves that the restore
                ' wrote it.
                File.Delete(Path.Combine(dir, name))
                Assert.Equal(Not damaged, CBool(engine.RestoreFile(pc)))
                Assert.Equal(Not damaged, File.Exists(Path.Combine(dir, name)) AndAlso File.ReadAllBytes(Path.Combine(dir, name)).SequenceEqual(content))
            Next
        Next
    End Sub

    <Fact>
    Public Sub RestoreEngineReplacesTheLocalFileWithAnUncompressedVersion()
        ' With compression "NONE" the blocks are restored without unzipping, and the existing
        ' 2-byte file must be replaced.
        Dim content As Byte() = RandomBytes(300), engine As New RestoreEngine With {.fileDir = dir, .fileName = "stocke", .compression = "NONE"}
        engine.serverVersionId = Upload(Guid.NewGuid().ToString("N"), engine.fileName, content, True, engine.fileVersionHash, engine.numberOfBlocks, compression:="NONE")
        File.WriteAllBytes(Path.Combine(dir, engine.fileName), {1, 2})
        Assert.True(CBool(engine.RestoreFile(pc)))
        Assert.Equal(content, File.ReadAllBytes(Path.Combine(dir, engine.fileName)))
    End Sub

    <Fact>
    Public Sub RestoreEngineRestoresAgainOnceABlockMissingBeforeComesBack()
        Dim content As Byte() = RandomBytes(1000), hash As String = "", engine As New RestoreEngine With {.fileDir = dir, .fileName = "reprise", .compression = "GZIP"}
        engine.serverVersionId = Upload(Guid.NewGuid().ToString("N"), engine.fileName, content, True, hash, engine.numberOfBlocks)
        ' Under a hash the server does not know, no block comes back
        engine.fileVersionHash = Convert.ToBase64String(New Byte(31) {})
        ' The failed restore must not stop a later one: with the right hash, the same engine
        ' rebuilds the content.
        Assert.False(CBool(engine.RestoreFile(pc)))
        engine.fileVersionHash = hash
        Assert.True(CBool(engine.RestoreFile(pc)))
        Assert.Equal(content, File.ReadAllBytes(Path.Combine(dir, engine.fileName)))
    End Sub

End Class
