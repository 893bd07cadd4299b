''' <summary>
''' Carries one record as public fields with no behaviour of its own: a key and three identifying
''' numbers, two image byte arrays, a text with its byte form, two source file names and an update
''' date.
''' </summary>
Public Class clsRepUpLoadDnt
    Public Key As String                           '關鍵字
    Public AtNo As Long                            '出席通報序號
    Public UpID As Long                            '下載單位
    Public RepID As Long                           '編制序號
    Public DntImg As Byte()                        '通報圖
    Public DntImgJpeg As Byte()                    '通報圖Jpeg縮小檔
    Public Renewal As Date                         '更新日期
    Public DntImgTxt As String                     '通報圖原始Htmal
    Public DntImgTxtToByte() As Byte               '通報圖將Htmal資料轉成Byte
    ''' <summary>
    ''' Only the two file name fields get an initial value; the others hold Nothing or their type's
    ''' default until a caller assigns them.
    ''' </summary>
    Public DntFileName As String = ""              '通報名稱來源檔案名
    Public JpgFileName As String = ""              '通報名稱縮小jpeg來源檔案名
End Class
