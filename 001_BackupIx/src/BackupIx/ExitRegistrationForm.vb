' Declares ExitRegistrationForm in the BackupIx namespace; its body here defines no members.
Namespace BackupIx
Public Class ExitRegistrationForm

End Class
End Namespace
