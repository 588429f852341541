Imports System.Windows.Forms
Imports Pellenex.Gsa.DotNetHelpers

Public Class ModifyMapping

    Dim _gsaObj As GsaComUtil
    Public columnStartIndex As Integer
    Public framingStartIndex As Integer
    Public StartIndex2d As Integer
    Public listOfRowTobeDiabled As List(Of Integer)
    Public Sub New(ByRef gsaObj As GsaComUtil, rowTobeDiable As List(Of Integer))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _gsaObj = gsaObj
        listOfRowTobeDiabled = rowTobeDiable

    End Sub


    Private Sub dgupdateSectionInfo_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgupdateSectionInfo.CellValidating
        ' Only column 3 is checked, and an empty entry is accepted as is. Column 2 holds the
        ' topology, which decides the rule.
        If e.ColumnIndex = 3 AndAlso Not String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
            Dim topo As String = Convert.ToString(dgupdateSectionInfo.Rows(e.RowIndex).Cells(2).Value).ToLower()
            If topo.Equals("wall") OrElse topo.Equals("slab") Then
                'panel
                Dim x As Decimal
                Dim xx As String = e.FormattedValue.ToString().ToLower()
                ' A panel entry with a unit suffix must be a number once the suffix is removed,
                ' e.g. "200(mm)" becomes "200". An entry with no recognised suffix is not parsed
                ' and passes.
                If xx.Contains("(mm)") OrElse xx.Contains("(ft)") OrElse xx.Contains("(inch)") OrElse xx.Contains("(m)") Then
                    xx = xx.Replace("(mm)", "").Replace("(ft)", "").Replace("(inch)", "").Replace("(m)", "")
                    If Not Decimal.TryParse(xx, x) Then
                        e.Cancel = True
                        Return
                    End If
                End If
            Else
                ' Every other topology must be a description the GSA helper accepts. Otherwise the
                ' row shows an error and focus stays in the cell.
                Dim isvalid = _gsaObj.IsDescValid(e.FormattedValue.ToString())
                dgupdateSectionInfo.Rows(e.RowIndex).ErrorText = ""
                If Not isvalid Then
                    dgupdateSectionInfo.Rows(e.RowIndex).ErrorText = "GSA section description is not valid"
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub txtFraming_TextChanged(sender As Object, e As EventArgs) Handles txtFraming.TextChanged
        ' Empty or non-numeric text leaves the start index at 0.
        framingStartIndex = 0
        Integer.TryParse(txtFraming.Text, framingStartIndex)
    End Sub

    Private Sub txtColumn_TextChanged(sender As Object, e As EventArgs) Handles txtColumn.TextChanged
        columnStartIndex = 0
        Integer.TryParse(txtColumn.Text, columnStartIndex)
    End Sub

    Private Sub ModifyMapping_Load(sender As Object, e As EventArgs) Handles Me.Load
        dgupdateSectionInfo.Columns(0).ReadOnly = True
        dgupdateSectionInfo.Columns(0).DefaultCellStyle.BackColor = Color.Gray

        dgupdateSectionInfo.Columns(1).ReadOnly = True
        dgupdateSectionInfo.Columns(1).DefaultCellStyle.BackColor = Color.Gray

        dgupdateSectionInfo.Columns(2).ReadOnly = True
        dgupdateSectionInfo.Columns(2).DefaultCellStyle.BackColor = Color.Gray

        dgupdateSectionInfo.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        If listOfRowTobeDiabled IsNot Nothing Then
            For Each item As Integer In listOfRowTobeDiabled
                ' The listed row numbers are 1-based, hence item - 1. Column 4 is locked for those
                ' rows, so their property index cannot be edited.
                dgupdateSectionInfo.Rows(item - 1).Cells(4).ReadOnly = True
                dgupdateSectionInfo.Rows(item - 1).Cells(4).Style.BackColor = Color.Gray
            Next
        End If
        dgupdateSectionInfo.Columns(2).ReadOnly = True
    End Sub

    Private Sub txt2dstarting_TextChanged(sender As Object, e As EventArgs) Handles txt2dstarting.TextChanged
        StartIndex2d = 0
        Integer.TryParse(txt2dstarting.Text, StartIndex2d)
    End Sub

End Class
