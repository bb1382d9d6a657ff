''' <summary>
''' Holds named integer codes used with the service control: states 1 to 7, start types 2 to 4, and
''' accepted-control flags 1, 2, 4 and 8 that combine with Or. Start types reuse state values, so 2
''' means start-pending or auto-start depending on the property; RSA_SERVICE_NO_CHANGE,
''' &amp;HFFFFFFFF, is -1 as an Integer.
''' </summary>
Public Class RSAConst
    Public Shared RSA_SERVICE_STOPPED As Integer = 1
    Public Shared RSA_SERVICE_START_PENDING As Integer = 2
    Public Shared RSA_SERVICE_STOP_PENDING As Integer = 3
    Public Shared RSA_SERVICE_RUNNING As Integer = 4
    Public Shared RSA_SERVICE_CONTINUE_PENDING As Integer = 5
    Public Shared RSA_SERVICE_PAUSE_PENDING As Integer = 6
    Public Shared RSA_SERVICE_PAUSED As Integer = 7
    Public Shared RSA_SERVICE_AUTO_START As Integer = 2
    Public Shared RSA_SERVICE_DEMAND_START As Integer = 3
    Public Shared RSA_SERVICE_DISABLED As Integer = 4
    Public Shared RSA_SERVICE_ACCEPT_STOP As Integer = &H1
    Public Shared RSA_SERVICE_ACCEPT_PAUSE_CONTINUE As Integer = &H2
    Public Shared RSA_SERVICE_ACCEPT_SHUTDOWN As Integer = &H4
    Public Shared RSA_SERVICE_ACCEPT_PARAMCHANGE As Integer = &H8
    Public Shared RSA_SERVICE_NO_CHANGE As Integer = &HFFFFFFFF
End Class
