Imports System.IO

Partial Public Class ImportFromGsaForm
    Inherits System.Windows.Forms.Form

#Region "Private Methods"
    Private Sub PopulateGrid2D()

        ' The 2D grid is cleared and filled only on the design layer.
        If RadioButton_DesLayer.Checked Then
            Me.sectionGrid2d.Rows.Clear()

            For i As Integer = 0 To m_descMap2D.Count - 1
                Dim Key As Integer = m_descMap2D.Keys(i)
                Dim Value As SymbolSection = m_descMap2D.Item(Key)
                Dim index As Integer = sectionGrid2d.Rows.Add()
                Dim gsaid As DataGridViewTextBoxCell = CType(sectionGrid2d(0, index), DataGridViewTextBoxCell)
                Dim gsaname As DataGridViewTextBoxCell = CType(sectionGrid2d(1, index), DataGridViewTextBoxCell)
                Dim gsadesc As DataGridViewTextBoxCell = CType(sectionGrid2d(2, index), DataGridViewTextBoxCell)
                Dim symbolname As DataGridViewComboBoxCell = CType(sectionGrid2d(3, index), DataGridViewComboBoxCell)
                Dim componenttype As DataGridViewTextBoxCell = CType(sectionGrid2d(4, index), DataGridViewTextBoxCell)
                symbolname.MaxDropDownItems = 15
                gsaid.Value = Key
                gsaname.Value = Value.GsaSecName
                gsadesc.Value = Value.GsaDesc
                If Value.Usage = GsaComUtil.SectionUsage.eFloor Then
                    componenttype.Value = "Floor/2D"
                Else
                    componenttype.Value = "Wall/2D"
                End If

                ' The current symbol is added first so that setting Value below always matches an
                ' item in the combo cell. If that symbol is also loaded, it appears twice.
                symbolname.Items.Add(Value.SymbolName)

                If Value.Usage = GsaComUtil.SectionUsage.eFloor Then
                    For Each sym As String In m_listLoadedFloorSymbols.Values()
                        symbolname.Items.Add(sym)
                    Next
                Else
                    For Each sym As String In m_listLoadedWallSymbols.Values()
                        symbolname.Items.Add(sym)
                    Next
                End If

                symbolname.Value = Value.SymbolName 'Just set to the first matching symbol in the list

            Next
            sectionGrid2d.Sort(sectionGrid2d.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        End If

    End Sub

    'populates the member list
    Private Sub ReadGsaLists()

        For listIndex As Integer = 1 To m_gsaObj.HighestList()
            If (m_gsaObj.ListExists(listIndex)) Then
                ' List names are the keys, and SortedList.Add throws on a duplicate name. IDs from
                ' 1 to HighestList are tried, and gaps are skipped.
                m_listGSALists.Add(m_gsaObj.ListName(listIndex), listIndex)
            End If
        Next

    End Sub

    'Check if we have the export layer option grid plane is defined. a workaround for GSA 9.0
    Private Function GridPlanesPresent() As Boolean

        ' A result of Nothing or one that does not parse gives 0 and so False. Only a highest grid
        ' plane number above 1 returns True.
        Dim result = m_gsaObj.HighestGridPlane()
        If result Is Nothing Then
            Return False
        End If
        Dim nResult As Integer = 0
        Integer.TryParse(result.ToString(), nResult)

        If nResult > 1 Then
            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "Private Events"
    ''' <summary>
    ''' This handler runs for both radio buttons, so one switch fires it twice. It reads the current
    ''' state each time, so the second call repeats the first. Validate commits any pending grid
    ''' edit before the layer changes.
    ''' </summary>
    Private Sub RadioButton_DesLayer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_AnalLayer.CheckedChanged, RadioButton_DesLayer.CheckedChanged
        Me.Validate()
        chkdummy.Checked = False
        If RadioButton_AnalLayer.Checked Then
            Label_WarningAnalysisLayer.Visible = True
            chkdummy.Enabled = True
            If chkMemberType.Checked Then
                chkMemberType.Checked = False
            End If
            chkMemberType.Enabled = False
            lblwarning.Enabled = False
        Else
            Label_WarningAnalysisLayer.Visible = False
            chkdummy.Enabled = False
            chkMemberType.Enabled = True
            lblwarning.Enabled = True
        End If
    End Sub

    'Check region '
    Private Function IsMemberList() As Boolean
        If m_gsaObj.HighestEnt("MEMBER") > 0 Then
            Return True
        End If

        Return False
    End Function

    Private Function IsAnalysisList() As Boolean
        If m_gsaObj.HighestEnt("EL") > 0 Then
            Return True
        End If

        Return False

    End Function

    Private Sub PopulateListComboBox()
        Dim listItemCollection As ComboBox.ObjectCollection = Me.cmbGSALists.Items
        listItemCollection.Clear()
        Me.cmbGSALists.BeginUpdate()
        ' "all" is always item 0 and selected by default. MapElement matches this exact string.
        listItemCollection.Add("all")

        For Each pair In m_listGSALists
            Dim name As String = pair.Key
            Dim index As Integer = pair.Value

            If RadioButton_DesLayer.Checked And m_gsaObj.ListTypeIsMember(index) = True Then
                listItemCollection.Add(m_gsaObj.ListName(index))
            ElseIf Not RadioButton_DesLayer.Checked And m_gsaObj.ListTypeIsElement(index) = True Then
                listItemCollection.Add(m_gsaObj.ListName(index))
            End If
        Next
        cmbGSALists.EndUpdate()

        cmbGSALists.SelectedIndex = 0
        Me.Update()
    End Sub

    Private Sub quitButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl1.CancelButtonClick
        ' The GSA file is closed before the form is closed on cancel.
        m_gsaObj.GsaCloseFile()
        Me.Close()
    End Sub

    Private Sub Button_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl1.HelpButtonClick
        Dim chmPath As String = Me.GetType().Assembly.Location
        ' The help file is expected in the same folder as the assembly. Everything after the last
        ' backslash is replaced with gsa.chm.
        chmPath = chmPath.Substring(0, chmPath.LastIndexOf("\"))
        chmPath += "\gsa.chm"
        Help.ShowHelp(Me, chmPath, "gsa.chm::/gsrevit_importfromgsa.html")
    End Sub

    ''' <summary>
    ''' m_iCount tracks the wizard page. Reaching page 1 loads the mapping database and stores the
    ''' shift. Reaching page 2 saves the mapping tables before the section grids are built from
    ''' them. Going back and forward again repeats that page's work.
    ''' </summary>
    Private Sub NextButtonClicked(sender As Object, tArgs As WizardBase.GenericCancelEventArgs(Of WizardBase.WizardControl)) Handles WizardControl1.NextButtonClick
        If RadioButton_DesLayer.Checked = True Then
            TabPage1.Visible = True
        Else
            TabPage1.Visible = False
        End If
        Me.Refresh()
        m_iCount = m_iCount + 1
        Me.Cursor = Cursors.WaitCursor
        If m_iCount.Equals(1) Then
            Dim x, y, z As Double
            x = 0.0
            y = 0.0
            z = 0.0
            Dim dUnitScale As Double = 1.0
            ' Offsets typed by the user are scaled by 3.28084 only when the document displays
            ' imperial units. For example, 2 becomes 6.56168. A field that does not parse gives 0
            ' for that axis.
            If m_revitObj.ActiveUIDocument.Document.DisplayUnitSystem = Autodesk.Revit.DB.DisplayUnit.IMPERIAL Then
                dUnitScale = 3.28084
            End If
            Double.TryParse(txtX.Text, x)
            Double.TryParse(txtY.Text, y)
            Double.TryParse(txtZ.Text, z)
            m_RevitShiftCoord = New Autodesk.Revit.DB.XYZ((x * dUnitScale), (y * dUnitScale), (z * dUnitScale))
            LoadDBAndMap()
        End If

        'perform mapping process only after user has picked mapping
        If m_iCount.Equals(2) Then
            UpdateMappingDB()

            ProgressBar_SectionMapping.Visible = True
            ListLoadedSymbols()
            GetSectionDetails()
            LoadSymbolsFromSections()
            LoadSymbolsFrom2DProp()
            PopulateGrid()
            PopulateGrid2D()
            ' With no 1D or 2D sections there is nothing to map, so the import finishes straight
            ' away without showing the section page.
            If (m_descMap.Count + m_descMap2D.Count) < 1 Then
                FinishOperation()
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
            Me.Text = "Import from Pellenex GSA : Mapped Sections"
            ProgressBar_SectionMapping.Visible = False
        End If
        Me.Cursor = Cursors.Default
    End Sub
    'it will also return false if user decides not to update mapping table changes in mapping table
    Private Function CorrectUpdateMappingDBWarnings() As Boolean
        Dim ignoreDBWarnings As DialogResult = DialogResult.No
        ' Only a change in row count is taken as an unsaved edit. A cell changed in place does not
        ' trigger the prompt. The result is True only when the user answers Yes.
        If m_iColMapCount.Equals(grdColumn.Rows.Count) = False OrElse m_iFramingMapCount.Equals(grdFraming.Rows.Count) = False Then
            Dim strMessage As String = ""
            If m_iColMapCount.Equals(grdColumn.Rows.Count) = False OrElse m_iFramingMapCount.Equals(grdFraming.Rows.Count) = False Then
                strMessage = "-It seems you have made changes in to mapping table but have not updated it.Would you like to do it now?"
            End If
            ignoreDBWarnings = MessageBox.Show(strMessage, "Update warnings", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        End If

        If ignoreDBWarnings.Equals(DialogResult.No) Then
            Return False 'no warning shown, or user does not want to save changes
        End If

        Return True 'user wants to save changes
    End Function


    Private Function UpdateMappingDB() As Boolean
        Try
            ' Rows with an empty cell are removed before saving so they are never written to the
            ' mapping database. Any failure here is reported to the user and returns False.
            RemoveRowWithEmptyColumn()
            ' Only the database save depends on a mapping path. The high-level mapping is saved
            ' either way.
            If Not String.IsNullOrEmpty(m_gsaObj.MappingPath()) Then
                Me.GsRvt_ColumnsTableAdapter.Update(Me.MappingsDataSet.GsRvt_Columns)
                Me.GsRvt_FramingTableAdapter.Update(Me.MappingsDataSet.GsRvt_Framing)
            End If
            RevitUtil.SaveHighLevelMapping(m_revitObj, Me.grdHighLevelMapping)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Update mappings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
        Return True
    End Function

    Private Sub RemoveRowWithEmptyColumn()

        ' Pending cell edits are committed first so the empty-cell check sees what the user typed.
        Me.grdColumn.EndEdit()
        Me.grdFraming.EndEdit()

        Dim r As Integer = 0
        Dim nRowCnt As Integer = Me.grdFraming.RowCount
        ' The last row is never examined. After RemoveAt the next row moves into index r, so r
        ' only advances when nothing was removed. A cell counts as empty only when its value is
        ' not Nothing and prints as "". DBNull prints as "" and so counts, but a Nothing cell does
        ' not.
        While r < nRowCnt - 1
            If (((Me.grdFraming.Rows(r).Cells(0).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(0).Value.ToString().Equals("")) OrElse (Me.grdFraming.Rows(r).Cells(1).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(1).Value.ToString().Equals(""))) OrElse (Me.grdFraming.Rows(r).Cells(2).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(2).Value.ToString().Equals(""))) Then
                Me.grdFraming.Rows.RemoveAt(r)
                nRowCnt -= 1
            Else
                r = r + 1
            End If
        End While

        Me.grdFraming.Update()
        Me.grdFraming.Refresh()
        nRowCnt = Me.grdColumn.RowCount
        r = 0
        While r < nRowCnt - 1
            If (((Me.grdColumn.Rows(r).Cells(0).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(0).Value.ToString().Equals("")) OrElse (Me.grdColumn.Rows(r).Cells(1).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(1).Value.ToString().Equals(""))) OrElse (Me.grdColumn.Rows(r).Cells(2).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(2).Value.ToString().Equals(""))) Then
                Me.grdColumn.Rows.RemoveAt(r)
                nRowCnt -= 1
            Else
                r = r + 1
            End If
        End While

        Me.grdColumn.Update()
        Me.grdColumn.Refresh()

    End Sub

    Private Function MapSymbol() As Boolean
        Dim bFrameTypeNotMapped As Boolean = False

        For i As Integer = 0 To m_descMap.Count - 1
            Dim key As Integer = CInt(sectionGrid(0, i).Value)
            Dim sect As SymbolSection = Nothing
            If m_descMap.TryGetValue(key, sect) Then
                If GsaComUtil.SectionUsage.eExclude = sect.Usage OrElse GsaComUtil.SectionUsage.eUndefined = sect.Usage Then
                    Continue For
                End If
                ' The key is read from column 0 of each grid row, so the order of grid rows after
                ' sorting does not matter. Row i is read for each i below m_descMap.Count.
                sect.SymbolName = CStr(sectionGrid(3, i).Value) 'Get the user's symbol from the grid
                If String.Equals(sect.SymbolName, "<Unmapped>") Then
                    bFrameTypeNotMapped = True
                End If
                ''check if the symbol is preloaded ''
                Dim fFramingFamilyList As SortedList(Of String, String) = Nothing
                If GsaComUtil.SectionUsage.eColumn = sect.Usage Then
                    fFramingFamilyList = m_listLoadedColumnSymbols
                ElseIf GsaComUtil.SectionUsage.eBeam = sect.Usage Then
                    fFramingFamilyList = m_listLoadedFramingSymbols
                End If
                ' Keys(IndexOfValue(...)) takes the first key whose value is this name. If two
                ' loaded types share a name, the one with the lowest key wins.
                If fFramingFamilyList.ContainsValue(sect.SymbolName) = True Then 'get the uid if already loaded
                    sect.uid = RevitUtil.FormatMapKey(fFramingFamilyList.Keys(fFramingFamilyList.IndexOfValue(sect.SymbolName)))
                    sect.newlyImported = True
                End If
                m_descMap.Item(key) = sect 'Store it back into the array list

            End If
        Next
        ' Row i of sectionGrid2d is read for each i below m_descMap2D.Count.
        For i As Integer = 0 To m_descMap2D.Count - 1
            Dim key As Integer = CInt(sectionGrid2d(0, i).Value)
            Dim sect As SymbolSection = Nothing
            If m_descMap2D.TryGetValue(key, sect) Then
                If GsaComUtil.SectionUsage.eExclude = sect.Usage OrElse GsaComUtil.SectionUsage.eUndefined = sect.Usage Then
                    Continue For
                End If
                sect.SymbolName = CStr(sectionGrid2d(3, i).Value) 'Get the user's symbol from the grid
                If String.Equals(sect.SymbolName, "<Unmapped>") Then
                    bFrameTypeNotMapped = True
                End If
                Dim slabFamilyList As SortedList(Of String, String) = Nothing
                If GsaComUtil.SectionUsage.eWall = sect.Usage Then
                    slabFamilyList = m_listLoadedWallSymbols
                ElseIf GsaComUtil.SectionUsage.eFloor = sect.Usage Then
                    slabFamilyList = m_listLoadedFloorSymbols
                End If
                If slabFamilyList.ContainsValue(sect.SymbolName) = True Then 'get the uid if already loaded
                    sect.uid = RevitUtil.FormatMapKey(slabFamilyList.Keys(slabFamilyList.IndexOfValue(sect.SymbolName)))
                    sect.newlyImported = True
                End If
                m_descMap2D.Item(key) = sect 'Store it back into the array list

            End If
        Next


        If bFrameTypeNotMapped Then
            Dim dr As DialogResult _
                = MessageBox.Show("Members referring to sections mapped as <Unmapped> will not be imported." & Chr(13) & "Do you want to map them now?", _
                                  "Some sections are not mapped...", MessageBoxButtons.YesNo)

            ' Answering Yes returns False, so the wizard stays open for mapping. MapElement runs
            ' only when the import goes ahead.
            If DialogResult.Yes = dr Then
                Return False
            End If
        End If
        MapElement()
        Return True
    End Function

    Private Function MapElement() As Boolean

        Dim selectedList As String = CStr(cmbGSALists.SelectedItem)  'Find the items index
        Dim ssType As String = "EL"
        If RadioButton_DesLayer.Checked = True Then
            ssType = "MEMB"
        End If
        ' "all" takes every existing entity ID from 1 up to the highest, skipping gaps. A list
        ' actually named "all" is therefore treated as the whole model.
        If selectedList.Equals("all") Then
            Dim hc As Integer = m_gsaObj.HighestEnt(ssType)
            Dim denote As Integer = 0
            For i As Integer = 1 To hc
                denote = i
                If (m_gsaObj.EntExists(ssType, denote)) Then
                    m_listEntities.Add(denote)
                End If
            Next
        Else
            Dim listuid As Integer
            ' A name not found in m_listGSALists leaves listuid at 0.
            m_listGSALists.TryGetValue(selectedList, listuid)
            m_listEntities = m_gsaObj.ListItemsInList(listuid)
        End If
        Return True
    End Function

    Private Function FinishOperation() As Boolean
        If MapSymbol().Equals(False) Then Return False
        ' The merge runs after MapSymbol, so preloaded sections only fill keys the user's grid did
        ' not cover.
        m_descMap = MergeSortedList(m_descMap, m_descMapLoaded)
        m_descMap2D = MergeSortedList(m_descMap2D, m_descMap2DLoaded)
        Return True
    End Function


    Private Sub FinishButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl1.FinishButtonClick
        Me.Validate()
        If (FinishOperation()) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' L1 is changed in place and returned, and its entries win on shared keys. For example, L1
    ''' {1,3} merged with L2 {1,2} gives {1,2,3}, with key 1 taken from L1.
    ''' </summary>
    Private Function MergeSortedList(ByVal L1 As System.Collections.Generic.SortedList(Of Integer, SymbolSection), ByVal L2 As System.Collections.Generic.SortedList(Of Integer, SymbolSection)) As SortedList(Of Integer, SymbolSection)
        For Each e As KeyValuePair(Of Integer, SymbolSection) In L2
            If L1.Keys.Contains(e.Key) = False Then
                L1.Item(e.Key) = e.Value
            End If
        Next
        Return L1
    End Function

#End Region

Private Sub ImportFromGsaForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ProgressBar1.Minimum = 0
    ProgressBar1.Maximum = 3
End Sub

Private Sub WizardControl1_BackButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl1.BackButtonClick
    ' Going back undoes one page advance so the next Next repeats that page's loading.
    m_iCount = m_iCount - 1

    ProgressBar_SectionMapping.Value = 0
    If m_iCount.Equals(0) Then
        Me.Text = "Import from Pellenex GSA : Settings"
    End If

    If m_iCount.Equals(1) Then
        Me.Text = "Import from Pellenex GSA : Mappings"
    End If

    ProgressBar1.Value = 0
End Sub

Private Sub grdFraming_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdFraming.DataError
    Dim nrowIndex As Integer = e.RowIndex
    ' A row is dropped on a data error only when its first cell holds an empty string.
    If grdFraming.Rows(nrowIndex).Cells(0).Value IsNot Nothing AndAlso grdFraming.Rows(nrowIndex).Cells(0).Value.ToString().Equals("") Then
        grdFraming.Rows.RemoveAt(nrowIndex)
    End If
End Sub


Private Sub grdColumn_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
    Dim nrowIndex As Integer = e.RowIndex
    If grdColumn.Rows(nrowIndex).Cells(0).Value IsNot Nothing AndAlso grdColumn.Rows(nrowIndex).Cells(0).Value.ToString().Equals("") Then
        grdColumn.Rows.RemoveAt(nrowIndex)
    End If

End Sub

Public Function CheckEMptyColumn() As Boolean
    Dim r As Integer = 0
    Dim bisEmpty As Boolean
    'chk column table first
    For r = 0 To Me.grdColumn.Rows.Count - 1
        bisEmpty = True 'column table
        ' Passing True selects the column table. The first empty row found ends the search.
        bisEmpty = CheckEMptyColumn(r, bisEmpty)
        If bisEmpty.Equals(True) Then
            Return True
        End If
    Next

    'chk frmaing table
    For r = 0 To Me.grdFraming.Rows.Count - 1
        bisEmpty = False 'framing table
        ' Passing False selects the framing table.
        bisEmpty = CheckEMptyColumn(r, bisEmpty)
        If bisEmpty.Equals(True) Then
            Return True
        End If
    Next

    Return False

End Function

Public Function CheckEMptyColumn(ByRef row As Integer, ByRef bColumnTable As Boolean) As Boolean

    Dim r As Integer = row
    ' Unlike RemoveRowWithEmptyColumn, this check covers every row index it is given, including
    ' the last.
    If bColumnTable.Equals(True) Then
        If ((Me.grdColumn.Rows(r).Cells(0).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(0).Value.ToString().Equals("")) OrElse (Me.grdColumn.Rows(r).Cells(1).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(1).Value.ToString().Equals(""))) OrElse (Me.grdColumn.Rows(r).Cells(2).Value IsNot Nothing AndAlso Me.grdColumn.Rows(r).Cells(2).Value.ToString().Equals("")) Then
            Return True
        End If
    Else    'for framing table
        If ((Me.grdFraming.Rows(r).Cells(0).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(0).Value.ToString().Equals("")) OrElse (Me.grdFraming.Rows(r).Cells(1).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(1).Value.ToString().Equals(""))) OrElse (Me.grdFraming.Rows(r).Cells(2).Value IsNot Nothing AndAlso Me.grdFraming.Rows(r).Cells(2).Value.ToString().Equals("")) Then
            Return True
        End If
    End If
    Return False

End Function

Private Sub grdColumn_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Me.grdColumn.EndEdit()
End Sub
Private Sub grdFraming_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFraming.RowLeave
    Me.grdFraming.EndEdit()
End Sub

Private Sub rbPreLoaded_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPreLoaded.CheckedChanged

    If Me.rbPreLoaded.Checked = True Then
        m_bOverRide = False
    Else
        m_bOverRide = True
    End If
End Sub

Private Sub rbOverRide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOverRide.CheckedChanged

    ' Both option handlers read rbPreLoaded alone, so either event leaves m_bOverRide in the same
    ' state.
    If Me.rbPreLoaded.Checked = True Then
        m_bOverRide = False
    Else
        m_bOverRide = True
    End If
End Sub

Private Sub LoadDBAndMap()
    lblLookingUnmapped.Visible = True
    ProgressBar1.Visible = True
    lblLookingUnmapped.Text = "Loading database..."
    Me.Refresh()
    'Decide if we need to do a selection of ANAL or MEMB
    If RadioButton_DesLayer.Checked = True Then
        m_gsaObj.SelType = GsaComUtil.EntType.eTYPEMEMB
    Else
        m_gsaObj.SelType = GsaComUtil.EntType.eTYPEEL
    End If
    ProgressBar1.PerformStep()

    ' This blocks the UI thread for one second after the first progress step.
    System.Threading.Thread.Sleep(1000)
    'loaded now because we need m_gsaobj for mapping path
    'but not until they pick the mapping
    If IO.File.Exists(m_gsaObj.MappingPath()) Then

        Me.GsRvt_FramingTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
        Me.GsRvt_ColumnsTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
        Me.GsRvt_FramingTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Framing)
        Me.GsRvt_ColumnsTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Columns)

        Me.lblMapping.Text = "Mappings database file location:  " & m_gsaObj.MappingPath()

        ' A read-only database still loads, but the label turns red with a note on how to change
        ' the path.
        If Not RevitUtil.IsWriteable(m_gsaObj.MappingPath()) Then

            Me.lblMapping.Text = Me.lblMapping.Text & Chr(13) & Chr(10) & "(Database file path is readonly and can be changed in GSA using Tool->Preferences->File Location)"
            Me.lblMapping.ForeColor = Color.Red
        End If

    Else
        ' If we don't have a mapping file, disable the mapping grids

        Me.grdColumn.Enabled = False
        Me.grdFraming.Enabled = False

        Me.lblMapping.Text = "No mapping database found"
    End If

    RevitUtil.LoadHighLevelMapping(m_revitObj, Me.grdHighLevelMapping, m_HighLevelDataTable)

    ' These counts are the baseline that CorrectUpdateMappingDBWarnings compares against. They are
    ' taken after the tables are filled.
    m_iColMapCount = grdColumn.Rows.Count
    m_iFramingMapCount = grdFraming.Rows.Count
    Me.Text = "Import from Pellenex GSA : Mappings"
    lblLookingUnmapped.Visible = False

