' Holds one user's details as public fields with no behaviour of its own, so any caller may read
' or change each field directly.
Option Strict Off
Option Explicit On

Public Class clsUser
    ''' <summary>
    ''' Key and UserID start as Nothing rather than "", so callers should check for Nothing before
    ''' using them.
    ''' </summary>
    Public Key As String

    Public UserID As String
    Public UserName As String = ""
    Public Department As String = ""
    Public Comments As String = ""
    Public Password As String = ""
    Public EmployNo As String = ""
    Public Renewal As Date
    Public ShopCode As String = ""
    Public UserAddress As String = ""
    Public TelNo As String = ""
    Public MailAddress As String = ""
    Public Kana As String = ""
    Public JobType As String = ""
    Public SpareStr As String = ""
    Public SpareStr2 As String = ""
    Public Spare1 As Long
    Public Spare2 As Long
    Public Sex As Integer
End Class
