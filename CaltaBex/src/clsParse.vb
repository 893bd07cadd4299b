Option Strict Off
Option Explicit On
''' <summary>
''' Splits one line into fields at a delimiter (clsInfo reads the key file's first line with it).
''' </summary>
Public Class clsParse

    Private mstrFields() As String

    Public Sub New(ByVal strLine As String, ByVal strDelimiter As String)
        mstrFields = Split(strLine & "", strDelimiter)
    End Sub

    ''' <summary>The upper bound of the fields (their count less one).</summary>
    Public Function GetUBounds() As Integer
        Return UBound(mstrFields)
    End Function

    ''' <summary>The field at the 0-based index, or "" past the last field.</summary>
    Public Function GetField(ByVal strIndex As String) As String
        Dim intIndex As Integer = CInt(Val(strIndex))
        If intIndex < 0 Or intIndex > UBound(mstrFields) Then Return ""
        Return mstrFields(intIndex)
    End Function

End Class