End Sub

#Region "Mapping code"
Private Function FindExistingGSADescription(ByRef grdView As DataGridView, ByRef desc As String) As Integer
    Dim r As Integer = 0
    Dim foundindex As Integer = -1
    ' The loop does not stop at the first hit, so the last matching row is returned. It returns -1
    ' when none match. Equals compares the cell object with the string, so a cell holding a
    ' non-string never matches.
    For r = 0 To grdView.Rows.Count - 1
        If (Not grdView.Rows(r).Cells(0).Value Is Nothing) Then
            If (grdView.Rows(r).Cells(0).Value.Equals(desc)) Then
                foundindex = r
            End If
        End If
    Next
    Return foundindex
End Function

Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ' The baseline is reset before saving so that the saved state no longer counts as unsaved.
    m_iColMapCount = grdColumn.Rows.Count
    m_iFramingMapCount = grdFraming.Rows.Count

    UpdateMappingDB()
End Sub
#End Region

Public Sub framingSource()
    Me.GsRvt_FramingTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
    Me.GsRvt_FramingTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Framing)
End Sub

Public Sub ColumnSource()
    Me.GsRvt_ColumnsTableAdapter.Connection.ConnectionString = "data source= " & m_gsaObj.MappingPath()
    Me.GsRvt_ColumnsTableAdapter.Fill(Me.MappingsDataSet.GsRvt_Columns)
