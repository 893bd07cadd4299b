''' <summary>
''' Holds settings as public fields with no behavior beyond their starting values, which callers
''' read and set directly.
''' </summary>
Public Class clsInfoStd

    Public TempFolder As String

    Public BaseFileName As String
    Public UseBaseFileName As Integer
    Public AddNumber As Integer
    Public AddDate As Integer
    Public AddTime As Integer
    Public MakeDateFolder As Integer

    Public OverWriteMode As Integer

    Public AddID As Integer

    Public InstallDate As Date

    Public DemoMode As Long

    Public CdKey As String

    Public ProgramMode As Long
    ''' <summary>
    ''' Starts as an empty string, while CdKey and the other string fields stay Nothing until
    ''' assigned.
    ''' </summary>
    Public DispCdKey As String = ""
    Public AutoMode As Long

    Public DataCopy As Long

    Public TranceDnt As Long

    Public DBPath As String
    Public DBFile As String

    Public UserIDLen As Long
    Public HeaderApply As Long

    Public JpegQuality As Integer
    Public CSVExportFolder As String

    Public SelectColorArea As Color = Color.Yellow


    ''' <summary>
    ''' Zero, the default, is neither of the two modes described beside it.
    ''' </summary>
    Public AutoExcange As Long = 0 'Mode 1:ダイアログを表示して自動的に入れ替えを実行
    'Mode 9999:ダイアログを表示して入れ替えを実行
    Public SearchSubFloder As Long = 0

    Public PenBlackWidth As Long
    Public PenRedWidth As Long
    Public PenBlueWidth As Long

    Public PenBlackColor As Long
    Public PenRedColor As Long
    Public PenBlueColor As Long

    Public Sub New()
        ' DemoMode is the only field set here; every other unset numeric field starts at zero.
        DemoMode = -1
    End Sub

End Class
