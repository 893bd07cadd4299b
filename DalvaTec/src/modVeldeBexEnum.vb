''' <summary>
''' OnsRM変換用DBデータ特定用定数
''' </summary>
''' <remarks></remarks>
Public Module modVeldeBexEnum

    ''' <summary>
    ''' 帳票出力モード
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmOutputMode
        ''' <summary>
        ''' ファイル出力
        ''' </summary>
        ''' <remarks></remarks>
        enmOutput = 0

        ''' <summary>
        ''' データ取得のみ
        ''' </summary>
        ''' <remarks></remarks>
        enmGetOnly = 1
    End Enum

    ''' <summary>
    ''' 出退勤コード：分類用定数
    ''' </summary>
    ''' <remarks>
    ''' 出退勤コード：分類用定数
    ''' </remarks>
    Public Enum enmWorkClass

        ''' <summary>
        ''' -1 sits outside the 0 to 12 range of real codes and marks that there is no data.
        ''' </summary>
        enmWORK_NON_DATA = -1
        enmWORK_WORKDAY_0 = 0
        enmwork_holiday_1 = 1
        enmWORK_WORKHOLIDAY_2 = 2
        enmWORK_LATE_EARY_3 = 3
        enmWORK_PAID_4 = 4
        enmWORK_SPARE_HOLIDAY_5 = 5
        enmWORK_HALF_HOLIDAY_OM_6 = 6
        enmWORK_ABSENCE_7 = 7
        enmWORK_DIRECT_GO_8 = 8
        enmWORK_NON_RETURN_9 = 9
        enmWORK_GOING_OUT_10 = 10
        enmWORK_BISS_TRIP_11 = 11
        enmWORK_HOLIDAY_12 = 12

    End Enum

    ''' <summary>
    ''' 入退区分用定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmGateInOut
        ''' <summary>
        ''' 入
        ''' </summary>
        ''' <remarks></remarks>
        enmIn = 1
        ''' <summary>
        ''' 退
        ''' </summary>
        ''' <remarks></remarks>
        enmOut = 2
    End Enum

    ''' <summary>
    ''' Members 0 to 6 carry the same numbers as the first seven members of enmDBDataType, so a
    ''' value converts between the two enums with its meaning intact.
    ''' </summary>
    Public Enum enmFieldType
        ''' <summary>
        ''' オートナンバーフィールド
        ''' </summary>
        ''' <remarks>オートナンバーフィールド</remarks>
        enmAutoNo = 0
        ''' <summary>
        ''' 数値型フィールド
        ''' </summary>
        ''' <remarks>数値型フィールド</remarks>
        enmNumeric = 1
        ''' <summary>
        ''' 小数点型フィールド
        ''' </summary>
        ''' <remarks>小数点型フィールド</remarks>
        enmDecimel = 2
        ''' <summary>
        ''' 日付型フィールド
        ''' </summary>
        ''' <remarks>日付型フィールド</remarks>
        enmDateTime = 3
        ''' <summary>
        ''' テキスト型フィールド
        ''' </summary>
        ''' <remarks>テキスト型フィールド</remarks>
        enmText = 4
        ''' <summary>
        ''' YES/NO型（チェックボックス型）フィールド
        ''' </summary>
        ''' <remarks>YES/NO型（チェックボックス型）フィールド</remarks>
        enmCheck = 5
        ''' <summary>
        ''' OLEオブジェクト型（画像）フィールド
        ''' </summary>
        ''' <remarks>OLEオブジェクト型（画像）フィールド</remarks>
        enmImage = 6
    End Enum

    ''' <summary>
    ''' fnSplitDataField yields only 0 to 6 from its type letters; values 7 to 9 must be set
    ''' directly.
    ''' </summary>
    Public Enum enmDBDataType
        enmAtoNo = 0
        enmNumeric = 1
        enmDecimel = 2
        enmDate = 3
        enmText = 4
        enmCheck = 5
        enmImage = 6
        enmLongText = 7
        enmDateNum = 8
        enmIntText = 9
        ' CaltaBex の呼び名（使い方から同じ値）
        TypeLong = enmNumeric
        TypeIntegerarraY = enmNumeric
        TypeUnSignLong = enmNumeric
        LongDataType = enmNumeric
        enmLong = enmNumeric
        TypeDOUBLE = enmDecimel
        TypeDate = enmDate
        enmDateTime = enmDate
        TypeText = enmText
        TypeString = enmText
        enmString = enmText
        TypeYesNo = enmCheck
        TypeImageString = enmImage
        ' 一覧で数値として並べる列
        enmOnsNumber = enmNumeric
        enmOnsTorokuNo = enmNumeric
        enmOnsRenban = enmNumeric
        enmOnsTax = enmDecimel
        ''' <summary>
        ''' Unlike enmDate (3), this maps to enmDateNum (8).
        ''' </summary>
        enmOnsNengappi = enmDateNum
    End Enum

    ''' <summary>
    ''' clsRepUpLoadDnts のエラー番号（ほかのクラスの glngERR_* と同じ値）
    ''' </summary>
    Public Enum enmErrorCd
        ''' <summary>
        ''' The values come from the glngPROC_OK, glngERR_DELT_COL and glngERR_MAKE_SQL constants,
        ''' so they follow any change to those constants.
        ''' </summary>
        enmGetCol_Success = glngPROC_OK
        enmRmvCol_Failure = glngERR_DELT_COL
        enmDBCreateDyn_Err = glngERR_MAKE_SQL
    End Enum


    ''' <summary>
    ''' ファイル種別用定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmFileType
        enmCSV = 0
        enmLORRALOR = 1
        enmDNT = 2
        enmPDF = 3
    End Enum

    ''' <summary>
    ''' USBデバイス管理用
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmUSBDevice
        ''' <summary>
        ''' 未使用
        ''' </summary>
        ''' <remarks></remarks>
        enmNot = 0
        ''' <summary>
        ''' 使用
        ''' </summary>
        ''' <remarks></remarks>
        enmUse = 1

        ''' <summary>
        ''' カード必須
        ''' </summary>
        ''' <remarks></remarks>
        enmUseCrd = 2
    End Enum

    ''' <summary>
    ''' 検索先
    ''' </summary>
    ''' <remarks>
    ''' アクセス重視の場合、ファイル検索を使う
    ''' </remarks>
    Public Enum enmFindTarget

        ''' <summary>
        ''' データベース
        ''' </summary>
        ''' <remarks></remarks>
        enmDB = 0

        ''' <summary>
        ''' OS（ファイル検索）
        ''' </summary>
        ''' <remarks></remarks>
        enmAS = 1

    End Enum

    ''' <summary>
    ''' ログタイプ
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmSysLogType

        ''' <summary>
        ''' LogErrA maps "DB" to 130, "ACRM" to 160, "FRM" to 190, and "CLS" or any other code to
        ''' 100; it never produces 0 or the 200 to 600 values.
        ''' </summary>
        enmNormal = 0

        ''' <summary>
        ''' システムエラー
        ''' </summary>
        ''' <remarks></remarks>
        enmSystem = 100

        ''' <summary>
        ''' システムエラー（DB）
        ''' </summary>
        ''' <remarks></remarks>
        enmSystemDB = 130

        ''' <summary>
        ''' システムエラー（ACRM）
        ''' </summary>
        ''' <remarks></remarks>
        enmSystemAcrm = 160

        ''' <summary>
        ''' システムエラー（フォーム＆一般）
        ''' </summary>
        ''' <remarks></remarks>
        enmSystemFrm = 190

        enmInportUser = 200

        enmInportShop = 300

        enmExportAuth = 400

        enmWatchDoc = 500

        enmNodeSync = 600
        ' CaltaBex の呼び名（情報は enmNormal、DB の操作は enmSystemDB、ユーザの操作は enmInportUser）
        sysinfo = enmNormal
        enmInfo = enmNormal
        Commit = enmSystemDB
        acs_Delete = enmSystemDB
        enmInportData = enmSystemDB
        UserDelete = enmInportUser

    End Enum

    ''' <summary>
    ''' 帳票エクスプローラ モード定数
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmExploerMode

        ''' <summary>
        ''' The modes fall into bands: data views from 0 to 6, masters from 11 to 14, and logs at 21
        ''' and 22, with -1 meaning that nothing is selected.
        ''' </summary>
        enmData_NonSelect = -1
        enmData_Report = 0
        enmData_Customer = 1
        enmData_Estimate = 2
        enmData_Constract = 3
        enmData_Fire = 4
        enmData_Request = 5
        enmData_Tel = 6

        enmMaster_User = 11
        enmMaster_Group = 12
        enmMaster_Customer = 13
        enmMaster_Report = 14

        enmLog_Sys = 21
        enmLog_UpDate = 22

    End Enum


    Public Enum enmSanplingMode

        ''' <summary>
        ''' 測定期間を使用して、サンプリング
        ''' </summary>
        ''' <remarks></remarks>
        enmTerm = 0

        ''' <summary>
        ''' 測定時間を使用して、サンプリング
        ''' </summary>
        ''' <remarks></remarks>
        enmTime = 1

    End Enum

    Public Enum enmRefDBTableName
        ''' <summary>
        ''' エラーコード基本テキストテーブル
        ''' </summary>
        ''' <remarks></remarks>
        enmRefError = 0

        ''' <summary>
        ''' アップロード用設定テーブル
        ''' </summary>
        ''' <remarks></remarks>
        enmRefUpload = 1

        ''' <summary>
        ''' Docket用帳票タイトル
        ''' </summary>
        ''' <remarks></remarks>
        enmRefTitle = 2
    End Enum

    ''' <summary>
    ''' LogErrA writes to the database log only while this is set.
    ''' </summary>
    Friend gobjRMData As clsZalviNixDB

    ''' <summary>
    ''' LogErr and LogErrA create this as a Logging.clsLogClass on first use, so callers need not
    ''' set it up.
    ''' </summary>
    Friend gobjLogging As Logging.clsLog

    Private m_szUserID As String
    Private m_nNodeID As Integer
    Private m_szTextFIR As String

    Friend gszTextEncodeFIR As String

    Friend gdtmAMGetLastLogDate As Date
    Friend gdtmAMGetLastLogDBDate As Date

    ''' <summary>
    ''' 認証設定（ビットタイプ）算出
    ''' </summary>
    ''' <param name="blnOr"></param>
    ''' <param name="blnFP"></param>
    ''' <param name="blnPassword"></param>
    ''' <param name="blnCard"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AuthCheckBin(ByRef blnOr As Boolean, ByRef blnFP As Boolean, ByRef blnPassword As Boolean, ByRef blnCard As Boolean) As Integer
        ' Each flag adds one bit: fingerprint 1, password 2, card 4 and the Or flag 128.
        ' Fingerprint plus card with Or gives 1 + 4 + 128 = 133, and all four give 135, which
        ' still fits in a Byte. The ByRef arguments are only read.
        Dim AuthCheckBinRet As Integer
        Dim cerrInstance As String = ""
        Dim bytAuthBin As Byte
        bytAuthBin = 0
        If blnFP = True Then bytAuthBin = bytAuthBin + 1
        If blnPassword = True Then bytAuthBin = bytAuthBin + 2
        If blnCard = True Then bytAuthBin = bytAuthBin + 4
        If blnOr = True Then bytAuthBin = bytAuthBin + 128
        AuthCheckBinRet = bytAuthBin
        Return AuthCheckBinRet

    End Function






    ''' <summary>
    ''' An instance that is already present is kept, and a new clsZalviNixDB is created only for
    ''' Nothing.
    ''' </summary>
    Friend Function SetDataInstance(ByRef objRmData As Object) As Integer
        '■機能:Ons-ER用基本データベース用インスタンスを設定する
        '■引数:objRmData:基本データベース用インスタンスを返す
        '■戻値:0
        '■機能説明
        '

        On Error GoTo ErrorHandle

        If objRmData Is Nothing Then
            objRmData = New clsZalviNixDB
        End If

        ' Returning here keeps success from falling through into the error handler.
        Return 0
ErrorHandle:
        ' The error number is returned negated, so error 91 gives -91. The error is logged with
        ' the code "MAIN", which LogErrA files as enmSystem.
        SetDataInstance = -Err.Number
        Call LogErrA(Err.Number, "MAIN", "modMain.SetDataInstance Method" & Err.Description)
        Exit Function
    End Function


    Friend Sub LogErr(ByVal lngErrNo As Long, ByVal vntType As enmSysLogType, ByVal lngCheck As Long, Optional ByVal strReserved As String = "", Optional ByVal strComments As String = "", Optional ByVal blnTextOnly As Boolean = False)

        '■機能:データベースへデータ登録をを行う。
        '■引数:lngErrNo:エラー番号
        '■戻値:True/ False
        '■機能説明

        Dim objLogData As clsZalviNixDB
        Dim strText As String = ""
        ' A failure in either logging step is ignored, so logging can never raise an error back to
        ' the caller.
        On Error Resume Next

        ' A comment of 250 characters is trimmed and cut to its first 200 for the text log, but
        ' the database log still receives the full strComments.
        strText = Left(Trim(strComments), 200)

        If gobjLogging Is Nothing Then
            gobjLogging = New Logging.clsLogClass
        End If
        With gobjLogging
            Call .ErrLog(lngErrNo, vntType, strText, Nothing)
        End With

        If blnTextOnly = False Then
            ' A fresh instance is created on every call, so this database write does not depend on
            ' gobjRMData being set.
            objLogData = New clsZalviNixDB

            Call objLogData.SysLogs.AddLog(vntType, lngCheck, strReserved, strComments)
        End If

    End Sub
    Friend Sub LogErrA(ByVal lngErrNo As Long, Optional ByVal strCode As String = "", Optional ByVal strComments As String = "", Optional ByVal blnTextOnly As Boolean = False)

        '■機能:データベースへデータ登録をを行う。
        '■引数:lngErrNo:エラー番号
        '■戻値:True/ False
        '■機能説明
        Dim vntType As enmSysLogType
        Dim strText As String = ""
        On Error Resume Next
        ' CheckFile passes "FILE" and SetDataInstance passes "MAIN"; both reach Case Else and
        ' become enmSystem.
        Select Case strCode
            Case "DB"
                vntType = enmSysLogType.enmSystemDB
            Case "ACRM"
                vntType = enmSysLogType.enmSystemAcrm
            Case "CLS"
                vntType = enmSysLogType.enmSystem
            Case "FRM"
                vntType = enmSysLogType.enmSystemFrm
            Case Else
                vntType = enmSysLogType.enmSystem
        End Select

        strText = Left(Trim(strComments), 200)

        If gobjLogging Is Nothing Then
            gobjLogging = New Logging.clsLogClass
        End If
        With gobjLogging
            ' The text log receives the raw strCode string, while the mapped vntType goes only to
            ' the database entry.
            Call .ErrLog(lngErrNo, strCode, strText, Nothing)
        End With

        If blnTextOnly = False Then
            If Not gobjRMData Is Nothing Then
                ' The check value is fixed at 0 and the reserved text at a single space; when
                ' gobjRMData is Nothing, only the text log is written.
                Call gobjRMData.SysLogs.AddLog(vntType, 0, " ", strComments)
            End If
        End If

    End Sub

    ''' <summary>
    ''' フィールド名を分割し使用されているデータ型を取得します
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="strFieldName"></param>
    ''' <param name="strNo"></param>
    ''' <param name="strCNo"></param>
    ''' <param name="strDataType"></param>
    ''' <param name="strDataName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function fnSplitDataField(ByVal strData As String _
                                      , ByRef strFieldName As String _
                                      , ByRef strNo As String _
                                      , ByRef strCNo As String _
                                      , ByRef strDataType As String _
                                      , ByRef strDataName As String _
                                      , ByRef lngDataFigures As Long _
                                      , ByRef lngDataType As Long) As String

        ' The outputs are cleared first, so a type letter that no case matches leaves lngDataType
        ' at 0 (enmAtoNo).
        strNo = ""
        strCNo = ""
        strDataType = ""
        strDataName = ""
        lngDataType = 0

        Dim strArray() As String = Nothing
        Dim lngRet As Long

        ' For "12_3_N_10/Amount", the name part becomes strFieldName "F_12_3_N_10" and strDataName
        ' "Amount". Without a "/", strDataName stays Nothing because the three-slot array leaves
        ' slot 1 empty.
        lngRet = CheckSplitData(strData:=strData, intDim:=3, strRes:=strArray, strDelimiter:="/")
        strFieldName = "F_" & strArray(0)
        strDataName = strArray(1)
        strArray = Nothing
        ' The "F" prefix takes slot 0, so the number, sub-number, type letter and width land in
        ' slots 1 to 4, giving "12", "3", "N" and 10 in the example.
        lngRet = CheckSplitData(strData:=strFieldName, intDim:=5, strRes:=strArray, strDelimiter:="_")
        ' Val drops leading zeros and non-numeric text, so "03" becomes "3" and a missing part
        ' becomes "0".
        strNo = Val(strArray(1))
        strCNo = Val(strArray(2))
        strDataType = Trim(strArray(3))
        lngDataFigures = Val(strArray(4))

        Select Case strDataType
            Case "A"
                lngDataType = enmDBDataType.enmAtoNo
            Case "N"
                lngDataType = enmDBDataType.enmNumeric
            Case "G"
                lngDataType = enmDBDataType.enmDecimel
            Case "D"
                lngDataType = enmDBDataType.enmDate
            Case "T"
                lngDataType = enmDBDataType.enmText
            Case "C"
                lngDataType = enmDBDataType.enmCheck
            Case "I"
                lngDataType = enmDBDataType.enmImage
                ' Images always get width 255, whatever width the field name gives.
                lngDataFigures = 255
        End Select

        Return strDataName

    End Function

    ''' <summary>
    ''' IPアドレスの範囲をチェック
    ''' </summary>
    ''' <param name="strIPAddress"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 4つの数字になっているか、かつ、０～２５５の範囲の数字になっているかをチェックする
    ''' </remarks>
    Friend Function fnCheckIPAddress(ByVal strIPAddress As String) As Boolean

        '**************************************************
        'パラメータ宣言
        '**************************************************

        Dim strArray() As String
        Dim intCntA As Integer

        '**************************************************
        'メイン処理
        '**************************************************
        On Error Resume Next

        strArray = Nothing

        If strIPAddress = "" Then
            Return False
        End If

        ' Each dot-separated part is checked first, and the count of parts is checked afterwards.
        strArray = Split(strIPAddress, ".")

        For intCntA = LBound(strArray) To UBound(strArray)
            ' A part fails if it is empty, holds any non-digit (including a sign or a space) or is
            ' above 255. Parts 10, 0, 0 and 256 fail on the last part, while "001" passes as 1.
            If strArray(intCntA) = "" Or strArray(intCntA) Like "*[!0-9]*" Or Val(strArray(intCntA)) < 0 Or Val(strArray(intCntA)) > 255 Then
                Return False
            End If
        Next

        ' Exactly four parts are needed, so three valid parts pass the loop but fail here.
        If UBound(strArray) <> 3 Then
            Return False
        End If

        Return True

    End Function

End Module
