Imports System.IO

''' <summary>
''' CallaVia.exe（文字変換モジュール）との連携と、用紙ごとの基準（Axis）設定
''' </summary>
Public Class CallaViaLib

    Private mstrCallaViaExeFile As String
    Private mobjRepDatas As New clsXmlDatas
    Private mstrAxisFileName As String = ""

    Public Sub New()
        mstrCallaViaExeFile = Path.Combine(My.Application.Info.DirectoryPath, "CallaVia.exe")
    End Sub

    ''' <summary>CallaVia.exe のパス（既定はこのプログラムと同じフォルダ）</summary>
    Public Property CallaViaExeFile() As String
        Get
            Return mstrCallaViaExeFile
        End Get
        Set(ByVal Value As String)
            mstrCallaViaExeFile = Value
        End Set
    End Property

    ''' <summary>CallaVia.exe があるとき True</summary>
    Public ReadOnly Property CallaViaInst() As Boolean
        Get
            Return File.Exists(mstrCallaViaExeFile)
        End Get
    End Property

    ''' <summary>用紙ごとの基準設定（RepCnf.xml）</summary>
    Public Property RepDatas() As clsXmlDatas
        Get
            Return mobjRepDatas
        End Get
        Set(ByVal Value As clsXmlDatas)
            mobjRepDatas = Value
        End Set
    End Property

    ''' <summary>テンプレート定義フォルダ（既定フォルダからの相対）</summary>
    Public ReadOnly Property LORRALOR_Form_FLDR() As String
        Get
            Return "\LORRALOR_Form"
        End Get
    End Property

    ''' <summary>用紙認識に使う基準定義ファイル</summary>
    Public Property AxisFileName() As String
        Get
            Return mstrAxisFileName
        End Get
        Set(ByVal Value As String)
            mstrAxisFileName = Value
        End Set
    End Property

    Public Function ExchangeDnt(ByVal strDntFile As String, ByVal strCsvFile As String, ByVal strLorralorFile As String, ByVal sngX As Single, ByVal sngY As Single) As String
        Return "-1"
    End Function

    Public Function SaveXml(Optional ByVal strFileName As String = "") As Boolean
        Return False
    End Function

    Public Sub sbNewSetPaperSetting(ByVal lngPaperSize As Long, ByVal lngPaperDirection As Long)
    End Sub

    Public Function CheckAxisRef(ByVal strDntFile As String, ByVal strAxisFile As String, ByVal sngDefX As Single, ByVal sngDefY As Single, ByRef sngX As Single, ByRef sngY As Single) As Long
        Return -1
    End Function

    Public Function ChecIDRef(ByVal strDntFile As String, ByVal strAxisFile As String, ByVal sngX As Single, ByVal sngY As Single) As String
        Return ""
    End Function

    Public Function fnGetCsvFileData(ByVal strFileName As String, ByRef objCsvHeaders As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As Long
        Return New clsCsvDatas().GetCsvFileData(strFileName, objCsvHeaders, objCsvDatas)
    End Function

    Public Function fnLoadCsvDataImgFile(ByVal strCsvFile As String, ByRef strPageDir As String, ByRef objImgDatas As clsCsvDatas, ByRef objCsvDatas As clsCsvDatas) As String
        Return ""
    End Function

End Class
