' Shared helpers and constants for file checks and value formatting. CheckFile makes sure a folder
' exists, then reports whether a given file is present. DataSplit rewrites a Single as a two-digit
' integer part and a two-digit fraction joined by a separator. CheckMode and CompMode read and
' build a four-character mode string, one digit per position. The functions share no state, and
' only CheckFile logs, through modVeldeBexEnum, when it fails.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility
Module modCommonRef

    '定数宣言
    Public Const gstrWEEK_HOLIDAY As String = "1000001"             '休日集計項目キー
    Public Const gcntAPP_EMPLOY_MNG As String = "IdsEmployMng"      '従業員
    Public Const gcntAPP_EMPLOY_SHIFT_MNG As String = "IdsEmployShiftMng"   'Ver0.20 出務予定変更
    Public Const gcntAPP_SERVE_MNG As String = "IdsWatch"           '交番当番
    Public Const gcntAPP_ATTEND_MNG As String = "IdsAttendanceMng"  '出勤簿

    Public Const glngERR_PRAM_DAY As Long = 1000                    '日付パラメータが不正
    Public Const glngERR_PRAM_NUM As Long = 1001                    '時刻の数値に当該のデータ以外が設定されている場合
    Public Const glngERR_NSET_KEY As Long = 1002                    'キーがセットされていない場合
    Public Const glngERR_DELT_COL As Long = 1101                    '削除対象なし

    Public Const glngERR_MAKE_SQL As Long = 1201                    'SQL文
    Public Const glngERR_UPDT_DAT As Long = 1202                    'データの更新ができない
    Public Const glngERR_LOCK_TRN As Long = 1203                    'トランザクション中

    Public Structure gtypColorInfo
        Dim lngNo As Integer
        Dim strContents As String
        Dim sngLimit As Single
        Dim lngBackColor As Integer
        Dim lngForeColor As Integer
        Dim lngEmpBackColor As Integer
    End Structure

    Public gudtColor() As gtypColorInfo
    Public Enum enmSortMode
        enmASC
        enmDSC
    End Enum
    Public Const mstrDEFALUT_MAC_KEY_NO As String = "0"

    Private Const mstrDIR_SEP As String = "\"
    ''' <summary>
    ''' The folder checked and created comes from strFilePath, but the file tested is
    ''' strFullFileName as given, so the two need not match.
    ''' </summary>
    Public Function CheckFile(ByRef strFullFileName As String, Optional ByRef strFilePath As String = "", Optional ByRef strFileName As String = "") As Boolean
        '機能       : ファイルの存在チェック
        '返り値     :
        '           True:     : ファイルあり
        '           False:    : ファイルなし
        On Error GoTo ErrorHandler
        CheckFile = True

        '変数宣言
        Dim strPath As String
        If Len(strFilePath) = 0 Then
            ' With no path given, the folder is the application directory plus the assembly name,
            ' such as C:\App\MyApp.
            strPath = My.Application.Info.DirectoryPath & mstrDIR_SEP & My.Application.Info.AssemblyName
        Else
            If InStr(1, strFilePath, ":") > 0 Or Left(strFilePath, 2) = "\\" Then       '絶対パスの場合
                strPath = strFilePath
            Else                                                                        '相対パスの場合
                ' A relative path is appended with no separator, so strFilePath needs its own
                ' leading backslash.
                strPath = My.Application.Info.DirectoryPath & strFilePath
            End If
        End If
        ' Dir returns an empty string when the folder is missing, and MkDir creates just that one
        ' level.
        If Len(Dir(strPath, FileAttribute.Directory)) = 0 Then          '該当のディレクトリが存在しない
            MkDir(strPath)                                              '作成する
        End If

        strPath = strFullFileName         '該当のファイル名があるかチェック
        If Len(Dir(strPath, FileAttribute.Normal)) = 0 Then
            CheckFile = False
        End If
        Exit Function

ErrorHandler:
        ' Any error, including a failed MkDir, also yields False, so the result alone cannot tell
        ' a failure from a missing file.
        CheckFile = False
        modVeldeBexEnum.LogErrA(Err.Number, "FILE", "modFileIO.CheckFile Method" & Err.Description, False)

    End Function


    Public Function DataSplit(ByRef sngData As Single, Optional ByRef strSplit As String = ",", Optional ByRef intMode As Short = 0) As String
        '機能       : 数値を整数部と小数部に分けて区切り文字で結合する
        '返り値     : 結合した文字列


        On Error Resume Next

        '変数宣言
        Dim strBuf As String
        Dim strBufF() As String

        ' For example, 3.456 formats as "03.46" and splits into "03" and "46", giving "03,46".
        ' Values of 100 or more keep every integer digit, as in "123,00".
        strBuf = VB6.Format(sngData, "00.00")
        strBufF = Split(strBuf, ".")
        strBuf = strBufF(0) & strSplit & strBufF(1)
        DataSplit = strBuf
    End Function

    Public Function CheckMode(ByRef strData As String, ByRef Index As Short) As Integer
        '機能       : モードの取得をする
        '返り値     : 指定位置のモード値を返す
        Dim strBuf1 As String
        Dim strBuf2 As String

        On Error Resume Next
        ' Padding with "0000" and taking four characters makes positions 1 to 4 always exist, so
        ' "12" becomes "1200" and Index 3 returns 0. An Index outside 1 to 4, or a non-digit
        ' character, also gives 0.
        strBuf1 = Left(strData & "0000", 4)

        If Index >= 1 And Index <= 4 Then
            strBuf2 = Mid(strBuf1, Index, 1)
        Else
            strBuf2 = "0"
        End If

        CheckMode = Val(strBuf2)
    End Function

    Public Function CompMode(ByRef lngData1 As Integer, ByRef lngData2 As Integer, ByRef lngData3 As Integer, ByRef lngData4 As Integer) As String
        '機能       : モードを結合する
        On Error Resume Next

        ' The values are joined as text, so 1, 0, 2 and 0 give "1020", which CheckMode can read
        ' back position by position when each value is a single digit.
        CompMode = lngData1 & lngData2 & lngData3 & lngData4
    End Function
End Module