End Sub


Private Sub GsRvtFramingBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GsRvtFramingBindingSource.PositionChanged

    Try
        ' Every row move writes the framing table back to the database. Failures are ignored, so
        ' those changes stay pending until a later Update succeeds.
        Me.GsRvt_FramingTableAdapter.Update(Me.MappingsDataSet.GsRvt_Framing)
    Catch ex As Exception
    End Try
End Sub

Private Sub GsRvtColumnsBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GsRvtColumnsBindingSource.PositionChanged
    Try
        ' Every row move writes the column table back to the database. Failures are ignored in the
        ' same way.
        Me.GsRvt_ColumnsTableAdapter.Update(Me.MappingsDataSet.GsRvt_Columns)
    Catch ex As Exception
    End Try
End Sub

Private Sub grdFraming_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdFraming.RowValidating

    Dim gsadescription As String = ""
    If grdFraming.Rows(e.RowIndex).Cells(0).Value IsNot Nothing Then
        gsadescription = grdFraming.Rows(e.RowIndex).Cells(0).Value.ToString()
    End If

    Dim familyname As String = ""
    If grdFraming.Rows(e.RowIndex).Cells(1).Value IsNot Nothing Then
        familyname = grdFraming.Rows(e.RowIndex).Cells(1).Value.ToString()
    End If

    Dim type As String = ""
    If grdFraming.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
        type = grdFraming.Rows(e.RowIndex).Cells(2).Value.ToString()
    End If
    ' A row with all three cells empty passes, so a blank row can be left. A row with only some
    ' cells filled cancels the row change until it is completed.
    If String.IsNullOrEmpty(gsadescription).Equals(True) AndAlso (String.IsNullOrEmpty(familyname).Equals(True) AndAlso String.IsNullOrEmpty(type).Equals(True)) Then
        Return
    Else
        If (String.IsNullOrEmpty(gsadescription).Equals(True)) OrElse (String.IsNullOrEmpty(familyname).Equals(True) OrElse String.IsNullOrEmpty(type).Equals(True)) Then
            MessageBox.Show("some column field in row is empty which is not allowed.")
            e.Cancel = True
        End If
    End If
