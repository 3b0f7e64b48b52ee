''' <summary>
''' Exemple de LibraryIx : sauvegarde UN fichier local sur le serveur de sauvegarde (par défaut le
''' stand-in de stubs/BackupServer sur localhost:8089), par les appels de la bibliothèque, avec le nom
''' d'utilisateur, le mot de passe et la clé de cryptage de cet ordinateur enregistrés par le programme.
''' Le fichier peut ensuite être restauré dans le programme (onglet Restauration).
'''   MONO_IOMAP=all mono examples/BackupOneFile/bin/Debug/net48/BackupOneFile.exe fichier
''' </summary>
Module BackupOneFile

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 1 OrElse Not File.Exists(args(0)) Then
            Console.WriteLine("Usage : BackupOneFile.exe <fichier>")
            Return 2
        End If
        Dim info As New FileInfo(Path.GetFullPath(args(0)))
        Dim username As String = UserInfos.GetLocalUsername()
        Dim password As String = UserInfos.GetLocalPassword()
        Dim computerName As String = Environment.MachineName
        Dim passphrase As String = UserInfos.GetLocalPassphrase()
        If String.IsNullOrEmpty(passphrase) Then Return Fail("aucune clé de cryptage enregistrée pour " & computerName)

        ' 1. Ouvrir une sauvegarde ; le serveur vérifie la clé sur le nom de l'ordinateur chiffré avec elle.
        Dim backupId As Long = New webservice.ServerInitialiseBackup.filewsdl().ServerInitialiseBackup(username, password, computerName, Crypt(passphrase, computerName))
        If backupId <= 0 Then Return Fail("ServerInitialiseBackup " & backupId)

        ' 2. Tout le fichier est compressé (gzip), puis découpé en blocs de BlockSize octets. L'empreinte
        '    est celle du fichier d'origine : le texte hexadécimal en majuscules de son MD5 (en Base64).
        Dim gz As String = Path.GetTempFileName()
        If Not Utilities.CompressFile(info.FullName, gz) Then Return Fail("compression")
        Dim data As Byte() = File.ReadAllBytes(gz)
        File.Delete(gz)
        Dim fileHash As Byte()
        Using fs As FileStream = info.OpenRead()
            fileHash = Utilities.string2byte(Utilities.byte2hex(MD5.Create().ComputeHash(fs)).ToUpper())
        End Using
        Dim blockSize As Integer = CInt(SettingManager.GetApplicationSetting("BlockSize"))
        Dim blocks As Integer = CInt(Math.Ceiling(data.Length / blockSize))

        ' 3. Déclarer le fichier : son nom et chacun de ses dossiers chiffrés en hexadécimal, les dossiers joints par "\".
        Dim dirs As New List(Of String)
        For Each dirName As String In info.DirectoryName.Split("\"c, "/"c)
            If dirName <> "" Then dirs.Add(Crypt(passphrase, dirName))
        Next
        Dim versionId As Long = New webservice.ServerInitialiseFileTransfer.filewsdl().ServerInitialiseFileTransfer(username, password, computerName, backupId, Crypt(passphrase, info.Name), String.Join("\", dirs), CInt(info.Length), info.LastWriteTime.ToString("yyyy-MM-dd HH:mm:ss"), data.Length, blocks, Convert.ToBase64String(fileHash), "GZIP", "RIJND")
        If versionId <= 0 Then Return Fail("ServerInitialiseFileTransfer " & versionId)

        ' 4. Chaque bloc est chiffré à part (RestoreEngine les déchiffre un à un), déclaré puis envoyé.
        For i As Integer = 1 To blocks
            Dim plain(Math.Min(blockSize, data.Length - (i - 1) * blockSize) - 1) As Byte
            Array.Copy(data, (i - 1) * blockSize, plain, 0, plain.Length)
            Dim block As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(passphrase, plain)
            Dim sha As Byte() = SHA512.Create().ComputeHash(block)
            Dim ripemd As Byte() = RIPEMD160.Create().ComputeHash(block)
            Dim blockId As Long
            Dim rc As WebServices.ServerInitialiseBlockTransferReturnCode = WebServices.ServerInitialiseBlockTransfer(username, password, versionId, fileHash, i, block.Length, sha, ripemd, "RIJND", blockId)
            If rc = WebServices.ServerInitialiseBlockTransferReturnCode.BlockAlreadyOnServer Then Continue For
            If rc <> WebServices.ServerInitialiseBlockTransferReturnCode.Ok Then Return Fail("ServerInitialiseBlockTransfer " & rc.ToString())
            Dim rc2 As WebServices.ServerBlockTransferReturnCode = WebServices.ServerBlockTransfer(username, password, blockId, sha, ripemd, "GZIP", block)
            If rc2 <> WebServices.ServerBlockTransferReturnCode.Ok Then Return Fail("ServerBlockTransfer " & rc2.ToString())
        Next

        ' 5. Clore la sauvegarde (un fichier envoyé).
        Call New webservice.ServerBackupComplete.filewsdl().ServerBackupComplete(username, password, computerName, "1")
        Console.WriteLine("Fichier sauvegardé : " & info.FullName & " (" & blocks & " bloc(s))")
        Return 0
    End Function

    ' Un nom chiffré avec la clé de l'ordinateur, en hexadécimal, comme le programme le déchiffre.
    Private Function Crypt(ByVal passphrase As String, ByVal text As String) As String
        Return Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(passphrase, Utilities.string2byte(text)))
    End Function

    Private Function Fail(ByVal what As String) As Integer
        Console.WriteLine("Échec de la sauvegarde : " & what)
        Return 1
    End Function

End Module
