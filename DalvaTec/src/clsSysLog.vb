' Holds one log entry as public fields: ID, event and save times, event type, checked flag, text
' fields and error number. It has no behaviour of its own.
Option Strict Off
Option Explicit On
Imports DalvaTec.modDataBase
Imports DalvaTec.modVeldeBexEnum

Public Class clsSysLog
    Public Key As String

    Public AtID As Long
    Public eventtime As Date
    Public eventtype As Long
    Public savetime As Date

    Public checked As Long
    Public Reserved As String
    Public Comments As String

    Public ErrorNo As Long
    Public TypeName As String

End Class
