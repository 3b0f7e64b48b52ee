Option Strict Off
Option Explicit On


Partial Public Class WebServices


#Region "RegisterUserComputer"


    ''' <summary>
    ''' Values are the codes the server returns, so renumbering a member breaks matching.
    ''' </summary>
    Public Enum ServerRegisterUserComputerReturnCode As Integer

        Ok = 0
        ServerErrorOpenDatabase = 1
        ServerErrorUsernameAlreadyExist = 14
        ServerErrorEmailAlreadyExist = 15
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

End Class
