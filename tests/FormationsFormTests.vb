Imports System.IO

Public Class FormationsFormTests

    <Fact>
    Public Sub Load_ListsEachCountryOnceInOrder()
        Using d As New Desktop
            Dim form As New frmFormations
            form.Show()

            ' Each country appears once and the list is alphabetical, whatever order the table
            ' rows are in.
            Assert.Equal({"Côte d'Ivoire", "Netherlands", "Norway", "United Kingdom"}, form.cmboCountry.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingACountry_FillsTheOtherThreeLists()
        Using d As New Desktop
            Dim form As New frmFormations
            form.Show()
            ' Setting SelectedItem raises the selection change that fills the other lists.
            form.cmboCountry.SelectedItem = "United Kingdom"

            Assert.Equal({"Bunter Sandstone", "Sherwood Sandstone, Lower"}, form.cmboFormationName.Items.Cast(Of String)())
            ' These lists keep the order of the rows rather than being sorted, so Southern North
            ' Sea comes before East Irish Sea.
            Assert.Equal({"Southern North Sea", "East Irish Sea"}, form.cmboGeogArea.Items.Cast(Of String)())
            Assert.Equal({"Southern Permian Basin", "East Irish Sea Basin"}, form.cmboGeolBasin.Items.Cast(Of String)())
            Assert.True(form.btnFilterView.Enabled And form.btnExportFormation.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingACountry_WithANullAreaAndBasin_FillsTheLists()
        ' A row F7 is appended with an empty area and basin, so the lists must take empty values
        ' without failing.
        Using d As New Desktop(Sub(map) File.AppendAllText(Path.Combine(map, "Hydrocarbon_Formations.csv"), "F7,Norway,Gassum Formation,," & vbLf))
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "Norway"

            Assert.Equal({"Utsira Formation", "Johansen Formation", "Gassum Formation"}, form.cmboFormationName.Items.Cast(Of String)())
            ' The area list has each distinct value once, in row order, so the empty value comes
            ' last because F7 is the last row.
            Assert.Equal({"North Sea", ""}, form.cmboGeogArea.Items.Cast(Of String)())
            Assert.Equal({"Viking Graben", "Horda Platform", ""}, form.cmboGeolBasin.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub ClearFormationFilters_ListsTheCountrysFormationsAgain()
        Using d As New Desktop
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "United Kingdom"
            ' Choosing an area narrows the formation names to the country's rows in that area.
            form.cmboGeogArea.SelectedItem = "East Irish Sea"
            Assert.Equal({"Sherwood Sandstone, Lower"}, form.cmboFormationName.Items.Cast(Of String)())
            form.btnClearFormation.PerformClick()
            Assert.Equal({"Bunter Sandstone", "Sherwood Sandstone, Lower"}, form.cmboFormationName.Items.Cast(Of String)())
            ' Clearing the filters lists every formation of the country again and leaves both
            ' filter lists enabled.
            Assert.True(form.cmboGeogArea.Enabled And form.cmboGeolBasin.Enabled)

            ' A basin filter is cleared in the same way as an area filter.
            form.cmboGeolBasin.SelectedItem = "Southern Permian Basin"
            form.btnClearFormation.PerformClick()
            Assert.Equal({"Bunter Sandstone", "Sherwood Sandstone, Lower"}, form.cmboFormationName.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub FilterAndView_SelectsTheFormationsOfTheFilteredRows()
        Using d As New Desktop
            Dim refreshed As Integer = 0
            ' The handler counts ViewRefreshed so that Filter and View can be checked to refresh
            ' the map exactly once.
            AddHandler d.Map.ViewRefreshed, Sub() refreshed += 1
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "Norway"
            form.cmboGeolBasin.SelectedItem = "Viking Graben"
            form.btnFilterView.PerformClick()

            ' F1 is the only Norwegian formation in Viking Graben, so it is the only one selected
            ' on the Formations layer.
            Assert.Equal({"F1"}, SelectedIDs(d))
            Assert.Equal(1, refreshed)
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AMapWithoutTheFormationsTableOrLayer_OpensTheFormAndFiltersWithoutFailing()
        ' Without the formations table the form still opens, and its country list is empty.
        Using d As New Desktop(Sub(map) File.Delete(Path.Combine(map, "Hydrocarbon_Formations.csv")))
            Dim form As New frmFormations
            form.Show()
            Assert.True(form.Visible)
            Assert.Empty(form.cmboCountry.Items)
        End Using
        ' Without the Formations layer's file, Filter and View with a country chosen shows no
        ' message.
        Using d As New Desktop(Sub(map) File.Delete(Path.Combine(map, "Formations2_March12.csv")))
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "Norway"
            form.btnFilterView.PerformClick()
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ExportSelectedFormationData_WritesTheFilteredRows()
        Using d As New Desktop
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "Côte d'Ivoire"
            form.btnExportFormation.PerformClick()

            Dim lines As String() = File.ReadAllLines(Path.Combine(Desktop.Sample, "Hydrocarbon_Formations.csv"))
            Dim exported As String = Assert.Single(Directory.GetFiles(d.Folder, "CO2Stop_Formations*.csv"))
            ' The file is written to the current folder, which Desktop sets to d.Folder, and its
            ' name has no underscore before the stamp.
            Assert.Matches("CO2Stop_Formations\d{14}\.csv$", exported)
            ' The file holds the header and only F4's row, the one row for Côte d'Ivoire.
            Assert.Equal({lines(0), lines.Single(Function(l) l.StartsWith("F4,"))}, File.ReadAllLines(exported))
            Assert.StartsWith("Data Has been exported", Assert.Single(d.Messages))
        End Using
    End Sub

    <Fact>
    Public Sub WithNoCountryChosen_EachButtonShowsItsMessage()
        Using d As New Desktop
            Dim form As New frmFormations
            form.Show()
            form.cmboCountry.SelectedItem = "Norway"
            ' Clearing the choice after the lists are filled leaves the buttons enabled, so each
            ' click must check the country itself.
            form.cmboCountry.SelectedIndex = -1
            form.btnFilterView.PerformClick()
            Assert.StartsWith("You have not chosen any options", d.Messages.Single())
            form.btnExportFormation.PerformClick()
            Assert.StartsWith("You have not chosen any options", d.Messages(1))
            Assert.Equal(2, d.Messages.Count)
            Assert.Empty(SelectedIDs(d))
            ' Both refusals leave the map selection empty and write no CSV file.
            Assert.Empty(Directory.GetFiles(d.Folder, "*.csv"))
        End Using
    End Sub

    Private Shared Function SelectedIDs(ByVal d As Desktop) As List(Of String)
        Dim ids As New List(Of String)
        Dim cursor As ESRI.ArcGIS.Geodatabase.ICursor = Nothing
        ' Search hands back the cursor through its last argument, which is why the cursor starts
        ' as Nothing.
        d.Layer("Formations").SelectionSet.Search(Nothing, False, cursor)
        Dim row As ESRI.ArcGIS.Geodatabase.IRow = cursor.NextRow()
        Do While row IsNot Nothing
            ' The first field of each selected row is taken as the feature's ID.
            ids.Add(CStr(row.Value(0)))
            row = cursor.NextRow()
        Loop
        Return ids
    End Function

End Class
