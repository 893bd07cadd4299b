Imports System.IO
Imports System.Text

''' <summary>
''' エラーログをテキストファイルへ追記するクラス
''' </summary>
''' <remarks>LogFileName が未設定の場合は実行ファイルと同じフォルダの「アセンブリ名.log」に書く。</remarks>
Public Class clsLogClass
    Implements clsLog

    Private mstrLogFileName As String

    Public Property LogFileName() As String Implements clsLog.LogFileName
        Get
            ' Len gives 0 for Nothing too, so a name never set and one set to "" both fall back to
            ' the default path.
            If Len(mstrLogFileName) = 0 Then
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, AppDomain.CurrentDomain.FriendlyName & ".log")
            End If
            Return mstrLogFileName
        End Get
        Set(ByVal value As String)
            mstrLogFileName = value
        End Set
    End Property

    ''' <summary>
    ''' 日時、番号、種別、内容をタブ区切りの1行で追記する。ログの失敗は呼び出し元へ伝えない。
    ''' </summary>
    Public Sub ErrLog(ByVal lngErrNo As Long, ByVal vntType As Object, ByVal strText As String, Optional ByVal objReserved As Object = Nothing) Implements clsLog.ErrLog
        ' Backslashes become the platform separator, so a Windows-style path still resolves where
        ' the separator is "/".
        Dim strFile As String = LogFileName.Replace("\"c, Path.DirectorySeparatorChar)
        Try
            ' GetFullPath resolves a relative name against the current directory before the folder
            ' is checked and created.
            Dim strDir As String = Path.GetDirectoryName(Path.GetFullPath(strFile))
            If Not Directory.Exists(strDir) Then Directory.CreateDirectory(strDir)
            ' The file is opened, appended to and closed on each call, so no handle stays open;
            ' each line ends with CR LF on every platform.
            File.AppendAllText(strFile, Format(Now, "yyyy/MM/dd HH:mm:ss") & vbTab & CStr(lngErrNo) & vbTab & CStr(vntType) & vbTab & strText & vbCrLf, Encoding.UTF8)
        Catch ex As Exception
        End Try
    End Sub

End Class
