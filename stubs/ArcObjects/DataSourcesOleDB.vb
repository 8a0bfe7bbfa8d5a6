' Stand-in for ESRI.ArcGIS.DataSourcesOleDB (ArcObjects can't be had here): the text-file workspace.
Imports ESRI.ArcGIS.Geodatabase

Namespace ESRI.ArcGIS.DataSourcesOleDB

    ''' <summary>Opens a folder whose .csv files read as tables (first line: the field names).</summary>
    Public Class TextFileWorkspaceFactoryClass
        Implements IWorkspaceFactory

        Public Function OpenFromFile(ByVal fileName As String, ByVal hWnd As Integer) As IWorkspace Implements IWorkspaceFactory.OpenFromFile
            Return New TextFileWorkspace(fileName)
        End Function
    End Class

End Namespace
