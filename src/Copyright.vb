Imports Microsoft.Office.Interop

Public Class Copyright
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button

    Public Sub New()

    End Sub

    Protected Overrides Sub OnClick()
        Dim wordApp As Word.Application = Nothing
        Dim wordDoc As Word.Document
        Try
            wordApp = New Word.ApplicationClass()
            wordDoc = New Word.DocumentClass()
            ' The document is installed beside the add-in's DLL. A missing file raises an
            ' exception that the message box shows.
            wordDoc = wordApp.Documents.Open(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\Copyright_Final.docx")
            wordApp.WindowState = Word.WdWindowState.wdWindowStateNormal
            ' Word started through automation is hidden until this is set.
            wordApp.Visible = True
        Catch ex As Exception
            ' Word was never made visible, so it is quit rather than left running hidden.
            If Not wordApp Is Nothing Then wordApp.Quit()
            MsgBox(ex.ToString)
        End Try
    End Sub

    Protected Overrides Sub OnUpdate()

    End Sub
End Class
