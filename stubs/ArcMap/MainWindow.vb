' Stand-in for ArcMap (ArcMap can't be had here): its main window. It loads the add-in that the
' manifest names, puts its buttons on a toolbar and lists each feature layer's features; picking
' features selects them, as ArcMap's select tool does.
Imports System.IO
Imports System.Reflection
Imports <xmlns="http://schemas.esri.com/Desktop/AddIns">
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Desktop.AddIns
Imports ESRI.ArcGIS.Geodatabase

Public Class MainWindow
    Inherits Form

    Private ReadOnly m_map As Map
    Private ReadOnly m_commands As New Dictionary(Of ToolStripButton, ESRI.ArcGIS.Desktop.AddIns.Button)
    Private ReadOnly m_views As New Dictionary(Of ListView, FeatureLayer)
    Private m_startup As AddInEntryPoint
    ''' <summary>True while the views show the map's selection, which is no pick of the user's.</summary>
    Private m_showing As Boolean
    Private m_pending As Boolean

    Public Sub New(ByVal app As ArcMapApplication, ByVal manifestPath As String)
        m_map = CType(CType(app.Document, IMxDocument).FocusMap, Map)
        Text = "ArcMap (stand-in)"
        Size = New Size(960, 480)
        Dim layers As New TableLayoutPanel With {.Dock = DockStyle.Fill}
        Dim enumLayer As IEnumLayer = m_map.Layers(Nothing, False)
        Dim layer As FeatureLayer = CType(enumLayer.Next(), FeatureLayer)
        Do While layer IsNot Nothing
            Dim view As New ListView With {.View = System.Windows.Forms.View.Details, .FullRowSelect = True, .HideSelection = False, .Dock = DockStyle.Fill}
            view.Columns.Add("ID", 60)
            view.Columns.Add("NAME", 220)
            Dim fields As IFields = layer.FeatureClass.Fields
            Dim features As ICursor = layer.FeatureClass.Search(Nothing, False)
            Dim feature As IRow = features.NextRow()
            Do While feature IsNot Nothing
                view.Items.Add(New ListViewItem({CStr(feature.Value(fields.FindField("ID"))), feature.Value(fields.FindField("NAME")).ToString()}) With {.Tag = feature})
                feature = features.NextRow()
            Loop
            AddHandler view.SelectedIndexChanged, AddressOf View_SelectedIndexChanged
            m_views.Add(view, layer)
            Dim box As New GroupBox With {.Text = layer.Name, .Dock = DockStyle.Fill}
            box.Controls.Add(view)
            layers.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            layers.Controls.Add(box, m_views.Count - 1, 0)
            layer = CType(enumLayer.Next(), FeatureLayer)
        Loop
        Dim toolbar As New ToolStrip
        Controls.Add(layers)
        Controls.Add(toolbar)
        LoadAddIn(app, manifestPath, toolbar)
        AddHandler m_map.ViewRefreshed, AddressOf ShowSelection
        Dim timer As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler timer.Tick, AddressOf UpdateCommands
    End Sub

    ''' <summary>
    ''' Loads the manifest's library, starts its StartupObject with the application as hook and
    ''' puts a toolbar button for each of its buttons.
    ''' </summary>
    Private Sub LoadAddIn(ByVal app As ArcMapApplication, ByVal manifestPath As String, ByVal toolbar As ToolStrip)
        Dim addIn As XElement = XDocument.Load(manifestPath).<ESRI.Configuration>.<AddIn>.Single()
        Dim library As Assembly = Assembly.LoadFrom(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(manifestPath)), addIn.@library))
        Dim startupType As Type = library.GetTypes().Single(Function(t) t.IsDefined(GetType(StartupObjectAttribute), False))
        m_startup = CType(Activator.CreateInstance(startupType), AddInEntryPoint)
        m_startup.Load(app)
        For Each entry As XElement In addIn...<Button>
            Dim command As ESRI.ArcGIS.Desktop.AddIns.Button = CType(Activator.CreateInstance(library.GetType(addIn.@namespace & "." & entry.@class, True)), ESRI.ArcGIS.Desktop.AddIns.Button)
            Dim item As New ToolStripButton(entry.@caption) With {.ToolTipText = entry.@tip}
            AddHandler item.Click, Sub() command.Click()
            m_commands.Add(item, command)
            toolbar.Items.Add(item)
        Next
    End Sub

    Private Sub UpdateCommands(ByVal sender As Object, ByVal e As EventArgs)
        For Each pair In m_commands
            pair.Value.Update()
            pair.Key.Enabled = pair.Value.Enabled
        Next
    End Sub

    Private Sub View_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' One click may change a list's selection twice (off the old item, onto the new one): the
        ' pick is taken once, after both.
        If m_showing OrElse m_pending Then Return
        m_pending = True
        BeginInvoke(New MethodInvoker(AddressOf SelectPickedFeatures))
    End Sub

    Private Sub SelectPickedFeatures()
        m_pending = False
        For Each pair In m_views
            pair.Value.Clear()
            For Each item As ListViewItem In pair.Key.SelectedItems
                pair.Value.Add(CType(item.Tag, IFeature))
            Next
        Next
        m_map.RaiseSelectionChanged()
    End Sub

    ''' <summary>Shows each layer's selection, as ArcMap redraws it when the view is refreshed.</summary>
    Private Sub ShowSelection()
        m_showing = True
        For Each pair In m_views
            Dim selected As New HashSet(Of Object)
            Dim cursor As ICursor = Nothing
            pair.Value.SelectionSet.Search(Nothing, False, cursor)
            Dim row As IRow = cursor.NextRow()
            Do While row IsNot Nothing
                selected.Add(row)
                row = cursor.NextRow()
            Loop
            For Each item As ListViewItem In pair.Key.Items
                item.Selected = selected.Contains(item.Tag)
            Next
        Next
        m_showing = False
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        m_startup.Unload()
        MyBase.OnFormClosed(e)
    End Sub
End Class
