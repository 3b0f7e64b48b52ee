Option Explicit On
Imports System.Security.Cryptography
Imports System.IO

'Classe servant au cryptage et au hachage
Public Class SymetricEncryption

    Public Const PassphraseLength As Integer = 32

#Region "Cryptage avec passphrase avec clef RijndaelManaged - Convertion des types"
    'Converti une string hexa en tableau de Byte décrypté
    Public Shared Function DecodeHexStringToByteArray(ByVal hexString As String) As Byte()
        Try
            Dim data() As Byte = Utilities.hex2byte(hexString)
            Dim key() As Byte = Nothing
            Dim IV() As Byte = Nothing
            If Not (GetKeyAndIV(key, IV)) Then Return Nothing
            Return decryptRijndael(data, key, IV)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Converti un tableau de byte crypté au format hexa
    Public Shared Function EncodeByteArrayToHexString(ByVal byteArray() As Byte) As String
        Try
            Dim key() As Byte = Nothing
            Dim IV() As Byte = Nothing
            If Not (GetKeyAndIV(key, IV)) Then Return Nothing
            Return Utilities.byte2hex(encryptRijndael(byteArray, key, IV))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Retourne une key et un IV pour l'algorithme RijndaelManaged
    Private Shared Function GetKeyAndIV(ByRef key() As Byte, ByRef IV() As Byte) As Boolean
        Try

            'Clef de cryptage
            Dim keyString As String = "<KEY_PART_1>" & My.Computer.Name & _
                                "<KEY_PART_2>" & My.Computer.Name

            'Conversion de la clef crypté et du IV crypté en tableau de byte
            key = Utilities.string2byte(Left(keyString, 16))
            IV = Utilities.string2byte(Left(keyString, 16))

            Return True
        Catch ex As Exception
            key = Nothing
            IV = Nothing
            Return False
        End Try
    End Function
    'Génère une clef et un IV RijndaelManaged aléatoirement
    Public Shared Function GenerateRijndaelKey(ByRef key() As Byte, ByRef [IV]() As Byte) As Boolean
        Try
            Dim RijndaelManaged256 As Rijndael = Rijndael.Create()

            key = RijndaelManaged256.Key
            [IV] = RijndaelManaged256.IV

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Cryptage Rijndael"


    Public Shared Function encryptRijndael(ByVal inputData() As Byte, _
                                       ByVal key() As Byte, _
                                       ByVal IV() As Byte) As Byte()
        Try
            'Accepts a Byte() stream and Returns a Byte() stream
            'Encrypts an input array with the provided key and IV
            Dim rijA As New RijndaelManaged
            'Create a memory stream for the results
            Dim msEncrypt As New MemoryStream
            'Turn the memory stream into a cryptostream
            Dim csEncrypt As New CryptoStream(msEncrypt, rijA.CreateEncryptor(key, IV), CryptoStreamMode.Write)
            'Write all the data into the cryptostream
            csEncrypt.Write(inputData, 0, inputData.Length)
            'Close the stream
            csEncrypt.Close()
            'Reprend le tableau de Byte
            Return msEncrypt.ToArray
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    'Decrypts an input array with the provided key and IV
    Public Shared Function decryptRijndael(ByVal inputData() As Byte, _
                                      ByVal key() As Byte, _
                                      ByVal IV() As Byte) As Byte()
        Try
            'Accepts a Byte() stream and Returns a Byte() stream

            'Decrypts an input array with the provided key and IV
            Dim rijA As New RijndaelManaged
            'Create a memory stream for the results
            Dim msDecrypt As New MemoryStream
            'Turn the memory stream into a cryptostream
            Dim CSDecrypt As New CryptoStream(msDecrypt, rijA.CreateDecryptor(key, IV), CryptoStreamMode.Write)
            'Write all the data into the cryptostream
            CSDecrypt.Write(inputData, 0, inputData.Length)
            'Close the stream
            CSDecrypt.Close()
            'Reprend le tableau de Byte
            Return msDecrypt.ToArray
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Cryptage Rijndael avec PassPhrase"
    'Crypte un tableau de Byte avec la CLEF Rijndael crée à la volé
    Public Shared Function encryptRijndaelWithPassPhrase(ByVal passphrase As String, ByVal inputData() As Byte) As Byte()
        Try
            Dim key() As Byte = Nothing
            Dim IV() As Byte = Nothing
            If Not (GetPassphraseKeyAndIV(passphrase, key, IV)) Then Return Nothing
            Return encryptRijndael(inputData, key, IV)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Décrypte un tableau de Byte avec la CLEF Rijndael crée à la volé
    Public Shared Function decryptRijndaelWithPassPhrase(ByVal passphrase As String, ByVal inputData() As Byte) As Byte()
        Try
            Dim key() As Byte = Nothing
            Dim IV() As Byte = Nothing
            If Not (GetPassphraseKeyAndIV(passphrase, key, IV)) Then Return Nothing
            Return decryptRijndael(inputData, key, IV)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Covertie la string passphrase en tableau de Byte pour les clé et IV
    Private Shared Function GetPassphraseKeyAndIV(ByVal passphrase As String, ByRef key() As Byte, ByRef IV() As Byte) As Boolean
        Try
            key = Utilities.string2byte(passphrase)
            IV = Utilities.string2byte(passphrase)
            Array.Resize(IV, 16)
            If (key Is Nothing Or IV Is Nothing) Then
                Utilities.Log("<LOG_TITLE>", "<LOG_MESSAGE>")
                key = Nothing : IV = Nothing
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Utilities.Log("<LOG_TITLE>", "<LOG_MESSAGE>")
            key = Nothing : IV = Nothing
            Return False
        End Try
    End Function
