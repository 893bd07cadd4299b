Imports System.IO
Imports System.Text

''' <summary>
''' Pen files and templates that the tests write: a .Lorralor template as CallaVia reads it and a .dnt file as
''' DntData reads it.
''' </summary>
Public Module PenFiles

    ''' <summary>A one-page A4 landscape template with items: name, type, option, value, "X1,Y1,X2,Y2" in mm.</summary>
    Public Function Template(ByVal file As String, ByVal ParamArray items As String()()) As String
        Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?><LORRALORData><LORRALORName>F</LORRALORName><LORRALORVersion>2.0.2.11015</LORRALORVersion>" &
            "<PutTimestampToCSV>false</PutTimestampToCSV><PutFilenameToCSV>true</PutFilenameToCSV><DNTFileCaption>File</DNTFileCaption>" &
            "<PageData><LORRALORPageData><PageWidth>297</PageWidth><PageHeight>210</PageHeight><ItemData>")
        For Each i As String() In items
            xml.AppendFormat("<LORRALORItemData><ItemName>{0}</ItemName><ItemType>{1}</ItemType><ItemOption>{2}</ItemOption><ItemValue>{3}</ItemValue><ItemRange>{4}</ItemRange></LORRALORItemData>", i)
        Next
        xml.Append("</ItemData></LORRALORPageData></PageData></LORRALORData>")
        IO.File.WriteAllText(file, xml.ToString(), Encoding.UTF8)
        Return file
    End Function

    ''' <summary>A .dnt file (2000 dpi, A4 landscape) with one horizontal 3 mm stroke of five points centred on each (x, y) in mm.</summary>
    Public Function Dnt(ByVal file As String, ByVal ParamArray centres As Single()()) As String
        Using w As New BinaryWriter(IO.File.Create(file))
            For Each v As UInteger In New UInteger() {0, 0, 0, 0, 2000, 23386, 16535, 0, CUInt(centres.Length * 40), 44, 0}
                w.Write(v)
            Next
            For Each c As Single() In centres
                For p As Integer = 0 To 4
                    w.Write(CUShort(If(p = 0, 1, If(p = 4, 2, 0))))
                    w.Write(CUShort(1))
                    w.Write(CUShort(Math.Floor((c(0) - 1.5F + p * 0.75F) * 2000 / 25.4F)))
                    w.Write(CUShort(Math.Floor(c(1) * 2000 / 25.4F)))
                Next
            Next
        End Using
        Return file
    End Function

End Module
