' Gives the add-in's code shortcuts to the hosting ArcMap application, its document and its other
' interfaces, all derived from one cached application reference.
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework

Namespace My
Friend Module ArcMap

    Private s_app As IApplication
    Private s_docEvent As IDocumentEvents_Event

    Public ReadOnly Property Application() As IApplication
        Get
            ' Lookups repeat while the hook is missing; once found, it is cached and returned even
            ' after the startup object shuts down.
            If s_app Is Nothing Then
                s_app = TryCast(Internal.AddInStartupObject.GetHook(Of IMxApplication)(), IApplication)
            End If

            Return s_app
        End Get
    End Property

    Public ReadOnly Property Document() As IMxDocument
        Get
            If Application IsNot Nothing Then
                Return TryCast(Application.Document, IMxDocument)
            End If

            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ThisApplication() As IMxApplication
        Get
            Return TryCast(Application, IMxApplication)
        End Get
    End Property

    Public ReadOnly Property DockableWindowManager() As IDockableWindowManager
        Get
            Return TryCast(Application, IDockableWindowManager)
        End Get
    End Property

    Public ReadOnly Property Events() As IDocumentEvents_Event
        Get
            ' Recast on each read, so the field follows the current document or is Nothing.
            s_docEvent = TryCast(Document, IDocumentEvents_Event)
            Return s_docEvent
        End Get
    End Property

End Module
End Namespace