#End Region
End Class

Public Class UserInfos
    'Longueur de la clef pour acceder à la clef de cryptage
    Public Shared passPhraseLength As Integer = SymetricEncryption.PassphraseLength

#Region "Gestion du nom d'utilisateur local"
    'Accede au nom d'utilisateur local
    Public Shared Function GetLocalUsername() As String
        Try
            Return Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting("Username")))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Affecte un nom d'utilisateur local
    Public Shared Function SetLocalUsername(ByVal username As String) As Boolean
        Try
            If Not SettingManager.SetApplicationSetting("Username", SymetricEncryption.EncodeByteArrayToHexString(Utilities.string2byte(username))) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Acces aux mots de passe locaux"
    'Accede au mot de passe local de l'application
    Public Shared Function GetLocalPassword() As String
        Try
            Return Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting("Password")))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Modifie le mot de passe de l'utilisateur
    Public Shared Function SetLocalPassword(ByVal password As String) As Boolean
        Try
            If Not SettingManager.SetApplicationSetting("Password", SymetricEncryption.EncodeByteArrayToHexString(Utilities.string2byte(password))) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    'Vérifie que le password a la longueur maximale
    Public Shared Function CheckPassphrase(ByVal passphrase As String) As Boolean
        Debug.Print(passphrase.Length)
        If passphrase.Length <> passPhraseLength Then Return False

        Return True
    End Function
    'Accede à la CLEF du computername donné
    Public Shared Function GetComputerNamePassphrase(ByVal computerName As String) As String
        Return (New ComputerListManager).GetComputerPassphrase(computerName)
    End Function
    'Accede à la CLEF de l'ordinateur local
    Public Shared Function GetLocalPassphrase() As String
        Return (New ComputerListManager).GetComputerPassphrase(My.Computer.Name)
    End Function
    'Modifie la CLEF de l'ordinateur local
    Public Shared Function SetLocalPassphrase(ByVal passphrase As String) As Boolean
        Return (New ComputerListManager).SetComputerPassphrase(My.Computer.Name, passphrase)
    End Function
#End Region
End Class
