' Runs an export dialog inside ArcMap that writes the attribute rows linked to selected map
' features out to comma-separated text files. On load it scans the focus map's layers for ones
' with a non-empty selection and matches them by dataset browse name. For daughter units it also
' looks up each selected ID in a standalone table to learn which assessment types exist, then
' enables only the matching checkboxes. On export, each checked option finds its layer and
' standalone table, rebuilds that table's selection from the selected feature IDs, and passes it
' to an export operation that writes a timestamped file into an ExportedData folder. The cancel
' path and a finished export both close the form, detach the delegate in the public
' SelectionChanged field from the focus map's selection-changed event, and clear the field.
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.GeoDatabaseUI
Imports ESRI.ArcGIS.esriSystem

Public Class frmExport

    ''' <summary>
    ''' Overwritten with the underlying table of each standalone table matched by name, both on load
    ''' and on each export pass, so it ends holding the last one matched.
    ''' </summary>
    Public pFormationTable As ITable
    ''' <summary>
    ''' RemoveHandler matches by delegate, so this must be the same delegate instance that was added
    ''' to the map's SelectionChanged event for the detach to take effect.
    ''' </summary>
    Public SelectionChanged As IActiveViewEvents_SelectionChangedEventHandler

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

        ' After closing, the handler is unhooked from the focus map so later map selection changes
        ' stop reaching it.
        Dim pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument = CType(My.ArcMap.Application.Document, ESRI.ArcGIS.ArcMapUI.IMxDocument)
        Dim m_map As Map = CType(pMxDoc.FocusMap, Map)
        RemoveHandler CType(m_map, IActiveViewEvents_Event).SelectionChanged, SelectionChanged
        SelectionChanged = Nothing

    End Sub

    ''' <summary>
    ''' Decides which export options to offer: three checkboxes and the info label start disabled
    ''' and are enabled only for categories that currently have a selection.
    ''' </summary>
    Private Sub Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'check layers are selected

        chkFormations.Enabled = False
        chkStorageUnits.Enabled = False
        chkAquifDaughterUnits.Enabled = False
        lblFormationsInfo.Enabled = False

        Dim pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument = CType(My.ArcMap.Application.Document, ESRI.ArcGIS.ArcMapUI.IMxDocument)
        Dim m_map As Map = CType(pMxDoc.FocusMap, Map)
        Dim pLayer As IFeatureLayer
        Dim pLayerUID As New UIDClass
        Dim sourceWorkspacePathName As String = ""
        Dim pEnumLayer As IEnumLayer
        Dim pFeatSelect As IFeatureSelection

        ' Limits the layer enumeration to one layer interface type; btnExport_Click uses the same
        ' UID.
        pLayerUID.Value = "{E156D7E5-22AF-11D3-9F99-00C04F6BC78E}"

        ' True makes the enumeration recurse into group layers, so nested layers are found too.
        pEnumLayer = pMxDoc.FocusMap.Layers(pLayerUID, True)
        pEnumLayer.Reset()


        pFeatSelect = pEnumLayer.Next
        Dim bFormations As Boolean
        Dim bStorageUnits As Boolean
        Dim featlayer As IFeatureLayer
        Dim featclass As IFeatureClass
        Dim lyrDataset As IDataset
        Dim bDAU As Boolean
        Dim bHC As Boolean = False

        While Not pFeatSelect Is Nothing

            ' Layers with no selected features are skipped, so a category is flagged only when the
            ' user has actually selected something in it.
            If pFeatSelect.SelectionSet.Count > 0 Then
                'set layer
                featlayer = CType(pFeatSelect, IFeatureLayer)
                featclass = featlayer.FeatureClass
                lyrDataset = CType(featclass, IDataset)
                sourceWorkspacePathName = lyrDataset.Workspace.PathName

                ' Matching here uses the dataset's browse name, while the daughter-unit lookup
                ' below and the export use the layer's display name. Each branch leaves the loop
                ' once all three flags are set, because further layers cannot change the result.
                If lyrDataset.BrowseName = "Formations2_March12" Then

                    bFormations = True
                    If bStorageUnits = True And bDAU = True Then Exit While
                ElseIf lyrDataset.BrowseName = "StorageUnits_March13" Then
                    bStorageUnits = True
                    If bFormations = True And bDAU = True Then Exit While
                ElseIf lyrDataset.BrowseName = "DaughterUnits_March13" Then


                    bDAU = True
                    If bFormations = True And bStorageUnits = True Then Exit While

                End If
            End If
            pFeatSelect = pEnumLayer.Next
        End While

        Dim bAquifer As Boolean = False
        Dim bHydrocarbon As Boolean = False
        Dim qFilter As IQueryFilter = New QueryFilter
        Dim DADSelection As IFeatureSelection = Nothing
        Dim pTable As IStandaloneTable = Nothing
        Dim aTable As ITable = Nothing
        Dim ids As String
        Dim assesstype As String
        Dim fldIndex As Integer
        Dim fCursor As IFeatureCursor
        Dim ICur As ICursor = Nothing

        ' The daughter-unit flag only says features are selected; the two daughter-unit checkboxes
        ' depend on which assessment types the related table holds for those IDs, so a second pass
        ' reads that table.
        If bDAU = True Then

            ' The same enumerator is reset and searched again, this time by display name, which
            ' must be exactly DaughterUnits.
            pEnumLayer.Reset()
            pLayer = pEnumLayer.Next
            While pLayer IsNot Nothing
                If pLayer.Name = "DaughterUnits" Then
                    DADSelection = CType(pLayer, IFeatureSelection)
                    Exit While
                End If
                pLayer = pEnumLayer.Next
            End While

            Dim selset As ISelectionSet = DADSelection.SelectionSet
            ' With recycling off, each feature the cursor returns is a separate object.
            selset.Search(Nothing, False, fCursor)

            Dim fFeat As IFeature = fCursor.NextFeature
            ' The ID field index is read once from the first feature and reused for every feature,
            ' since all come from the same feature class.
            fldIndex = fFeat.Fields.FindField("ID")
            'loop table names

            Dim tCol As IStandaloneTableCollection = CType(pMxDoc.FocusMap, IStandaloneTableCollection)
            For i = 0 To tCol.StandaloneTableCount - 1
                pTable = tCol.StandaloneTable(i)
                If pTable.Name = "Hydrocarbon_Traps" Then
                    pFormationTable = pTable.Table

                    Dim pDtable As IDisplayTable
                    pDtable = CType(pTable, IDisplayTable)
                    aTable = pDtable.DisplayTable
                    Exit For

                End If
            Next

            ' Selecting through ITableSelection changes the map's selection on that table, so
            ' after this loop the table's selection holds the rows of the last ID processed.
            Dim tsel As ITableSelection = CType(pTable, ITableSelection)
            While Not fFeat Is Nothing

                ids = fFeat.Value(fldIndex)
                ' Single quotes in the ID are doubled so the value stays one SQL literal; for
                ' example, A'1 becomes TRAP_ID = 'A''1'.
                qFilter.WhereClause = ("TRAP_ID = '" & Replace(ids, "'", "''") & "'")

                ' A new selection replaces the previous one, so the rows read below belong to this
                ' ID only.
                tsel.SelectRows(qFilter, esriSelectionResultEnum.esriSelectionResultNew, False)

                tsel.SelectionSet.Search(Nothing, False, ICur)

                Dim xRow As IRow = ICur.NextRow

                ' An ID may have an aquifer row and a hydrocarbon row, or no row yet.
                Do While Not xRow Is Nothing
                    ' Both flags persist across IDs, so one matching row anywhere in the selection
                    ' is enough to enable a checkbox.
                    Dim fldIndexType As Integer = xRow.Fields.FindField("ASSESS_UNIT_TYPE")

                    assesstype = xRow.Value(fldIndexType)
                    If assesstype = "Aquifer Daughter Unit" Then
                        bAquifer = True
                        ' Exit While leaves the outer While over features, not this Do loop, so
                        ' scanning stops entirely once both types have been seen.
                        If bAquifer = True And bHydrocarbon = True Then Exit While
                    End If
                    If assesstype = "Hydrocarbon Daughter Unit" Then
                        bHydrocarbon = True
                        If bAquifer = True And bHydrocarbon = True Then Exit While

                    End If
                    xRow = ICur.NextRow
                Loop
                fFeat = fCursor.NextFeature
            End While


        End If
        ' The formations and storage-unit checkboxes follow the layer flags; the daughter-unit
        ' checkboxes follow the table contents rather than bDAU.
        If bFormations = True Then
            chkFormations.Enabled = True
            lblFormationsInfo.Enabled = True
        End If
        If bStorageUnits = True Then
            chkStorageUnits.Enabled = True
        End If
        If bAquifer = True Then
            chkAquifDaughterUnits.Enabled = True
        End If
        If bHydrocarbon = True Then
            chkHCDaughterUnits.Enabled = True
        End If

        ' With no selection in any of the three categories the dialog closes at once, and the
        ' map's feature selection is cleared.
        If bFormations = False And bStorageUnits = False And bDAU = False Then
            MsgBox("A valid selection has not been made, please select from formations, storage untis and daughter units")
            Me.Close()
            m_map.FeatureSelection.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Writes one CSV per checked option, in the fixed order the options are added below. Any
    ''' exception stops the remaining options and is shown as a message.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Try
            'check to see what data is selected 
            Dim exportList As New Generic.List(Of String)

            Dim bFormations As Boolean
            Dim bStorageUnits As Boolean
            Dim bDAUs As Boolean

            Dim exportlayer As String
            Dim exportname As String
            Dim qFilter As IQueryFilter
            Dim keycast As String
            Dim fldIndex As Integer
            Dim pTable As IStandaloneTable
            Dim aTable As ITable
            Dim idvalue As String
            Dim fCursor As ICursor
            Dim ddFeatSel As ISelectionSet
            Dim workspaceF As IWorkspaceFactory
            Dim FWorkspace As IWorkspace

            If chkFormations.Checked = True Then
                bFormations = True
                exportList.Add("Formations")
            End If
            If chkStorageUnits.Checked = True Then
                bStorageUnits = True
                exportList.Add("Storage Units")
            End If
            If chkAquifDaughterUnits.Checked = True Then
                bDAUs = True
                exportList.Add("Aquifer Daughter Units")
            End If
            If chkHCDaughterUnits.Checked = True Then
                bDAUs = True
                exportList.Add("HC Daughter Units")
            End If


            Dim pLayerUID As New UIDClass
            Dim pLayer As IFeatureLayer

            Dim pTableCollection As IStandaloneTableCollection
            Dim pEnumLayer As IEnumLayer

            pTable = Nothing
            aTable = Nothing
            exportlayer = ""
            exportname = ""
            keycast = ""
            Dim pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument = CType(My.ArcMap.Application.Document, ESRI.ArcGIS.ArcMapUI.IMxDocument)
            Dim m_map As Map = CType(pMxDoc.FocusMap, Map)
            pLayerUID.Value = "{E156D7E5-22AF-11D3-9F99-00C04F6BC78E}"

            ' One timestamp is taken before the loop, so every file from one click shares the same
            ' suffix; the year-to-second format keeps names distinct between clicks at least a
            ' second apart.
            Dim dDate As Date = Date.Now
            Dim datestr As String = dDate.ToString("yyyyMMddHHmmss")


            For i = 0 To exportList.Count - 1

                ' Each option maps to a layer display name, a standalone table name and the key
                ' column in that table. Both daughter-unit options share the same layer, table and
                ' key, and differ only in the filter and the file name below.
                If exportList.Item(i) = "Formations" Then
                    exportlayer = "Formations"
                    exportname = "Hydrocarbon_Formations"
                    keycast = "FORMATION_ID"

                End If

                If exportList.Item(i) = "Storage Units" Then
                    exportlayer = "StorageUnits"
                    exportname = "Hydrocarbon_Storage_Units"
                    keycast = "STORAGE_UNIT_ID"

                End If

                If exportList.Item(i) = "Aquifer Daughter Units" Then

                    exportlayer = "DaughterUnits"
                    exportname = "Hydrocarbon_Traps"
                    keycast = "TRAP_ID"
                End If
                If exportList.Item(i) = "HC Daughter Units" Then

                    exportlayer = "DaughterUnits"
                    exportname = "Hydrocarbon_Traps"
                    keycast = "TRAP_ID"
                End If

                ' The layer list is enumerated again for each option and searched by display name.
                pEnumLayer = m_map.Layers(pLayerUID, True)
                pEnumLayer.Reset()
                pLayer = pEnumLayer.Next
                While Not pLayer Is Nothing
                    If pLayer.Name = exportlayer Then
                        Exit While
                    End If
                    pLayer = pEnumLayer.Next
                End While

                ' pTable is the map table used for the selection, while aTable, its display table,
                ' supplies the dataset name that gets exported.
                pTableCollection = CType(pMxDoc.FocusMap, IStandaloneTableCollection)
                For p = 0 To pTableCollection.StandaloneTableCount - 1
                    pTable = pTableCollection.StandaloneTable(p)
                    If pTable.Name = exportname Then
                        pFormationTable = pTable.Table
                        Dim pDtable As IDisplayTable
                        pDtable = CType(pTable, IDisplayTable)
                        aTable = pDtable.DisplayTable
                        Exit For
                    End If
                Next

                'get the data to add here
                Dim fs As IFeatureSelection = pLayer
                ddFeatSel = fs.SelectionSet
                fCursor = Nothing
                ddFeatSel.Search(Nothing, False, fCursor)

                ' The ID field is looked up on the layer's feature class, so the layer needs a
                ' field named ID.
                fldIndex = pLayer.FeatureClass.Fields.FindField("ID")

                'loop selection set


                Dim row As IRow = fCursor.NextRow
                Dim addFirst As Boolean = False
                qFilter = New QueryFilter
                Dim tableSelect As ITableSelection = CType(pTable, ITableSelection)
                ' Clears any selection left over from load or from a previous option; if the
                ' feature cursor yields no rows, the old selection would otherwise be exported.
                If tableSelect.SelectionSet.Count <> 0 Then
                    tableSelect.Clear()
                End If

                While Not row Is Nothing

                    idvalue = row.Value(fldIndex)

                    ' For feature ID 17 under the aquifer option, this builds TRAP_ID = '17' AND
                    ' ASSESS_UNIT_TYPE = 'Aquifer Daughter Unit'. Formations and storage units use
                    ' the key alone.
                    If exportList.Item(i) = "Aquifer Daughter Units" Then
                        qFilter.WhereClause = keycast & " = '" & Replace(idvalue, "'", "''") & "' AND ASSESS_UNIT_TYPE = 'Aquifer Daughter Unit'"
                    ElseIf exportList.Item(i) = "HC Daughter Units" Then
                        qFilter.WhereClause = keycast & " = '" & Replace(idvalue, "'", "''") & "' AND ASSESS_UNIT_TYPE = 'Hydrocarbon Daughter Unit'"
                    Else
                        qFilter.WhereClause = keycast & " = '" & Replace(idvalue, "'", "''") & "'"

                    End If

                    ' The first ID replaces the selection and later IDs add to it, so the set ends
                    ' as the union of matching rows across all selected features, using one query
                    ' per feature.
                    If addFirst = False Then
                        tableSelect.SelectRows(qFilter, esriSelectionResultEnum.esriSelectionResultNew, False)
                        addFirst = True
                    Else
                        tableSelect.SelectRows(qFilter, esriSelectionResultEnum.esriSelectionResultAdd, False)
                    End If

                    row = fCursor.NextRow

                End While


                'then use selection set
                Dim tableval As ISelectionSet = tableSelect.SelectionSet

                ' The input name comes from the display table's dataset, and the output is a new
                ' TableName in a text-file workspace. ExportTable copies only the rows in
                ' tableval.
                Dim pDataset As IDataset = CType(aTable, IDataset)
                Dim pInTable As ITableName = CType(pDataset.FullName, ITableName)
                Dim pInDataset As IDatasetName = CType(pInTable, IDatasetName)

                Dim pOutTable As ITableName = New TableName()
                Dim pOutDataset As IDatasetName = CType(pOutTable, IDatasetName)
                ' The file name combines a fixed prefix, an Aquifer or Hydrocarbon marker for the
                ' daughter-unit options, the layer name and the shared timestamp, which keeps the
                ' two daughter-unit files apart.
                Dim outName As String = ""
                If exportList.Item(i) = "Aquifer Daughter Units" Then
                    outName = "CO2Stop_Aquifer_" & exportlayer & "_" & datestr & ".csv"
                ElseIf exportList.Item(i) = "HC Daughter Units" Then
                    outName = "CO2Stop_Hydrocarbon_" & exportlayer & "_" & datestr & ".csv"
                Else
                    outName = "CO2Stop_" & exportlayer & "_" & datestr & ".csv"
                End If
                pOutDataset.Name = outName

                'save workspace
                Dim pWorkspaceName As IWorkspaceName = New WorkspaceName()

                ' The folder sits under the process's current directory at click time, not beside
                ' the map document, and is created on first use.
                Dim pth As String = System.IO.Directory.GetCurrentDirectory
                Dim dataPath As String = pth & "\ExportedData"

                Dim DI As New System.IO.DirectoryInfo(dataPath)
                If Not DI.Exists Then

                    DI = System.IO.Directory.CreateDirectory(dataPath)

                End If
                pWorkspaceName.PathName = dataPath
                ' This ProgID selects the text-file workspace factory, so the output is written as
                ' delimited text.
                pWorkspaceName.WorkspaceFactoryProgID = "esriDataSourcesOleDB.TextFileWorkspaceFactory.1"


                pOutDataset.WorkspaceName = pWorkspaceName

                workspaceF = New ESRI.ArcGIS.DataSourcesOleDB.TextFileWorkspaceFactoryClass
                ' The folder is opened as a text-file workspace with the same path the output name
                ' points to.
                FWorkspace = workspaceF.OpenFromFile(pWorkspaceName.PathName, 0)

                Dim export As IExportOperation = New ESRI.ArcGIS.GeoDatabaseUI.ExportOperationClass()
                ' Passing Nothing as the query filter exports the selection set unfiltered; the
                ' last argument is the parent window handle.
                export.ExportTable(pInDataset, Nothing, tableval, pOutDataset, 0)

                'msgbox
                If exportList.Item(i) = "Formations" Then
                    ' One message appears per file; only the formations message omits the note
                    ' about the interrogation tool.
                    MsgBox(exportlayer & " data has been exported. Data saved to " & dataPath & "\" & outName)
                ElseIf exportList.Item(i) = "Aquifer Daughter Units" Then
                    MsgBox("Aquifer Daughter Units data has been exported. Data saved to " & dataPath & "\" & outName & " and " & _
                       "is ready for use in the Data interrogation tool")
                ElseIf exportList.Item(i) = "HC Daughter Units" Then
                    MsgBox("Hydrocarbon Daughter Units data has been exported. Data saved to " & dataPath & "\" & outName & " and " & _
                       "is ready for use in the Data interrogation tool")
                Else
                    MsgBox(exportlayer & " data has been exported. Data saved to " & dataPath & "\" & outName & " and " & _
                        "is ready for use in the Data interrogation tool")
                End If

            Next
            ' Closing and detaching the handler run only after every option has been exported; an
            ' exception skips both and leaves the form open.
            Me.Close()

            Dim pMap As Map = CType(pMxDoc.FocusMap, Map)
            RemoveHandler CType(pMap, IActiveViewEvents_Event).SelectionChanged, SelectionChanged
            SelectionChanged = Nothing

            System.GC.Collect()


        Catch ex As Exception
            ' The full exception text is shown, including the stack trace; files already written
            ' by earlier options stay on disk.
            MsgBox(ex.ToString)

        End Try

    End Sub

End Class
