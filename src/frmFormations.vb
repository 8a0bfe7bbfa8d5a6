' Gives an ArcMap form that filters hydrocarbon formations by country, then by formation name,
' geographic area or geological basin. It then either selects the matching features on the map or
' exports the matching table rows to a CSV file. Loading the form finds the
' "Hydrocarbon_Formations" standalone table and fills the country list. Choosing a country fills
' the other three lists, and choosing an area or basin narrows the formation names. The table is
' shared in pFormationTable, and every handler after Load relies on it having been found.
Imports ESRI.ArcGIS.DataSourcesOleDB
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.GeoDatabaseUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Framework
Public Class frmFormations

    Public g_App As ESRI.ArcGIS.Framework.IApplication
    Dim g_Application As ESRI.ArcGIS.Framework.IApplication
    ''' <summary>
    ''' Set by Load; the handlers that query it are only reachable once a country has been chosen,
    ''' which needs this table to have been found.
    ''' </summary>
    Public pFormationTable As ITable


    Private Sub frmFormations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get the Formations Table 
        pFormationTable = Nothing

        Dim pDoc As IMxDocument = My.ArcMap.Application.Document
        Dim pTables As IStandaloneTableCollection = pDoc.FocusMap
        ' Walks the focus map's standalone tables in order and keeps the first one whose name
        ' matches exactly.
        For i As Integer = 0 To pTables.StandaloneTableCount - 1
            Dim pSTable As IStandaloneTable = pTables.StandaloneTable(i)
            If pSTable.Name = "Hydrocarbon_Formations" Then
                pFormationTable = pSTable.Table
                Exit For
            End If
        Next i
        ' With no such table the country list stays empty, so no country can be picked and the
        ' dependent handlers never fire.
        If pFormationTable Is Nothing Then Exit Sub

        'Populate the combo box with countries 
        Dim pFields2 As IFields2 = Nothing
        Dim fldIndex As Integer
        Dim cursor As ICursor
        Dim pRow As IRow
        Dim Country As String = ""

        pFields2 = pFormationTable.Fields
        fldIndex = pFields2.FindField("COUNTRY")

        ' A Nothing filter returns every row, and the recycling cursor reuses one row object, so
        ' only the value is copied out before NextRow.
        cursor = pFormationTable.Search(Nothing, True)
        pRow = cursor.NextRow

        cmboCountry.Items.Clear()
        Do While Not pRow Is Nothing
            Country = pRow.Value(fldIndex)
            ' Contains drops repeats, so each country appears once, in order of first occurrence
            ' in the table.
            If cmboCountry.Items.Contains(Country) = False Then
                cmboCountry.Items.Add(Country)
            End If
            pRow = cursor.NextRow
        Loop

    End Sub

    Private Sub cmboCountry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboCountry.SelectedIndexChanged
        ' Clearing these selections can fire their own SelectedIndexChanged handlers, which
        ' disable the area and basin controls. The enabling below runs afterwards so that it wins.
        cmboFormationName.SelectedIndex = -1
        cmboGeogArea.SelectedIndex = -1
        cmboGeolBasin.SelectedIndex = -1
        btnFilterView.Enabled = True
        btnExportFormation.Enabled = True
        lblFormationName.Enabled = True
        lblGeogArea.Enabled = True
        lblGeolBasin.Enabled = True
        cmboFormationName.Enabled = True
        cmboGeogArea.Enabled = True
        cmboGeolBasin.Enabled = True

        Dim Country As String = cmboCountry.SelectedItem
        Dim FormName As String = ""
        Dim GeogArea As String = ""
        Dim GeolBasin As String = ""

        Dim pFields As IFields = pFormationTable.Fields
        Dim fldIndexFN As Integer = pFields.FindField("FORMATION_NAME")
        Dim fldIndexGA As Integer = pFields.FindField("GEOGRAPHIC_AREA")
        Dim fldIndexGB As Integer = pFields.FindField("GEOLOGICAL_BASIN")

        Dim pQFilter As IQueryFilter = New QueryFilterClass
        ' Single quotes in the value are doubled so a name such as O'Brien stays inside the SQL
        ' string literal.
        pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "'"
        Dim cursor As ICursor = pFormationTable.Search(pQFilter, True)

        Dim pRow As IRow = cursor.NextRow
        cmboFormationName.Items.Clear()
        cmboGeogArea.Items.Clear()
        cmboGeolBasin.Items.Clear()

        ' One pass over the country's rows fills all three lists, each deduplicated independently.
        Do While Not pRow Is Nothing
            FormName = pRow.Value(fldIndexFN)
            ' ToString turns a null area or basin into an empty string, which then appears as a
            ' blank list entry.
            GeogArea = pRow.Value(fldIndexGA).ToString()
            GeolBasin = pRow.Value(fldIndexGB).ToString()
            If cmboFormationName.Items.Contains(FormName) = False Then
                cmboFormationName.Items.Add(FormName)
            End If
            If cmboGeogArea.Items.Contains(GeogArea) = False Then
                cmboGeogArea.Items.Add(GeogArea)
            End If
            If cmboGeolBasin.Items.Contains(GeolBasin) = False Then
                cmboGeolBasin.Items.Add(GeolBasin)
            End If
            pRow = cursor.NextRow
        Loop


    End Sub

    Private Sub cmboGeogArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboGeogArea.SelectedIndexChanged
        ' Area and basin are treated as alternative filters, so picking an area locks the basin
        ' list until Clear Formation Filters re-enables it.
        lblGeolBasin.Enabled = False
        cmboGeolBasin.Enabled = False
        Dim Country As String = cmboCountry.SelectedItem
        ' SelectedItem is Nothing after a reset, and VB's string comparison treats Nothing as
        ' equal to "", which the empty check below relies on.
        Dim GeogArea As String = cmboGeogArea.SelectedItem
        Dim FormName As String = ""

        Dim pFields As IFields = pFormationTable.Fields
        Dim fldIndexFN As Integer = pFields.FindField("FORMATION_NAME")

        Dim pQFilter As IQueryFilter = New QueryFilterClass
        pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOGRAPHIC_AREA = '" & Replace(GeogArea, "'", "''") & "'"
        ' A cleared area, as Clear Formation Filters leaves it, lists all of the country's formations.
        If GeogArea = "" Then pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "'"
        Dim cursor As ICursor = pFormationTable.Search(pQFilter, True)

        Dim pRow As IRow = cursor.NextRow
        cmboFormationName.Items.Clear()

        Do While Not pRow Is Nothing
            FormName = pRow.Value(fldIndexFN)
            If cmboFormationName.Items.Contains(FormName) = False Then
                cmboFormationName.Items.Add(FormName)
            End If
            pRow = cursor.NextRow
        Loop

    End Sub

    Private Sub cmboGeolBasin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboGeolBasin.SelectedIndexChanged
        ' Mirrors the area handler: picking a basin locks the area list and narrows formation
        ' names to that basin.
        lblGeogArea.Enabled = False
        cmboGeogArea.Enabled = False
        Dim Country As String = cmboCountry.SelectedItem
        Dim GeolBasin As String = cmboGeolBasin.SelectedItem
        Dim FormName As String = ""

        Dim pFields As IFields = pFormationTable.Fields
        Dim fldIndexFN As Integer = pFields.FindField("FORMATION_NAME")

        Dim pQFilter As IQueryFilter = New QueryFilterClass
        pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOLOGICAL_BASIN = '" & Replace(GeolBasin, "'", "''") & "'"
        If GeolBasin = "" Then pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "'"
        Dim cursor As ICursor = pFormationTable.Search(pQFilter, True)

        Dim pRow As IRow = cursor.NextRow
        cmboFormationName.Items.Clear()

        Do While Not pRow Is Nothing
            FormName = pRow.Value(fldIndexFN)
            If cmboFormationName.Items.Contains(FormName) = False Then
                cmboFormationName.Items.Add(FormName)
            End If
            pRow = cursor.NextRow
        Loop

    End Sub

    Private Sub btnFilterView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilterView.Click

        Dim FormationLayer As IFeatureLayer
        Dim Country As String = ""
        Dim Formation As String = ""
        Dim GeogArea As String = ""
        Dim GeolBasin As String = ""

        'Constract the WHERE clause. Checks to see which options were left blank
        Dim pDoc As IMxDocument = My.ArcMap.Application.Document
        Dim pMap As IMap = pDoc.FocusMap
        Dim pUID As UIDClass = New UIDClass
        ' The UID restricts the layer enumeration to layers of that interface type, and True makes
        ' it descend into group layers.
        pUID.Value = "{E156D7E5-22AF-11D3-9F99-00C04F6BC78E}"
        Dim layers As IEnumLayer = pMap.Layers(pUID, True)
        layers.Reset()
        FormationLayer = layers.Next
        ' Stops at the first layer named "Formations". If none exists, FormationLayer ends as
        ' Nothing and the selection loop below is skipped.
        Do While Not FormationLayer Is Nothing

            If FormationLayer.Name = "Formations" Then
                Exit Do
            End If
            FormationLayer = layers.Next
        Loop

        Dim pQFilter As IQueryFilter = New QueryFilterClass
        Country = cmboCountry.SelectedItem
        Formation = cmboFormationName.SelectedItem
        GeogArea = cmboGeogArea.SelectedItem
        GeolBasin = cmboGeolBasin.SelectedItem
        ' An unselected combo yields Nothing, which compares equal to "", so no country means no
        ' query at all.
        If Country = "" Then
            MsgBox("You have not chosen any options, please choose from the options on the form before clicking this button")
            Exit Sub
        End If
        If Not Country = "" Then
            ' Only one secondary filter is applied, in the priority formation name, then area,
            ' then basin. With none chosen, every formation of the country matches.
            If Not Formation = "" Then
                pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND FORMATION_NAME = '" & Replace(Formation, "'", "''") & "'"
            ElseIf Formation = "" And Not GeogArea = "" Then
                pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOGRAPHIC_AREA = '" & Replace(GeogArea, "'", "''") & "'"
            ElseIf Formation = "" And Not GeolBasin = "" Then
                pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOLOGICAL_BASIN = '" & Replace(GeolBasin, "'", "''") & "'"
            Else : pQFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "'"
            End If
        End If

        Dim cursor As ICursor = pFormationTable.Search(pQFilter, True)
        ' A layer that does not support feature selection leaves pFeatSel as Nothing, and the
        ' selection steps are then skipped.
        Dim pFeatSel As IFeatureSelection = FormationLayer
        ' Table rows are linked to map features by this table's FORMATION_ID matched against the
        ' layer's ID field.
        Dim fldIndex As Integer = pFormationTable.Fields.FindField("FORMATION_ID")
        Dim pRow As IRow = cursor.NextRow
        Dim Firsttime As Boolean = False
        Dim pQFilter1 As IQueryFilter = New QueryFilterClass

        'Add the filters to the formation table/layer
        If Not pFeatSel Is Nothing Then
            ' The old selection is cleared even when the query finds no rows, so an empty result
            ' leaves nothing selected.
            pFeatSel.Clear()
        End If

        ' Each table row runs its own selection query. For example, rows with IDs A, B and C give
        ' one New selection for A, then two Add selections, leaving three features selected if
        ' each ID matches one feature.
        Do While Not pRow Is Nothing And Not pFeatSel Is Nothing
            Dim FormationID As String = pRow.Value(fldIndex)
            pQFilter1.WhereClause = "ID = '" & Replace(FormationID, "'", "''") & "'"
            If Firsttime = False Then
                pFeatSel.SelectFeatures(pQFilter1, esriSelectionResultEnum.esriSelectionResultNew, False)
                Firsttime = True
            Else : pFeatSel.SelectFeatures(pQFilter1, esriSelectionResultEnum.esriSelectionResultAdd, False)
            End If

            pRow = cursor.NextRow
        Loop
        ' Redraws the whole active view so the new selection is shown.
        pDoc.ActiveView.Refresh()

    End Sub

    ''' <summary>
    ''' Setting the indices to -1 triggers the combo handlers, which disable area and basin. The
    ''' lines after that re-enable them and leave the country choice in place.
    ''' </summary>
    Private Sub btnClearFormation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearFormation.Click
        'Clear filters from formations combo boxes
        cmboFormationName.SelectedIndex = -1
        ' With no area selected, the area handler falls back to listing all of the country's
        ' formation names.
        cmboGeogArea.SelectedIndex = -1
        cmboGeolBasin.SelectedIndex = -1
        lblGeogArea.Enabled = True
        cmboGeogArea.Enabled = True
        lblGeolBasin.Enabled = True
        cmboGeolBasin.Enabled = True


    End Sub

    ''' <summary>
    ''' A specific formation overrides area and basin in the filter priority, so both lists are
    ''' locked once one is chosen.
    ''' </summary>
    Private Sub cmboFormationName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboFormationName.SelectedIndexChanged
        lblGeogArea.Enabled = False
        cmboGeogArea.Enabled = False

        lblGeolBasin.Enabled = False
        cmboGeolBasin.Enabled = False

    End Sub

    Private Sub btnExportFormation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportFormation.Click
        ' Any exception from the lookup or the export is reported in a message box instead of
        ' escaping the button handler.
        Try
            Dim Country As String = ""
            Dim FormName As String = ""
            Dim GeogArea As String = ""
            Dim GeolBasin As String = ""

            'Create a query filter to be applied to the export operation
            Dim pDoc As IMxDocument = My.ArcMap.Application.Document
            Dim pMap As IMap = pDoc.FocusMap
            Dim pExportTable As ITable = Nothing
            Dim pDTable As IDisplayTable
            Dim pTables As IStandaloneTableCollection = pMap
            If pTables.StandaloneTableCount = 0 Then
                MsgBox("Must have atleast one table")
                Exit Sub
            Else
                ' The loop does not exit early, so if several tables share the name, the last one
                ' found becomes the export source.
                For i As Integer = 0 To pTables.StandaloneTableCount - 1
                    Dim pSTable As IStandaloneTable = pTables.StandaloneTable(i)
                    If pSTable.Name = "Hydrocarbon_Formations" Then
                        pDTable = pSTable
                        ' The export reads the display table of the layer's table entry, while the
                        ' selection lists and filters come from the table kept in pFormationTable.
                        pExportTable = pDTable.DisplayTable
                    End If
                Next i
            End If
            ' The WHERE clause is built with the same rules and priority as the Filter View
            ' button, so both buttons act on the same rows.
            Dim QueryFilter As IQueryFilter = New QueryFilterClass
            Country = cmboCountry.SelectedItem
            FormName = cmboFormationName.SelectedItem
            GeogArea = cmboGeogArea.SelectedItem
            GeolBasin = cmboGeolBasin.SelectedItem
            If Country = "" Then
                MsgBox("You have not chosen any options, please choose from the options on the form before clicking this button")
                Exit Sub
            End If
            If Not Country = "" Then
                If Not FormName = "" Then
                    QueryFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND FORMATION_NAME = '" & Replace(FormName, "'", "''") & "'"
                ElseIf FormName = "" And Not GeogArea = "" Then
                    QueryFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOGRAPHIC_AREA = '" & Replace(GeogArea, "'", "''") & "'"
                ElseIf FormName = "" And Not GeolBasin = "" Then
                    QueryFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "' AND GEOLOGICAL_BASIN = '" & Replace(GeolBasin, "'", "''") & "'"
                Else : QueryFilter.WhereClause = "COUNTRY = '" & Replace(Country, "'", "''") & "'"
                End If
            End If
            Dim cursor As ICursor = pFormationTable.Search(QueryFilter, True)

            'export the selected data using a query filter
            Dim pDataset As IDataset = pExportTable
            ' The export works on dataset names rather than open tables: the input's full name and
            ' a new output table name.
            Dim pInTable As ITableName = pDataset.FullName
            Dim pInDataset As IDatasetName = pInTable
            Dim pOutTable As ITableName = New TableNameClass
            Dim pOutDataset As IDatasetName = pOutTable
            Dim FileName As String = ""
            Dim sPath As String = ""
            Dim strDate As String

            Dim MyDate As Date
            MyDate = Date.Now
            ' Fourteen digits from year down to second keep successive exports from overwriting
            ' one another, unless two happen within the same second.
            strDate = MyDate.ToString("yyyyMMddHHmmss")

            FileName = "CO2Stop_Formations" & strDate & ".csv"

            pOutDataset.Name = FileName
            Dim pName As IWorkspaceName = New WorkspaceNameClass
            ' The output folder is the process's current working directory, which depends on the
            ' host application rather than on this form.
            sPath = System.IO.Directory.GetCurrentDirectory
            pName.PathName = sPath
            ' The text-file workspace factory makes the exported table a delimited text file in
            ' that folder, named by FileName.
            pName.WorkspaceFactoryProgID = "esriDataSourcesOleDB.TextFileWorkspaceFactory.1"
            pOutDataset.WorkspaceName = pName
            Dim pWSFactory As IWorkspaceFactory = New TextFileWorkspaceFactoryClass
            Dim pWSpace As IWorkspace = pWSFactory.OpenFromFile(pName.PathName, 0)
            Dim pDataExport As IExportOperation = New ExportOperationClass
            ' Exports the input rows that pass QueryFilter with no selection set, writing to the
            ' named output dataset; the final 0 passes no parent window handle.
            pDataExport.ExportTable(pInDataset, QueryFilter, Nothing, pOutDataset, 0)
            MsgBox("Data Has been exported. Data saved to " & FileName & " and is ready for use in the Data interrogation tool")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
