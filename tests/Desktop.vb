Imports System.IO
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports CO2Stop_AddIn.My.Internal

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The add-in started in the ArcMap stand-in with its sample map, working in a new empty current
''' folder. Message boxes are closed as they open, and their texts kept in Messages.
''' </summary>
Public NotInheritable Class Desktop
    Implements IDisposable

    ''' <summary>The add-in keeps the first application it finds, so one serves every test.</summary>
    Public Shared ReadOnly App As New ArcMap.ArcMapApplication
    Public Shared ReadOnly Sample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample")
    Public ReadOnly Map As Map
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly m_closer As New Timer With {.Interval = 50}

    ''' <summary>With a change, the map is a copy of the sample that the change edits in its folder.</summary>
    Public Sub New(Optional ByVal change As Action(Of String) = Nothing)
        Directory.CreateDirectory(Folder)
        Dim mapFolder As String = Sample
        If change IsNot Nothing Then
            mapFolder = Directory.CreateDirectory(Path.Combine(Folder, "map")).FullName
            For Each file As String In Directory.GetFiles(Sample)
                IO.File.Copy(file, Path.Combine(mapFolder, Path.GetFileName(file)))
            Next
            change(mapFolder)
        End If
        App.OpenMap(mapFolder)
        Map = CType(CType(App.Document, IMxDocument).FocusMap, Map)
        If AddInStartupObject.GetThis() Is Nothing Then Call New AddInStartupObject().Load(App)
        Directory.SetCurrentDirectory(Folder)
        AddHandler m_closer.Tick, AddressOf CloseMessageBoxes
        m_closer.Start()
    End Sub

    Public Function Layer(ByVal name As String) As FeatureLayer
        Dim layers As IEnumLayer = Map.Layers(Nothing, False)
        Dim found As ILayer = layers.Next()
        Do Until found.Name = name
            found = layers.Next()
        Loop
        Return CType(found, FeatureLayer)
    End Function

    ''' <summary>Selects the layer's features of these IDs, as a user does on the map.</summary>
    Public Sub SelectFeatures(ByVal layerName As String, ByVal ParamArray ids As String())
        Dim selection As FeatureLayer = Layer(layerName)
        Dim features As ICursor = selection.FeatureClass.Search(Nothing, False)
        Dim feature As IRow = features.NextRow()
        Do While feature IsNot Nothing
            If ids.Contains(CStr(feature.Value(0))) Then selection.Add(CType(feature, IFeature))
            feature = features.NextRow()
        Loop
    End Sub

    Public Shared Function OpenForms(Of T As Form)() As List(Of T)
        ' Under Mono a form that closes itself in its Load stays listed, disposed.
        Return Application.OpenForms.OfType(Of T)().Where(Function(f) Not f.IsDisposed).ToList()
    End Function

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In OpenForms(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm")
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_closer.Dispose()
        For Each form As Form In OpenForms(Of Form)()
            form.Close()
        Next
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Folder, True)
    End Sub
End Class
