Imports System.Windows.Forms
Imports Xunit

Public Class FormTests

    ''' <summary>
    ''' Every form of the program builds its controls, with the images, icons and ImageList streams
    ''' of its .resx, and the grids of the FarPoint stand-in.
    ''' </summary>
    <Fact>
    Public Sub EveryFormCanBeConstructed()
        Dim forms = GetType(CaltaBex.frmMain).Assembly.GetTypes().Where(Function(t) GetType(Form).IsAssignableFrom(t)).ToArray()
        Assert.Equal(21, forms.Length)
        For Each t As Type In forms
            Using f As Form = CType(Activator.CreateInstance(t), Form)
                Assert.NotNull(f)
            End Using
        Next
    End Sub

End Class