End Sub

Private Sub grdColumn_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdColumn.RowValidating
    Dim gsadescription As String = ""
    If grdColumn.Rows(e.RowIndex).Cells(0).Value IsNot Nothing Then
        gsadescription = grdColumn.Rows(e.RowIndex).Cells(0).Value.ToString()
    End If

    Dim familyname As String = ""
    If grdColumn.Rows(e.RowIndex).Cells(1).Value IsNot Nothing Then
        familyname = grdColumn.Rows(e.RowIndex).Cells(1).Value.ToString()
    End If

    Dim type As String = ""
    If grdColumn.Rows(e.RowIndex).Cells(2).Value IsNot Nothing Then
        type = grdColumn.Rows(e.RowIndex).Cells(2).Value.ToString()
    End If
    ' The same rule applies here: all empty passes, partly filled blocks the move.
    If String.IsNullOrEmpty(gsadescription).Equals(True) AndAlso (String.IsNullOrEmpty(familyname).Equals(True) AndAlso String.IsNullOrEmpty(type).Equals(True)) Then
        Return
    Else
        If (String.IsNullOrEmpty(gsadescription).Equals(True)) OrElse (String.IsNullOrEmpty(familyname).Equals(True) OrElse String.IsNullOrEmpty(type).Equals(True)) Then
            MessageBox.Show("some column field in row is empty which is not allowed.")
            e.Cancel = True
        End If
    End If
