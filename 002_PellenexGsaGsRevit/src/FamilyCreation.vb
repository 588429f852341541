Public Class FamilyCreation

    Public _table As DataTable

    ''' <summary>
    ''' The grid shows the table directly; _table keeps that same instance.
    ''' </summary>
    Public Sub SetTable(ByVal table As DataTable)
        _table = table
        dgvFamily.Visible = True
        dgvFamily.DataSource = _table

    End Sub


End Class
