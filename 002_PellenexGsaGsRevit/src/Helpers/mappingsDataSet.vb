Imports System.Data.SQLite

''' <summary>The section mappings between GSA descriptions and Revit family types, by use.</summary>
Public Class mappingsDataSet
    Inherits DataSet

    Public ReadOnly Property GsRvt_Columns As DataTable
    Public ReadOnly Property GsRvt_Framing As DataTable

    Public Sub New()
        DataSetName = "mappingsDataSet"
        GsRvt_Columns = NewMappingTable("GsRvt_Columns")
        GsRvt_Framing = NewMappingTable("GsRvt_Framing")
        Tables.Add(GsRvt_Columns)
        Tables.Add(GsRvt_Framing)
    End Sub

    Private Shared Function NewMappingTable(ByVal name As String) As DataTable
        Dim table As New DataTable(name)
        table.Columns.Add("GSA_Section_Description", GetType(String))
        table.Columns.Add("Revit_Family_Type", GetType(String))
        table.Columns.Add("Revit_Family", GetType(String))
        ' RevitUtil finds a mapping row by its section description (Rows.Find).
        table.PrimaryKey = {table.Columns(0)}
        Return table
    End Function
End Class

Namespace mappingsDataSetTableAdapters

    ''' <summary>
    ''' Fills a mapping table from the mapping database and writes its changes back; the table's
    ''' columns come first and SQLite's rowid, the key of its updates, after them.
    ''' </summary>
    Public MustInherit Class MappingTableAdapter
        Inherits System.ComponentModel.Component

        Private ReadOnly m_table As String
        Public Property Connection As New SQLiteConnection()
        Public Property ClearBeforeFill As Boolean = True

        Protected Sub New(ByVal table As String)
            m_table = table
        End Sub

        Private Function Adapter() As SQLiteDataAdapter
            Dim a As New SQLiteDataAdapter("SELECT GSA_Section_Description, Revit_Family_Type, Revit_Family, rowid FROM " & m_table, Connection)
            Dim builder As New SQLiteCommandBuilder(a)
            a.InsertCommand = builder.GetInsertCommand()
            a.UpdateCommand = builder.GetUpdateCommand()
            a.DeleteCommand = builder.GetDeleteCommand()
            Return a
        End Function

        ''' <summary>
        ''' The grids that show the table let go of it while it fills: Mono's grid loses the rows that
        ''' reach a bound, empty table (it takes the first for its new-row line).
        ''' </summary>
        Public Function Fill(ByVal table As DataTable) As Integer
            If ClearBeforeFill Then table.Clear()
            Dim bound = Application.OpenForms.Cast(Of Form)().SelectMany(Function(f) Grids(f)).Where(Function(g) Shows(g, table)).ToList()
            Dim sources = bound.Select(Function(g) g.DataSource).ToList()
            bound.ForEach(Sub(g) g.DataSource = Nothing)
            Try
                Return Adapter().Fill(table)
            Finally
                For i = 0 To bound.Count - 1
                    bound(i).DataSource = sources(i)
                Next
            End Try
        End Function

        Private Shared Function Shows(ByVal grid As DataGridView, ByVal table As DataTable) As Boolean
            Dim list As Object = ListBindingHelper.GetList(grid.DataSource, grid.DataMember)
            If TypeOf list Is BindingSource Then list = CType(list, BindingSource).List
            Return TypeOf list Is DataView AndAlso CType(list, DataView).Table Is table
        End Function

        Private Shared Function Grids(ByVal parent As Control) As IEnumerable(Of DataGridView)
            Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) If(TypeOf c Is DataGridView, {CType(c, DataGridView)}, Grids(c)))
        End Function

        Public Function Update(ByVal table As DataTable) As Integer
            Return Adapter().Update(table)
        End Function
    End Class

    Public Class GsRvt_ColumnsTableAdapter
        Inherits MappingTableAdapter
        Public Sub New()
            MyBase.New("GsRvt_Columns")
        End Sub
    End Class

    Public Class GsRvt_FramingTableAdapter
        Inherits MappingTableAdapter
        Public Sub New()
            MyBase.New("GsRvt_Framing")
        End Sub
    End Class

End Namespace
