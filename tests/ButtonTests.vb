Imports System.IO

Public Class ButtonTests

    <Fact>
    Public Sub OpenDB_WithNoDatabaseFile_ShowsItsTwoMessagesThenTheError()
        Using d As New Desktop
            Call New CO2Stop_OpenDB().Click()

            Assert.Equal(3, d.Messages.Count)
            Assert.Equal("This is the latest version", d.Messages(0))
            Assert.Equal(d.Folder & "\CO2Stop_DataInterrogationSystem.mdb", d.Messages(1))
            Assert.Contains("Exception", d.Messages(2))
        End Using
    End Sub

    <Fact>
    Public Sub Copyright_OpensTheDocumentOfTheCurrentFolderInWord_OrShowsTheError()
        Using d As New Desktop
            Call New Copyright().Click()
            Assert.Contains("Copyright_Final.docx", Assert.Single(d.Messages))

            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Copyright_Final.docx"), Path.Combine(d.Folder, "Copyright_Final.docx"))
            Call New Copyright().Click()
            Assert.Single(d.Messages)
            Assert.Single(Desktop.OpenForms(Of Form)(), Function(f) f.Text = "Copyright_Final.docx" And f.Visible)
        End Using
    End Sub

End Class