End Sub

Private Sub sectionGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles sectionGrid.EditingControlShowing
    Dim c As ComboBox = TryCast(e.Control, ComboBox)
    If c IsNot Nothing Then
        ' The editing ComboBox is reused between cells. Removing the handler before adding it
        ' keeps DropDown from being attached more than once.
        RemoveHandler c.DropDown, New EventHandler(AddressOf Me.ComboBox_DropDown)
        AddHandler c.DropDown, New EventHandler(AddressOf Me.ComboBox_DropDown)
    End If
End Sub

Private Sub ComboBox_DropDown(ByVal sender As Object, ByVal e As EventArgs)
    Dim senderComboBox As ComboBox = DirectCast(sender, ComboBox)
    Dim newDropDownWidth As Integer = senderComboBox.DropDownWidth
    Dim g As Graphics = senderComboBox.CreateGraphics()
    Dim theFont As Font = senderComboBox.Font
    ' Room for the scrollbar is added only when there are more items than the list shows at once,
    ' which is 15 for cells set up in PopulateGrid2D.
    Dim vertScrollBarWidth As Integer = If(senderComboBox.Items.Count > senderComboBox.MaxDropDownItems, SystemInformation.VerticalScrollBarWidth, 0)

    For Each s As String In DirectCast(sender, ComboBox).Items
        Dim newWidth As Integer = CInt(g.MeasureString(s, theFont).Width) + vertScrollBarWidth
        'add to the width, the width of the vertical scrollbar
        If newDropDownWidth < newWidth Then
            newDropDownWidth = newWidth
        End If
    Next
    g.Dispose()
    senderComboBox.DropDownWidth = newDropDownWidth
    ' The typeName column also keeps the widened width, so later cells open at the same size.
    typeName.DropDownWidth = newDropDownWidth


