Option Strict On
Imports System.ComponentModel
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Pellenex.Gsa.DotNetHelpers


'''<summary>
''' Import Setting form
'''</summary>
''' 
Partial Public Class ImportFromGsaForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keys are GSA section or 2D property numbers. The Loaded maps hold entries already
    ''' present in the model during an update.
    ''' </summary>
    Friend m_descMap As New SortedList(Of Integer, SymbolSection)()
    Private m_descMapLoaded As New SortedList(Of Integer, SymbolSection)()
    Friend m_descMap2D As New SortedList(Of Integer, SymbolSection)()
    Private m_descMap2DLoaded As New SortedList(Of Integer, SymbolSection)()
    Friend m_GsaCommonPt1 As New XYZ(0.0, 0.0, 0.0)
    Friend m_GsaCommonPt2 As New XYZ(0.0, 0.0, 0.0)
    Friend m_RevitCommonPt1 As New XYZ(0.0, 0.0, 0.0)
    Friend m_RevitCommonPt2 As New XYZ(0.0, 0.0, 0.0)
    Friend m_RevitShiftCoord As New XYZ(0.0, 0.0, 0.0)
    Friend m_GivenrotationAngle As Double = 0.0
    Friend m_Tolerance As Double = 0.0328084


    '''<summary>
    ''' Constructor
    '''<param name="bUpdate"> True if performing "Update from GSA" otherwise a 
    ''' "Import from GSA" function</param>
    '''</summary>
    Public Sub New(ByVal bUpdate As Boolean)

        ' This call is required by the designer.
        Me.InitializeComponent()
        If bUpdate Then
            Me.Text = "Update from Pellenex GSA - Settings"
        Else
            Me.Text = "Import from Pellenex GSA - Settings"
        End If
        ' Add any initialization after the InitializeComponent() call.
        m_gsaObj = New GsaComUtil
        m_revitObj = Nothing
        m_listLoadedFramingSymbols = New SortedList(Of String, String)()
        m_listLoadedColumnSymbols = New SortedList(Of String, String)()
        m_listLoadedFloorSymbols = New SortedList(Of String, String)()
        m_listLoadedWallSymbols = New SortedList(Of String, String)()
        m_newSections = New SortedList(Of Integer, SymbolSection)()
        m_descMap = New SortedList(Of Integer, SymbolSection)()
        m_descMapLoaded = New SortedList(Of Integer, SymbolSection)()
        m_descMap2D = New SortedList(Of Integer, SymbolSection)()
        m_listGSALists = New SortedList(Of String, Integer)()
        m_listEntities = New List(Of Integer)()
        m_listEntities2D = New List(Of Integer)()
        m_bOverRide = False

        rbOverRide.Checked = False
        rbPreLoaded.Checked = True

        ' Each combo box needs at least one designer item, or setting SelectedIndex to 0
        ' throws.
        cbVer.SelectedIndex = 0
        cbHoz.SelectedIndex = 0
        cbInc.SelectedIndex = 0

        m_HighLevelDataTable = New DataTable()
        m_HighLevelDataTable.Columns.Add("GSA Format")
        m_HighLevelDataTable.Columns.Add("Revit Format")


        m_bUpdate = bUpdate

        ' Next stays disabled until a file is opened; EnableControls turns it on.
        Me.WizardControl1.NextButtonEnabled = False

        ' Update-only options are disabled for an import.
        If (Not m_bUpdate) Then
            chkdelete.Enabled = False
            chkMismatchID.Enabled = False
            rbUseSID.Enabled = False
            rbCoordinate.Enabled = False
            rbCoordinateSID.Enabled = False
            btnCoordinate.Enabled = False
            Me.Label3.Enabled = False
        End If
        chkForceUpdate.Enabled = True

        If (Not m_bUpdate) Then

            ' When importing from GSA to revit, following check boxes should be unchecked as default, such these must be disabled.
            Me.chkLevelsUpdate.Checked = False
            Me.chkFramesUpdate.Checked = False
            Me.chkWallsUpdate.Checked = False
            Me.chkSlabsUpdate.Checked = False
            ' The earlier enable is reversed for an import, so force update is offered only
            ' when updating.
            Me.chkForceUpdate.Enabled = False
            Me.chkSections.Checked = False
            Me.chkOrientation.Checked = False

            Me.chkLevelsUpdate.Enabled = False
            Me.chkFramesUpdate.Enabled = False
            Me.chkWallsUpdate.Enabled = False
            Me.chkSlabsUpdate.Enabled = False
            Me.chkSections.Enabled = False
            Me.chkOrientation.Enabled = False
            Me.lblUpdate.Enabled = False


        End If
        UIUpdate()
    End Sub

    ''' <summary>
    ''' Errors while closing are ignored, and the result is always True.
    ''' </summary>
    Public Function CloseGsa() As Boolean

        Try
            m_gsaObj.GsaCloseFile()
        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Checks for existence of new file and reads in section data
    ''' </summary>
    ''' <param name="sender">not used</param>
    ''' <param name="e">not used</param>
    Private Sub gsaFilenameTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gsaFilenameTextBox.TextChanged


        ' TextChanged fires on every edit, so the file is opened each time the text becomes an
        ' existing path.
        If (IO.File.Exists(Me.gsaFilenameTextBox.Text)) Then

            Me.Cursor = Cursors.WaitCursor


            Dim sFileName As String = Me.gsaFilenameTextBox.Text
            Me.Cursor = Cursors.WaitCursor
            m_gsaObj.GsaOpenFile(sFileName)
            m_sGsaFileName = sFileName
            m_sLogFileName = Utils.ChangeFileExt(sFileName, "rtf")

            ' Use Revit units
            If (m_revitObj.ActiveUIDocument.Document.DisplayUnitSystem = DB.DisplayUnit.IMPERIAL) Then
                lblUnit1.Text = "ft"
                lblUnit2.Text = "ft"
                lblUnit3.Text = "ft"
                ' GSA values are returned in the unit matching the Revit display system: feet
                ' for imperial, metres otherwise.
                m_gsaObj.RevitUnits = GsaComUtil.Units.Unit_FEET
            Else
                lblUnit1.Text = "m"
                lblUnit2.Text = "m"
                lblUnit3.Text = "m"
                m_gsaObj.RevitUnits = GsaComUtil.Units.Unit_METRE
            End If

            Me.RadioButton_DesLayer.Enabled = Me.IsMemberList
            Me.RadioButton_AnalLayer.Enabled = Me.IsAnalysisList

            ' The design layer is preselected whenever the file has member lists.
            If Me.IsMemberList Then
                Me.RadioButton_DesLayer.Checked = True
                Me.RadioButton_AnalLayer.Checked = False
            Else
                Me.RadioButton_AnalLayer.Checked = True
                Me.RadioButton_DesLayer.Checked = False
            End If

            Me.EnableControls()


            Me.Label_WarningAnalysisLayer.Visible = False
            Me.Label_ProgressMessage.Visible = False
            Me.ProgressBar_SectionMapping.Value = 0


            Me.Refresh()

            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        End If
    End Sub


    ''' <summary>
    ''' populate the lists that must be selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableControls()
        Me.ReadGsaLists()
        Me.PopulateListComboBox()
        Me.GroupBox_ImportFrom.Enabled = True
        Me.GroupBox_lists.Enabled = True
        Me.GroupBox_VerticalMembers.Enabled = True
        Me.WizardControl1.NextButtonEnabled = True

        UIUpdate()

    End Sub

    Private Sub UIUpdate()

        lblFraming.Enabled = False
        lblElementList.Enabled = False
        cmbGSALists.Enabled = False
        ' The element list is usable only when frames are imported or updated.
        If chkFramesUpdate.Checked Or chkFrameImport.Checked Then
            lblElementList.Enabled = True
            cmbGSALists.Enabled = True
            lblFraming.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Build list of cross sections in use
    ''' Key in this list is the GSA section index 
    ''' Value is the section name or catalogue name
    ''' Value is the list of sections read from GSA file.
    '''  GSA Sect nums used as index into list i.e. number Ix is not an entry in 
    '''  the hashtable
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetSectionDetails() As Integer
        Dim ExitCode As Integer
        Dim iMaxSect As Integer = m_gsaObj.HighestSection()
        Dim iMax2DProp As Integer = m_gsaObj.HighestProp2d()

        ' No sections and no 2D properties leaves all maps untouched. The method returns 0
        ' both here and at the end.
        If iMaxSect + iMax2DProp = 0 Then
            ExitCode = 0
            Return ExitCode
        Else


            Me.ProgressBar_SectionMapping.Visible = True

            Me.ProgressBar_SectionMapping.Maximum = iMaxSect
            Me.Label_ProgressMessage.Text = "Reading Sections.This may take several minutes..."
            Me.Label_ProgressMessage.Visible = True

            Me.Refresh()
            Dim iSect As Integer
            Dim strName As String = ""
            Dim strCatalogueDesc As String = ""
            Dim strDesc As String = ""
            Dim strGUI As String = ""
            Dim iref As Integer
            Dim MaterialsType As GsaComUtil.MembMat
            Dim Memb2DType As GsaComUtil.Type2D
            Dim Usage As GsaComUtil.SectionUsage
            Dim justification As String = ""

            Dim iSect2D As Integer


            iref = 0
            MaterialsType = GsaComUtil.MembMat.MaterialSteel
            Memb2DType = GsaComUtil.Type2D.Type2D_UNDEF
            Usage = GsaComUtil.SectionUsage.SECTION_EMPTY






            ' Section numbers run from 1 to the highest number; gaps are skipped by
            ' SectionExists.
            For iSect = 1 To iMaxSect
                Dim col_LoadedElement As Boolean = False
                If (m_gsaObj.SectionExists(iSect, False)) Then
                    ' this will be a bit slow
                    If (m_gsaObj.Section(iSect, strName, strCatalogueDesc, Usage, iref, strDesc, MaterialsType, justification, strGUI)) Then

                        ' Sections without a description are left out of both maps, and only
                        ' these steps advance the progress bar.
                        If (Not String.IsNullOrEmpty(strDesc)) Then
                            Me.ProgressBar_SectionMapping.PerformStep()
                            Dim symbolSection As SymbolSection = New SymbolSection(strName, strDesc)
                            symbolSection.GsaSecNum = iSect
                            symbolSection.Usage = Usage
                            symbolSection.justification = justification
                            symbolSection.uid = RevitUtil.FormatMapKey(strCatalogueDesc)
                            If (m_bUpdate) Then
                                If (GsaComUtil.SectionUsage.SECTION_3D_BEAM = Usage) Then
                                    ' In update mode a section whose uid is already a key of
                                    ' the loaded lists goes to m_descMapLoaded instead of
                                    ' being mapped again. ListLoadedSymbols must have filled
                                    ' those lists first, or every section lands in m_descMap.
                                    If (Me.m_listLoadedFramingSymbols.ContainsKey(symbolSection.uid)) Then
                                        col_LoadedElement = True
                                    End If

                                End If

                                If (GsaComUtil.SectionUsage.SECTION_3D_COLUMN = Usage) Then
                                    If (Me.m_listLoadedColumnSymbols.ContainsKey(symbolSection.uid)) Then
                                        col_LoadedElement = True
                                    End If
                                End If
                                If (Not col_LoadedElement) Then
                                    Me.m_descMap(iSect) = symbolSection
                                Else
                                    Me.m_descMapLoaded(iSect) = symbolSection

                                End If
                            Else

                                Me.m_descMap(iSect) = symbolSection
                            End If
                        End If
                    End If
                End If
            Next

            Me.ProgressBar_SectionMapping.Value = 0

            Me.Label_ProgressMessage.Text = "Reading 2D properties"
            Me.ProgressBar_SectionMapping.Maximum = iMax2DProp


            ' 2D properties are read only for the design layer. On the analysis layer
            ' m_descMap2D stays empty.
            If (Me.RadioButton_DesLayer.Checked) Then
                For iSect2D = 1 To iMax2DProp

                    Me.ProgressBar_SectionMapping.PerformStep()

                    ' Every 2D property number is tried; a False from Prop2D skips that
                    ' number.
                    If (m_gsaObj.Prop2D(iSect2D, strCatalogueDesc, Usage, strName, strDesc, MaterialsType, iref, Memb2DType)) Then

                        Dim symbolSection As SymbolSection = New SymbolSection(strName, strDesc)
                        symbolSection.GsaSecName = strName
                        symbolSection.GsaSecNum = iSect2D
                        symbolSection.thick = Utils.thinknessFrom2dProfile(strDesc)
                        symbolSection.b2D = True
                        symbolSection.Usage = Usage
                        symbolSection.uid = RevitUtil.FormatMapKey(strCatalogueDesc)
                        If (m_bUpdate) Then
                            ' A 2D property counts as loaded if its uid is in either the floor
                            ' or the wall list.
                            If (Me.m_listLoadedFloorSymbols.ContainsKey(symbolSection.uid) OrElse Me.m_listLoadedWallSymbols.ContainsKey(symbolSection.uid)) Then
                                Me.m_descMap2DLoaded(iSect2D) = symbolSection
                            Else
                                Me.m_descMap2D(iSect2D) = symbolSection
                            End If
                        Else
                            Me.m_descMap2D(iSect2D) = symbolSection
                        End If

                    End If
                Next
            End If


            Me.ProgressBar_SectionMapping.Value = 0
            Return ExitCode
        End If

    End Function

    ''' <summary>
    ''' Make a list of families and types that are already loaded into the model
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ListLoadedSymbols()

        Me.Label_ProgressMessage.Text = "Enumerating Families.This may take several minutes..."
        Me.Refresh()

        Dim catFilter1 As New ElementCategoryFilter(BuiltInCategory.OST_Walls)
        Dim catFilter2 As New ElementCategoryFilter(BuiltInCategory.OST_Floors)
        Dim catFilter3 As New ElementCategoryFilter(BuiltInCategory.OST_StructuralFraming)
        Dim catFilter4 As New ElementCategoryFilter(BuiltInCategory.OST_StructuralColumns)

        Dim elements As List(Of Autodesk.Revit.DB.ElementFilter) = New List(Of Autodesk.Revit.DB.ElementFilter)()

        elements.Add(catFilter1)
        elements.Add(catFilter2)
        elements.Add(catFilter3)
        elements.Add(catFilter4)

        Dim LCatFilter As New LogicalOrFilter(elements)

        Dim recvitobj As Autodesk.Revit.DB.FilteredElementCollector
        recvitobj = New Autodesk.Revit.DB.FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)

        recvitobj = recvitobj.WherePasses(LCatFilter)


        Dim elementsEnum As System.Collections.Generic.IEnumerator(Of Autodesk.Revit.DB.Element) = recvitobj.GetEnumerator()

        elementsEnum.Reset()

        Dim sName As String
        Dim uid As String

        ' The collector is not limited to types, so it also yields wall, floor, framing and
        ' column instances. Only FloorType, WallType and FamilySymbol elements are kept.
        Do While elementsEnum.MoveNext()
            If TypeOf elementsEnum.Current Is Autodesk.Revit.DB.FloorType Then
                Dim Element As FloorType
                Element = CType(elementsEnum.Current, DB.FloorType)
                sName = Element.FamilyName + ">" + Element.Name
                uid = Element.UniqueId
                ' Keys are UniqueId and values are "Family>Type". The indexer overwrites a
                ' repeated key where Add would throw.
                Me.m_listLoadedFloorSymbols(uid) = sName

            End If
            If TypeOf elementsEnum.Current Is Autodesk.Revit.DB.WallType Then
                Dim Element As WallType
                Element = CType(elementsEnum.Current, DB.WallType)
                sName = Element.FamilyName + ">" + Element.Name
                uid = Element.UniqueId
                Me.m_listLoadedWallSymbols(uid) = sName

            End If
            If TypeOf elementsEnum.Current Is Autodesk.Revit.DB.FamilySymbol Then
                Dim Element As FamilySymbol
                Element = CType(elementsEnum.Current, DB.FamilySymbol)
                If (Not Element Is Nothing) Then
                    If (Not Element.Category Is Nothing) Then
                        If (Not String.IsNullOrEmpty(Element.Category.Name)) Then
                            sName = Element.Family.Name + ">" + Element.Name
                            uid = Element.UniqueId
                            ' A symbol matching both categories is listed as framing only.
                            If (RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralFraming, m_revitObj, Element.Category)) Then
                                m_listLoadedFramingSymbols(uid) = sName
                            ElseIf (RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralColumns, m_revitObj, Element.Category)) Then
                                m_listLoadedColumnSymbols(uid) = sName

                            End If
                        End If
                    End If
                End If

            End If
        Loop

    End Sub

    ''' <summary>
    ''' Find the revit symbol type best suited for each section, and create one
    ''' Returns : list of sections for which there was no symbol
    ''' </summary>
    Private Sub LoadSymbolsFromSections()

        Dim htSectionChangeFromTo As New Dictionary(Of String, String)
        Dim iMax As Integer
        Dim iRow As Integer
        Dim iSect As Integer
        Dim symbolSection As SymbolSection
        Dim UsageType As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage

        iMax = m_descMap.Count
        iRow = 0


        Dim sRevitFamily As String
        Dim sFamilyName As String


        'update symbol name and UUID
        Dim bPreviousLoaded As Boolean

        Me.Label_ProgressMessage.Text = "Mapping Sections to Families.This may take several minutes..."
        Me.ProgressBar_SectionMapping.Maximum = iMax
        Dim strSectionelement As String = ""
        Me.Refresh()


        ''If Entity is Design layer then applicable list becomes 1 instead of 2
        If (Me.RadioButton_DesLayer.Checked) Then
            ' The design layer selects ENTITY_ELEM with "MEMBER", and the analysis layer
            ' selects ENTITY_EL with "EL". SectionUsageType receives this text.
            m_gsaObj.SelType = GsaComUtil.EntType.ENTITY_ELEM
            strSectionelement = "MEMBER"
        Else
            m_gsaObj.SelType = GsaComUtil.EntType.ENTITY_EL
            strSectionelement = "EL"
        End If



        Dim symbolNameList As New List(Of String)
        Dim newSymbolNameList As New DataTable()
        newSymbolNameList.Clear()
        newSymbolNameList.Columns.Add("Section")
        newSymbolNameList.Columns.Add("GSA Section")
        newSymbolNameList.Columns.Add("Revit Family")
        newSymbolNameList.Columns.Add("Revit Family Type")
        newSymbolNameList.Columns.Add("Usage")

        For iRow = 0 To iMax - 1
            Me.ProgressBar_SectionMapping.PerformStep()
            ' SortedList.Keys(i) is the i-th key in ascending order. Writing back through Item
            ' for an existing key keeps the count and order, so the loop indexes stay valid.
            ' Adding or removing keys inside the loop would not.
            iSect = m_descMap.Keys(iRow)
            symbolSection = m_descMap.Item(iSect)
            ' Percent signs are replaced by spaces, and the cleaned description is stored back
            ' into the map with the section.
            symbolSection.GsaDesc = symbolSection.GsaDesc.Replace("%", " ").Trim()
            'what is usage type of Section
            'if usage is not related to column or beam, not required to consider project Type and member type
            UsageType = m_gsaObj.SectionUsageType(False, strSectionelement, iSect, cbVer.GetItemText(cbVer.SelectedItem), cbInc.GetItemText(cbInc.SelectedItem), chkMemberType.Checked)
            symbolSection.Usage = UsageType
            If (GsaComUtil.SectionUsage.SECTION_EMPTY = UsageType) Then
                symbolSection.SymbolName = UsageType.ToString()
                m_descMap.Item(iSect) = symbolSection
            ElseIf (GsaComUtil.SectionUsage.UNDEF = UsageType) Then
                symbolSection.SymbolName = UsageType.ToString()
                m_descMap.Item(iSect) = symbolSection

            Else
                'do not check any undefined mapping 

                sRevitFamily = ""
                sFamilyName = ""
                bPreviousLoaded = False
                RevitUtil.MapSections(symbolSection, m_gsaObj, m_revitObj, m_bOverRide, bPreviousLoaded, sRevitFamily, sFamilyName, grdHighLevelMapping)
                ' MapSections leaves uid empty when no Revit type was found.
                If (String.IsNullOrEmpty(symbolSection.uid)) Then
                    symbolSection.SymbolName = "<Unmapped>"
                End If
                m_descMap.Item(iSect) = symbolSection
                ' Only sections that MapSections reports as previously loaded, with both a
                ' family and a type name, are offered for new type creation.
                If (bPreviousLoaded And Not String.IsNullOrEmpty(sRevitFamily) And Not String.IsNullOrEmpty(sFamilyName)) Then

                    Dim dNewRow As DataRow = newSymbolNameList.NewRow()
                    dNewRow("Section") = iSect
                    dNewRow("GSA Section") = symbolSection.GsaDesc
                    dNewRow("Revit Family") = sRevitFamily
                    ' The new type name is the mapped type name plus "_gsa_prop" and the
                    ' section number, e.g. "X" for section 7 gives "X_gsa_prop7".
                    dNewRow("Revit Family Type") = sFamilyName + "_gsa_prop" + iSect.ToString()
                    dNewRow("Usage") = symbolSection.Usage.ToString()
                    newSymbolNameList.Rows.Add(dNewRow)
                End If

            End If
        Next
        ProgressBar_SectionMapping.Value = 0
        If (newSymbolNameList.Rows.Count > 0) Then
            Me.Label_ProgressMessage.Text = "Trying to create Families.This may take several minutes..."
            Me.ProgressBar_SectionMapping.Maximum = newSymbolNameList.Rows.Count
            Dim objF As New FamilyCreation()
            objF.SetTable(newSymbolNameList)
            Dim dlgResult As DialogResult = objF.ShowDialog()
            If (dlgResult = System.Windows.Forms.DialogResult.OK) Then

                For Each newRoW As DataRow In newSymbolNameList.Rows
                    Try
                        Dim sRevitfamilyNe As String = newRoW("Revit Family").ToString()
                        Dim sRevitFamilytypeName As String = newRoW("Revit Family Type").ToString()
                        Dim sUsage As String = newRoW("Usage").ToString()
                        Dim iSection As Integer = CType(newRoW("Section"), Integer)
                        If (String.IsNullOrEmpty(sRevitfamilyNe) OrElse String.IsNullOrEmpty(sRevitFamilytypeName) OrElse String.IsNullOrEmpty(sUsage)) Then
                            Continue For
                        End If
                        ' The usage text was written from SectionUsage.ToString(), so only a
                        ' name containing "column" makes a column. Every other usage in the
                        ' table is treated as a beam.
                        Dim OldUsage As GsaComUtil.SectionUsage = If(sUsage.ToLower().Contains("column"), GsaComUtil.SectionUsage.SECTION_3D_COLUMN, GsaComUtil.SectionUsage.SECTION_3D_BEAM)
                        Dim templateFamilySymbol As FamilySymbol = RevitUtil.TemplateSymbol(sRevitfamilyNe, m_revitObj, OldUsage)
                        ' Every number parsed from the template type name is paired with a
                        ' False flag, and FindIndex searches this list of tuples.
                        Dim dWidths As List(Of Double) = RevitUtil.GetValueInSequence(templateFamilySymbol.Name) ' from oldSymbol 
                        Dim dHights As List(Of Double) = RevitUtil.GetValueInSequence(sRevitFamilytypeName)
                        Dim oneElement As List(Of Tuple(Of Double, Boolean)) = New List(Of Tuple(Of Double, Boolean))()
                        For Each value As Double In dWidths
                            oneElement.Add(New Tuple(Of Double, Boolean)(value, False))
                        Next
                        Try
                            Dim familySymbol As FamilySymbol = Nothing
                            ' Duplicate is not used on a name the family already has. A type
                            ' with the new name is reused and resized instead.
                            If (False = RevitUtil.SymbolExist(sRevitFamilytypeName, m_revitObj, familySymbol, OldUsage)) Then
                                familySymbol = CType(templateFamilySymbol.Duplicate(sRevitFamilytypeName), FamilySymbol)
                            End If
                            '  Search the parameters based on Type Name
                            If (Not familySymbol Is Nothing And iSection > 0) Then
                                Try
                                    ' A missing section number throws here, and the Catch
                                    ' below skips that row.
                                    Dim symbolToMap As SymbolSection = m_descMap.Item(iSection)
                                    ' Set the properties values
                                    Dim parameterIterator2 As Autodesk.Revit.DB.ParameterSetIterator = familySymbol.Parameters.ForwardIterator()
                                    parameterIterator2.Reset()
                                    Do While (parameterIterator2.MoveNext())
                                        Dim param As Object = parameterIterator2.Current
                                        If TypeOf param Is DB.Parameter Then
                                            Dim RevitParam As Autodesk.Revit.DB.Parameter
                                            RevitParam = CType(param, DB.Parameter)
                                            If (Not RevitParam Is Nothing) Then
                                                Try
                                                    If RevitParam.Definition.ParameterGroup.Equals(BuiltInParameterGroup.PG_STRUCTURAL_SECTION_GEOMETRY) OrElse RevitParam.Definition.ParameterGroup.Equals(BuiltInParameterGroup.PG_GEOMETRY) Then
                                                        If (RevitParam.Definition.ParameterType.Equals(DB.ParameterType.Length)) Then

                                                            Dim dRevitvalue As Double = RevitParam.AsDouble()
                                                            Dim dSIUnit As Double = dRevitvalue
                                                            Dim dfactor As Double = RevitUtil.ParameterUnitFactor(RevitParam, dSIUnit)
                                                            ' The match is by position. The index of the current
                                                            ' dimension among the numbers in the template type
                                                            ' name picks the number at the same index in the new
                                                            ' type name, so both names must list their
                                                            ' dimensions in the same order. An index beyond
                                                            ' dHights throws, and the Catch below skips just
                                                            ' that parameter.
                                                            Dim findIndex As Integer = RevitUtil.FindIndex(dSIUnit * dfactor, oneElement)
                                                            If (findIndex > -1) Then

                                                                ' The value written is the new dimension divided by
                                                                ' the unit factor, rescaled by dRevitvalue /
                                                                ' dSIUnit. While dSIUnit still equals dRevitvalue,
                                                                ' that ratio is 1 and only dHights(findIndex) /
                                                                ' dfactor is written.
                                                                RevitParam.[Set](dHights(findIndex) / dfactor * dRevitvalue / dSIUnit)
                                                            End If
                                                        End If
                                                    End If

                                                Catch ex As Exception
                                                    ' A parameter that fails to read or set is skipped,
                                                    ' and the remaining parameters of the same type are
                                                    ' still processed.
                                                    Continue Do
                                                End Try
                                            End If
                                        End If

                                    Loop
                                    ' The section points at the new type only after all its
                                    ' length parameters have been visited. A failure before
                                    ' this line leaves the mapping from MapSections in place.
                                    symbolToMap.SymbolName = sRevitFamilytypeName
                                    symbolToMap.uid = familySymbol.UniqueId
                                    m_descMap.Item(iSection) = symbolToMap
                                Catch ex As Exception
                                    Continue For
                                End Try
                            End If


                        Catch ex As Exception
                            Continue For
                        End Try


                    Catch ex As Exception
                        Continue For
                    End Try


                Next
            End If
            ProgressBar_SectionMapping.Value = 0
        End If

        ' Mapped beam and column types are registered under their uid so the grid offers them
        ' as choices. A repeated uid overwrites, and other usages are not listed.
        For iRow = 0 To iMax - 1
            Dim iSection As Integer = m_descMap.Keys(iRow)
            Dim sectionProp As SymbolSection = m_descMap.Item(iSection)

            If (Not String.IsNullOrEmpty(sectionProp.uid)) Then
                If (GsaComUtil.SectionUsage.SECTION_3D_COLUMN = sectionProp.Usage) Then
                    m_listLoadedColumnSymbols(sectionProp.uid) = sectionProp.SymbolName
                ElseIf (GsaComUtil.SectionUsage.SECTION_3D_BEAM = sectionProp.Usage) Then
                    m_listLoadedFramingSymbols(sectionProp.uid) = sectionProp.SymbolName
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Find the revit symbol type best suited for each section, and create one
    ''' Update m_descMap2D with symbolname and uid.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSymbolsFrom2DProp()
        Dim htSectionChangeFromTo As New Dictionary(Of String, String)
        Dim iMax As Integer
        Dim iRow As Integer
        Dim iSect As Integer
        Dim symbolSection As SymbolSection
        Dim usage As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage

        iMax = m_descMap2D.Count
        iRow = 0


        Me.Label_ProgressMessage.Text = "Mapping 2D Sections to Families.This may take several minutes..."
        Me.Refresh()
        Dim strSectionelement As String = ""
        ''If Entity is Design layer then applicable list becomes 1 instead of 2
        If (Me.RadioButton_DesLayer.Checked) Then
            m_gsaObj.SelType = GsaComUtil.EntType.ENTITY_ELEM
            strSectionelement = "MEMBER"
        Else
            ' 2D properties are mapped only on the design layer; the analysis layer leaves
            ' m_descMap2D unchanged.
            Exit Sub
        End If

        For iRow = 0 To iMax - 1
            Me.ProgressBar_SectionMapping.PerformStep()
            iSect = m_descMap2D.Keys(iRow)
            symbolSection = m_descMap2D.Item(iSect)
            'what is usage type of Section
            'if usage is not related to column or beam, not required to consider project Type and member type
            usage = m_gsaObj.SectionUsageType(True, strSectionelement, iSect, cbVer.GetItemText(cbVer.SelectedItem), cbInc.GetItemText(cbInc.SelectedItem), chkMemberType.Checked)
            symbolSection.Usage = usage
            If (GsaComUtil.SectionUsage.SECTION_EMPTY = usage) Then
                symbolSection.SymbolName = usage.ToString()
                m_descMap2D.Item(iSect) = symbolSection
            Else
                'do not check any undefined mapping 
                If (GsaComUtil.SectionUsage.UNDEF = usage) Then
                    symbolSection.SymbolName = usage.ToString()
                    m_descMap2D.Item(iSect) = symbolSection
                Else
                    Dim sheetName As String = ""
                    Dim bTypeOnly As Boolean = True

                    Dim sRevitSize As String = symbolSection.uid
                    Dim sFamily2D As String = RevitUtil.NameToRevit2D(symbolSection.GsaSecName, m_gsaObj, sheetName, bTypeOnly)

                    Dim sFilename As String = sheetName + ".rfa"
                    ' Both conditions are always evaluated. A failed load or an empty size
                    ' marks the property unmapped, and sRevitSize, which starts as the section
                    ' uid, is stored as its uid.
                    If (Not (RevitUtil.LoadFamilySymbol2D(m_revitObj, sFamily2D, sFilename, sRevitSize, Me.m_bOverRide)) Or String.IsNullOrEmpty(sRevitSize)) Then
                        symbolSection.SymbolName = "<Unmapped>"
                        symbolSection.uid = sRevitSize
                        m_descMap2D.Item(iSect) = symbolSection
                    Else
                        ' Area load case properties are listed as floors; every other mapped
                        ' 2D usage is listed as walls.
                        If (symbolSection.Usage = GsaComUtil.SectionUsage.SECTION_2D_LOAD_CASE_AREA) Then
                            Me.m_listLoadedFloorSymbols(sRevitSize) = sFamily2D
                        Else
                            Me.m_listLoadedWallSymbols(sRevitSize) = sFamily2D

                        End If
                        symbolSection.SymbolName = sFamily2D
                        symbolSection.uid = sRevitSize
                        Me.m_descMap2D.Item(iSect) = symbolSection
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds the current cross section list to the listview control 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateGrid()

        Dim iRow As Integer

        sectionGrid.Rows.Clear()

        For iRow = 0 To m_descMap.Count - 1

            Dim index As Integer = m_descMap.Keys(iRow)
            Dim symbolSection = m_descMap.Item(index)

            Dim rowIndex As Integer = Me.sectionGrid.Rows.Add

            ' The cells are read by position: columns 0 to 4 must stay in this order, with
            ' column 3 a combo box column.
            Dim secCell = CType(Me.sectionGrid(0, rowIndex), DataGridViewTextBoxCell)
            Dim gsaSecNameCell = CType(Me.sectionGrid(1, rowIndex), DataGridViewTextBoxCell)
            Dim gsaDescCell = CType(Me.sectionGrid(2, rowIndex), DataGridViewTextBoxCell)
            Dim revitFamilyCell = CType(Me.sectionGrid(3, rowIndex), DataGridViewComboBoxCell)
            Dim usageCell = CType(Me.sectionGrid(4, rowIndex), DataGridViewTextBoxCell)
            revitFamilyCell.MaxDropDownItems = 15
            secCell.Value = index
            gsaSecNameCell.Value = symbolSection.GsaSecName
            gsaDescCell.Value = symbolSection.GsaDesc

            ' The enum name is shown with spaces, e.g. SECTION_3D_BEAM shows as "SECTION 3D
            ' BEAM".
            usageCell.Value = symbolSection.Usage.ToString().Replace("_", " ")
            ' The current symbol name goes into the combo items first. The cell value set
            ' below must be one of its items, or the grid raises a DataError.
            revitFamilyCell.Items.Add(symbolSection.SymbolName)

            If symbolSection.Usage = Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.SECTION_3D_BEAM Then

                For Each family As String In Me.m_listLoadedFramingSymbols.Values()
                    revitFamilyCell.Items.Add(family)
                Next
            ElseIf symbolSection.Usage = Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.SECTION_3D_COLUMN Then

                For Each family As String In Me.m_listLoadedColumnSymbols.Values()
                    revitFamilyCell.Items.Add(family)
                Next
            End If

            revitFamilyCell.Value = symbolSection.SymbolName
        Next

        ' Column 0 holds Integer section numbers, so the sort is numeric.
        Me.sectionGrid.Sort(Me.sectionGrid.Columns(0), ListSortDirection.Ascending)
    End Sub

End Class
