''' <summary>
''' These tests cover the select command and the level-choice form, with each test running against
''' the shared map inside a Desktop that records message boxes. Click opens the level choice and
''' arranges for the next map selection change to open the export form, and a later change does not
''' open a second one. OK on the level choice opens the form for the chosen level. With no level
''' chosen, OK shows a message and leaves the choice form open.
''' </summary>
Public Class SelectButtonTests

    <Fact>
    Public Sub Click_ShowsTheLevelChoice_AndTheNextSelectionChangeOpensTheExportFormOnce()
        Using d As New Desktop
            Dim button As New CO2StopSelect
            button.Click()
            Assert.Single(Desktop.OpenForms(Of Storage_TypeForm)())
            Assert.Empty(Desktop.OpenForms(Of frmExport)())

            d.SelectFeatures("Formations", "F1")
            d.Map.RaiseSelectionChanged()
            Dim export As frmExport = Assert.Single(Desktop.OpenForms(Of frmExport)())
            Assert.NotNull(export.SelectionChanged)
            Assert.True(export.chkFormations.Enabled)

            d.Map.RaiseSelectionChanged()
            Assert.Single(Desktop.OpenForms(Of frmExport)())
        End Using
    End Sub

    <Fact>
    Public Sub LevelChoiceOK_OpensTheFormOfTheChosenLevel_OrWithNoneChosenShowsItsMessageAndStaysOpen()
        Using d As New Desktop
            Dim chosen As New Storage_TypeForm
            chosen.Show()
            chosen.rdFormations.Checked = True
            chosen.btnOK.PerformClick()
            Assert.Single(Desktop.OpenForms(Of frmFormations)())

            Dim none As New Storage_TypeForm
            none.Show()
            ' Under Mono the first radio button is checked when it takes the focus on Show.
            none.rdFormations.Checked = False
            none.btnOK.PerformClick()
            Assert.Equal("You have not made a selection please try again", Assert.Single(d.Messages))
            Assert.True(none.Visible)
            Assert.Single(Desktop.OpenForms(Of frmFormations)())
        End Using
    End Sub

End Class