End Sub

Private Sub chkOrientation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWallImport.CheckedChanged, chkSections.CheckedChanged, chkOrientation.CheckedChanged,
        chkLevelsUpdate.CheckedChanged, chkFramesUpdate.CheckedChanged, chkWallsUpdate.CheckedChanged, chkSlabsUpdate.CheckedChanged, chkFrameImport.CheckedChanged, chkLevelImport.CheckedChanged, chkSlabImport.CheckedChanged

    UIUpdate()

End Sub

Private Sub EnableFeatures()
    btnCoordinate.Enabled = True
    chkMismatchID.Enabled = True
    ' Each coordinate mode clears chkMismatchID. Coordinate-only matching disables it, and
    ' shared-ID matching disables btnCoordinate.
    If rbCoordinate.Checked = True Then
        btnCoordinate.Enabled = True
        chkMismatchID.Checked = False
        chkMismatchID.Enabled = False
    End If
    If rbCoordinateSID.Checked = True Then
        btnCoordinate.Enabled = True
        chkMismatchID.Checked = False
        chkMismatchID.Enabled = True
    End If
    If rbUseSID.Checked = True Then
        btnCoordinate.Enabled = False
        chkMismatchID.Checked = False
        chkMismatchID.Enabled = True
    End If
End Sub

