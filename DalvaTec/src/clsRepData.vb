' Holds one record's fields as public values, plus a clsDataValues object that the property
' creates on first read.
Imports ADODB

Public Class clsRepData

    Public Key, DntFileName, RepID As String
    Public AtNo, RepAtID, Checked, Sended, UploadLogID As Long
    Public EventTime, AddTime, Renewal As Date
    Public UserID As String

    Property DataValues() As clsDataValues
    Get
        ' Because Get recreates the object whenever it is Nothing, reading DataValues never
        ' returns Nothing, even after Nothing has been assigned.
        If mvarclsDataValues Is Nothing Then
            mvarclsDataValues = New clsDataValues
        End If

        DataValues = mvarclsDataValues
    End Get
    Set(ByVal Value As clsDataValues)
        mvarclsDataValues = Value
    End Set
    End Property

    Private mvarclsDataValues As clsDataValues

End Class
