' Keeps one shared instance, the first to be initialized, which collects the distinct hook objects
' passed to each initialization so that GetHook can find a host interface by type. Shutdown drops
' the shared instance, after which GetHook returns Nothing.
Imports System.ComponentModel
Imports ESRI.ArcGIS.Desktop.AddIns

Namespace My.Internal
    <StartupObject()> _
    <DebuggerNonUserCode()> _
    Public Class AddInStartupObject
        Inherits AddInEntryPoint

        Private m_addinHooks As List(Of Object)
        Private Shared _sAddInHostManager As AddInStartupObject

        Public Sub New()

        End Sub

        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Protected Overrides Function Initialize(ByVal hook As Object) As Boolean
            ' Only the first instance becomes the singleton and returns True; later ones add their
            ' hook to its list, skipping duplicates, and return False.
            Dim createSingleton As Boolean = _sAddInHostManager Is Nothing
            If createSingleton Then
                _sAddInHostManager = Me
                m_addinHooks = New List(Of Object)
                m_addinHooks.Add(hook)
            ElseIf Not _sAddInHostManager.m_addinHooks.Contains(hook) Then
                _sAddInHostManager.m_addinHooks.Add(hook)
            End If

            Return createSingleton
        End Function

        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Protected Overrides Sub Shutdown()
            _sAddInHostManager = Nothing
            m_addinHooks = Nothing
        End Sub

        <EditorBrowsable(EditorBrowsableState.Advanced)> _
        Friend Shared Function GetHook(Of T As Class)() As T
            If _sAddInHostManager IsNot Nothing Then
                ' Hooks are checked in the order they were added, so the first one implementing T
                ' is returned.
                For Each hook As Object In _sAddInHostManager.m_addinHooks
                    If TypeOf hook Is T Then
                        Return DirectCast(hook, T)
                    End If
                Next
            End If

            Return Nothing
        End Function

        Public Shared Function GetThis() As AddInStartupObject
            Return _sAddInHostManager
        End Function
    End Class
End Namespace
