Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

'Revit related imports
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Events
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Creation

Imports System.Transactions
Imports Pellenex.Gsa.DotNetHelpers
Imports Pellenex.Gsa.GsRevit.GsExtensions

Partial Public Class RevitUtil

  Const SECTION_DESC_COLUMN_INDEX = 0
  Private Shared Function SecDescFoundInGridView(ByRef Desc As String, ByRef grdView As DataGridView) As Boolean
    If (Not grdView Is Nothing) Then
      Dim RowIndex As Integer = 0
      ' The last grid row is left out. The match is an exact Equals on the cell value.
      For RowIndex = 0 To grdView.Rows.Count - 2
        If (grdView.Rows(RowIndex).Cells(SECTION_DESC_COLUMN_INDEX).Value.Equals(Desc)) Then
          Return True
        End If
      Next
    End If
    Return False
  End Function

  Public Shared Function IsGSASharedParameterExist(ByRef m_revitObj As UIApplication) As Boolean

    ' Filter Element of Category 
    Dim List_FraminRevit As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_StructuralFraming)
    Dim List_ColumnRevit As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_StructuralColumns)

    ' try with Or case 
    Dim FilterCategory As ElementFilter = New LogicalOrFilter(List_ColumnRevit, List_FraminRevit)
    Dim ListStructuralElement As FilteredElementCollector = New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
    ListStructuralElement.WherePasses(FilterCategory)

    Dim EnumList As IEnumerator(Of Element) = ListStructuralElement.GetEnumerator()
    EnumList.Reset()

    'Loop thru all the elements collected from the filter
    While EnumList.MoveNext()
      ' The first FamilyInstance found decides the result, and later elements are never examined.
      If TypeOf EnumList.Current Is FamilyInstance Then
        Dim FamInst As FamilyInstance = DirectCast(EnumList.Current, FamilyInstance)
        Return Not String.IsNullOrEmpty(FindGSASectionUID(EnumList.Current))
      End If

    End While

    ' Also reached when no framing or column instance exists.
    Return False
  End Function

  Public Shared Function IsSharedParameterExist(ByRef m_revitObj As UIApplication, ByVal pParamGuid As Guid, ByVal bBuilIn As BuiltInCategory) As Boolean

    Dim ListStructuralElement As FilteredElementCollector

    ListStructuralElement = New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
    ' Any category other than these six adds no filter to the collector.
    If bBuilIn.Equals(BuiltInCategory.OST_Grids) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_Grids)
      ListStructuralElement.WherePasses(FilterCategory)
    ElseIf bBuilIn.Equals(BuiltInCategory.OST_Levels) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_Levels)
      ListStructuralElement.WherePasses(FilterCategory)
    ElseIf bBuilIn.Equals(BuiltInCategory.OST_StructuralFraming) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_StructuralFraming)
      ListStructuralElement.WherePasses(FilterCategory)
    ElseIf bBuilIn.Equals(BuiltInCategory.OST_StructuralColumns) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_StructuralColumns)
      ListStructuralElement.WherePasses(FilterCategory)
    ElseIf bBuilIn.Equals(BuiltInCategory.OST_Walls) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_Walls)
      ListStructuralElement.WherePasses(FilterCategory)
    ElseIf bBuilIn.Equals(BuiltInCategory.OST_Floors) Then
      Dim FilterCategory As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_Floors)
      ListStructuralElement.WherePasses(FilterCategory)
    End If

    Dim EnumList As IEnumerator(Of Element) = ListStructuralElement.GetEnumerator()
    EnumList.Reset()

    ' Counts every element visited, not parameters found. An empty category therefore returns
    ' True, while a populated one with no match returns False.
    Dim ParamFoundCount As Integer = 0

    'Loop thru all the elements collected from the filter
    While EnumList.MoveNext()


      ParamFoundCount += 1
      If (bBuilIn.Equals(BuiltInCategory.OST_Grids)) Then
        If TypeOf EnumList.Current Is Grid Then
          Dim oGrid As Grid = DirectCast(EnumList.Current, Grid)
          Dim param As Parameter = oGrid.Parameter(pParamGuid)
          If Not param Is Nothing Then
            Return True
          End If
        End If

      ElseIf (bBuilIn.Equals(BuiltInCategory.OST_Levels)) Then
        If TypeOf EnumList.Current Is Level Then
          Dim oLevel As Level = DirectCast(EnumList.Current, Level)
          Dim param As Parameter = oLevel.Parameter(pParamGuid)
          If Not param Is Nothing Then
            Return True
          End If
        End If
      Else
        ' Elements that are not a FamilyInstance are counted but never match.
        If TypeOf EnumList.Current Is FamilyInstance Then
          Dim FamInst As FamilyInstance = DirectCast(EnumList.Current, FamilyInstance)
          Dim param As Parameter = FamInst.Parameter(pParamGuid)
          If Not param Is Nothing Then
            Return True
          End If
        End If
      End If

    End While

    If (ParamFoundCount < 1) Then
      Return True  ' meanse , no grid, level ,column , (created grid , level added as GSA record member should be created)
    Else
      Return False
    End If
  End Function



  Public Shared Function ExportCSV(ByVal grdFraming As DataGridView, ByVal bHighLevel As Boolean) As Boolean
    Dim sfdFileDailog As New SaveFileDialog
    '
    'sets the title and filename
    '
    sfdFileDailog.Title = "Save file"
    sfdFileDailog.InitialDirectory = "C:\"
    sfdFileDailog.Filter = "CSV Files (*.csv)|*.csv"
    ' sets initial filter 
    sfdFileDailog.FilterIndex = 2
    sfdFileDailog.RestoreDirectory = True
    'gets the filename user provides
    sfdFileDailog.FileName = "Export"

    '
    ' Set cursor as hourglass
    '
    Cursor.Current = Cursors.WaitCursor

    Try
      ' Cancelling the dialog writes nothing and still returns True.
      If sfdFileDailog.ShowDialog() = Windows.Forms.DialogResult.OK Then

        Using csvFileWriter = New CsvFileWriter(sfdFileDailog.FileName.ToString())

          Dim headerRow As New CsvRow

          ' These header texts are the ones ImportCSV looks for.
          If bHighLevel Then
            headerRow.Add("GSA Format")
            headerRow.Add("Revit Format")
          Else
            headerRow.Add("GSA_Section_Description")
            headerRow.Add("Revit_Family_Type")
            headerRow.Add("Revit_Family")
          End If
          csvFileWriter.WriteRow(headerRow)

          ' The last grid row is left out, as in the other grid loops here.
          For RowIndex = 0 To grdFraming.Rows.Count - 2
            Dim row As New CsvRow
            For col = 0 To grdFraming.ColumnCount - 1
              ' Every grid column is written, whatever the header count. A cell with no value
              ' throws, and the catch below then returns False.
              row.Add(grdFraming.Rows(RowIndex).Cells(col).Value.ToString())
            Next
            csvFileWriter.WriteRow(row)
          Next
        End Using

      End If
    Catch exError As Exception
      MessageBox.Show(exError.ToString)
      Cursor.Current = Cursors.Default
      Return False
    End Try

    Cursor.Current = Cursors.Default
    Return True
  End Function


  Public Shared Function ImportCSV(ByRef dtable As DataTable, ByRef grdFraming As DataGridView, ByVal bHighLevel As Boolean) As Boolean
    '
    'sets the colums and rows
    '
    Dim Gsa_desc_column_index As Integer = -1
    Dim Revit_desc_column_index As Integer = -1
    Dim Revit_family_column_index As Integer = -1

    Dim gsaFormatColumnFound As Boolean = False
    Dim revitFormatColumnFound As Boolean = False
    Dim revitFamilyFormatColumnFound As Boolean = False

    Dim opfOpenFileDailog As New OpenFileDialog
    '
    'sets the title and filename
    '
    opfOpenFileDailog.Title = "Open File Dialog"
    opfOpenFileDailog.InitialDirectory = "C:\"
    opfOpenFileDailog.Filter = "CSV Files (*.csv)|*.csv"
    ' sets initial filter 
    opfOpenFileDailog.FilterIndex = 2
    opfOpenFileDailog.RestoreDirectory = True
    'gets the filename user provides
    Dim strFileName As String
    Dim CurrColIndex As Integer = 0

    Dim strGsaSectioDesc As String = ""
    Dim strRevitSectionName As String = ""
    Dim strRevitFamilyName As String = ""


    Dim CurrColDefNameCount As Integer = 0

    Dim GSADescFound As Boolean = False
    Dim RevitSecDescFound As Boolean = False
    Dim RevitFamilyDescFound As Boolean = False

    Dim AllDistinctGsaSecDesc As New List(Of String)
    Dim AllDuplicatesInOldList As New List(Of String)

    Dim ImportPromptResponse As DialogResult = DialogResult.Yes

    If (ImportPromptResponse.Equals(Windows.Forms.DialogResult.Yes)) Then
      If opfOpenFileDailog.ShowDialog() = Windows.Forms.DialogResult.OK Then

        Try
          Cursor.Current = Cursors.WaitCursor
          Dim FirstRowRead As Boolean

          ' Grid rows are copied into dtable before the file is read, so on-screen entries merge
          ' with the file and their descriptions count as already seen.
          If (Not grdFraming Is Nothing) AndAlso (grdFraming.Rows.Count > 0) Then

            Dim SelectedRowIndex As Integer = 0
            Dim LastRowIndex As Integer = 0
            ' Without a current cell LastRowIndex stays 0, so only the first grid row is copied.
            ' With one, rows up to Count - 2 are copied.
            If (Not grdFraming.CurrentCell Is Nothing) Then
              SelectedRowIndex = grdFraming.CurrentCell.RowIndex

              If SelectedRowIndex.Equals(grdFraming.Rows.Count - 2) Then
                SelectedRowIndex = SelectedRowIndex + 1
              End If
              LastRowIndex = grdFraming.Rows.Count - 2
            End If

            Dim lastRowDtable As Integer = dtable.Rows.Count
            For dtRowIndex = 0 To LastRowIndex
              If Not grdFraming.Rows(dtRowIndex) Is Nothing Then

                Dim newrow As DataRow = dtable.NewRow()

                '
                'set the GSA section desc cell value
                'and check if exist 
                '
                If Not grdFraming.Rows(dtRowIndex).Cells(0).Value Is Nothing Then

                  newrow(0) = grdFraming.Rows(dtRowIndex).Cells(0).Value.ToString
                  AllDistinctGsaSecDesc.Add(grdFraming.Rows(dtRowIndex).Cells(0).Value.ToString)
                  If Not grdFraming.Rows(dtRowIndex).Cells(1).Value Is Nothing Then

                    newrow(1) = grdFraming.Rows(dtRowIndex).Cells(1).Value.ToString
                    If Not bHighLevel Then
                      If Not grdFraming.Rows(dtRowIndex).Cells(2).Value Is Nothing Then
                        newrow(2) = grdFraming.Rows(dtRowIndex).Cells(2).Value.ToString
                      Else
                        ' A row with no family value is dropped only in three-column mode.
                        Continue For
                      End If
                    End If

                    '
                    'find it in table
                    '
                    Dim ResultRows = dtable.Select().ToList()
                    ' A copied row is kept only if SectionDesciptionExists matches no row already
                    ' in dtable.
                    If ResultRows.Exists(AddressOf newrow.SectionDesciptionExists).Equals(False) Then
                      dtable.Rows.Add(newrow)
                    End If

                  End If
                End If
              End If
            Next
          End If

          strFileName = CStr(opfOpenFileDailog.FileName)
          FirstRowRead = True


          Using csvFileReader = New CsvFileReader(strFileName)
            Dim row As New CsvRow

            ' Column indices and found flags are declared outside this loop, so the ones set from
            ' the header row stay in force for every data row.
            While csvFileReader.ReadRow(row)

              GSADescFound = False
              RevitSecDescFound = False
              RevitFamilyDescFound = False

              strGsaSectioDesc = ""
              strRevitSectionName = ""
              strRevitFamilyName = ""

              CurrColIndex = 0
              CurrColDefNameCount = 0

              If FirstRowRead.Equals(False) Then
                If bHighLevel Then
                  If gsaFormatColumnFound OrElse (revitFormatColumnFound) Then
                    'pass check
                  Else
                    MessageBox.Show(" File is not is correct format. Make sure first row should have value GSA Format, Revit Format")
                    Return False
                  End If
                Else
                  If gsaFormatColumnFound OrElse (revitFormatColumnFound) OrElse (revitFamilyFormatColumnFound) Then
                    'pass check
                  Else
                    MessageBox.Show(" File is not is correct format. Make sure first row should have value GSA_Section_Description, Revit_Family_Type,Revit_Family ")
                    Return False
                  End If
                End If
              End If

              ' Header names are compared in every row, not only the first. A data cell equal to a
              ' header name moves that column's index.
              For Each field As String In row
                Dim fieldval As String = CStr(field)
                If bHighLevel Then
                  Const GsaFormatString As String = "GSA Format"
                  Const RevitFormatString As String = "Revit Format"

                  ' Two-column mode has no family column. Marking it found lets the three-flag
                  ' test below pass with just the two headers.
                  revitFamilyFormatColumnFound = True
                  ' Only these two spellings are accepted, so "Gsa Format" matches neither. The
                  ' three-column header names must match exactly.
                  If (fieldval.Equals(GsaFormatString) OrElse fieldval.Equals("gsa format")) Then
                    Gsa_desc_column_index = CurrColIndex
                    gsaFormatColumnFound = True
                  End If

                  If (fieldval.Equals(RevitFormatString) OrElse (fieldval.Equals("revit format"))) Then
                    Revit_desc_column_index = CurrColIndex
                    revitFormatColumnFound = True
                  End If

                Else
                  Const GSADescName As String = "GSA_Section_Description"
                  Const RevitTypeName As String = "Revit_Family_Type"
                  Const RevitFamilyName As String = "Revit_Family"

                  If (fieldval.Equals(GSADescName)) Then
                    Gsa_desc_column_index = CurrColIndex
                    gsaFormatColumnFound = True
                  End If

                  If (fieldval.Equals(RevitTypeName)) Then
                    Revit_desc_column_index = CurrColIndex
                    revitFormatColumnFound = True
                  End If

                  If (fieldval.Equals(RevitFamilyName)) Then
                    Revit_family_column_index = CurrColIndex
                    revitFamilyFormatColumnFound = True
                  End If

                End If

                ' Records are read only after all header flags are set. A file without the
                ' expected headers therefore imports nothing and is rejected at its second row.
                If gsaFormatColumnFound.Equals(True) AndAlso revitFormatColumnFound.Equals(True) AndAlso (revitFamilyFormatColumnFound.Equals(True)) Then
                  If FirstRowRead.Equals(False) Then
                    ' CurrColDefNameCount counts the fields of this data row, so it equals the
                    ' field position and is compared with the header indices.
                    If (Gsa_desc_column_index.Equals(CurrColDefNameCount)) Then
                      'matches read this record and add it to temp table 
                      GSADescFound = True
                      strGsaSectioDesc = fieldval.ToString

                      '
                      'first check if this duplicate exis in list
                      '
                      If (AllDistinctGsaSecDesc.Contains(strGsaSectioDesc)) Then
                        If (AllDuplicatesInOldList.Contains(strGsaSectioDesc).Equals(False)) Then
                          AllDuplicatesInOldList.Add(strGsaSectioDesc)
                        End If
                      End If

                      If (AllDistinctGsaSecDesc.Contains(strGsaSectioDesc).Equals(False)) Then
                        AllDistinctGsaSecDesc.Add(strGsaSectioDesc)
                      End If

                    End If
                    If (Revit_desc_column_index.Equals(CurrColDefNameCount)) Then
                      'matches read this record and add it to temp table 
                      RevitSecDescFound = True
                      strRevitSectionName = fieldval.ToString

                    End If
                    If (Not bHighLevel) Then
                      If (Revit_family_column_index.Equals(CurrColDefNameCount)) Then
                        'matches read this record and add it to temp table 
                        RevitFamilyDescFound = True
                        strRevitFamilyName = fieldval.ToString
                      End If
                    Else
                      RevitFamilyDescFound = True
                    End If

                    CurrColDefNameCount = CurrColDefNameCount + 1

                    ' The record is built once all three values are seen in the row. With GSA=0,
                    ' Revit=1 and Family=2 this happens at field 2. The flags stay set for the
                    ' rest of the row, so each later non-empty field rebuilds the same record and
                    ' takes the update path.
                    If (GSADescFound.Equals(True)) AndAlso (RevitSecDescFound.Equals(True)) AndAlso (RevitFamilyDescFound.Equals(True)) Then

                      Dim FoundRecordRow As DataRow

                      ' fieldval is the field just read, not the description, so the record is
                      ' skipped only when that field is empty.
                      If String.IsNullOrEmpty(fieldval) Then
                        Continue For
                      End If
                      FoundRecordRow = dtable.NewRow()

                      FoundRecordRow(0) = strGsaSectioDesc
                      FoundRecordRow(1) = strRevitSectionName
                      If (Not bHighLevel) Then
                        FoundRecordRow(2) = strRevitFamilyName
                      End If

                      '
                      'find it in table
                      '
                      Dim ResultRows = dtable.Select().ToList()
                      ' An existing description gets its Revit type, and its family in
                      ' three-column mode, overwritten by the file's values.
                      If ResultRows.Exists(AddressOf FoundRecordRow.SectionDesciptionExists).Equals(False) Then
                        dtable.Rows.Add(FoundRecordRow)
                      Else
                        Dim searchKeyArr(1) As Object
                        searchKeyArr(0) = FoundRecordRow(0)
                        searchKeyArr(1) = FoundRecordRow(1)

                        ' Rows.Find looks the description up by the table's one-column primary key.
                        Dim rowCheck As DataRow = dtable.Rows.Find(FoundRecordRow(0))
                        If (rowCheck IsNot Nothing) Then
                          rowCheck(1) = FoundRecordRow(1)
                          If (Not bHighLevel) Then
                            rowCheck(2) = FoundRecordRow(2)
                          End If
                        Else
                          ' An Add that breaks a table constraint is dropped without notice.
                          Try
                            dtable.Rows.Add(FoundRecordRow)
                          Catch ex As Exception

                          End Try
                        End If
                      End If
                    End If
                  End If

                End If

                CurrColIndex = CurrColIndex + 1

              Next

              FirstRowRead = False
            End While

          End Using

          grdFraming.DataSource = dtable
          'resize it to final 
          grdFraming.Refresh()
          Cursor.Current = Cursors.Default
        Catch ex As Exception
          ' Rows added before the exception stay in dtable, and the function returns False.
          Cursor.Current = Cursors.Default
          MessageBox.Show("Something went wrong while import.")
          Return False
        End Try


      End If
    End If

    Cursor.Current = Cursors.Default
    Return True
  End Function

  Public Shared Function PasteClipboard(ByRef grdFraming As DataGridView, ByRef dtable As DataTable) As Boolean
    Try
      Dim rowsInClipBoard() As String
      ' CRLF line breaks are turned into LF before the text is split on LF.
      rowsInClipBoard = System.Windows.Forms.Clipboard.GetText().Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
      '
      'This section process the Clipboard Rows
      '
      Dim allCategory As New List(Of String)
      Dim allDuplicatesInOldList As New List(Of String)
      'add existing sects name
      For Each dtRow As DataRow In dtable.Rows
        ' Only non-null descriptions seed the duplicate check.
        If (dtRow.IsNull(0).Equals(False)) Then
          allCategory.Add(dtRow(0).ToString)
        End If

      Next


      Dim SelectedRowIndex As Integer
      SelectedRowIndex = 0
      If (Not grdFraming.CurrentCell Is Nothing) Then
        SelectedRowIndex = grdFraming.CurrentCell.RowIndex
      End If

      Dim StartRowIndex As Integer
      ' StartRowIndex starts at the current cell's row and advances once per row updated or added
      ' here. Example: with 5 table rows and the current cell on row 3, the first two accepted
      ' lines take the Find branch and later lines the SectionDesciptionExists branch.
      StartRowIndex = SelectedRowIndex

      Dim ExcisitingGridElementCount As Integer
      Dim DataTableElementCount As Integer
      DataTableElementCount = SelectedRowIndex
      ExcisitingGridElementCount = dtable.Rows.Count


      For Each sVal As String In rowsInClipBoard

        ' A blank line left by the split is skipped here. A line holding only a CR gets past this
        ' test but yields fewer than three fields.
        If (sVal.Length > 0) Then
          Dim FoundRecordRow As DataRow
          'sets the column delchar type
          Dim arrayVals() As String = sVal.Split(New String() {vbTab, ","}, StringSplitOptions.RemoveEmptyEntries)

          FoundRecordRow = dtable.NewRow()

          ' Empty fields were dropped by the split, so later values shift left: "UB1,,T1,F1" gives
          ' UB1, T1, F1. Lines with fewer than three values are skipped, and values past the third
          ' are ignored.
          If arrayVals.GetLength(0) >= 3 Then
            Dim bFound As Boolean = False

            For index = 0 To 2
              If Not bFound.Equals(True) Then
                Dim CurrentCell As String = "Nothing"
                If (String.IsNullOrEmpty(arrayVals(index))) Then
                  CurrentCell = "Nothing"
                Else
                  CurrentCell = arrayVals(index)
                End If
                '
                'process the first row element( section decri)
                '
                If (index.Equals(0)) Then
                  ' A description already in the table, or earlier in this paste, is recorded for
                  ' the closing message. The row itself still goes through the update path below.
                  If (allCategory.Contains(CurrentCell)) Then
                    If (allDuplicatesInOldList.Contains(CurrentCell).Equals(False)) Then
                      allDuplicatesInOldList.Add(CurrentCell)
                    End If
                  End If
                  If (allCategory.Contains(CurrentCell).Equals(False)) Then
                    allCategory.Add(CurrentCell)
                  End If
                End If
                FoundRecordRow(index) = CurrentCell

              End If

            Next

            '
            'find it in table
            '

            If (StartRowIndex < ExcisitingGridElementCount) Then

              ' Find looks the description up by the primary key. While the paste position is still
              ' within the rows the table had at the start, a matching description is overwritten
              ' in place and anything else is appended.
              Dim rowCheck As DataRow = dtable.Rows.Find(FoundRecordRow(0))
              If (rowCheck IsNot Nothing) Then
                'update
                rowCheck(0) = FoundRecordRow(0)
                rowCheck(1) = FoundRecordRow(1)
                rowCheck(2) = FoundRecordRow(2)
                StartRowIndex = StartRowIndex + 1
              Else
                Try
                  dtable.Rows.Add(FoundRecordRow)
                  StartRowIndex = StartRowIndex + 1
                Catch ex As Exception

                End Try
              End If
            Else
              'find the important part SECDESC here
              Dim ResultRows = dtable.Select().ToList()
              ' A match here is updated through the primary key, and a failed Add is ignored.
              ' StartRowIndex advances only when a row is appended.
              If ResultRows.Exists(AddressOf FoundRecordRow.SectionDesciptionExists).Equals(False) Then
                dtable.Rows.Add(FoundRecordRow)
                StartRowIndex = StartRowIndex + 1
              Else
                Dim rowCheck As DataRow = dtable.Rows.Find(FoundRecordRow(0))
                If (rowCheck IsNot Nothing) Then
                  'update
                  rowCheck(1) = FoundRecordRow(1)
                  rowCheck(2) = FoundRecordRow(2)
                Else
                  Try
                    dtable.Rows.Add(FoundRecordRow)
                  Catch ex As Exception

                  End Try
                End If
              End If

              DataTableElementCount = DataTableElementCount + 1
            End If

          End If


        End If

      Next
      grdFraming.DataSource = dtable
      'resize it to final 
      grdFraming.Refresh()

      ' Lists every pasted description that was already in the table or repeated within the paste.
      If allDuplicatesInOldList.Count > 0 Then
        Dim duplicateSectionName As String = ""
        For index = 0 To allDuplicatesInOldList.Count - 1
          duplicateSectionName = duplicateSectionName + allDuplicatesInOldList(index) + Environment.NewLine
        Next

        MessageBox.Show("Following section description has duplicate entry and couldn't be imported" + Environment.NewLine + duplicateSectionName)
      End If

    Catch ex As Exception
      MessageBox.Show("Something went wrong while import.")
      Return False
    End Try

    Return True

  End Function

  Public Shared Sub CopyClipboard(ByRef dgData As DataGridView)
    ' Copies only the selected cells, in the grid's clipboard copy format.
    Clipboard.SetDataObject(dgData.GetClipboardContent())
  End Sub

  Public Shared Sub DeleteRecord(ByRef dgData As DataGridView, ByRef dtable As DataTable)
    '
    'Error trap if try to delete the null pointer
    '
    Try
      Dim CurrentCell As Integer

      ' With no current cell this throws and is ignored, as is any other failure.
      CurrentCell = CInt(dgData.CurrentCell.RowIndex)
      dgData.Rows.RemoveAt(CurrentCell)
      ' The same index is used for grid and table, so the two must list rows in the same order.
      dtable.Rows(CurrentCell).Delete()
    Catch exError As Exception
      ' Do nothing
    End Try
  End Sub

  ''' <summary>
  ''' Z is ignored, and only the inner polygon's vertices are tested, not its edges. An empty
  ''' pointIn returns True.
  ''' </summary>
  Public Shared Function IsInsidePolygon(ByVal pointsOut As List(Of XYZ), ByVal pointIn As List(Of XYZ)) As Boolean
    Dim polygon As List(Of Double()) = New List(Of Double())
    For Each p As XYZ In pointsOut
      polygon.Add(New Double() {p.X, p.Y})
    Next

    For Each point As XYZ In pointIn
      If Not DotNetHelpers.Utils.IsInsidePolygon(polygon, New Double() {point.X, point.Y}) Then
        Return False
      End If
    Next

    Return True
  End Function

  Public Shared Sub Class3DObject(ByVal points As List(Of XYZ), ByRef class3D As Class3D)
    Dim geoPoints As New List(Of GeoPoint)
    For Each p As XYZ In points
      geoPoints.Add(New GeoPoint(p.X, p.Y, p.Z))
    Next

    ' With fewer than three points class3D keeps the value passed in. PolygonsInOut passes
    ' Nothing, so its 3D test then returns False.
    If points.Count >= 3 Then
      class3D = New Class3D(New GeoPolygon(geoPoints))
    End If

  End Sub

  Public Shared Function IsHorizontalFace(ByVal points As List(Of XYZ)) As Boolean
    Dim length As Integer = points.Count
    If length < 3 Then
      Return False
    End If

    Dim result As Boolean = False
    ' Z values are compared only between points at most two positions apart. With more than three
    ' points, the last is never compared with the first.
    For i As Integer = 0 To length - 3
      Dim Z0 As Double = points.Item(i).Z
      Dim Z1 As Double = points.Item(i + 1).Z
      Dim Z2 As Double = points.Item(i + 2).Z
      If i.Equals(0) Then
        result = IsEqual(Z0, Z1, 0.01)
      Else
        result = result AndAlso IsEqual(Z1, Z2, 0.01)
      End If
      result = result AndAlso IsEqual(Z1, Z2, 0.01)
      result = result AndAlso IsEqual(Z2, Z0, 0.01)
    Next
    Return result
  End Function

  Public Shared Function IsInsidePolygon(ByVal class3D As Class3D, ByVal points As List(Of XYZ)) As Boolean
    ' No 3D polygon counts as containing nothing.
    If class3D Is Nothing Then
      Return False
    End If

    For Each p As XYZ In points
      If Not class3D.PointInside3DPolygon(p.X, p.Y, p.Z) Then
        Return False
      End If
    Next

    Return True
  End Function

  ''' <summary>
  ''' Maps each polygon not found inside another to every polygon inside it, so nesting is
  ''' flattened. If C is in B and B in A, A gets both B and C, and B gets no entry. subPolygons must
  ''' already exist. Keys are list instances, so the same instance appearing twice throws on Add.
  ''' Always returns True.
  ''' </summary>
  Public Shared Function PolygonsInOut(ByVal Polygons As List(Of List(Of XYZ)), ByRef subPolygons As Dictionary(Of List(Of XYZ), List(Of List(Of XYZ)))) As Boolean
    Dim polys As Dictionary(Of Integer, List(Of List(Of XYZ)))
    polys = New Dictionary(Of Integer, List(Of List(Of XYZ)))

    Dim outerIndex As List(Of Integer)
    outerIndex = New List(Of Integer)

    'lets compare all polygons to all others.
    'if 'inner_i' is inside 'outer_i', then add all
    'polygons inside 'outer_i' to a list.
    For i As Integer = 0 To Polygons.Count - 1
      ' Only polygons marked by an earlier outer are skipped. Ones marked later still get an entry
      ' in polys and are filtered out below.
      If outerIndex.Contains(i) Then
        Continue For
      End If

      Dim subs As List(Of List(Of XYZ))
      subs = New List(Of List(Of XYZ))
      Dim insides As Boolean = False
      Dim outerPoints As List(Of XYZ) = Polygons.Item(i)


      Dim hasInnerClass3d As Boolean = False
      Dim class3d As Class3D = Nothing
      Dim hasHorizontalFace As Boolean = IsHorizontalFace(outerPoints)
      For j As Integer = 0 To Polygons.Count - 1
        If Not i.Equals(j) Then
          'obtain the j polygon
          Dim innerPoints As List(Of XYZ) = Polygons.Item(j)

          ' Once one inner polygon is not horizontal, this outer uses the 3D test for all
          ' remaining inner polygons.
          hasHorizontalFace = hasHorizontalFace AndAlso IsHorizontalFace(innerPoints)
          If hasHorizontalFace Then
            insides = IsInsidePolygon(outerPoints, innerPoints)
          Else
            ' The Class3D is built at most once per outer polygon, and only when the 3D test is
            ' needed.
            If Not hasInnerClass3d Then
              Class3DObject(outerPoints, class3d)
              hasInnerClass3d = True
            End If
            insides = IsInsidePolygon(class3d, innerPoints)
          End If

          ' An inner polygon may be listed under several outers.
          If insides Then
            subs.Add(innerPoints)
            outerIndex.Add(j)
          End If
        End If
      Next
      polys.Add(i, subs)
    Next


    'now lets assign all 'outer' polygons their found 'inner' polygons.
    For Each kvp As KeyValuePair(Of Integer, List(Of List(Of XYZ))) In polys
      Dim i As Integer = kvp.Key
      Dim subs As List(Of List(Of XYZ)) = kvp.Value
      If Not outerIndex.Contains(i) Then
        subPolygons.Add(Polygons.Item(i), subs)
      End If
    Next

    Return True
  End Function

  ''' <summary>
  ''' Returns the millimetre factor for the parameter's display unit. internalUnitFactor goes in as
  ''' a value in Revit internal units, which are feet for length, and comes back in the display
  ''' unit. For a length passed as 1 it returns 1 under feet and 0.3048 under metres.
  ''' </summary>
  Public Shared Function ParameterUnitFactor(ByVal param As Parameter, ByRef internalUnitFactor As Double) As Double
    Dim factor As Double = 1
    Dim unitType As DisplayUnitType = param.DisplayUnitType

    ' Display units other than these four, millimetres included, keep the factor at 1.
    If unitType = DisplayUnitType.DUT_METERS Then
      factor = GsaComUtil.ToMilliMeter.FromMeter
    End If

    If unitType = DisplayUnitType.DUT_DECIMAL_FEET Then
      factor = GsaComUtil.ToMilliMeter.FromFeet
    End If

    If unitType = DisplayUnitType.DUT_DECIMAL_INCHES Then
      factor = GsaComUtil.ToMilliMeter.FromInch
    End If

    If unitType = DisplayUnitType.DUT_CENTIMETERS Then
      factor = GsaComUtil.ToMilliMeter.FromCentimeter
    End If

    'Find the convert factor from internal units for the same unit-type for param
    internalUnitFactor = UnitUtils.ConvertFromInternalUnits(internalUnitFactor, unitType)

    Return factor
  End Function

End Class
