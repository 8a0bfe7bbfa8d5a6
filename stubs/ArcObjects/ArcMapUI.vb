' Stand-in for ESRI.ArcGIS.ArcMapUI (ArcObjects can't be had here): the map document.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework

Namespace ESRI.ArcGIS.ArcMapUI

    Public Interface IMxApplication
    End Interface

    Public Interface IDocumentEvents_Event
    End Interface

    Public Interface IMxDocument
        ReadOnly Property FocusMap As IMap
        ReadOnly Property ActiveView As IActiveView
        Property RelativePaths As Boolean
    End Interface

    ''' <summary>A map document holding one map, which is also its active (data) view.</summary>
    Public Class MxDocument
        Implements IMxDocument, IDocument

        Public Sub New(ByVal map As Map)
            FocusMap = map
        End Sub

        Public ReadOnly Property FocusMap As IMap Implements IMxDocument.FocusMap

        Public ReadOnly Property ActiveView As IActiveView Implements IMxDocument.ActiveView
            Get
                Return CType(FocusMap, IActiveView)
            End Get
        End Property

        Public Property RelativePaths As Boolean Implements IMxDocument.RelativePaths
    End Class

End Namespace
