Imports System.IO
Imports CaltaBex
Imports Xunit

''' <summary>
''' The program's start as My.Application runs it: the default instance of frmTaskMain is the main
''' form and is shown.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCreatesGlobalsAndDatabaseThenShowsMainWindowWithUsers()
        Using session As New ProgramSession
            ' First start: the database file is created and the user list is empty.
            Dim main As frmMain = session.Start()
            Assert.NotNull(modCommonRef.gobjLogging)
            Assert.NotNull(modCommonRef.gobjCallaVia)
            Assert.False(modCommonRef.gobjInfo.RunNG)
            Assert.True(File.Exists(Path.Combine(session.Tmp.File("db"), session.AppName & ".mdb")))
            Assert.Equal(9, main.lstFile.Columns.Count)
            Assert.Equal(9, main.lstTranceResult.Columns.Count)
            Assert.Equal(New Object() {""}, main.cboUserID.Items.Cast(Of Object).ToArray())

            Dim user As DalvaTec.clsUser = modCommonRef.gobjRMData.Users.Add("0001")
            user.UserID = "0001" : user.UserName = "Sato"
            Assert.Equal(1, modCommonRef.gobjRMData.Users.Update(""))
            session.Stop()

            ' Second start: the same database is opened and frmMain lists its user.
            main = session.Start()
            Assert.Equal(New Object() {"", "0001"}, main.cboUserID.Items.Cast(Of Object).ToArray())
        End Using
    End Sub

End Class
