' Stand-in for ESRI.ArcGIS.Carto (ArcObjects can't be had here): the map, its feature layers,
' standalone tables and their selections.
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase

Namespace ESRI.ArcGIS.Carto

    Public Delegate Sub IActiveViewEvents_SelectionChangedEventHandler()

    Public Interface IActiveViewEvents_Event
        Event SelectionChanged As IActiveViewEvents_SelectionChangedEventHandler
    End Interface

    Public Interface IActiveView
        Sub Refresh()
    End Interface

    Public Interface ILayer
        ReadOnly Property Name As String
    End Interface

    Public Interface IFeatureLayer
        Inherits ILayer
        ReadOnly Property FeatureClass As IFeatureClass
    End Interface

    Public Interface IEnumLayer
        Sub Reset()
        Function [Next]() As ILayer
    End Interface

    Public Interface ISelection
        Sub Clear()
    End Interface

    Public Interface IMap
        ReadOnly Property Layers(ByVal uid As UID, ByVal recursive As Boolean) As IEnumLayer
        ReadOnly Property FeatureSelection As ISelection
    End Interface

    Public Interface IFeatureSelection
        ReadOnly Property SelectionSet As ISelectionSet
        Sub SelectFeatures(ByVal filter As IQueryFilter, ByVal method As esriSelectionResultEnum, ByVal justOne As Boolean)
        Sub Clear()
    End Interface

    Public Interface ITableSelection
        ReadOnly Property SelectionSet As ISelectionSet
        Sub SelectRows(ByVal filter As IQueryFilter, ByVal method As esriSelectionResultEnum, ByVal justOne As Boolean)
        Sub Clear()
    End Interface

    Public Interface IStandaloneTable
        ReadOnly Property Name As String
        ReadOnly Property Table As ITable
    End Interface

    Public Interface IDisplayTable
        ReadOnly Property DisplayTable As ITable
    End Interface

    Public Interface IStandaloneTableCollection
        ReadOnly Property StandaloneTableCount As Integer
        ReadOnly Property StandaloneTable(ByVal index As Integer) As IStandaloneTable
    End Interface

    Public Class FeatureLayer
        Implements IFeatureLayer, IFeatureSelection

        Private ReadOnly m_selection As SelectionSet

        Public Sub New(ByVal name As String, ByVal featureClass As IFeatureClass)
            Me.Name = name
            Me.FeatureClass = featureClass
            m_selection = New SelectionSet(featureClass)
        End Sub

        Public ReadOnly Property Name As String Implements ILayer.Name
        Public ReadOnly Property FeatureClass As IFeatureClass Implements IFeatureLayer.FeatureClass

        Public ReadOnly Property SelectionSet As ISelectionSet Implements IFeatureSelection.SelectionSet
            Get
                Return m_selection
            End Get
        End Property

        ''' <summary>
        ''' justOne is ignored here, so every matching feature is selected, whereas ArcObjects
        ''' selects only one feature when it is True.
        ''' </summary>
        Public Sub SelectFeatures(ByVal filter As IQueryFilter, ByVal method As esriSelectionResultEnum, ByVal justOne As Boolean) Implements IFeatureSelection.SelectFeatures
            m_selection.SelectRows(filter, method)
        End Sub

        ''' <summary>Adds one feature to the selection, as the host's select tool does.</summary>
        Public Sub Add(ByVal feature As IFeature)
            m_selection.Add(CType(feature, Row))
        End Sub

        Public Sub Clear() Implements IFeatureSelection.Clear
            m_selection.Clear()
        End Sub
    End Class

    Public Class StandaloneTable
        Implements IStandaloneTable, IDisplayTable, ITableSelection

        Private ReadOnly m_selection As SelectionSet

        Public Sub New(ByVal name As String, ByVal table As ITable)
            Me.Name = name
            Me.Table = table
            m_selection = New SelectionSet(table)
        End Sub

        Public ReadOnly Property Name As String Implements IStandaloneTable.Name
        Public ReadOnly Property Table As ITable Implements IStandaloneTable.Table

        Public ReadOnly Property DisplayTable As ITable Implements IDisplayTable.DisplayTable
            Get
                Return Table
            End Get
        End Property

        Public ReadOnly Property SelectionSet As ISelectionSet Implements ITableSelection.SelectionSet
            Get
                Return m_selection
            End Get
        End Property

        ''' <summary>
        ''' As in FeatureLayer, justOne is ignored here, unlike ArcObjects, where True selects a
        ''' single row.
        ''' </summary>
        Public Sub SelectRows(ByVal filter As IQueryFilter, ByVal method As esriSelectionResultEnum, ByVal justOne As Boolean) Implements ITableSelection.SelectRows
            m_selection.SelectRows(filter, method)
        End Sub

        Public Sub Clear() Implements ITableSelection.Clear
            m_selection.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' A map of feature layers and standalone tables; it is its own active view. Only the host
    ''' raises SelectionChanged, as ArcMap does when the user selects features.
    ''' </summary>
    Public Class Map
        Implements IMap, IStandaloneTableCollection, IActiveView, IActiveViewEvents_Event, ISelection

        ''' <summary>The GUID by which the add-in asks for feature layers.</summary>
        Private Const FeatureLayerUID As String = "{E156D7E5-22AF-11D3-9F99-00C04F6BC78E}"

        Private ReadOnly m_layers As New List(Of ILayer)
        Private ReadOnly m_tables As New List(Of IStandaloneTable)

        Public Event SelectionChanged As IActiveViewEvents_SelectionChangedEventHandler Implements IActiveViewEvents_Event.SelectionChanged
        ''' <summary>Raised by Refresh, so that the host redraws what the map holds.</summary>
        Public Event ViewRefreshed()

        Public Sub AddLayer(ByVal layer As ILayer)
            m_layers.Add(layer)
        End Sub

        Public Sub AddStandaloneTable(ByVal table As IStandaloneTable)
            m_tables.Add(table)
        End Sub

        Public Sub RaiseSelectionChanged()
            RaiseEvent SelectionChanged()
        End Sub

        ''' <summary>The layers in the order added; with the feature layer GUID, feature layers alone.</summary>
        Public ReadOnly Property Layers(ByVal uid As UID, ByVal recursive As Boolean) As IEnumLayer Implements IMap.Layers
            Get
                ' Only the feature layer GUID filters in this stub, and any other UID gives every
                ' layer, whereas ArcObjects keeps just the layers that implement the interface the
                ' UID names; recursive is ignored.
                Dim featureLayersOnly As Boolean = uid IsNot Nothing AndAlso String.Equals(CStr(uid.Value), FeatureLayerUID, StringComparison.OrdinalIgnoreCase)
                Return New LayerEnumerator(m_layers.Where(Function(l) Not featureLayersOnly OrElse TypeOf l Is IFeatureLayer).ToList())
            End Get
        End Property

        Public ReadOnly Property FeatureSelection As ISelection Implements IMap.FeatureSelection
            Get
                Return Me
            End Get
        End Property

        Private Sub ClearFeatureSelection() Implements ISelection.Clear
            For Each layer As IFeatureSelection In m_layers.OfType(Of IFeatureSelection)()
                layer.Clear()
            Next
        End Sub

        Public ReadOnly Property StandaloneTableCount As Integer Implements IStandaloneTableCollection.StandaloneTableCount
            Get
                Return m_tables.Count
            End Get
        End Property

        Public ReadOnly Property StandaloneTable(ByVal index As Integer) As IStandaloneTable Implements IStandaloneTableCollection.StandaloneTable
            Get
                Return m_tables(index)
            End Get
        End Property

        Public Sub Refresh() Implements IActiveView.Refresh
            RaiseEvent ViewRefreshed()
        End Sub

        Private Class LayerEnumerator
            Implements IEnumLayer

            Private ReadOnly m_layers As List(Of ILayer)
            Private m_next As Integer

            Public Sub New(ByVal layers As List(Of ILayer))
                m_layers = layers
            End Sub

            Public Sub Reset() Implements IEnumLayer.Reset
                m_next = 0
            End Sub

            Public Function [Next]() As ILayer Implements IEnumLayer.Next
                If m_next >= m_layers.Count Then Return Nothing
                m_next += 1
                Return m_layers(m_next - 1)
            End Function
        End Class
    End Class

End Namespace
