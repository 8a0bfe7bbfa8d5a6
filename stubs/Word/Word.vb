' Stand-in for Microsoft Word's automation library (Word can't be had here): it opens a document
' file and, once made visible, shows each open document as a window titled with its file name.
' Each ApplicationClass stands for a Word instance, running until it quits.
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.Office.Interop.Word

    Public Enum WdWindowState
        wdWindowStateNormal = 0
    End Enum

    Public Interface Document
    End Interface

    Public Interface Documents
        Function Open(ByVal FileName As Object) As Document
    End Interface

    Public Interface Application
        ReadOnly Property Documents As Documents
        Property WindowState As WdWindowState
        Property Visible As Boolean
        Sub Quit()
    End Interface

    Public Class DocumentClass
        Implements Document

        Friend Property FullName As String
    End Class

    Public Class ApplicationClass
        Implements Application, Documents

        ''' <summary>The Word instances started and not yet quit, as the system lists its processes.</summary>
        Public Shared ReadOnly Running As New List(Of ApplicationClass)
        Private ReadOnly m_documents As New List(Of DocumentClass)
        Private m_visible As Boolean

        Public Sub New()
            Running.Add(Me)
        End Sub

        Public Sub Quit() Implements Application.Quit
            Running.Remove(Me)
        End Sub

        Public ReadOnly Property Documents As Documents Implements Application.Documents
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Opens a document file; like Word, it raises an error when the file is missing.</summary>
        Public Function Open(ByVal FileName As Object) As Document Implements Documents.Open
            If Not File.Exists(CStr(FileName)) Then Throw New FileNotFoundException("This file could not be found.", CStr(FileName))
            Dim document As New DocumentClass With {.FullName = CStr(FileName)}
            m_documents.Add(document)
            If m_visible Then Show(document)
            Return document
        End Function

        Public Property WindowState As WdWindowState Implements Application.WindowState

        Public Property Visible As Boolean Implements Application.Visible
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Not m_visible Then m_documents.ForEach(AddressOf Show)
                m_visible = value
            End Set
        End Property

        Private Sub Show(ByVal document As DocumentClass)
            Dim window As New Form With {.Text = Path.GetFileName(document.FullName.Replace("\"c, "/"c))}
            window.Show()
        End Sub
    End Class

End Namespace
