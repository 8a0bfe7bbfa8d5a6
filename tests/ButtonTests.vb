Imports System.IO

''' <summary>
''' Desktop records each message box's text as it opens and then closes it, so Click returns and the
''' three texts can be checked in the order they were shown.
''' </summary>
Public Class ButtonTests

    <Fact>
    Public Sub OpenDB_WithNoDatabaseFile_ShowsItsTwoMessagesThenTheError()
        Using d As New Desktop
            Call New CO2Stop_OpenDB().Click()

            Assert.Equal(3, d.Messages.Count)
            Assert.Equal("This is the latest version", d.Messages(0))
            Assert.Equal(AddInFolder & "\CO2Stop_DataInterrogationSystem.mdb", d.Messages(1))
            Assert.Contains("Exception", d.Messages(2))
        End Using
    End Sub

    <Fact>
    Public Sub Copyright_OpensTheAddInsDocumentInWord_OrShowsTheErrorAndQuitsWord()
        Using d As New Desktop
            Call New Copyright().Click()
            Assert.Empty(d.Messages)
            ' Word shows a document as a form titled with its file name only once Visible is set,
            ' so one visible form with that title proves the document was opened and Word was made
            ' visible.
            Assert.Single(Desktop.OpenForms(Of Form)(), Function(f) f.Text = "Copyright_Final.docx" And f.Visible)

            Dim document As String = Path.Combine(AddInFolder, "Copyright_Final.docx")
            ' Running holds the Word instances not yet quit, so the count taken before the failing
            ' click lets the last assertion check that the click quits the instance it started.
            Dim running As Integer = Microsoft.Office.Interop.Word.ApplicationClass.Running.Count
            ' Moving the document away makes Documents.Open throw FileNotFoundException with the
            ' file name, and Finally moves it back even if Click throws, so later tests still find
            ' it.
            File.Move(document, document & ".moved")
            Try
                Call New Copyright().Click()
            Finally
                File.Move(document & ".moved", document)
            End Try
            Assert.Contains("Copyright_Final.docx", Assert.Single(d.Messages))
            Assert.Equal(running, Microsoft.Office.Interop.Word.ApplicationClass.Running.Count)
        End Using
    End Sub

    ''' <summary>The folder of the add-in's DLL, where its files are installed.</summary>
    Private Shared ReadOnly AddInFolder As String = Path.GetDirectoryName(GetType(Copyright).Assembly.Location)

End Class
