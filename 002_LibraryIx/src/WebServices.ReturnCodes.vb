Option Strict Off
Option Explicit On


Partial Public Class WebServices


#Region "RegisterUserComputer"


    ''' <summary>
    ''' Values are the codes the server returns, so renumbering a member breaks matching.
    ''' </summary>
    Public Enum ServerRegisterUserComputerReturnCode As Integer

        ''' <summary>
        ''' Ok is 0 in every enum here except ServerCheckUserComputerReturnCode, where 0 is YES, so
        ''' a test for zero means success only when the enum of the call is known.
        ''' </summary>
        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorUsernameAlreadyExist = 14
        ServerErrorEmailAlreadyExist = 15
        ''' <summary>
        ''' Values 1000 to 6000 lie above both 100 and 110, so a check that treated every value
        ''' under 100 as a server error would miss these.
        ''' </summary>
        ServerErrorUsernameTooShort = 1000
        ServerErrorBadUsernameFormat = 2000

        ServerErrorPasswordTooShort = 3000
        ServerErrorBadPasswordFormat = 4000

        ServerErrorBadEmailFormat = 5000
        ServerErrorCouldNoCreateUserAccount = 6000

        ''' <summary>
        ''' Numbered 30 despite its position; only the value matters.
        ''' </summary>
        ServerErrorCouldNotRegisterUserComputer = 30


        ' Webservice error
        WebserviceAccessFailed = 100
        ' Local error
        UndefinedServerError = 110


    End Enum


#End Region

#Region "Return codes"

    ' Numbered as above: 0 Ok, then the server's negative code made positive, 100 and 110.

    Public Enum ServerRegisterComputerReturnCode As Integer
        ''' <summary>
        ''' The value 30 here means the computer could not be registered, but in
        ''' ServerCheckPassphraseReturnCode it is a wrong passphrase and in
        ''' ServerDeleteDirReturnCode a directory with folders, so a number is read only against the
        ''' enum of its own call.
        ''' </summary>
        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorCouldNotRegisterComputer = 30
        ''' <summary>
        ''' 100 and 110 appear in every enum of this file with the same names, so code that handles
        ''' those two can treat them the same way for any call.
        ''' </summary>
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerChangePasswordReturnCode As Integer
        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorCheckComputer = 2
        ServerErrorCheckUsername = 3
        ''' <summary>
        ''' 1, 2 and 3 keep one name in every enum that has them, while numbers from 10 upward name
        ''' a different failing step in each call.
        ''' </summary>
        ServerErrorChangePassword = 10
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerInitialiseBlockTransferReturnCode As Integer
        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorCheckComputer = 2
        ServerErrorCheckUsername = 3
        ServerErrorCheckVersionExist = 10
        ServerErrorLinkBlockToVersion = 11
        ServerErrorAddBlock = 13
        ''' <summary>
        ''' Here the block-exists check is 14, but ServerBlockTransferReturnCode gives the same name
        ''' 10, so converting one enum to the other by value would change the name.
        ''' </summary>
        ServerErrorCheckBlockExist = 14
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
        ''' <summary>
        ''' 999 is neither 0 nor one of the error numbers, so a handler that treats every nonzero
        ''' value alike would count it as a failure.
        ''' </summary>
        BlockAlreadyOnServer = 999
    End Enum

    Public Enum ServerBlockTransferReturnCode As Integer
        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorCheckComputer = 2
        ServerErrorCheckUsername = 3
        ServerErrorCheckBlockExist = 10
        ServerErrorCheckBlockHashCode = 11
        ServerErrorCheckWriteBlock = 12
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerCheckUserReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    ''' <summary>
    ''' YES: this computer is new to the account (the server does not know it yet; it answers 0),
    ''' NO: it is known (1). RegisterUserForm hands the answer on as PassPhraseForm's NewPcTextBox.
    ''' </summary>
    Public Enum ServerCheckUserComputerReturnCode As Integer
        YES = 0
        ''' <summary>
        ''' A server answer of 1 gives NO; 3 is a username failure, not a third answer to the
        ''' question.
        ''' </summary>
        NO = 1
        ServerErrorCheckUsername = 3
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerCheckPassphraseReturnCode As Integer
        Ok = 0
        ServerErrorCheckComputer = 2
        ServerErrorCheckUsername = 3
        ''' <summary>
        ''' By the numbering rule above, a server answer of -30 gives ServerErrorWrongPassphrase and
        ''' -31 gives ServerErrorNoPassphrase.
        ''' </summary>
        ServerErrorWrongPassphrase = 30
        ServerErrorNoPassphrase = 31
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerRegisterPassphraseReturnCode As Integer
        Ok = 0
        ServerErrorCheckComputer = 2
        ServerErrorCheckUsername = 3
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerDeleteDirReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        ServerErrorDirHasFolders = 30
        ServerErrorDirHasFiles = 40
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerDeleteFileReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        ServerErrorCheckFileExist = 10
        ServerErrorFileProtected = 20
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerUndeleteFileReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        ServerErrorCheckFileExist = 10
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerProtectFileReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        ServerErrorCheckFileExist = 10
        ''' <summary>
        ''' Only the delete and protect enums have a value in the 20s, 20 and 21; the undelete and
        ''' unprotect enums stop at 10.
        ''' </summary>
        ServerErrorFileDeleted = 21
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

    Public Enum ServerUnprotectFileReturnCode As Integer
        Ok = 0
        ServerErrorCheckUsername = 3
        ServerErrorCheckFileExist = 10
        ''' <summary>
        ''' Visual Basic converts any Integer to these enums without checking it, so an answer with
        ''' no member here, such as 5, is held as that number and falls to Case Else in a Select
        ''' Case over the members.
        ''' </summary>
        WebserviceAccessFailed = 100
        UndefinedServerError = 110
    End Enum

#End Region

End Class
