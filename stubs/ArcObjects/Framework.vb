' Stand-in for ESRI.ArcGIS.Framework (ArcObjects can't be had here): the application's interfaces.
Namespace ESRI.ArcGIS.Framework

    Public Interface IApplication
        ReadOnly Property Document As IDocument
    End Interface

    Public Interface IDocument
    End Interface

    Public Interface IDockableWindowManager
    End Interface

End Namespace
