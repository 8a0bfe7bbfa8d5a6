' Stand-in for ESRI.ArcGIS.Geodatabase (ArcObjects can't be had here): tables held in memory,
' cursors, selection sets and the simple where clauses that the add-in writes.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace ESRI.ArcGIS.Geodatabase

    ''' <summary>
    ''' Only two selection methods are defined here, whereas ArcObjects also has Subtract, And and
    ''' Xor; SelectionSet.SelectRows treats any method but New as an add.
    ''' </summary>
    Public Enum esriSelectionResultEnum
        esriSelectionResultNew = 0
        esriSelectionResultAdd = 1
    End Enum

    Public Interface IField
    End Interface

    Public Interface IFields
        Function FindField(ByVal name As String) As Integer
    End Interface

    Public Interface IFields2
        Inherits IFields
    End Interface

    Public Interface IRow
        ReadOnly Property Fields As IFields
        ReadOnly Property Value(ByVal index As Integer) As Object
    End Interface

    Public Interface IFeature
        Inherits IRow
    End Interface

    Public Interface ICursor
        Function NextRow() As IRow
    End Interface

    Public Interface IFeatureCursor
        Function NextFeature() As IFeature
    End Interface

    Public Interface IQueryFilter
        Property WhereClause As String
    End Interface

    Public Interface ITable
        ReadOnly Property Fields As IFields
        Function Search(ByVal filter As IQueryFilter, ByVal recycling As Boolean) As ICursor
    End Interface

    Public Interface IFeatureClass
        Inherits ITable
    End Interface

    Public Interface ISelectionSet
        ReadOnly Property Count As Integer
        Sub Search(ByVal filter As IQueryFilter, ByVal recycling As Boolean, ByRef cursor As ICursor)
    End Interface

    Public Interface IWorkspace
        ReadOnly Property PathName As String
    End Interface

    Public Interface IFeatureWorkspace
        Function OpenTable(ByVal name As String) As ITable
    End Interface

    Public Interface IWorkspaceFactory
        Function OpenFromFile(ByVal fileName As String, ByVal hWnd As Integer) As IWorkspace
    End Interface

    Public Interface IName
    End Interface

    Public Interface IWorkspaceName
        Property PathName As String
        Property WorkspaceFactoryProgID As String
    End Interface

    Public Interface IDatasetName
        Property Name As String
        Property WorkspaceName As IWorkspaceName
    End Interface

    Public Interface ITableName
    End Interface

    Public Interface IDataset
        ReadOnly Property BrowseName As String
        ReadOnly Property Workspace As IWorkspace
        ReadOnly Property FullName As IName
    End Interface

    Public Class QueryFilter
        Implements IQueryFilter

        Public Property WhereClause As String Implements IQueryFilter.WhereClause
    End Class

    Public Class QueryFilterClass
        Inherits QueryFilter
    End Class

    Public Class WorkspaceName
        Implements IWorkspaceName

        Public Property PathName As String Implements IWorkspaceName.PathName
        Public Property WorkspaceFactoryProgID As String Implements IWorkspaceName.WorkspaceFactoryProgID
    End Class

    Public Class WorkspaceNameClass
        Inherits WorkspaceName
    End Class

    Public Class TableName
        Implements ITableName, IDatasetName, IName

        Public Property Name As String Implements IDatasetName.Name
        Public Property WorkspaceName As IWorkspaceName Implements IDatasetName.WorkspaceName
        ''' <summary>The open table that this name was taken from, if any.</summary>
        Friend Property Table As Table
    End Class

    Public Class TableNameClass
        Inherits TableName
    End Class

    ''' <summary>Field names in order; FindField ignores case and answers -1 for a missing field.</summary>
    Friend Class Fields
        Implements IFields2

        Friend ReadOnly Names As String()

        Friend Sub New(ByVal names As String())
            Me.Names = names
        End Sub

        Public Function FindField(ByVal name As String) As Integer Implements IFields.FindField
            Return Array.FindIndex(Names, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Friend Class Row
        Implements IFeature

        Friend ReadOnly Values As String()
        Private ReadOnly m_fields As Fields

        Friend Sub New(ByVal fields As Fields, ByVal values As String())
            m_fields = fields
            Me.Values = values
        End Sub

        Public ReadOnly Property Fields As IFields Implements IRow.Fields
            Get
                Return m_fields
            End Get
        End Property

        ''' <summary>An empty value is null, as a text file workspace reads it.</summary>
        Public ReadOnly Property Value(ByVal index As Integer) As Object Implements IRow.Value
            Get
                Return If(Values(index) = "", DBNull.Value, CObj(Values(index)))
            End Get
        End Property
    End Class

    ''' <summary>One cursor serves rows and features alike.</summary>
    Friend Class Cursor
        Implements ICursor, IFeatureCursor

        Private ReadOnly m_rows As IEnumerator(Of Row)

        Friend Sub New(ByVal rows As IEnumerable(Of Row))
            m_rows = rows.ToList().GetEnumerator()
        End Sub

        Public Function NextRow() As IRow Implements ICursor.NextRow
            Return If(m_rows.MoveNext(), m_rows.Current, Nothing)
        End Function

        Public Function NextFeature() As IFeature Implements IFeatureCursor.NextFeature
            Return If(m_rows.MoveNext(), m_rows.Current, Nothing)
        End Function
    End Class

    ''' <summary>A table read from a comma-separated file; it also serves as a feature class.</summary>
    Friend Class Table
        Implements IFeatureClass, IDataset

        Friend ReadOnly Rows As New List(Of Row)
        Private ReadOnly m_fields As Fields
        Private ReadOnly m_name As String
        Private ReadOnly m_workspace As IWorkspace

        Friend Sub New(ByVal workspace As IWorkspace, ByVal name As String, ByVal lines As List(Of String()))
            m_workspace = workspace
            m_name = name
            m_fields = New Fields(lines(0))
            For Each line As String() In lines.Skip(1)
                Rows.Add(New Row(m_fields, line))
            Next
        End Sub

        Public ReadOnly Property Fields As IFields Implements ITable.Fields
            Get
                Return m_fields
            End Get
        End Property

        Public ReadOnly Property BrowseName As String Implements IDataset.BrowseName
            Get
                Return m_name
            End Get
        End Property

        Public ReadOnly Property Workspace As IWorkspace Implements IDataset.Workspace
            Get
                Return m_workspace
            End Get
        End Property

        Public ReadOnly Property FullName As IName Implements IDataset.FullName
            Get
                Return New TableName With {.Name = m_name, .Table = Me,
                    .WorkspaceName = New WorkspaceName With {.PathName = m_workspace.PathName}}
            End Get
        End Property

        ''' <summary>
        ''' recycling is ignored here, and every call hands out the same Row objects held in memory,
        ''' whereas ArcObjects with recycling True reuses one row object for each fetch.
        ''' </summary>
        Public Function Search(ByVal filter As IQueryFilter, ByVal recycling As Boolean) As ICursor Implements ITable.Search
            Return New Cursor(Matching(filter))
        End Function

        ''' <summary>
        ''' The rows that the filter's where clause matches: terms FIELD = 'value' joined by AND,
        ''' with '' for a quote inside a value. No filter or an empty clause matches every row.
        ''' </summary>
        Friend Function Matching(ByVal filter As IQueryFilter) As List(Of Row)
            Dim clause As String = If(filter Is Nothing, Nothing, filter.WhereClause)
            Dim terms As New List(Of KeyValuePair(Of Integer, String))
            Dim term As New Regex("\G\s*(\w+)\s*=\s*'((?:[^']|'')*)'(?:\s+AND\s+|\s*$)", RegexOptions.IgnoreCase)
            Dim position As Integer = 0
            ' Values compare as exact text. A clause that this parser can't read, or a field the
            ' table lacks, throws ArgumentException here, whereas ArcObjects accepts fuller SQL
            ' and reports such errors as a COM exception.
            Do While Not String.IsNullOrWhiteSpace(clause) AndAlso position < clause.Length
                Dim m As Match = term.Match(clause, position)
                Dim index As Integer = If(m.Success, m_fields.FindField(m.Groups(1).Value), -1)
                If index < 0 Then Throw New ArgumentException("Invalid where clause for " & m_name & ": " & clause)
                terms.Add(New KeyValuePair(Of Integer, String)(index, m.Groups(2).Value.Replace("''", "'")))
                position = m.Index + m.Length
            Loop
            Return Rows.Where(Function(r) terms.All(Function(t) r.Values(t.Key) = t.Value)).ToList()
        End Function
    End Class

    ''' <summary>The selected rows of one table, in the order they were first selected.</summary>
    Friend Class SelectionSet
        Implements ISelectionSet

        Friend ReadOnly Table As Table
        Private ReadOnly m_rows As New List(Of Row)

        Friend Sub New(ByVal table As ITable)
            Me.Table = CType(table, Table)
        End Sub

        Public ReadOnly Property Count As Integer Implements ISelectionSet.Count
            Get
                Return m_rows.Count
            End Get
        End Property

        Public Sub Search(ByVal filter As IQueryFilter, ByVal recycling As Boolean, ByRef cursor As ICursor) Implements ISelectionSet.Search
            cursor = New Cursor(Table.Matching(filter).Where(AddressOf Contains).OrderBy(Function(r) m_rows.IndexOf(r)))
        End Sub

        Friend Function Contains(ByVal row As Row) As Boolean
            Return m_rows.Contains(row)
        End Function

        Friend Sub SelectRows(ByVal filter As IQueryFilter, ByVal method As esriSelectionResultEnum)
            If method = esriSelectionResultEnum.esriSelectionResultNew Then m_rows.Clear()
            Table.Matching(filter).ForEach(AddressOf Add)
        End Sub

        Friend Sub Add(ByVal row As Row)
            If Not Contains(row) Then m_rows.Add(row)
        End Sub

        Friend Sub Clear()
            m_rows.Clear()
        End Sub
    End Class

    ''' <summary>A folder of comma-separated files, each of which opens as a table.</summary>
    Friend Class TextFileWorkspace
        Implements IWorkspace, IFeatureWorkspace

        Private ReadOnly m_path As String

        Friend Sub New(ByVal path As String)
            If Not Directory.Exists(path) Then Throw New DirectoryNotFoundException(path)
            m_path = path
        End Sub

        Public ReadOnly Property PathName As String Implements IWorkspace.PathName
            Get
                Return m_path
            End Get
        End Property

        Public Function OpenTable(ByVal name As String) As ITable Implements IFeatureWorkspace.OpenTable
            Dim baseName As String = Path.GetFileNameWithoutExtension(name)
            Return New Table(Me, baseName, Csv.Read(Path.Combine(m_path, baseName & ".csv")))
        End Function
    End Class

    ''' <summary>Comma-separated values: a value is quoted when it holds a comma, quote or line break.</summary>
    Friend Module Csv
        Friend Function Read(ByVal path As String) As List(Of String())
            Dim lines As New List(Of String())
            Using parser As New FileIO.TextFieldParser(path) With {.HasFieldsEnclosedInQuotes = True}
                parser.SetDelimiters(",")
                Do Until parser.EndOfData
                    lines.Add(parser.ReadFields())
                Loop
            End Using
            Return lines
        End Function

        Friend Function Join(ByVal values As IEnumerable(Of String)) As String
            Return String.Join(",", values.Select(Function(v) If(v.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0, """" & v.Replace("""", """""") & """", v)))
        End Function
    End Module

End Namespace
