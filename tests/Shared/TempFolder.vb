Imports System.IO

''' <summary>
''' A temporary folder for one test, removed when the test ends.
''' </summary>
Public Class TempFolder
    Implements IDisposable

    Public ReadOnly Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "caltabex-test-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path)
    End Sub

    Public Function File(ByVal name As String) As String
        Return IO.Path.Combine(Path, name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Path, True)
    End Sub
End Class
