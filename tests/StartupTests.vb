Imports CO2Stop_AddIn.My.Internal
Imports ESRI.ArcGIS.ArcMapUI

Public Class StartupTests

    <Fact>
    Public Sub Initialize_MakesTheHookTheApplication_ASecondInstanceOnlyAddsItsHook_ShutdownDropsThem()
        Using d As New Desktop
            ' The instance that Desktop loaded is unloaded first, so first becomes the kept
            ' instance.
            AddInStartupObject.GetThis().Unload()
            Dim first As New AddInStartupObject
            Assert.True(first.Load(Desktop.App))
            Assert.Same(Desktop.App, My.ArcMap.Application)
            Assert.Same(Desktop.App.Document, My.ArcMap.Document)

            ' A second Load returns False and keeps first as GetThis, but its hook replaces the
            ' one stored before.
            Assert.False(New AddInStartupObject().Load("second hook"))
            Assert.Same(first, AddInStartupObject.GetThis())
            Assert.Equal("second hook", AddInStartupObject.GetHook(Of String)())

            ' Unload drops the stored hook, so GetHook returns Nothing.
            first.Unload()
            Assert.Null(AddInStartupObject.GetHook(Of IMxApplication)())
        End Using
    End Sub

End Class
