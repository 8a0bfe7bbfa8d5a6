' Shows the storage type form on click and listens for the focus map's next selection change,
' which opens the export form once and then detaches the listener. The delegate is held in a field
' because RemoveHandler must receive the same instance that AddHandler attached, and the export
' form is also given that delegate.
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto

Public Class CO2StopSelect
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button
    Public g_App As IApplication
    Dim g_Application As IApplication
    Public SelectionChanged As IActiveViewEvents_SelectionChangedEventHandler
    Public FormOpened As Boolean = False

    Public Sub OnCreate(ByVal hook As Object)
        If hook IsNot Nothing Then
            g_Application = CType(hook, IApplication)
            g_App = g_Application

            Dim pMxd As IMxDocument
            pMxd = CType(g_Application.Document, IMxDocument)
            ' Saving the document will then store layer data sources as paths relative to the
            ' document's file.
            pMxd.RelativePaths = True
        End If


    End Sub

    Protected Overrides Sub OnClick()
        OnCreate(My.ArcMap.Application)
        ' The next change of the map's selection opens the export form.
        SelectionChanged = New IActiveViewEvents_SelectionChangedEventHandler(AddressOf OnSelectionChanged)
        AddHandler CType(My.ArcMap.Document.FocusMap, IActiveViewEvents_Event).SelectionChanged, SelectionChanged
        Dim newStorageTypeForm As New Storage_TypeForm
        newStorageTypeForm.Show()
    End Sub

    Public Sub OnSelectionChanged()
        Dim pMxd As IMxDocument

        If FormOpened = False Then
            Dim newFrmExport As New frmExport
            newFrmExport.SelectionChanged = SelectionChanged
            newFrmExport.Show()
            ' While FormOpened stays true, later selection changes only detach the handler and
            ' open no form.
            FormOpened = True
        End If

        pMxd = My.ArcMap.Application.Document

        Dim pMap As Map
        pMap = pMxd.FocusMap
        Dim pActiveViewEvents As IActiveViewEvents_Event = pMap

        RemoveHandler pActiveViewEvents.SelectionChanged, SelectionChanged
        SelectionChanged = Nothing


    End Sub

    Protected Overrides Sub OnUpdate()
        Enabled = My.ArcMap.Application IsNot Nothing
    End Sub
End Class
