' Stand-in for ESRI.ArcGIS.Desktop.AddIns, the ArcGIS add-in framework (ArcMap can't be had here):
' the base classes that a host creates and calls.
Namespace ESRI.ArcGIS.Desktop.AddIns

    ''' <summary>Marks the class that the host creates and initializes when it loads the add-in.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute
    End Class

    Public MustInherit Class AddInEntryPoint

        Protected Overridable Function Initialize(ByVal hook As Object) As Boolean
            Return True
        End Function

        Protected Overridable Sub Shutdown()
        End Sub

        ''' <summary>Called by the host with its application as the hook.</summary>
        Public Function Load(ByVal hook As Object) As Boolean
            Return Initialize(hook)
        End Function

        ''' <summary>Called by the host when it closes.</summary>
        Public Sub Unload()
            Shutdown()
        End Sub
    End Class

    Public MustInherit Class Button

        Public Property Enabled As Boolean = True

        Protected Overridable Sub OnClick()
        End Sub

        Protected Overridable Sub OnUpdate()
        End Sub

        ''' <summary>Called by the host when the user clicks the button.</summary>
        Public Sub Click()
            OnClick()
        End Sub

        ''' <summary>Called by the host from time to time, before it reads Enabled.</summary>
        Public Sub Update()
            OnUpdate()
        End Sub
    End Class

End Namespace
