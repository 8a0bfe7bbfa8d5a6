' Stand-in for ESRI.ArcGIS.GeoDatabaseUI (ArcObjects can't be had here): export of a table to a
' comma-separated file.
Imports System.IO
Imports ESRI.ArcGIS.Geodatabase

Namespace ESRI.ArcGIS.GeoDatabaseUI

    Public Interface IExportOperation
        Sub ExportTable(ByVal inputName As IDatasetName, ByVal filter As IQueryFilter, ByVal selectionSet As ISelectionSet, ByVal outputName As IDatasetName, ByVal hWnd As Integer)
    End Interface

    Public Class ExportOperationClass
        Implements IExportOperation

        ''' <summary>
        ''' Writes the input table's field names, then the rows that the filter matches, kept to
        ''' those in the selection set where one is given, to outputName.Name in the folder
        ''' outputName.WorkspaceName.PathName.
        ''' </summary>
        Public Sub ExportTable(ByVal inputName As IDatasetName, ByVal filter As IQueryFilter, ByVal selectionSet As ISelectionSet, ByVal outputName As IDatasetName, ByVal hWnd As Integer) Implements IExportOperation.ExportTable
            Dim table As Table = CType(inputName, TableName).Table
            Dim rows As IEnumerable(Of Row) = table.Matching(filter)
            If selectionSet IsNot Nothing Then rows = rows.Where(AddressOf CType(selectionSet, SelectionSet).Contains)
            Dim lines As New List(Of String) From {Csv.Join(CType(table.Fields, Fields).Names)}
            lines.AddRange(rows.Select(Function(r) Csv.Join(r.Values)))
            File.WriteAllLines(Path.Combine(outputName.WorkspaceName.PathName, outputName.Name), lines)
        End Sub
    End Class

End Namespace
