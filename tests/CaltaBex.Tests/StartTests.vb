Imports System.IO
Imports System.Windows.Forms
Imports CaltaBex
Imports Xunit

''' <summary>
''' The program's start as My.Application runs it: the default instance of frmTaskMain is the main
''' form and is shown. The settings live in the per-user VB settings store under the assembly name
''' and the folders under My Documents; the test points the database and work folders at a temp
''' folder, starts from a fresh settings section and puts the section back afterwards.
''' </summary>
Public Class StartTests

    Private Shared ReadOnly Sections As String() = {"STD_SEC", "TRNCE_FLDR"}

    <Fact>
    Public Sub StartCreatesGlobalsAndDatabaseThenShowsMainWindowWithUsers()
        Dim app As String = CaltaBex.My.MyProject.Application.Info.AssemblyName
        Dim saved As New Dictionary(Of String, String(,))
        Dim appPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Tegakitous", "DB")
        Dim madeFolders As New List(Of String)
        For Each p As String In {Path.GetDirectoryName(appPath), appPath, Path.Combine(appPath, "LORRALOR_Axis"), Path.Combine(appPath, "LORRALOR_Form")}
            If Not Directory.Exists(p) Then madeFolders.Insert(0, p)
        Next
        For Each sec As String In Sections
            saved(sec) = CType(GetAllSettings(app, sec), String(,))
        Next
        Using tmp As New TempFolder
            Try
                If saved.Values.Any(Function(v) v IsNot Nothing) Then DeleteSetting(app)
                SaveSetting(app, "STD_SEC", "DbPath", tmp.File("db"))
                SaveSetting(app, "STD_SEC", "TempFolder", tmp.File("temp"))
                SaveSetting(app, "STD_SEC", "CSVExportFolder", tmp.Path)
                SaveSetting(app, "TRNCE_FLDR", "TargetFolder", tmp.Path)

                ' First start: the database file is created and the user list is empty.
                Dim main As frmMain = StartProgram()
                Assert.NotNull(modCommonRef.gobjLogging)
                Assert.NotNull(modCommonRef.gobjCallaVia)
                Assert.False(modCommonRef.gobjInfo.RunNG)
                Assert.True(File.Exists(Path.Combine(tmp.File("db"), app & ".mdb")))
                Assert.Equal(9, main.lstFile.Columns.Count)
                Assert.Equal(9, main.lstTranceResult.Columns.Count)
                Assert.Equal(New Object() {""}, main.cboUserID.Items.Cast(Of Object).ToArray())

                Dim user As DalvaTec.clsUser = modCommonRef.gobjRMData.Users.Add("0001")
                user.UserID = "0001" : user.UserName = "Sato"
                Assert.Equal(1, modCommonRef.gobjRMData.Users.Update(""))
                StopProgram()

                ' Second start: the same database is opened and frmMain lists its user.
                main = StartProgram()
                Assert.Equal(New Object() {"", "0001"}, main.cboUserID.Items.Cast(Of Object).ToArray())
            Finally
                StopProgram()
                DeleteSetting(app)
                For Each sec As String In Sections
                    If saved(sec) IsNot Nothing Then
                        For i As Integer = 0 To saved(sec).GetUpperBound(0)
                            SaveSetting(app, sec, saved(sec)(i, 0), saved(sec)(i, 1))
                        Next
                    End If
                Next
                For Each p As String In madeFolders
                    Directory.Delete(p, True)
                Next
            End Try
        End Using
    End Sub

    ''' <summary>Shows the main form as the application framework does and returns frmMain.</summary>
    Private Shared Function StartProgram() As frmMain
        CaltaBex.My.MyProject.Forms.frmTaskMain.Show()
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of frmMain)().Single()
    End Function

    Private Shared Sub StopProgram()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Close()
        Next
        If modCommonRef.gobjRMData IsNot Nothing Then modCommonRef.gobjRMData.CloseDB()
        Application.DoEvents()
    End Sub

End Class
