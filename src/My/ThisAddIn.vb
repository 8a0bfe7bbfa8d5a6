' Supplies fixed descriptive values for the add-in and the identifier strings of its three
' buttons; every property returns a literal, so nothing is read at run time.
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports System.Runtime.InteropServices

Namespace My
'''<summary>
''' A class for looking up declarative information in the associated
''' Add-In manifest file.
'''</summary>
Friend Module ThisAddIn

    Friend ReadOnly Property Name() As String
        Get
            Return "CO2Stop_AddIn"
        End Get
    End Property

    Friend ReadOnly Property AddInID() As String
        Get
            ' The identifier is returned as a GUID string wrapped in braces.
            Return "{0823cb9d-3cb1-40e9-bea5-4e252ed99c85}"
        End Get
    End Property

    Friend ReadOnly Property Company() As String
        Get
            Return "FENRANEX"
        End Get
    End Property

    Friend ReadOnly Property Version() As String
        Get
            Return "1.0"
        End Get
    End Property

    Friend ReadOnly Property Description() As String
        Get
            Return "CO2Stop tools for data analysis and export"
        End Get
    End Property

    Friend ReadOnly Property Author() As String
        Get
            Return "jdoe"
        End Get
    End Property

    ''' <summary>
    ''' The brackets let a property be named after the Date keyword.
    ''' </summary>
    Friend ReadOnly Property [Date]() As String
        Get
            Return "05/06/2013"
        End Get
    End Property

    ''' <summary>
    ''' Each ID is the Company value, an underscore, the Name value, another underscore and the
    ''' button's class name, as with CO2StopSelect.
    ''' </summary>
    Friend Class IDs
        Friend Shared ReadOnly Property CO2StopSelect() As String
            Get
                Return "FENRANEX_CO2Stop_AddIn_CO2StopSelect"
            End Get
        End Property
        Friend Shared ReadOnly Property CO2Stop_OpenDB() As String
            Get
                Return "FENRANEX_CO2Stop_AddIn_CO2Stop_OpenDB"
            End Get
        End Property
        Friend Shared ReadOnly Property Copyright() As String
            Get
                Return "FENRANEX_CO2Stop_AddIn_Copyright"
            End Get
        End Property
    End Class

End Module
End Namespace
