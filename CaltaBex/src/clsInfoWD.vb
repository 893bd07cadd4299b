''' <summary>
''' Groups a run mode, delete mode and target folder as fields.
''' </summary>
Public Class clsInfoWD

    Public RunMode As Integer
    Public DeleteMode As Integer
    Public TargetFolder As String

End Class
