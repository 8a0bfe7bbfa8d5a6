Imports System.IO
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.DataSourcesOleDB
Imports ESRI.ArcGIS.Geodatabase

Public Class ExportFormTests

    <Fact>
    Public Sub Load_EnablesTheKindsThatAreSelected()
        Using d As New Desktop
            ' One formation and one hydrocarbon daughter unit are selected, and nothing is
            ' selected in StorageUnits.
            d.SelectFeatures("Formations", "F1")
            d.SelectFeatures("DaughterUnits", "D4")
            Dim form As New frmExport
            form.Show()

            Assert.True(form.chkFormations.Enabled And form.lblFormationsInfo.Enabled)
            ' No storage unit is selected, so its kind stays disabled and cannot be checked.
            Assert.False(form.chkStorageUnits.Enabled)
            ' D4 is a hydrocarbon daughter unit in Hydrocarbon_Traps.
            Assert.False(form.chkAquifDaughterUnits.Enabled)
            Assert.True(form.chkHCDaughterUnits.Enabled)
            Assert.Empty(d.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Load_ReadsEveryTrapRowOfEachSelectedDaughterUnit()
        ' D6 has no row in Hydrocarbon_Traps; D5 has a hydrocarbon row, then an aquifer row.
        Using d As New Desktop(Sub(map) File.AppendAllText(Path.Combine(map, "DaughterUnits_March13.csv"), "D6,Unassessed Dome" & vbLf))
            ' D6 is selected first so that Load must get past a unit with no trap row and still
            ' reach D5.
            d.SelectFeatures("DaughterUnits", "D6")
            d.SelectFeatures("DaughterUnits", "D5")
            Dim form As New frmExport
            form.Show()

            ' Both kinds are enabled only if both of D5's trap rows are read, not just the first
            ' one.
            Assert.True(form.chkAquifDaughterUnits.Enabled)
            Assert.True(form.chkHCDaughterUnits.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Load_WithNoValidSelection_ShowsItsMessageClosesAndClearsTheSelection()
        Using d As New Desktop
            ' A layer named Wells is built over the storage-unit table and added to the map, and
            ' every one of its rows is selected.
            Dim table As ITable = CType(New TextFileWorkspaceFactoryClass().OpenFromFile(Desktop.Sample, 0), IFeatureWorkspace).OpenTable("Hydrocarbon_Storage_Units")
            Dim wells As New FeatureLayer("Wells", CType(table, IFeatureClass))
            d.Map.AddLayer(wells)
            wells.SelectFeatures(Nothing, esriSelectionResultEnum.esriSelectionResultNew, False)
            Dim form As New frmExport
            form.Show()

            ' The form shows the message once, closes itself during Load, and clears the selection
            ' it could not use.
            Assert.StartsWith("A valid selection has not been made", Assert.Single(d.Messages))
            Assert.True(form.IsDisposed)
            Assert.Equal(0, wells.SelectionSet.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Export_WritesOneFilePerCheckedKindWithTheRowsOfTheSelectedFeatures()
        Using d As New Desktop
            d.SelectFeatures("Formations", "F1", "F3")
            d.SelectFeatures("StorageUnits", "S2")
            d.SelectFeatures("DaughterUnits", "D1", "D5")
            Dim form As New frmExport
            form.Show()
            form.chkFormations.Checked = True
            form.chkStorageUnits.Checked = True
            form.chkAquifDaughterUnits.Checked = True
            form.chkHCDaughterUnits.Checked = True
            form.btnExport.PerformClick()

            ' Four kinds are checked, so four files are written, with one message for each file.
            Dim exported As String() = Directory.GetFiles(Path.Combine(d.Folder, "ExportedData"))
            Assert.Equal(4, exported.Length)
            Assert.Equal(4, d.Messages.Count)
            ' The 14-digit stamp is taken from the first file name, and all four expected names
            ' are built with it, so a click must use one stamp for every file.
            Dim stamp As String = Text.RegularExpressions.Regex.Match(exported(0), "_(\d{14})\.csv$").Groups(1).Value
            AssertRows(d, "CO2Stop_Formations_" & stamp, "Hydrocarbon_Formations", "F1,", "F3,")
            AssertRows(d, "CO2Stop_StorageUnits_" & stamp, "Hydrocarbon_Storage_Units", "S2,")
            ' The aquifer file gets the rows starting "D1," and D5's aquifer row, while the
            ' hydrocarbon file gets only D5's hydrocarbon row.
            AssertRows(d, "CO2Stop_Aquifer_DaughterUnits_" & stamp, "Hydrocarbon_Traps", "D1,", "D5,Aquifer")
            AssertRows(d, "CO2Stop_Hydrocarbon_DaughterUnits_" & stamp, "Hydrocarbon_Traps", "D5,Hydrocarbon")
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    ''' <summary>The file holds the table's header and exactly its rows that start as given.</summary>
    Private Shared Sub AssertRows(ByVal d As Desktop, ByVal file As String, ByVal table As String, ByVal ParamArray starts As String())
        ' The expected lines are read from the sample table, not from the map copy, so this helper
        ' suits tests that leave the sample unchanged.
        Dim lines As String() = IO.File.ReadAllLines(Path.Combine(Desktop.Sample, table & ".csv"))
        ' The header is kept, followed by each data row that starts with any of the given
        ' prefixes, in the sample's order; the trailing comma in "F1," stops an ID such as F10
        ' from matching.
        Dim expected = lines.Take(1).Concat(lines.Skip(1).Where(Function(l) starts.Any(Function(s) l.StartsWith(s))))
        Assert.Equal(expected, IO.File.ReadAllLines(Path.Combine(d.Folder, "ExportedData", file & ".csv")))
    End Sub

    <Fact>
    Public Sub Cancel_Closes()
        Using d As New Desktop
            d.SelectFeatures("StorageUnits", "S1")
            Dim form As New frmExport
            form.Show()
            form.btnCancel.PerformClick()

            Assert.True(form.IsDisposed)
            ' Cancel writes nothing, so the ExportedData folder is never created in the current
            ' folder.
            Assert.False(Directory.Exists(Path.Combine(d.Folder, "ExportedData")))
        End Using
    End Sub

End Class