Private Sub rbCoordinate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCoordinate.CheckedChanged

    EnableFeatures()
End Sub
Private Sub rbCoordinateSID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCoordinateSID.CheckedChanged

    EnableFeatures()
End Sub
Private Sub rbUseSID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseSID.CheckedChanged

    EnableFeatures()
End Sub
''' <summary>
''' The tolerance is held in feet between calls but the coordinate dialog works in metres. It is
''' converted before the dialog opens and back afterwards. For example, 1 ft becomes 0.3048 m on
''' entry and 0.3048 × 3.28084 ≈ 1.0000 ft on exit, so a cancel returns the same value within
''' rounding. A cancel also falls back to the shared-ID mode.
''' </summary>
Private Sub btnCoordinate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCoordinate.Click


    'the value need to converted to USIJ length unit, lets say ft,
    m_Tolerance = m_Tolerance * 0.3048 'convert Downward to GSA internal length unit(m)
    Dim Coorelation As New CoordinateSettings(m_GsaCommonPt1, m_GsaCommonPt2, m_RevitCommonPt1, m_RevitCommonPt2, m_Tolerance, m_GivenrotationAngle)
    If Coorelation.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
        Me.rbUseSID.Checked = True
    Else
        m_GsaCommonPt1 = Coorelation._pt1GSA
        m_GsaCommonPt2 = Coorelation._pt2GSA
        m_RevitCommonPt1 = Coorelation._pt1Revit
        m_RevitCommonPt2 = Coorelation._pt2Revit
        m_Tolerance = Coorelation._Tolerance
        m_GivenrotationAngle = Coorelation._RotationAngle
    End If

    m_Tolerance = m_Tolerance * 3.28084 'convert to USIJ

End Sub

Private Sub gsaFileDlgButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gsaFileDlgButton.Click
    Dim dialog As OpenFileDialog = New OpenFileDialog()
    dialog.Title = "Open GSA file"
    dialog.DefaultExt = "*.gwb"
    dialog.Filter = "GSA Files (*.gwb)|*.gwb"

    ' The path is filled in only when the dialog is confirmed, so a cancel keeps the previous
    ' file.
    If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        gsaFilenameTextBox.Text = dialog.FileName
    End If

End Sub

End Class
