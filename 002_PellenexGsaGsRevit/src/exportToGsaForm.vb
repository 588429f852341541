Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes

''' <summary>
''' Options dialog for the GSA export. m_bDo and m_sGsaFileName tell the caller whether to export
''' and to which file; the other public fields carry the chosen coordinate-matching settings.
''' </summary>
Public Class ExportToGsaForm

    Public m_gsaObj As Pellenex.Gsa.DotNetHelpers.GsaComUtil
    Public bImportOk As Boolean
    Public bImportFraming As Boolean
    Dim bw As BackgroundWorker
    Public m_dataBuffer As ExportToGsa = Nothing
    Public m_sLogFileName As String = ""
    Public m_bDo As Boolean = False
    Public m_sGsaFileName As String = ""
    Public m_GsaCommonPt1 As New XYZ(0, 0, 0)
    Public m_GsaCommonPt2 As New XYZ(0, 0, 0)
    Public m_RevitCommonPt1 As New XYZ(0, 0, 0)
    Public m_RevitCommonPt2 As New XYZ(0, 0, 0)
    Public m_GivenrotationAngle As Double = 0
    ''' <summary>
    ''' Held in feet. The coordinate dialog sees it multiplied by 0.3048, so 0.0328084 shows as
    ''' 0.01.
    ''' </summary>
    Public m_Tolerance As Double = 0.0328084
    Public m_HighLevelDataTable As DataTable

    Public Sub New(ByVal dataBuffer As ExportToGsa)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.lblMessage.Visible = False

        Me.m_dataBuffer = dataBuffer


        Me.m_gsaObj = New Pellenex.Gsa.DotNetHelpers.GsaComUtil
        RevitUtil.IsGSASharedParameterExist(dataBuffer.m_revitObj)

        ' An unsaved document has no PathName, so its title gives the default GSA file name.
        If Not String.IsNullOrEmpty(dataBuffer.m_revitObj.ActiveUIDocument.Document.PathName) Then
            m_sGsaFileName = Pellenex.Gsa.DotNetHelpers.Utils.ChangeFileExt(dataBuffer.m_revitObj.ActiveUIDocument.Document.PathName, "gwb")
        Else
            m_sGsaFileName = Pellenex.Gsa.DotNetHelpers.Utils.ChangeFileExt(dataBuffer.m_revitObj.ActiveUIDocument.Document.Title, "gwb")
        End If

        ' The log file name comes from the GSA file name with an rtf extension, and is recomputed
        ' whenever the file name box changes.
        m_sLogFileName = Pellenex.Gsa.DotNetHelpers.Utils.ChangeFileExt(m_sGsaFileName, "rtf")
        Me.gsaFilenameTextBox.Text = m_sGsaFileName
        Me.membersLayerRadioButton.Checked = True

        ' Selection-only export is offered only when elements are selected.
        If dataBuffer.m_revitObj.ActiveUIDocument.Selection.GetElementIds.Count < 1 Then
            Me.allEntitiesRadioButton.Checked = True
            Me.selectedEntitiesRadioButton.Enabled = False
        Else
            Me.selectedEntitiesRadioButton.Checked = True
            Me.selectedEntitiesRadioButton.Enabled = True
        End If

        Me.allSectionsRadioButton.Checked = True
        m_HighLevelDataTable = New DataTable
        m_HighLevelDataTable.Columns.Add("GSA Format")
        m_HighLevelDataTable.Columns.Add("Revit Format")
        RevitUtil.LoadHighLevelMapping(dataBuffer.m_revitObj, Me.grdHighLevelMapping, m_HighLevelDataTable)

    End Sub

    ''' <summary>
    ''' Also runs when the constructor assigns the default name, which sets the initial sync and
    ''' clear-log states.
    ''' </summary>
    Private Sub gsaFilenameTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gsaFilenameTextBox.TextChanged

        ' synch button enabled if existing GSA file is present
        Me.chkSyncGsa.Enabled = File.Exists(Me.gsaFilenameTextBox.Text)
        ' Sync is switched on whenever the named file exists. Through chkSyncGsa_CheckedChanged
        ' this also enables the entity-matching group.
        Me.chkSyncGsa.Checked = Me.chkSyncGsa.Enabled
        ' The designer's placeholder "*" is not used to derive a log name.
        If Me.gsaFilenameTextBox.Text <> "*" Then
            m_sLogFileName = Pellenex.Gsa.DotNetHelpers.Utils.ChangeFileExt(Me.gsaFilenameTextBox.Text, "rtf")
            Me.clearLogCheckBox.Enabled = File.Exists(m_sLogFileName)
        End If

    End Sub

    Private Sub gsaFileDlgButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gsaFileDlgButton.Click

        Dim fileSaveDlg As New SaveFileDialog()
        fileSaveDlg.Title = "Save GSA data As"
        fileSaveDlg.DefaultExt = "*.gwb"
        fileSaveDlg.Filter = "GSA Files (*.gwb)|*.gwb"
        fileSaveDlg.FileName = Me.gsaFilenameTextBox.Text

        If fileSaveDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK And fileSaveDlg.FileName.Length > 0 Then
            Me.gsaFilenameTextBox.Text = fileSaveDlg.FileName
        End If

    End Sub

    Private Function UpdateMappingDB() As Boolean

        Try

            RemoveRowWithEmptyColumn()
            ' The column and framing tables are written back only when a mapping path is known.
            ' Each write swallows its own error, so a failure in one does not block the other.
            If Not String.IsNullOrEmpty(m_gsaObj.MappingPath()) Then

                Try
                    Me.GsRvt_ColumnsTableAdapter.Update(Me.MappingsDataSet.GsRvt_Columns)

                Catch ex As Exception

                End Try

                Try
                    Me.GsRvt_FramingTableAdapter.Update(Me.MappingsDataSet.GsRvt_Framing)

                Catch ex As Exception

                End Try
            End If

            ' The high-level mapping is saved even when there is no mapping database path.
            RevitUtil.SaveHighLevelMapping(Me.m_dataBuffer.m_revitObj, Me.grdHighLevelMapping)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Private Sub RemoveRowWithEmptyColumn()

        ' Commits any cell still being edited so its value is seen by the empty-row sweep below.
        grdColumn.EndEdit()
        grdFraming.EndEdit()

        Dim i As Integer = 0
        Dim rowCount As Integer

        rowCount = grdFraming.RowCount
        ' Stops one short of RowCount to leave the grid's trailing new-row placeholder alone. i
        ' only advances when nothing is removed, because RemoveAt shifts the next row into index
        ' i.
        While i < rowCount - 1
            ' Only cells holding an empty string count as empty. A cell whose Value is Nothing
            ' does not cause removal.
            If (grdFraming.Rows(i).Cells(0).Value IsNot Nothing AndAlso grdFraming.Rows(i).Cells(0).Value.ToString().Equals("")) OrElse (grdFraming.Rows(i).Cells(1).Value IsNot Nothing AndAlso grdFraming.Rows(i).Cells(1).Value.ToString().Equals("")) OrElse (grdFraming.Rows(i).Cells(2).Value IsNot Nothing AndAlso grdFraming.Rows(i).Cells(2).Value.ToString().Equals("")) Then
                grdFraming.Rows.RemoveAt(i)
                rowCount -= 1
            Else
                i += 1
            End If
        End While
        grdFraming.Update()
        grdFraming.Refresh()

        rowCount = grdColumn.RowCount
        i = 0
        While i < rowCount - 1
            If (grdColumn.Rows(i).Cells(0).Value IsNot Nothing AndAlso grdColumn.Rows(i).Cells(0).Value.ToString().Equals("")) OrElse (grdColumn.Rows(i).Cells(1).Value IsNot Nothing AndAlso grdColumn.Rows(i).Cells(1).Value.ToString().Equals("")) OrElse (grdColumn.Rows(i).Cells(2).Value IsNot Nothing AndAlso grdColumn.Rows(i).Cells(2).Value.ToString().Equals("")) Then
                grdColumn.Rows.RemoveAt(i)
                rowCount -= 1
            Else
                i += 1
            End If
        End While
        grdColumn.Update()
        grdColumn.Refresh()

    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click

        ' do some validation on the GSA file name
        Dim fullFilename As String = Me.gsaFilenameTextBox.Text
        Dim path As String = If(String.IsNullOrEmpty(fullFilename), "", System.IO.Path.GetDirectoryName(fullFilename))

        ' A bare file name, such as one built from an unsaved document's title, has an empty
        ' directory part and is rejected here until a full path is chosen.
        If (Not Directory.Exists(path)) Then
            MessageBox.Show("Path is not correct.")
            Return
        End If

        Dim d As DirectoryInfo = New DirectoryInfo(path)

        If (Not d.Exists) Then
            MessageBox.Show("Path is not correct.")
            Return
        End If

        ' Checks the target folder as a whole, before the individual GSA and log files below.
        If (Not RevitUtil.IsWriteable(d)) Then
            MessageBox.Show("Path is write protected " & Me.gsaFilenameTextBox.Text)
            Return
        End If

        If File.Exists(fullFilename) Then
            If (File.GetAttributes(fullFilename) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then

                MessageBox.Show("File " & fullFilename & " is READ-ONLY", "Read-Only GSA file")
                Return
            End If
            If (File.GetAttributes(fullFilename) And FileAttributes.Hidden) = FileAttributes.Hidden Then

                MessageBox.Show("File " & fullFilename & " is HIDDEN", "Hidden GSA file")
                Return
            End If
        End If

        If File.Exists(m_sLogFileName) Then
            Dim logFilename As String = m_sLogFileName
            If (File.GetAttributes(logFilename) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then

                MessageBox.Show("File " & logFilename & " is READ-ONLY", "Read-Only Log file")
                Return
            End If
            If (File.GetAttributes(logFilename) And FileAttributes.Hidden) = FileAttributes.Hidden Then

                MessageBox.Show("File " & logFilename & " is HIDDEN", "Hidden Log file")
                Return
            End If
        End If

        ' Short-circuits in order. The overwrite prompt appears only when the file exists and sync
        ' is off; choosing Cancel leaves the dialog open.
        If (Not File.Exists(Me.gsaFilenameTextBox.Text)) _
        OrElse (Me.chkSyncGsa.Checked) _
        OrElse (MessageBox.Show("The existing GSA data file will be overwritten.", "GSA file already exists", MessageBoxButtons.OKCancel) <> System.Windows.Forms.DialogResult.Cancel) Then

            ' If the old log cannot be deleted, the dialog stays open and m_bDo stays False.
            If Me.clearLogCheckBox.Checked And File.Exists(m_sLogFileName) Then
                Try
                    File.Delete(m_sLogFileName)
                Catch ex As Exception
                    Console.WriteLine("Delete {0} failed: {1}", m_sLogFileName, ex.ToString())
                    Return
                End Try
            End If

            Try
                ' UpdateMappingDB reports failure through its return value, which is ignored here,
                ' so the export goes ahead even if the mappings were not saved.
                UpdateMappingDB()
            Catch ex As Exception

            End Try

            ' The only place m_bDo becomes True. Every other way out, including Cancel, leaves it
            ' False.
            m_bDo = True
            m_sGsaFileName = Me.gsaFilenameTextBox.Text
            Me.Close()

        End If

    End Sub

    Private Sub Button_Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Help.Click

        Dim strHelpFilename As String
        strHelpFilename = Me.GetType().Assembly.Location
        ' gsa.chm is expected in the same folder as this assembly.
        strHelpFilename = strHelpFilename.Substring(0, strHelpFilename.LastIndexOf("\"))
        strHelpFilename += "\gsa.chm"
        System.Windows.Forms.Help.ShowHelp(Me, strHelpFilename, "gsa.chm::/gsrevit_exporttogsa.html")

    End Sub

    Public Sub framingSource()
        ' Repoints the adapter at the current mapping database. ClearBeforeFill makes Fill replace
        ' the table's rows rather than append to them.
        Me.GsRvt_FramingTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
        Me.GsRvt_FramingTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Framing)
    End Sub

    Public Sub ColumnSource()
        Me.GsRvt_ColumnsTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
        Me.GsRvt_ColumnsTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Columns)
    End Sub

    Private Sub ExportToGsaForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Without a mapping database file, the column and framing grids are disabled and never
        ' filled.
        If (File.Exists(m_gsaObj.MappingPath())) Then
            Me.GsRvt_FramingTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
            Me.GsRvt_ColumnsTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()

            Me.GsRvt_FramingTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Framing)
            Me.GsRvt_ColumnsTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Columns)
            lblMapping.Text = "Mappings database file location:  " & m_gsaObj.MappingPath()
        Else
            grdColumn.Enabled = False
            grdFraming.Enabled = False
            lblMapping.Text = "No mapping database found"
        End If

    End Sub

    ''' <summary>
    ''' Moving to another row writes pending framing edits to the database. Errors are ignored, and
    ''' the next move retries.
    ''' </summary>
    Private Sub GsRvtFramingBindingSource_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GsRvtFramingBindingSource.PositionChanged
        Try
            Me.GsRvt_FramingTableAdapter.Update(Me.MappingsDataSet.GsRvt_Framing)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub GsRvtColumnsBindingSource_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GsRvtColumnsBindingSource.PositionChanged
        Try
            Me.GsRvt_ColumnsTableAdapter.Update(Me.MappingsDataSet.GsRvt_Columns)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same rule as grdColumn_RowValidating; keep the two in step.
    ''' </summary>
    Private Sub grdFraming_RowValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grdFraming.RowValidating

        Dim tmp1 As String = ""
        If grdFraming.Rows(e.RowIndex).Cells(0).Value IsNot Nothing Then
            tmp1 = grdFraming.Rows(e.RowIndex).Cells(0).Value.ToString
        End If

        Dim tmp2 As String = ""
        If grdFraming.Rows(e.RowIndex).Cells(1).Value IsNot Nothing Then
            tmp2 = grdFraming.Rows(e.RowIndex).Cells(1).Value.ToString
        End If

        Dim tmp3 As String = ""
        If grdFraming.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
            tmp3 = grdFraming.Rows(e.RowIndex).Cells(2).Value.ToString
        End If

        ' A row with all three cells empty passes, so an untouched new row can be left. A row
        ' filled in only partly is rejected and focus stays on it.
        If Not String.IsNullOrEmpty(tmp1).Equals(True) OrElse Not String.IsNullOrEmpty(tmp2).Equals(True) OrElse Not String.IsNullOrEmpty(tmp3).Equals(True) Then
            If String.IsNullOrEmpty(tmp1).Equals(True) OrElse String.IsNullOrEmpty(tmp2).Equals(True) OrElse String.IsNullOrEmpty(tmp3).Equals(True) Then
                MessageBox.Show("some column field in row is empty which is not allowed.")
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub grdColumn_RowValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grdColumn.RowValidating

        Dim tmp1 As String = ""
        If grdColumn.Rows(e.RowIndex).Cells(0).Value IsNot Nothing Then
            tmp1 = grdColumn.Rows(e.RowIndex).Cells(0).Value.ToString
        End If

        Dim tmp2 As String = ""
        If grdColumn.Rows(e.RowIndex).Cells(1).Value IsNot Nothing Then
            tmp2 = grdColumn.Rows(e.RowIndex).Cells(1).Value.ToString
        End If

        Dim tmp3 As String = ""
        If grdColumn.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
            tmp3 = grdColumn.Rows(e.RowIndex).Cells(2).Value.ToString
        End If

        If Not String.IsNullOrEmpty(tmp1).Equals(True) OrElse Not String.IsNullOrEmpty(tmp2).Equals(True) OrElse Not String.IsNullOrEmpty(tmp3).Equals(True) Then
            If String.IsNullOrEmpty(tmp1).Equals(True) OrElse String.IsNullOrEmpty(tmp2).Equals(True) OrElse String.IsNullOrEmpty(tmp3).Equals(True) Then
                MessageBox.Show("some column field in row is empty which is not allowed.")
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Entity matching options only apply when syncing an existing GSA file.
    ''' </summary>
    Private Sub chkSyncGsa_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSyncGsa.CheckedChanged
        If chkSyncGsa.Checked = True Then
            grpmapentity.Enabled = True
        Else
            grpmapentity.Enabled = False
        End If

    End Sub

    Private Sub btnCompareCoordinate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCompareCoordinate.Click

        ' Convert to metres for the dialog. The value is converted back at the end of this method
        ' whether or not the dialog is cancelled, so the round trip is 0.0328084 * 0.3048 *
        ' 3.28084 = 0.0328084.
        m_Tolerance = m_Tolerance * 0.3048

        Dim ff As New CoordinateSettings(m_GsaCommonPt1, m_GsaCommonPt2, m_RevitCommonPt1, m_RevitCommonPt2, m_Tolerance, m_GivenrotationAngle)

        ' Cancel switches matching back to SID/Guid and keeps the earlier points, tolerance and
        ' angle.
        If ff.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            rbUseSID.Checked = True
        Else

            m_GsaCommonPt1 = ff._pt1GSA
            m_GsaCommonPt2 = ff._pt2GSA
            m_RevitCommonPt1 = ff._pt1Revit
            m_RevitCommonPt2 = ff._pt2Revit
            m_Tolerance = ff._Tolerance
            m_GivenrotationAngle = ff._RotationAngle

        End If

        m_Tolerance = m_Tolerance * 3.28084
    End Sub

    Private Sub btnExportCol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportCol.Click
        lblMessage.Visible = True
        lblMessage.Text = "Export in progress..."
        RevitUtil.ExportCSV(grdColumn, False)
        lblMessage.Text = ""
    End Sub

    Private Sub btnImportCol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportCol.Click

        lblMessage.Visible = True
        lblMessage.Text = "Import in progress..."

        ' The database is touched only after OK. A False result from ImportCSV reloads the table
        ' from the database, replacing what the grid shows.
        If MessageBox.Show("This will update database and can not be changed. So take backup of database before import.", "Warning", MessageBoxButtons.OKCancel).Equals(System.Windows.Forms.DialogResult.OK) Then
            If RevitUtil.ImportCSV(MappingsDataSet.GsRvt_Columns, Me.grdColumn, False) = False Then
                ColumnSource()
            End If
        End If

        lblMessage.Text = ""

    End Sub

    Private Sub btnExportFram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportFram.Click
        lblMessage.Visible = True
        lblMessage.Text = "Export in progress..."
        RevitUtil.ExportCSV(grdFraming, False)
        lblMessage.Text = ""
    End Sub

    Private Sub btnImportFram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportFram.Click

        lblMessage.Visible = True
        lblMessage.Text = "Import in progress..."

        If MessageBox.Show("This will update database and can not be changed. So take backup of database before import.", "Warning", MessageBoxButtons.OKCancel).Equals(System.Windows.Forms.DialogResult.OK) Then
            If RevitUtil.ImportCSV(MappingsDataSet.GsRvt_Framing, Me.grdFraming, False) = False Then
                framingSource()
            End If
        End If

        lblMessage.Text = ""

    End Sub

    Private Sub btnExportHL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportHL.Click
        lblMessage.Visible = True
        lblMessage.Text = "Export in progress..."
        ' True is passed only for the high-level grid; the database-backed grids pass False.
        RevitUtil.ExportCSV(grdHighLevelMapping, True)
        lblMessage.Text = ""
    End Sub

    Private Sub btnImportHL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportHL.Click

        lblMessage.Visible = True
        lblMessage.Text = "Import in progress..."

        ' This refers to the same DataTable object, not a copy, so on failure the grid is rebound
        ' to that same table. This import has no confirmation prompt.
        Dim tmpTable As DataTable
        tmpTable = m_HighLevelDataTable

        If RevitUtil.ImportCSV(m_HighLevelDataTable, Me.grdHighLevelMapping, True) = False Then
            Try
                grdHighLevelMapping.DataSource = tmpTable
                grdHighLevelMapping.Refresh()
            Catch ex As Exception
            End Try
        End If

        lblMessage.Text = ""
    End Sub

End Class
