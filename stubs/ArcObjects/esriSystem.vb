' Stand-in for ESRI.ArcGIS.esriSystem (ArcObjects can't be had here): UID alone.
Namespace ESRI.ArcGIS.esriSystem

    ''' <summary>Names a kind of object by its GUID, as the map's Layers enumeration takes it.</summary>
    Public Interface UID
        Property Value As Object
    End Interface

    Public Class UIDClass
        Implements UID

        Public Property Value As Object Implements UID.Value
    End Class

End Namespace
