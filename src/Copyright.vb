Imports Microsoft.Office.Interop

Public Class Copyright
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button

    Public Sub New()

    End Sub

    Protected Overrides Sub OnClick()
        Dim wordApp As Word.Application
        Dim wordDoc As Word.Document
        Try
            wordApp = New Word.ApplicationClass()
            wordDoc = New Word.DocumentClass()
            ' The path comes from the current working directory. A missing file raises an
            ' exception that the message box shows.
            wordDoc = wordApp.Documents.Open(CurDir() & "\Copyright_Final.docx")
            wordApp.WindowState = Word.WdWindowState.wdWindowStateNormal
            ' Word started through automation is hidden until this is set.
            wordApp.Visible = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnUpdate()

    End Sub
End Class
