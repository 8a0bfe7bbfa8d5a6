' Stand-in for ArcMap (ArcMap can't be had here): the application that the add-in gets as its hook,
' with the map document that it opens from a folder of comma-separated files.
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.DataSourcesOleDB
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase

Public Class ArcMapApplication
    Implements IApplication, IMxApplication

    ''' <summary>The map's feature layers, each with the browse name of the feature class it shows.</summary>
    Private Shared ReadOnly FeatureLayers As (Name As String, FeatureClass As String)() = {
        ("Formations", "Formations2_March12"), ("StorageUnits", "StorageUnits_March13"), ("DaughterUnits", "DaughterUnits_March13")}
    Private Shared ReadOnly Tables As String() = {"Hydrocarbon_Formations", "Hydrocarbon_Storage_Units", "Hydrocarbon_Traps"}

    Private m_document As MxDocument

    Public ReadOnly Property Document As IDocument Implements IApplication.Document
        Get
            Return m_document
        End Get
    End Property

    ''' <summary>
    ''' Opens the map of the folder's .csv files as the document's focus map; a layer or table
    ''' whose file the folder lacks is not in the map.
    ''' </summary>
    Public Sub OpenMap(ByVal folder As String)
        Dim workspace As IFeatureWorkspace = CType(New TextFileWorkspaceFactoryClass().OpenFromFile(folder, 0), IFeatureWorkspace)
        Dim inFolder As Func(Of String, Boolean) = Function(name) IO.File.Exists(IO.Path.Combine(folder, name & ".csv"))
        Dim map As New Map
        For Each layer In FeatureLayers.Where(Function(l) inFolder(l.FeatureClass))
            map.AddLayer(New FeatureLayer(layer.Name, CType(workspace.OpenTable(layer.FeatureClass), IFeatureClass)))
        Next
        For Each table As String In Tables.Where(inFolder)
            map.AddStandaloneTable(New StandaloneTable(table, workspace.OpenTable(table)))
        Next
        m_document = New MxDocument(map)
    End Sub
End Class
