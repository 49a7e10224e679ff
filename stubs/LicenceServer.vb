Option Strict Off
Option Explicit On

''' <summary>
''' Stand-in for the maker's licence server, which cannot be reached from here. It refuses every
''' registration, so the program stays in its trial.
''' </summary>
Friend Class LicenceServer

    Public Const Refused As Integer = 0
    Public Const UserLicence As Integer = 1
    Public Const ServerLicence As Integer = 2

    ''' <summary>
    ''' The kind of licence that UserName and LicenceNo stand for: always Refused.
    ''' </summary>
    Public Shared Function Confirm(ByVal UserName As String, ByVal LicenceNo As String) As Integer
        Return Refused
    End Function

End Class
