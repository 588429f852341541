Partial Public Class ImportFromGsaForm
  Inherits System.Windows.Forms.Form

  Private Sub btnImportColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportColumn.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Import in progress..."
    ' Cancel skips the import entirely; the progress label is still cleared below.
    Dim resul As DialogResult = MessageBox.Show("This will update database and can not be changed. So take backup of database before import.", "Warning", MessageBoxButtons.OKCancel)

    If resul.Equals(DialogResult.OK) Then
      ' The grid is rebound through ColumnSource only when ImportCSV returns False; a True result
      ' leaves grdColumn as it was.
      If RevitUtil.ImportCSV(MappingsDataSet.GsRvt_Columns, grdColumn, False) = False Then
        ColumnSource()
      End If
    End If
    Label_ProgressMessage.Text = ""
  End Sub

  Private Sub btnImportFraming_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportFraming.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Import in progress..."
    Dim resul As DialogResult = MessageBox.Show("This will update database and can not be changed. So take backup of database before import.", "Warning", MessageBoxButtons.OKCancel)

    If resul.Equals(DialogResult.OK) Then
      ' Same rule as the column import: framingSource rebinds grdFraming only on a False result.
      If RevitUtil.ImportCSV(MappingsDataSet.GsRvt_Framing, grdFraming, False) = False Then
        framingSource()
      End If
    End If
    Label_ProgressMessage.Text = ""
  End Sub

  Private Sub btnExportColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportColumn.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Export in progress..."
    RevitUtil.ExportCSV(grdColumn, False)
    Label_ProgressMessage.Text = ""
  End Sub

  Private Sub btnExportFraming_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportFraming.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Export in progress..."
    RevitUtil.ExportCSV(grdFraming, False)
    Label_ProgressMessage.Text = ""
  End Sub

  Private Sub btnExportHighLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportHighLevel.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Export in progress..."
    RevitUtil.ExportCSV(grdHighLevelMapping, True)
    Label_ProgressMessage.Text = ""
  End Sub

  Private Sub btnImportHighLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportHighLevel.Click
    Label_ProgressMessage.Visible = True
    Label_ProgressMessage.Text = "Import in progress..."
    ' Unlike the column and framing imports, this runs without the OK/Cancel prompt and does not
    ' rebind the grid from the result.
    RevitUtil.ImportCSV(m_HighLevelDataTable, grdHighLevelMapping, True)
    Label_ProgressMessage.Text = ""
  End Sub
End Class
