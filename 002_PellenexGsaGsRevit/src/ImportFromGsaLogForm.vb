Imports System.Reflection
Imports System.IO
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure

Imports Pellenex.Gsa.DotNetHelpers

Imports WizardBase

''' <summary>
''' Progress dialog that runs one import or update from GSA into the active Revit document on first
''' activation. All options are copied from ImportFromGsaForm in the constructor.
''' </summary>
Public Class ImportFromGsaLogForm
    Private m_bMapUsingSID As Boolean = False
    Private m_bMapUsingCord As Boolean = False
    Private m_bMapUsingSIDCord As Boolean = False


    Private m_ToBeRotated As Dictionary(Of ElementId, RotationParameter)

    Private m_dataBuffer As Autodesk.Revit.UI.UIApplication = Nothing
    Private m_gsaObj As DotNetHelpers.GsaComUtil = Nothing
    Private m_revitObj As Autodesk.Revit.UI.UIApplication = Nothing

    Public m_sGsaFileName As String = ""

    Private m_DescMap As SortedList(Of Integer, SymbolSection)
    Private m_DescMap2D As SortedList(Of Integer, SymbolSection)
    Private m_mapLevels As SortedList(Of Double, String)

    Public m_listEntities As List(Of Integer)
    Public m_listEntities2D As List(Of Integer)

    Dim Origin As XYZ = Nothing
    Dim m_bDone As Boolean
    Dim m_sEnt As String
    Dim m_sBeamKey As String
    Dim m_nGrdPlanes As Integer

    Dim m_bUpdate As Boolean = True
    Dim m_bOrientationImport As Boolean = True

    Dim m_bLevelImport As Boolean = True
    Dim m_bLevelUpdate As Boolean = True
    Dim m_bGridImport As Boolean = True
    Dim m_bGridUpdate As Boolean = True

    Dim m_bUpdateSymbol As Boolean = True

    ''' <summary>
    ''' Overwritten by the tolerance from ImportFromGsaForm in the constructor. The same value is
    ''' used for elevations, grid points and member end points.
    ''' </summary>
    Dim m_TolCoorComparison As Double = 0.01 'tolerence value to compare cordinates

    Dim m_bframeImport As Boolean = True
    Dim m_bframeUpdate As Boolean = True
    Dim m_bwallImport As Boolean = True
    Dim m_bwallUpdate As Boolean = True
    Dim m_bslabImport As Boolean = True
    Dim m_bslabUpdate As Boolean = True
    Dim m_bslabForceUpdate As Boolean = False

    Dim m_bUpdateOrientation As Boolean = False
    Dim m_bUpdateSection As Boolean = False

    Private m_bColumnOrnChanged As Boolean
    Private m_bCurvedMembers As Boolean

    Private m_newBraces As Integer
    Private m_newColumns As Integer
    Private m_numGridLineUpdated As Integer

    Private m_sModifiedElemsList As String
    Private m_sDeletedElemsList As String
    Private m_sDeletedLevelsList As String
    Private m_sDeletedGridList As String

    Private m_numColsUpdated As Integer
    Private m_numBracesUpdated As Integer
    Private m_numSymbolChanges As Integer
    Private m_numBeamsUpdated As Integer
    Private m_UseDesignLayer As Boolean = True
    Private m_strV As String
    Private m_strI As String
    Private m_strH As String

    Private m_bIncludeDummy As Boolean
    Private m_bAlign As Boolean
    Private FloorFamilyGuid As String
    Private WallFamilyGuid As String
    Private m_bMapUsingSharedParam As Boolean
    Private m_bDelete As Boolean

    Private m_allElements As ElementSet
    Private m_FramingMap As SortedList(Of Integer, Element)
    Private m_LevelMap As SortedList(Of Integer, Level)
    Private m_GridMap As SortedList(Of Integer, Grid)

    ''' <summary>
    ''' One metre is 3.280839 feet, and Revit stores lengths internally in feet.
    ''' </summary>
    Private Const ConvertSItoRevit_Length As Double = 3.280839
    Private m_pt1commonGsa As New XYZ(0, 0, 0) 'XYZ to store given common point 1
    Private m_pt2commonGsa As New XYZ(0, 0, 0) 'XYZ to store given common point 2
    Private m_pt1commonRevit As New XYZ(0, 0, 0) 'XYZ to store given common point 1 (Revit Model)
    Private m_pt2commonRevit As New XYZ(0, 0, 0) 'XYZ to store given common point 2 (Revit Model)
    Private m_RevitShiftCoord As New XYZ(0, 0, 0) 'Import Shift coordinates

    Public m_GivenrotationAngle As Double = 0
    ''' <summary>
    ''' GSA entity number → Revit UniqueId, with an empty string for no match. It is filled only by
    ''' GetRevitEntity. DeleteInstance keeps every element whose UniqueId appears as a value here.
    ''' </summary>
    Private m_Framingelements As New SortedList(Of Integer, String)


    Public Sub New(ByRef dataBuffer As Autodesk.Revit.UI.UIApplication, ByRef gsaform As ImportFromGsaForm)
        InitializeComponent()

        CtrlLogExport.m_sLogFilename = gsaform.m_sLogFileName
        CtrlLogExport.m_bAutoSave = True

        m_ToBeRotated = New Dictionary(Of ElementId, RotationParameter)

        m_revitObj = dataBuffer
        m_gsaObj = gsaform.m_gsaObj
        m_DescMap = gsaform.m_descMap
        m_DescMap2D = gsaform.m_descMap2D
        m_listEntities = gsaform.m_listEntities
        m_listEntities2D = gsaform.m_listEntities2D
        m_bUpdate = gsaform.m_bUpdate

        m_bOrientationImport = gsaform.chkImportOrientation.Checked
        m_bLevelImport = gsaform.chkLevelImport.Checked
        m_bLevelUpdate = gsaform.chkLevelsUpdate.Checked

        m_bframeImport = gsaform.chkFrameImport.Checked
        m_bframeUpdate = gsaform.chkFramesUpdate.Checked
        m_bwallImport = gsaform.chkWallImport.Checked
        m_bwallUpdate = gsaform.chkWallsUpdate.Checked
        m_bslabImport = gsaform.chkSlabImport.Checked
        m_bslabUpdate = gsaform.chkSlabsUpdate.Checked
        m_bslabForceUpdate = gsaform.chkForceUpdate.Checked

        m_bUpdateOrientation = gsaform.chkOrientation.Checked
        m_bGridImport = gsaform.chkGridImport.Checked
        m_bGridUpdate = gsaform.chkGridUpdate.Checked
        m_bUpdateSection = gsaform.chkSections.Checked
        m_UseDesignLayer = gsaform.RadioButton_DesLayer.Checked
        m_strV = gsaform.cbVer.GetItemText(gsaform.cbVer.SelectedItem)
        m_strH = gsaform.cbHoz.GetItemText(gsaform.cbHoz.SelectedItem)
        m_strI = gsaform.cbInc.GetItemText(gsaform.cbInc.SelectedItem)
        m_bMapUsingCord = gsaform.rbCoordinate.Checked
        m_bMapUsingSID = gsaform.rbUseSID.Checked
        m_bMapUsingSIDCord = gsaform.rbCoordinateSID.Checked
        m_bMapUsingSharedParam = gsaform.chkMismatchID.Checked
        m_bIncludeDummy = gsaform.chkdummy.Checked
        m_RevitShiftCoord = gsaform.m_RevitShiftCoord

        m_bDelete = gsaform.chkdelete.Checked
        FloorFamilyGuid = gsaform.m_FloorFamilyGuid
        WallFamilyGuid = gsaform.m_WallFamilyGuid
        m_sGsaFileName = gsaform.m_sGsaFileName
        ' Elevations that the RevitUtil comparer treats as equal share one key, so only one level
        ' UniqueId is kept per elevation.
        m_mapLevels = New SortedList(Of Double, String)(RevitUtil.ElevationComparer())
        m_bDone = False

        ' Member layer by default. It is switched to the element layer below, and again in
        ' DoImport when the model SID says analysis.
        m_sEnt = "MEMB"
        m_sBeamKey = "MEMB"
        m_nGrdPlanes = 0

        If (m_UseDesignLayer = False) Then
            m_sEnt = "EL"
            m_sBeamKey = "EL_BEAM"
        End If

        m_FramingMap = New SortedList(Of Integer, Element)
        m_LevelMap = New SortedList(Of Integer, Level)
        m_GridMap = New SortedList(Of Integer, Grid)
        m_allElements = New ElementSet

        m_pt1commonGsa = gsaform.m_GsaCommonPt1
        m_pt2commonGsa = gsaform.m_GsaCommonPt2
        m_pt1commonRevit = gsaform.m_RevitCommonPt1
        m_pt2commonRevit = gsaform.m_RevitCommonPt2
        m_TolCoorComparison = gsaform.m_Tolerance
        m_GivenrotationAngle = gsaform.m_GivenrotationAngle

    End Sub

    Private Sub ImportFromGsaLogForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' Activated fires each time the form regains focus. The flag is set before DoImport, so
        ' re-activation while the import is running does not start it a second time.
        If m_bDone Then
            Return
        End If

        m_bDone = True

        ' Save and Close stay disabled for the whole run. DoImport has no handler here, so an
        ' exception escaping it leaves both buttons disabled.
        Me.CtrlLogExport.saveLogButton.Enabled = False
        Me.CtrlLogExport.closeButton.Enabled = False

        Me.DoImport()

        Me.CtrlLogExport.saveLogButton.Enabled = True
        Me.CtrlLogExport.closeButton.Enabled = True

    End Sub

    Private Sub DoImport()
        Cursor.Current = Cursors.WaitCursor

        'open log file
        If (System.IO.File.Exists(Me.CtrlLogExport.m_sLogFilename)) Then
            ' The previous log is loaded so this run appends to it rather than replacing it.
            Me.CtrlLogExport.logRichTextBox.LoadFile(Me.CtrlLogExport.m_sLogFilename)

            '--- put blank line to signify the end of previous output
            Me.CtrlLogExport.AppendRtf("________________________________________________________________________\par\par")
        End If

        ' Text goes through AppendRtf, so RTF control words such as \b, \b0, \par and \cfN set
        ' bold, paragraph breaks and colour.
        Me.CtrlLogExport.AppendRtf("\b Started\b0  " + System.DateTime.Now.ToString() + _
                                        "    - running " + Me.GetType().Assembly.GetName().Name.ToString() + _
                                        " " + Me.GetType().Assembly.GetName().Version.ToString() + _
                                        "\par")

        Dim pairs As New SortedList(Of String, String) 'Model Sid is stored in to "pairs" dictionary
        Dim bOK As Boolean = True
        ' On update, the model SID written by an earlier import decides the layer. It takes
        ' precedence over the layer chosen in the dialog.
        If (m_bUpdate) Then
            bOK = Me.m_gsaObj.ParseModelSid(pairs)

            ' A file without a readable SID is only reported here. Processing continues, and the
            ' SID is written below.
            If ((Not bOK) Or pairs.Count = 0) Then
                Me.CtrlLogExport.AppendRtf("\par\b File OR model was not exported from a GsRevit session")
            End If

            If (bOK) Then
                Dim layer As String = ""
                ' An absent "layer" key means the design layer. Only the exact text "analysis"
                ' selects the element layer.
                pairs.TryGetValue("layer", layer)

                ' When the layer is read from Model SID, need to override to Analysis layer.
                If String.Equals(layer, "analysis") Then
                    Me.CtrlLogExport.AppendRtf(" - ANALYSIS LAYER\par")
                    m_sEnt = "EL"
                    m_sBeamKey = "EL_BEAM"
                    Me.m_gsaObj.SelType = GsaComUtil.EntType.EntAnalysis
                Else
                    Me.CtrlLogExport.AppendRtf(" - DESIGN LAYER\par")
                    Me.m_gsaObj.SelType = GsaComUtil.EntType.EntDesign
                End If
            End If
        End If

        ' A fresh import, or an update with an unreadable SID, writes a new model SID and creates
        ' the shared parameters before any element is made.
        If ((Not m_bUpdate) OrElse (Not bOK)) Then
            Me.WriteModelSid()
            CreateSharedParameter()
        End If

        ' Backslashes are doubled so RTF does not read them as control words. For example,
        ' C:\m\a.gwb becomes C:\\m\\a.gwb.
        Dim sFilenameRTF As String = Me.m_sGsaFileName.Replace("\", "\\")

        If (Me.m_bUpdate) Then
            Me.CtrlLogExport.AppendRtf("\b Updating from \b0" + sFilenameRTF)
        Else
            Me.CtrlLogExport.AppendRtf("\b Importing from \b0" + sFilenameRTF)
        End If

        Me.CtrlLogExport.AppendRtf("\par \par")

        Dim pLoc As ProjectPosition = m_revitObj.ActiveUIDocument.Document.ActiveProjectLocation.GetProjectPosition(New XYZ(0, 0, 0))
        If (m_bAlign) Then
            Dim ptBase As IList(Of XYZ) = RevitUtil.GetProjectBasePoint(m_revitObj)
            Origin = New XYZ(ptBase(0).X - pLoc.EastWest, ptBase(0).Y - pLoc.NorthSouth, ptBase(0).Z)
        Else
            Origin = New XYZ(0, 0, 0)
        End If


        ' Every point created or compared below is offset by the shift taken from
        ' ImportFromGsaForm.
        Origin = m_RevitShiftCoord

        ' Unit factors must be set before any geometry is read, because m_cfactor and ChangeUnits
        ' depend on them.
        m_gsaObj.AssignUnitsCF()
        ' The highest grid-plane number, not a count. Loops run from 1 to this value and skip
        ' numbers that do not exist.
        m_nGrdPlanes = m_gsaObj.HighestGridPlane()
        Me.CtrlLogExport.ProgressBar_elem.Visible = True


        ' Deletion runs on a selection taken before anything changes. Grid lines go first, then
        ' levels, then instances.
        If (m_bUpdate) Then
            Me.SetSelection()
            If m_bDelete Then
                Me.DeleteGridLine()
                Me.DeleteLevel()
                Me.DeleteInstance()
            End If
        End If

        ' Re-collect after deletions, so m_allElements and the three maps hold no deleted elements
        ' for the matching and update steps that follow.
        Me.SetSelection()
        Me.ListFamilySymbols()

        ' Levels are created or moved before MapExistingLevels, so new levels are included in
        ' m_mapLevels. Wall, floor and frame creation look levels up in that map.
        Me.CheckLevels()
        Me.MapExistingLevels()
        Me.CheckGridLines()

        ' Elements come last because they depend on the level map and on the section SIDs written
        ' by ListFamilySymbols.
        Me.CheckElements()

        Dim sLogFilename As String = Me.CtrlLogExport.m_sLogFilename.Replace("\", "\\")

        Me.CtrlLogExport.AppendRtf("\par \par A copy of the log has been stored in " + sLogFilename + "\par")
        Me.CtrlLogExport.AppendRtf("\par \cf2 After clicking the 'Close' button, you may be warned against Revit Model errors. \par Please choose 'Unjoin Elements' in such an event \cf0")
        Me.CtrlLogExport.AppendRtf("\par Support:      mailto:support@vendor.example")
        Me.CtrlLogExport.AppendRtf("\par")
        Me.CtrlLogExport.AppendRtf("\par")
        Me.CtrlLogExport.AppendRtf("\b Completed\b0  " + System.DateTime.Now.ToString + "\par")

        Me.CtrlLogExport.ProgressBar_elem.Visible = False
        ' The GSA file is saved so the SIDs written during this run persist, then closed. m_gsaObj
        ' is not used for file access after this point.
        m_gsaObj.LogFeatureUsage("REVIT_IMP")
        m_gsaObj.GsaSaveFile("")
        m_gsaObj.GsaCloseFile()
    End Sub

    ''' <summary>
    ''' The Boolean passed to the framing and column helpers is True for the element layer and False
    ''' for the member layer.
    ''' </summary>
    Private Sub CreateSharedParameter()
        RevitUtil.CreateSharedParameterGridLine(m_revitObj)
        RevitUtil.CreateSharedParameterGridPlane(m_revitObj)

        If (String.Equals("MEMB", m_sEnt)) Then
            RevitUtil.CreateSharedParameterFraming(m_revitObj, False)
            RevitUtil.CreateSharedParameterColumn(m_revitObj, False)
        Else
            RevitUtil.CreateSharedParameterFraming(m_revitObj, True)
            RevitUtil.CreateSharedParameterColumn(m_revitObj, True)
        End If
        RevitUtil.CreateSharedParameterWallSlab(m_revitObj)
    End Sub

    ''' <summary>
    ''' Collects only the Revit elements that take part in matching and deletion. These are beams,
    ''' columns and braces; structural floors; walls that have an analytical model, are not
    ''' non-bearing and are not stacked; and every level and grid. The set is cleared first, so it
    ''' can be rebuilt after deletions.
    ''' </summary>
    Private Sub SetSelection()
        Me.m_allElements.Clear()
        Dim filterHost As New ElementClassFilter(GetType(HostObject))
        Dim filterCol As New ElementClassFilter(GetType(FamilyInstance))
        Dim filterFrm As New ElementClassFilter(GetType(Grid))
        Dim filterLvl As New ElementClassFilter(GetType(Level))

        Dim filterList As IList(Of ElementFilter) = New List(Of ElementFilter)()
        filterList.Add(filterHost)
        filterList.Add(filterCol)
        filterList.Add(filterFrm)
        filterList.Add(filterLvl)
        Dim filter As LogicalOrFilter = New LogicalOrFilter(filterList)

        Dim collector As New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        collector.WherePasses(filter)

        Dim iter As IEnumerator = collector.GetElementIterator
        iter.Reset()

        While (iter.MoveNext)
            If (TypeOf iter.Current Is FamilyInstance) Then
                Dim fsym As FamilyInstance = DirectCast(iter.Current, FamilyInstance)
                ' Other family instances, such as non-structural ones, are ignored.
                If (((fsym.StructuralType = StructuralType.Beam) Or (fsym.StructuralType = StructuralType.Column)) Or (fsym.StructuralType = StructuralType.Brace)) Then
                    Me.m_allElements.Insert(fsym)
                End If
            ElseIf (TypeOf iter.Current Is Floor) Then
                Dim Flr As Floor = TryCast(iter.Current, Floor)
                If (Flr.Category IsNot Nothing) Then
                    ' A floor is kept only when its structural flag is exactly 1. A missing
                    ' parameter excludes it.
                    Dim pStructure As Parameter = Flr.Parameter(BuiltInParameter.FLOOR_PARAM_IS_STRUCTURAL)
                    If (pStructure IsNot Nothing) Then
                        If (pStructure.AsInteger = 1) Then
                            Me.m_allElements.Insert(Flr)
                        End If
                    End If
                End If
            ElseIf (TypeOf iter.Current Is Wall) Then
                Dim wallElem As Wall = DirectCast(iter.Current, Wall)
                If (wallElem.Category IsNot Nothing) Then
                    If (RevitUtil.AnalyticalModelExist(wallElem)) Then
                        If ((wallElem.StructuralUsage <> StructuralWallUsage.NonBearing) And (wallElem.WallType.Kind <> WallKind.Stacked)) Then
                            Me.m_allElements.Insert(wallElem)
                        End If
                    End If
                End If
            ElseIf (TypeOf iter.Current Is Level) Then
                Dim Lvl As Level = TryCast(iter.Current, Level)
                Me.m_allElements.Insert(Lvl)
            ElseIf (TypeOf iter.Current Is Grid) Then
                Dim gridElem As Grid = DirectCast(iter.Current, Grid)
                Me.m_allElements.Insert(gridElem)

            End If
        End While

        ' These maps are keyed by GSA number and used when mapping by shared parameter is on.
        m_FramingMap = RevitUtil.GetFamilyInstanceMap(m_allElements)
        m_LevelMap = RevitUtil.GetLevelInstanceMap(m_allElements)
        m_GridMap = RevitUtil.GetGridInstanceMap(m_allElements)
    End Sub

    ''' <summary>
    ''' Example for the element layer: {RVT:{filename:C:\m\a.gwb}{action:import}{layer:analysis}}.
    ''' The layer tag is written only for the element layer, and DoImport reads it back to choose
    ''' the layer on the next update.
    ''' </summary>
    Private Sub WriteModelSid()
        Dim modelsid As String = ""

        ' GetFullPath throws for an empty or invalid file name.
        Dim filename_wo_unc As String = System.IO.Path.GetFullPath(m_sGsaFileName)
        modelsid += "{RVT:"
        modelsid += "{filename:" & filename_wo_unc & "}"
        modelsid += "{action:import}"
        If (m_sEnt.Equals("EL")) Then
            modelsid += "{layer:analysis}"
        End If
        modelsid += "}"
        m_gsaObj.SetModelSid(modelsid)
    End Sub

    ''' <summary>
    ''' First resolve every GSA entity, which fills m_Framingelements with matched UniqueIds. Then
    ''' delete each collected frame, wall or floor whose UniqueId was not matched, but only when
    ''' updating that category is enabled. Levels and grids are never deleted here.
    ''' </summary>
    Private Sub DeleteInstance()
        For Each elem As Integer In m_listEntities
            Me.GetRevitEntity(m_sEnt, elem)
        Next

        For Each ele As Element In m_allElements

            Dim bExtraCheck As Boolean = False

            If (TypeOf ele Is FamilyInstance And m_bframeUpdate) Then
                bExtraCheck = True
            End If

            If (TypeOf ele Is Wall And m_bwallUpdate) Then
                bExtraCheck = True
            End If
            If (TypeOf ele Is Floor And m_bslabUpdate) Then
                bExtraCheck = True
            End If
            If (bExtraCheck) Then
                ' ContainsValue is a linear scan, so this check costs one pass over the cache per
                ' collected element.
                If (Me.m_Framingelements.ContainsValue(ele.UniqueId) = False) Then
                    Try
                        ' The id is read before Delete, because the element cannot be queried
                        ' afterwards. A failed delete is ignored and nothing is logged.
                        Dim id As Integer = ele.Id.IntegerValue

                        Me.m_revitObj.ActiveUIDocument.Document.Delete(ele.Id)

                        Me.CtrlLogExport.AppendRtf("Revit deleted entity Id:  " & id.ToString() + "\par")
                    Catch ex As Exception
                    End Try
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Finds the Revit level for a GSA grid plane. It tries the stored SID first, then the
    ''' shared-parameter map if enabled, then any collected level within tolerance of the plane's
    ''' elevation. It returns Nothing when the plane cannot be read or nothing matches.
    ''' </summary>
    Private Function CheckLevelExist(ByVal Grid As Integer) As Level
        Dim smName As String = ""
        Dim sLinkId As String = ""
        Dim dElev As Double = 0
        If (Not m_gsaObj.GridPlane(Grid, smName, sLinkId, dElev)) Then
            Return Nothing
        End If

        ' Elevation is rounded to four decimals after unit conversion, then offset. With m_cfactor
        ' 2 and Origin.Z 1, a GSA elevation of 3.123456 gives 6.2469 + 1 = 7.2469.
        dElev = Math.Round(dElev * m_gsaObj.m_cfactor, 4) + Origin.Z
        Dim lvl As Level = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(sLinkId), Level)

        If (lvl IsNot Nothing) Then
            Return lvl
        ElseIf m_bMapUsingSharedParam Then
            If m_LevelMap.TryGetValue(Grid, lvl) Then
                Return lvl
            End If
        End If

        ' Elevation fallback: the first level within tolerance is returned, even if a closer one
        ' comes later.
        For Each Ele As Element In m_allElements
            If TypeOf Ele Is Level Then
                Dim eleLevel As Level = DirectCast(Ele, Level)

                If RevitUtil.IsEqual(eleLevel.Elevation, dElev, m_TolCoorComparison) Then
                    Return eleLevel
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes levels that carry the GSA shared parameter but are no longer referenced by any GSA
    ''' grid plane. Levels not in m_LevelMap are never deleted. The cost is levels × grid planes.
    ''' </summary>
    Private Sub DeleteLevel()
        If Not m_bLevelUpdate Then
            Return
        End If

        Dim nGrds As Integer = m_gsaObj.HighestGridPlane()
        For Each sytColl As KeyValuePair(Of Integer, Level) In m_LevelMap
            Dim iKey As Integer = sytColl.Key
            Dim lvl As Level = sytColl.Value

            Dim bfound As Boolean = False
            For iGrid As Integer = 1 To nGrds

                If Not m_gsaObj.GridPlaneExists(iGrid) Then
                    Continue For
                End If

                Dim sGrid As String = ""
                Dim smName As String = ""
                Dim dElev As Double = 0
                If Not m_gsaObj.GridPlane(iGrid, sGrid, smName, dElev) Then
                    Continue For
                Else
                    ' The third out argument of GridPlane is compared with the level UniqueId.
                    If smName.Equals(lvl.UniqueId) Then
                        bfound = True
                        Exit For
                    ElseIf m_bMapUsingSharedParam.Equals(True) Then
                        If m_gsaObj.GridPlaneExists(iKey) Then
                            bfound = True
                            Exit For
                        End If
                    End If
                End If

            Next

            ' The element is re-fetched and type-checked before deletion, so an id that no longer
            ' resolves to a level is left alone.
            If (Not bfound) Then
                Dim lvlElem As Element = Me.m_revitObj.ActiveUIDocument.Document.GetElement(lvl.Id)
                If (TypeOf lvlElem Is Level) Then
                    Me.m_revitObj.ActiveUIDocument.Document.Delete(lvl.Id)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes grids in m_GridMap whose UniqueId is not the SID of any existing GSA grid line. With
    ''' shared-parameter mapping, a grid whose number is still a GSA grid line is kept.
    ''' </summary>
    Private Sub DeleteGridLine()
        If (m_bGridUpdate = False) Then
            Return
        End If

        Dim iHighestGL As Integer = m_gsaObj.HighestGridLine
        For Each dictCollGL As KeyValuePair(Of Integer, Grid) In m_GridMap

            Dim iKey As Integer = dictCollGL.Key
            Dim GridLine As Grid = dictCollGL.Value

            Dim flagGL As Boolean = True
            For iGridGSA As Integer = 1 To iHighestGL

                If (m_gsaObj.GridLineExists(iGridGSA)) Then

                    Dim sPair As String = m_gsaObj.GridLineSid(iGridGSA)
                    If sPair.Equals(GridLine.UniqueId) Then
                        flagGL = False
                        Exit For
                    End If
                End If
            Next

            If flagGL.Equals(True) Then
                If m_bMapUsingSharedParam.Equals(True) Then
                    If m_gsaObj.GridLineExists(iKey) Then
                        Continue For
                    End If
                End If

                Dim gridElem As Element = Me.m_revitObj.ActiveUIDocument.Document.GetElement(GridLine.Id)
                If (TypeOf gridElem Is Grid) Then
                    Me.m_revitObj.ActiveUIDocument.Document.Delete(GridLine.Id)
                    ' Example of the accumulated text: " 3 7" after grids 3 and 7 are deleted.
                    m_sDeletedGridList = m_sDeletedGridList & " " & iKey.ToString
                End If
            End If

        Next
    End Sub

    '--- retrieve section properties and add a line to the log
    Private Sub ListFamilySymbols()

        ' Writes the section SID back to GSA for every mapped section, but logs only newly
        ' imported ones. A section with an empty uid has no family type. GetFamilySymbol rejects
        ' it later, so entities using it are not built.
        Dim bnotimported As Boolean = False
        ' One progress step per 1D and per 2D section.
        Me.CtrlLogExport.ProgressBar_elem.Maximum = m_DescMap.Count + m_DescMap2D.Count

        Me.CtrlLogExport.AppendRtf("\par \par\b Checking Sections \b0 \par")

        For Each Key As Integer In m_DescMap.Keys
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            Dim sym As SymbolSection = m_DescMap.Item(Key)
            Me.m_gsaObj.SetSectionSid(Key, sym.uid, sym.Usage, False, False)

            If sym.newlyImported Then
                If (String.IsNullOrEmpty(sym.uid)) Then
                    bnotimported = True
                    Me.CtrlLogExport.AppendRtf("\cf6 GSA section " + Key.ToString + " Name :- '" + sym.GsaSecName + " Description :- '" + sym.GsaDesc + " not mapped in mapping.db3 .\cf0 \par")
                Else
                    Me.CtrlLogExport.AppendRtf("GSA section " + Key.ToString + " Name:- '" + sym.GsaSecName + " Description:- '" + sym.GsaDesc + "' translated to " + sym.SymbolName + ".\par")
                End If
            End If
        Next

        For Each Key As Integer In m_DescMap2D.Keys
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            Dim sym As SymbolSection = m_DescMap2D.Item(Key)
            Me.m_gsaObj.SetSectionSid2D(Key, sym.uid, sym.Usage)

            If sym.newlyImported Then
                If (String.IsNullOrEmpty(sym.uid)) Then
                    bnotimported = True
                    Me.CtrlLogExport.AppendRtf("\cf6 GSA 2D element " + Key.ToString + " Name :- '" + sym.GsaSecName + " Description :- '" + sym.GsaDesc + " not mapped in mapping.db3 .\cf0 \par")
                Else
                    Me.CtrlLogExport.AppendRtf("GSA 2D element " + Key.ToString + " Name:- '" + sym.GsaSecName + " Description:- '" + sym.GsaDesc + "' translated to " + sym.SymbolName + ".\par")
                End If
            End If
        Next


        Me.CtrlLogExport.ProgressBar_elem.Value = 0


        If bnotimported Then
            Me.CtrlLogExport.AppendRtf("\cf6 If a GSA Section has an eqvt. Family Type as '<Unmapped>', then elements referring to that section will not be translated \cf0 \par")
        End If

        Me.CtrlLogExport.AppendRtf("\b Done. \b0 \par")
    End Sub

    ''' <summary>
    ''' All levels in the document are included, not only the collected ones. When two levels share
    ''' an elevation key, the one enumerated last wins.
    ''' </summary>
    Private Sub MapExistingLevels()
        'Built map of all levels, selected or not (in case a level becomes unused)

        Dim colLvls As New FilteredElementCollector(Me.m_revitObj.ActiveUIDocument.Document)
        colLvls.OfClass(GetType(Level))
        Dim iter As IEnumerator = colLvls.GetEnumerator
        iter.Reset()
        While (iter.MoveNext)
            If (TypeOf iter.Current Is Level) Then
                Dim lvl = DirectCast(iter.Current, Level)
                If lvl IsNot Nothing Then
                    Me.m_mapLevels(lvl.Elevation) = CStr(lvl.UniqueId)
                End If
            End If
        End While

    End Sub

    ''' <summary>
    ''' Grid planes are processed in number order. Whether each found level is moved, or each
    ''' missing one is created, depends on the level update and import flags checked inside
    ''' UpdateLevel and CreateLevel.
    ''' </summary>
    Private Sub CheckLevels()
        Dim nGrds As Integer = m_nGrdPlanes
        Dim gs As Integer

        Me.CtrlLogExport.AppendRtf("\par \b Checking Levels... \b0 \par")

        Me.CtrlLogExport.ProgressBar_elem.Maximum = nGrds

        For gs = 1 To nGrds

            '--- GRID PLANE
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            '--- check if this level has been previously synched before
            Dim lvl As Level = CheckLevelExist(gs)
            Dim sGrid As String = ""
            Dim smName As String = ""
            Dim dElev As Double = 0
            If Not m_gsaObj.GridPlane(gs, sGrid, smName, dElev) Then
                Continue For
            End If

            dElev = Math.Round(dElev * m_gsaObj.m_cfactor, 4) + Origin.Z
            If (lvl IsNot Nothing) Then
                '--- level exists, update it
                Me.UpdateLevel(sGrid, lvl, dElev, gs)
                '--- else - create a new level
            Else
                Me.CreateLevel(gs, sGrid, dElev)
            End If

        Next

        Me.CtrlLogExport.ProgressBar_elem.Value = 0
        Me.CtrlLogExport.AppendRtf("\b Done. \b0 \par")

    End Sub

    ''' <summary>
    ''' Moves the level vertically by the difference from the target elevation. For example, a level
    ''' at 10.0 with a target of 10.5 is moved by (0, 0, 0.5). Changes within tolerance are ignored.
    ''' </summary>
    Private Sub UpdateLevel(grPlaneName As String, lvl As Level, elevation As Double, iGrid As Integer)
        If Not m_bLevelUpdate Then
            Return
        End If

        Dim lvlId As ElementId
        Try
            If lvl Is Nothing Then
                Me.CtrlLogExport.AppendRtf("Error updating from Grid Plane " & grPlaneName & "\par")
                Return
            End If

            lvlId = lvl.Id
            If Not Utils.IsApproxEqual(lvl.Elevation, elevation, m_TolCoorComparison) Then
                Dim dDelta As Double = elevation - lvl.Elevation
                Dim xyz As XYZ = New XYZ(0, 0, dDelta)
                ElementTransformUtils.MoveElement(Me.m_revitObj.ActiveUIDocument.Document, lvlId, xyz)
                Me.CtrlLogExport.AppendRtf(lvl.Name + " has been updated\par")
            End If
        Catch ex As Exception
            Me.CtrlLogExport.AppendRtf("Error updating from Grid Plane " + grPlaneName + "\par")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the level, names it, and links it both ways: the GSA SID holds the level UniqueId,
    ''' and the level's shared parameter holds the grid-plane number.
    ''' </summary>
    Private Sub CreateLevel(iGrid As Integer, gridName As String, elevation As Double)
        Dim revLvl As Level
        Dim sLevelName As String
        If Not m_bLevelImport Then
            Return
        End If

        Try
            revLvl = Nothing
            revLvl = Level.Create(Me.m_revitObj.ActiveUIDocument.Document, elevation)
            If revLvl Is Nothing Then
                Return
            End If

            sLevelName = LevelUniqueName(gridName, iGrid)

            ' A rejected name is ignored, and the level keeps the name Revit gave it.
            Try
                revLvl.Name = sLevelName
            Catch ex As Exception

            End Try

            m_gsaObj.SetSid("GRID_PLANE", iGrid, revLvl.UniqueId)
            If revLvl IsNot Nothing Then
                RevitUtil.SetParameter(revLvl, RevitUtil.GSAParameter.GSA_Grid_Plane, iGrid)
            End If

            '--- output to the log
            Me.CtrlLogExport.AppendRtf("GSA Grid Plane '" + gridName + "' imported \par")

        Catch ex As Exception
            Me.CtrlLogExport.AppendRtf("\cf6 Error creating Level from Grid Plane " + iGrid.ToString + "\cf0 \par")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the plane name, or "Grid Plane &lt;n&gt;" when the name is empty. Each level in
    ''' m_mapLevels whose name equals the current candidate adds a "Copy of " prefix. For example,
    ''' "Level 1" becomes "Copy of Level 1".
    ''' </summary>
    Private Function LevelUniqueName(gridName As String, gridRef As Integer) As String
        Dim levelName As String

        If String.IsNullOrEmpty(gridName) Then
            levelName = "Grid Plane " + gridRef.ToString
        Else
            levelName = gridName
        End If

        For Each lvlId As String In m_mapLevels.Values
            Dim lvl As Level = DirectCast(m_revitObj.ActiveUIDocument.Document.GetElement(lvlId), Level)
            If String.Equals(lvl.Name, levelName) Then
                levelName = "Copy of " + lvl.Name
            End If
        Next

        Return levelName
    End Function


    ''' <summary>
    ''' In update mode, a grid line is updated when its SID resolves to a Revit grid, or, with
    ''' shared-parameter mapping, when a grid carries its number. Otherwise it is created. A fresh
    ''' import always creates.
    ''' </summary>
    Private Sub CheckGridLines()

        Dim gl As Integer
        Dim nGridL As Integer

        nGridL = m_gsaObj.HighestGridLine
        Me.CtrlLogExport.ProgressBar_elem.Maximum = nGridL

        Me.CtrlLogExport.AppendRtf("\par \b Checking Grid Lines... \b0 \par")

        For gl = 1 To nGridL
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            '--- get GSA grid Line definition
            If m_gsaObj.GridLineExists(gl) Then

                '--- check if this Gridline has been previously synched before
                If m_bUpdate Then
                    Dim sPair As String = ""
                    sPair = m_gsaObj.GridLineSid(gl)

                    Dim gridObj As Grid = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(sPair), Grid)

                    '--- ELEMENT ALREADY DEFINED, UPDATE IT
                    If gridObj IsNot Nothing Then
                        Me.UpdateGridLine(gl)
                    Else
                        'Grid based on the Mapping Id is already mapped
                        If (m_bMapUsingSharedParam) Then
                            If (Me.m_GridMap.TryGetValue(gl, gridObj)) Then
                                Me.UpdateGridLine(gl)
                            Else
                                Me.CreateGrid(gl)
                            End If
                        Else
                            Me.CreateGrid(gl)
                        End If
                    End If

                Else
                    Me.CreateGrid(gl)
                End If
            End If
        Next

        '--- done
        Me.CtrlLogExport.ProgressBar_elem.Value = 0
        Me.CtrlLogExport.AppendRtf("\b Done. \b0 \par")

    End Sub


    ''' <summary>
    ''' A line cannot become an arc, or an arc a line, in place. Such a change is logged as "Cannot
    ''' update".
    ''' </summary>
    Private Function UpdateGridLine(ByRef iGridGSA As Integer) As Boolean
        If Not m_bGridUpdate Then
            Return False
        End If

        Dim smSID As String = ""
        Dim sName As String = ""
        Dim bArc As Boolean = False
        Dim x, y As Double
        Dim r, dAng1, dAng2 As Double

        If Not m_gsaObj.GridLine(iGridGSA, sName, bArc, smSID, x, y, r, dAng1, dAng2) Then
            Return False
        End If

        Dim gridElem As Grid = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(smSID), Grid)
        If m_bMapUsingSharedParam AndAlso gridElem Is Nothing Then
            Me.m_GridMap.TryGetValue(iGridGSA, gridElem)
        End If

        If gridElem Is Nothing Then
            Me.CtrlLogExport.AppendRtf("Error updating from Grid Line " & iGridGSA.ToString() & "\par")
            Return False
        End If

        If Not Object.Equals(gridElem.IsCurved, bArc) Then
            Me.CtrlLogExport.AppendRtf("\cf6 Cannot update from Grid Line " & iGridGSA.ToString() & "\cf0 \par")
            Return False
        End If

        Dim nUpdated As Integer = 0

        ' Angles in radians and the shift in GSA units, as in CreateGrid.
        dAng1 *= Math.PI / 180
        dAng2 *= Math.PI / 180
        x += Origin.X / m_gsaObj.m_cfactor
        y += Origin.Y / m_gsaObj.m_cfactor

        ' Only a translation is applied. The grid is moved so that its first end point meets the
        ' GSA start point.
        If TypeOf gridElem.Curve Is Line Then
            UpdateGridLine_Line(x, y, dAng1, r, gridElem)
        ElseIf TypeOf gridElem.Curve Is Arc Then
            UpdateGridLine_Arc(x, y, dAng1, dAng2, r, gridElem)
        End If

        If nUpdated <> 0 Then
            Me.CtrlLogExport.AppendRtf("Grid " + gridElem.Name + " has been updated. \par")
        End If

        Return False
    End Function

    ''' <summary>
    ''' Creates a straight or arc grid from the GSA definition. The SID and shared parameter are
    ''' written only when creation succeeds.
    ''' </summary>
    Private Function CreateGrid(ByRef iGrid As Integer) As Boolean
        If Not m_bGridImport Then
            Return False
        End If

        Dim smSID As String = ""
        Dim sName As String = ""
        Dim bArc As Boolean = False
        Dim x, y As Double
        Dim r, dAng1, dAng2 As Double

        If Not Me.m_gsaObj.GridLine(iGrid, sName, bArc, smSID, x, y, r, dAng1, dAng2) Then
            Return False
        End If

        ' GSA angles are in degrees. For example, 90 becomes π/2 ≈ 1.5708.
        dAng1 *= Math.PI / 180
        dAng2 *= Math.PI / 180

        Dim gridline As Grid = Nothing
        If bArc Then
            ' The offset applies to X and Y only, because grids are planar. Origin is in feet,
            ' while x and y are still in GSA units.
            Dim x0 As Double = x + Origin.X / m_gsaObj.m_cfactor
            Dim y0 As Double = y + Origin.Y / m_gsaObj.m_cfactor
            gridline = RevitUtil.CreateGridLine_Arc(x0, y0, dAng1, dAng2, r, Me.m_revitObj, Me.m_gsaObj)
        Else
            Dim x0 As Double = x + Origin.X / m_gsaObj.m_cfactor
            Dim y0 As Double = y + Origin.Y / m_gsaObj.m_cfactor
            gridline = RevitUtil.CreateGridLine_Line(x0, y0, r, dAng1, Me.m_revitObj, Me.m_gsaObj)
        End If

        If gridline IsNot Nothing Then
            Me.m_gsaObj.SetSid("GRID_LINE", iGrid, gridline.UniqueId)
            Me.CtrlLogExport.AppendRtf("Imported GSA Grid Line " + sName + " as  Grid " + gridline.Name + "\par")
            RevitUtil.SetParameter(gridline, RevitUtil.GSAParameter.GSA_Grid_Line, iGrid)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The start point is scaled by m_cfactor before comparison. With m_cfactor 2, (1, 2) becomes
    ''' (2, 4, 0).
    ''' </summary>
    Private Function UpdateGridLine_Line(ByRef X As Double, ByRef Y As Double, ByRef theta As Double, ByRef len As Double, ByRef grid As Grid) As Boolean
        Dim p2 As New XYZ
        Dim p3 As New XYZ


        Dim newX As Double = X + (len * Math.Cos(theta))
        Dim newY As Double = Y + (len * Math.Sin(theta))

        p2 = New XYZ(X, Y, 0)
        p3 = New XYZ(newX, newY, 0)

        p2 = p2 * m_gsaObj.m_cfactor
        p3 = p3 * m_gsaObj.m_cfactor

        Dim gridCurve As Line = DirectCast(grid.Curve, Line)
        If Not RevitUtil.CompareXYZ(p2, gridCurve.GetEndPoint(0), m_TolCoorComparison) Then
            Try
                Dim translate As New XYZ
                translate = p2 - gridCurve.GetEndPoint(0)
                grid.Location.Move(translate)

            Catch ex2 As Exception
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Arc end points lie at centre + radius·(cos θ, sin θ). With centre (0, 0), radius 5 and θ1 =
    ''' 0, the first end is (5, 0). Only that first end is compared.
    ''' </summary>
    Private Function UpdateGridLine_Arc(ByRef X_center As Double, ByRef Y_center As Double, ByRef theta1 As Double, ByRef theta2 As Double, ByRef radius As Double, ByRef grid As Grid) As Boolean
        Dim p1 As New XYZ
        Dim p2 As New XYZ

        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim Y2 As Double

        X1 = X_center + (radius * Math.Cos(theta1))
        Y1 = Y_center + (radius * Math.Sin(theta1))
        X2 = X_center + (radius * Math.Cos(theta2))
        Y2 = Y_center + (radius * Math.Sin(theta2))

        Dim tol As Double = m_TolCoorComparison

        p1 = New XYZ(X1, Y1, 0)
        p2 = New XYZ(X2, Y2, 0)
        p1 = p1 * m_gsaObj.m_cfactor
        p2 = p2 * m_gsaObj.m_cfactor
        Dim gridArc As Arc = DirectCast(grid.Curve, Arc)
        If Not RevitUtil.CompareXYZ(p1, gridArc.GetEndPoint(0), tol) Then
            Try
                Dim translate As New XYZ
                translate = p1 - gridArc.GetEndPoint(0)
                grid.Location.Move(translate)

            Catch ex2 As Exception
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps a GSA point into the Revit frame using the two pairs of common points and the given
    ''' rotation. ByRef is needed because a new XYZ replaces the argument.
    ''' </summary>
    Private Sub ShiftCoordinateToRevit(ByRef obj As XYZ)
        obj = GsRevit.RevitUtil.ShiftedCoordinateToRevit(Me.m_gsaObj, obj, m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle)
    End Sub


    Private Sub ShiftCoordinateToRevit(ByRef obj As IList(Of IList(Of XYZ)))
        For i As Integer = 0 To obj.Count - 1
            For j As Integer = 0 To obj(i).Count - 1
                obj(i)(j) = GsRevit.RevitUtil.ShiftedCoordinateToRevit(Me.m_gsaObj, obj(i)(j), m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The array must hold at least three values. X, Y and Z are overwritten in place.
    ''' </summary>
    Private Sub ShiftCoordinateToRevit(ByRef obj As Double())
        Dim pt1 As New XYZ(obj(0), obj(1), obj(2))
        pt1 = GsRevit.RevitUtil.ShiftedCoordinateToRevit(Me.m_gsaObj, pt1, m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle)
        obj(0) = pt1.X
        obj(1) = pt1.Y
        obj(2) = pt1.Z
    End Sub

    '--- return the Revit element UniqueId for a given GSA Element or Member
    Private Function GetRevitEntity(ent As String, iElem As Integer) As String
        ' Results are cached per GSA number, so each entity is looked up once per run.
        ' DeleteInstance fills this cache first, and CheckElements then reuses it. Every path
        ' below adds exactly one entry, and this early return keeps Add from ever meeting a
        ' duplicate key.
        If m_Framingelements.ContainsKey(iElem) Then
            Return Me.m_Framingelements.Item(iElem)
        End If

        Dim iProp As Integer = 0
        Dim sName As String = ""
        Dim nMat As Integer = 1
        Dim sMatName As String = ""
        Dim dInc As Double = 0

        Dim sNodes As String = ""
        Dim arrNodes As List(Of String) = Nothing
        Dim arrArcNodes As List(Of Double()) = Nothing
        Dim arcNodes As List(Of Integer) = Nothing
        Dim sTopo As String = Nothing

        Dim eElemType As GsaComUtil.ElemType = CType(202, GsaComUtil.ElemType)
        Dim mtype As GsaComUtil.MembType = CType(2, GsaComUtil.MembType)
        Dim unused_string As String = ""
        Dim sSectName As String = ""

        ' The fourth out argument is used below as the Revit UniqueId of the linked element.
        If String.Equals("MEMB", ent) Then
            m_gsaObj.Member(iElem, sName, nMat, sMatName, sTopo, iProp, dInc, arrNodes, arrArcNodes, mtype, unused_string, sSectName)
        Else
            m_gsaObj.Elem1d(iElem, sName, nMat, sMatName, arcNodes, iProp, dInc, arrNodes, arrArcNodes, eElemType, sNodes)
        End If

        Dim arrayNodes As List(Of List(Of Integer)) = Nothing 'find array size
        Dim arrayArcNode As List(Of List(Of Integer)) = Nothing
        Dim orderdNodeList As List(Of Integer) = Nothing
        m_gsaObj.StringTolist(sTopo, arrayNodes, orderdNodeList, arrayArcNode)


        ' Arc nodes returned by Elem1d are added as an extra node list.
        If arcNodes IsNot Nothing Then
            If arcNodes.Count > 0 Then
                arrayNodes.Add(arcNodes)
            End If
        End If

        Dim nodeList As New List(Of Integer)
        For Each lst As List(Of Integer) In arrayNodes
            For Each node As Integer In lst
                nodeList.Add(node)
            Next
        Next

        '--- matching by ID or coordinates
        Dim elem As Element = Nothing

        If m_bMapUsingCord OrElse m_bMapUsingSIDCord Then
            '--- find Element with same coordinates as member

            If nodeList.Count < 2 Then
                ' Entities with fewer than two nodes cannot be matched by coordinates. They are
                ' cached as unmatched so later calls return at once.
                m_Framingelements.Add(iElem, "")
                Return ""
            End If

            ' Only straight two-node frames are matched by geometry. SID+coordinate mode, 2D
            ' members and polylines with more than two nodes all fall back to the stored link.
            If m_bMapUsingSIDCord OrElse RevitUtil.Is2D(mtype) OrElse nodeList.Count > 2 Then
                elem = Me.m_revitObj.ActiveUIDocument.Document.GetElement(sMatName)

                If m_bMapUsingSharedParam AndAlso elem Is Nothing Then
                    Me.m_FramingMap.TryGetValue(iElem, elem)
                End If

                Dim sElemId As String = ""
                If elem IsNot Nothing Then
                    sElemId = elem.UniqueId
                End If
                m_Framingelements.Add(iElem, sElemId)
                Return sElemId
            Else

                'Implement only for Frames
                Dim stX As Double = 0
                Dim stY As Double = 0
                Dim stZ As Double = 0

                Dim stNode As Double() = m_gsaObj.ExtractNodeCoor(nodeList.Item(0))

                ' Order matters. The node is shifted and rotated in GSA units, then converted to
                ' Revit units. The same order is used wherever node coordinates are read in this
                ' class.
                ShiftCoordinateToRevit(stNode)
                m_gsaObj.ChangeUnits(stNode)
                stX = stNode(0) + Origin.X
                stY = stNode(1) + Origin.Y
                stZ = stNode(2) + Origin.Z

                Dim enX As Double = 0
                Dim enY As Double = 0
                Dim enZ As Double = 0

                Dim enNode As Double() = m_gsaObj.ExtractNodeCoor(nodeList.Item(1))

                ShiftCoordinateToRevit(enNode)
                m_gsaObj.ChangeUnits(enNode)
                enX = enNode(0) + Origin.X
                enY = enNode(1) + Origin.Y
                enZ = enNode(2) + Origin.Z

                ' The first collected family instance whose two analytical end points match wins.
                ' Other candidates are not checked for ambiguity.
                For Each ele As Element In m_allElements

                    If TypeOf ele Is FamilyInstance Then
                        Dim arrayPt As IList(Of IList(Of XYZ)) = Nothing
                        Dim arrayPtUp As IList(Of IList(Of XYZ)) = Nothing
                        Dim arrayPtDn As IList(Of IList(Of XYZ)) = Nothing
                        Dim pTopPlane As XYZ = Nothing
                        Dim pBtmPlane As XYZ = Nothing
                        Dim fInst As FamilyInstance = DirectCast(ele, FamilyInstance)
                        Dim message As String = ""
                        If RevitUtil.GetAnalyticalCoor(fInst, arrayPt, arrayPtUp, arrayPtDn, pTopPlane, pBtmPlane, message) Then
                            Dim arrangedPt As New List(Of XYZ)

                            For Each list1 As IList(Of XYZ) In arrayPt
                                For Each pt As XYZ In list1
                                    arrangedPt.Add(pt)
                                Next
                            Next

                            If arrangedPt.Count = 2 Then

                                Dim pt1 As XYZ = arrangedPt.Item(0)
                                Dim pt2 As XYZ = arrangedPt.Item(1)
                                ' Each axis is compared on its own, so the tolerance is a box
                                ' rather than a sphere. With tolerance 0.01, a point off by 0.009
                                ' on all three axes still matches.
                                Dim cmp1 As Boolean = RevitUtil.IsEqual(pt1.X, stX, m_TolCoorComparison)
                                Dim cmp2 As Boolean = RevitUtil.IsEqual(pt1.Y, stY, m_TolCoorComparison)
                                Dim cmp3 As Boolean = RevitUtil.IsEqual(pt1.Z, stZ, m_TolCoorComparison)

                                Dim cmp4 As Boolean = RevitUtil.IsEqual(pt2.X, enX, m_TolCoorComparison)
                                Dim cmp5 As Boolean = RevitUtil.IsEqual(pt2.Y, enY, m_TolCoorComparison)
                                Dim cmp6 As Boolean = RevitUtil.IsEqual(pt2.Z, enZ, m_TolCoorComparison)

                                If cmp1 AndAlso cmp2 AndAlso cmp3 AndAlso cmp4 AndAlso cmp5 AndAlso cmp6 Then
                                    m_Framingelements.Add(iElem, ele.UniqueId)
                                    Return ele.UniqueId
                                Else
                                    ' Also accept the Revit element drawn in the opposite
                                    ' direction: GSA start at Revit end, and GSA end at Revit
                                    ' start.
                                    cmp4 = RevitUtil.IsEqual(pt2.X, stX, m_TolCoorComparison)
                                    cmp5 = RevitUtil.IsEqual(pt2.Y, stY, m_TolCoorComparison)
                                    cmp6 = RevitUtil.IsEqual(pt2.Z, stZ, m_TolCoorComparison)

                                    cmp1 = RevitUtil.IsEqual(pt1.X, enX, m_TolCoorComparison)
                                    cmp2 = RevitUtil.IsEqual(pt1.Y, enY, m_TolCoorComparison)
                                    cmp3 = RevitUtil.IsEqual(pt1.Z, enZ, m_TolCoorComparison)

                                    If cmp1 AndAlso cmp2 AndAlso cmp3 AndAlso cmp4 AndAlso cmp5 AndAlso cmp6 Then
                                        m_Framingelements.Add(iElem, ele.UniqueId)
                                        Return ele.UniqueId
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next

            End If
        Else

            ' Default mapping uses the stored SID, falling back to the shared-parameter map when
            ' enabled.
            elem = Me.m_revitObj.ActiveUIDocument.Document.GetElement(sMatName)

            If m_bMapUsingSharedParam AndAlso elem Is Nothing Then
                Me.m_FramingMap.TryGetValue(iElem, elem)
            End If

            Dim sElemId As String = ""
            If elem IsNot Nothing Then
                sElemId = elem.UniqueId
            End If
            m_Framingelements.Add(iElem, sElemId)

            Return sElemId

        End If

        ' No match is cached as an empty id, so the scan over m_allElements is not repeated for
        ' this number.
        m_Framingelements.Add(iElem, "")
        Return ""
    End Function

    '--- look for entities in GSA that do not exist in Revit, and add them
    '--- matching by ID only
    Private Sub CheckElements()
        ' Entity numbers that no longer exist in GSA are skipped. In update mode, an entity is
        ' updated when a linked Revit element is found, and imported as new otherwise.
        Me.CtrlLogExport.ProgressBar_elem.Maximum = m_listEntities.Count
        Me.CtrlLogExport.AppendRtf("\par \b Checking Elements/members \b0 \par")

        For Each iElem As Integer In m_listEntities
            '--- GSA CASES
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()


            If (m_gsaObj.EntExists(m_sEnt, iElem) = False) Then
                Continue For
            End If

            '--- check if this Element ID has been previously mapped
            '--- direct method using ID or Coordinates

            If m_bUpdate Then

                Dim Elem As Element = m_revitObj.ActiveUIDocument.Document.GetElement(GetRevitEntity(m_sEnt, iElem))
                If Elem IsNot Nothing Then
                    Me.UpdateEntity(iElem, Elem)
                Else
                    Me.ImportGsaEntity(iElem)
                End If

            Else
                Me.ImportGsaEntity(iElem)
            End If
        Next

        Me.CtrlLogExport.ProgressBar_elem.Value = 0
        Me.CtrlLogExport.AppendRtf("\b Done. \b0 \par")

    End Sub

    ''' <summary>
    ''' Updates a beam, column or brace in place: GSA id parameter, family type (optional),
    ''' geometry, orientation and releases. Any exception ends the update and is logged generically.
    ''' </summary>
    Private Sub UpdateFramingEntity(iElem As Integer, eElement As Element)
        If (m_bframeUpdate = False) Then
            Return
        End If

        Try

            Dim bMemChngflag As Boolean = False

            ' A GSA frame linked to a wall or floor cannot be updated as a frame.
            Dim fInst As FamilyInstance = TryCast(eElement, FamilyInstance)
            If (fInst Is Nothing) Then
                Me.CtrlLogExport.AppendRtf("\cf2 Can not update:- Element/Member " + iElem.ToString + " found with diffrent UID(" + eElement.UniqueId + "). \cf6 \par")
                Return
            End If

            If (fInst IsNot Nothing) Then
                Dim MemID As String = iElem.ToString()
                RevitUtil.SetGSAIDToMemberAndElement(eElement, MemID) '---this method add parameters only if they do not exist
                Dim sMaterialID = RevitUtil.MaterialId(fInst, m_revitObj) 'or Get the Material Name 

                Try
                    Dim matNew As Material = DirectCast(m_revitObj.ActiveUIDocument.Document.GetElement(sMaterialID), Material)
                Catch ex As Exception
                    Me.CtrlLogExport.AppendRtf("\cf2 Material not found for Element/Member " + iElem.ToString + ". Defaulting to Material by Category. \cf6 \par")
                End Try

                Dim fSymbol As Autodesk.Revit.DB.FamilySymbol = fInst.Symbol
                If fSymbol Is Nothing Then
                    Me.CtrlLogExport.AppendRtf("\b Error updating " + fInst.StructuralType.ToString() + " with ID " + fInst.Id.IntegerValue.ToString() + "\par")
                    Return
                End If

                ' The section is looked up in the 1D map only. A section with no entry stops the
                ' update.
                Dim SectIndex As Integer = m_gsaObj.EntSection(m_sEnt, iElem)
                Dim sectionSymbol As SymbolSection = Nothing
                If (m_DescMap.TryGetValue(SectIndex, sectionSymbol) = False) Then
                    Me.CtrlLogExport.AppendRtf("\b Error updating " + fInst.StructuralType.ToString() + " with ID " + fInst.Id.IntegerValue.ToString() + "\par")
                    Return
                End If

                ' The type is swapped only when section update is on, the family is framing or
                ' column, and the mapped type's UniqueId differs by ordinal comparison.
                If (m_bUpdateSection) Then
                    If RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralFraming, m_revitObj, fSymbol.Category) Then
                        If String.IsNullOrEmpty(sectionSymbol.uid) Then
                            Me.CtrlLogExport.AppendRtf("\cf6 Element/Member " & iElem.ToString() & " cannot be updated since it refers to a non-framing section" & " \cf6 \par")
                        ElseIf String.CompareOrdinal(sectionSymbol.uid, fSymbol.UniqueId) <> 0 Then
                            bMemChngflag = UpdateSymbolOfInstance(fInst, sectionSymbol.uid)
                        End If
                    ElseIf RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralColumns, m_revitObj, fSymbol.Category) Then
                        If String.IsNullOrEmpty(sectionSymbol.uid) Then
                            Me.CtrlLogExport.AppendRtf("\cf6 Element/Member " & iElem.ToString() & " cannot be updated since it refers to a non-Column section" & " \cf6 \par")
                        ElseIf String.CompareOrdinal(sectionSymbol.uid, fSymbol.UniqueId) <> 0 Then
                            bMemChngflag = UpdateSymbolOfInstance(fInst, sectionSymbol.uid)
                        End If
                    End If
                End If

                If bMemChngflag Then
                    RevitUtil.SetSectionDetailTosharedParameter(eElement, sectionSymbol)
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit family symbol to be updated:  " + iElem.ToString + "\par")
                End If
                ' Braces share the beam path. Any other structural type gets no geometry update.
                If (StructuralType.Beam = fInst.StructuralType) Then
                    Me.UpdateStructuralFraming(iElem, fInst)
                ElseIf (StructuralType.Column = fInst.StructuralType) Then
                    Me.UpdateStructuralColumn(iElem, fInst)
                ElseIf (StructuralType.Brace = fInst.StructuralType) Then
                    Me.UpdateStructuralFraming(iElem, fInst)
                End If


            End If
        Catch e As Exception
            Me.CtrlLogExport.AppendRtf("Error updating model \par")
        End Try
    End Sub

    ''' <summary>
    ''' Updates a wall or floor linked to a GSA 2D member. bForceUpdate rebuilds the element;
    ''' otherwise only its type is changed.
    ''' </summary>
    Private Sub Update2DEntity(iElem As Integer, eElement As Element, Optional bForceUpdate As Boolean = False)
        Try
            Dim iprop As Integer = 1
            Dim nodeList As New List(Of String)
            Dim sName As String = ""
            Dim mType As GsaComUtil.MembType = CType(2, GsaComUtil.MembType)
            Dim bFlag = False
            Dim szEnt As String = ""
            Dim sTopo As String = ""
            Dim AnaLayerNum As Integer = 0
            Dim dOrientAngle As Double = 0
            Dim arrNodes As List(Of String) = Nothing
            Dim arrArcNodes As List(Of Double()) = Nothing

            Dim pcNode As String = ""
            Dim sSecrefOrMatid As String = ""
            Dim sMemSid As String = Nothing

            ' 2D entities are updated only on the member layer.
            If (String.Equals("MEMB", Me.m_sEnt)) Then
                m_gsaObj.Member(iElem, sTopo, iprop, sName, sMemSid, AnaLayerNum, dOrientAngle, arrNodes, arrArcNodes, mType, pcNode, sSecrefOrMatid)
            Else
                Return 'For Framing it will move out
            End If

            ' The fifth out argument of Member is what ImportWallSlab later parses as a topology
            ' string.
            nodeList.Add(sMemSid)
            szEnt = szEnt + " " + iElem.ToString()
            szEnt = szEnt.Trim()

            Dim secSym As SymbolSection = Nothing
            ' The member's property number selects the 2D mapping. An unmapped or non-structural
            ' property stops the update.
            If Not GetFamilySymbol(mType, iprop, secSym) Then
                Me.CtrlLogExport.AppendRtf("\b Error updating Wall/Slab " + iprop.ToString + "\par")
                Return
            End If

            If (TypeOf eElement Is Floor) Then

                If m_bslabUpdate = False Then
                    Return
                End If

                Dim flr As Floor = TryCast(eElement, Floor)

                If flr Is Nothing Then
                    Me.CtrlLogExport.AppendRtf("\cf2 Floor can not update as revit entity not found with GUID(" + sName.ToString + "). \cf6 \par")
                    Return
                End If


                ' Force update rebuilds the element. The new element has a new UniqueId.
                If bForceUpdate Then
                    Dim fSymbol As Element = Me.m_revitObj.ActiveUIDocument.Document.GetElement(secSym.uid)
                    bFlag = RebuildWallSlab(flr, nodeList, fSymbol, iElem, sTopo)

                Else
                    ' Without force, only the type is swapped in place, so the element and its
                    ' UniqueId are kept. If the id does not resolve to a FloorType, DirectCast
                    ' throws and the generic error below is logged.
                    Dim newURLUID As FloorType = flr.FloorType 'get object 

                    If Not String.Equals(secSym.uid, newURLUID.UniqueId) Then
                        Dim fType As FloorType = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(secSym.uid), FloorType)
                        flr.FloorType = fType
                        bFlag = True
                    End If

                End If

                If bFlag Then
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit floor type to be updated:  " + szEnt + "\par")
                End If

            ElseIf (TypeOf eElement Is Wall) Then

                If m_bwallUpdate = False Then
                    Return
                End If

                Dim wallElem As Wall = TryCast(eElement, Wall)

                If wallElem Is Nothing Then
                    Me.CtrlLogExport.AppendRtf("\cf2 Wall can not update as revit entity not found with GUID(" + sName.ToString + "). \cf6 \par")
                    Return
                End If

                If bForceUpdate Then
                    Dim fSymbol As Element = Me.m_revitObj.ActiveUIDocument.Document.GetElement(secSym.uid)
                    bFlag = RebuildWallSlab(wallElem, nodeList, fSymbol, iElem, sTopo)

                Else

                    Dim newURLUID As WallType = wallElem.WallType 'get object 
                    If Not String.Equals(secSym.uid, newURLUID.UniqueId) Then
                        Dim fType As WallType = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(secSym.uid), WallType)
                        wallElem.WallType = fType
                        bFlag = True
                    End If

                End If

                If bFlag Then
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit wall type to be updated:  " + szEnt + "\par")
                End If

            End If
        Catch ex As Exception
            Me.CtrlLogExport.AppendRtf("Error updating model \par")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the old wall or floor only when a new one was made; otherwise logs the failure.
    ''' </summary>
    Private Function RebuildWallSlab(eOld As Element, sTopos As List(Of String), e As Element, iElem As Integer, sName As String) As Boolean
        If Not ImportWallSlab(sTopos, e, iElem, sName) Then
            Me.CtrlLogExport.AppendRtf("Element/Member that failed to be updated:  " + iElem.ToString + "\par")
            Return False
        End If

        Me.m_revitObj.ActiveUIDocument.Document.Delete(eOld.Id)
        Return True
    End Function

    ''' <summary>
    ''' Dispatches on the Revit element, not on the GSA entity type.
    ''' </summary>
    Private Sub UpdateEntity(iElem As Integer, eElement As Element)
        If (RevitUtil.Is2D(eElement)) Then
            Update2DEntity(iElem, eElement, m_bslabForceUpdate)
            Return
        End If

        UpdateFramingEntity(iElem, eElement)
    End Sub

    ''' <summary>
    ''' Returns True for an empty topology, or for a beam or column with either two nodes and no arc
    ''' marker, or three nodes with one arc marker. Returns False for more than one node list and
    ''' for any other member type.
    ''' </summary>
    Private Function DoUpdate(sTopo As String, mtype As GsaComUtil.MembType) As Boolean
        If String.IsNullOrEmpty(sTopo) Then
            Return True
        End If

        Dim Totalnodes As Integer = 0
        Dim arrayNodes As List(Of List(Of Integer)) = Nothing 'find array size
        Dim arrayArcNode As List(Of List(Of Integer)) = Nothing
        Dim orderdNodeList As List(Of Integer) = Nothing
        m_gsaObj.StringTolist(sTopo, arrayNodes, orderdNodeList, arrayArcNode)
        If arrayNodes.Count > 1 Then
            Return False
        Else
            For Each lNodes As List(Of Integer) In arrayNodes
                Totalnodes += lNodes.Count
            Next
        End If


        If mtype.Equals(GsaComUtil.MembType.e_beam) OrElse mtype.Equals(GsaComUtil.MembType.e_column) Then
            If Totalnodes = 2 AndAlso orderdNodeList.Count = 0 Then
                Return True
            ElseIf Totalnodes = 3 AndAlso orderdNodeList.Count = 1 Then
                Return True
            Else
                Return False
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Creates walls or floors from each topology string. The kind comes from the type of e: a
    ''' WallType makes walls and a FloorType makes floors. Any other type creates nothing. Returns
    ''' True when a wall or floor was made.
    ''' </summary>
    Private Function ImportWallSlab(sTopos As List(Of String), e As Element, iElem As Integer, sName As String) As Boolean
        Dim bCreated As Boolean = False
        For Each sTopo As String In sTopos
            Dim curveres As New List(Of List(Of CurveArray))
            Dim curveDn As New List(Of List(Of CurveArray))
            Dim Nodes As List(Of List(Of Integer)) = Nothing
            Dim NodesDn As List(Of List(Of Integer)) = Nothing
            Dim arcNodes As List(Of Integer) = Nothing
            m_gsaObj.StringTolist(sTopo, Nodes, arcNodes, NodesDn)
            curveres.Add(GerCurveArray(Nodes, arcNodes))
            curveDn.Add(GerCurveArray(NodesDn, arcNodes))

            ' In update mode, a boundary that CanFloorUpdated rejects is skipped, and no wall or
            ' floor is created for it.
            If m_bUpdate AndAlso Not RevitUtil.CanFloorUpdated(curveres) Then
                Continue For
            End If

            If TypeOf e Is WallType Then
                ' With the category's import flag off, Return ends the whole loop, not only this
                ' topology string.
                If Not m_bwallImport Then
                    Return False
                End If

                Dim sSymbol As WallType = DirectCast(e, WallType)
                Dim walls As List(Of Wall) = RevitUtil.CreateWall(Me.m_revitObj, sSymbol, Me.m_mapLevels, curveres, curveDn)
                For Each Item As Wall In walls
                    bCreated = True
                    RevitUtil.SetElementName(Item, sName)
                    ' The SID is written only when exactly one wall or floor results. A topology
                    ' that yields several elements is not linked back, so a later update cannot
                    ' find them by SID.
                    If (walls.Count.Equals(1)) Then
                        Me.m_gsaObj.SetSid(m_sEnt, iElem, Item.UniqueId)
                    End If

                    Me.CtrlLogExport.AppendRtf("Wall " + Item.Id.ToString + " created from GSA entity " + iElem.ToString + "\par")
                Next

            ElseIf TypeOf e Is FloorType Then
                If Not m_bslabImport Then
                    Return False
                End If

                Dim sSymbol As FloorType = DirectCast(e, FloorType)
                Dim flrs As List(Of Floor) = RevitUtil.CreateFloor(Me.m_revitObj, sSymbol, Me.m_mapLevels, curveres, curveDn)
                For Each Item As Floor In flrs
                    bCreated = True
                    RevitUtil.SetElementName(Item, sName)
                    If (flrs.Count.Equals(1)) Then
                        Me.m_gsaObj.SetSid(m_sEnt, iElem, Item.UniqueId)
                    End If

                    Me.CtrlLogExport.AppendRtf("Floor " + Item.Id.ToString + " created from GSA entity " + iElem.ToString + "\par")
                Next

            End If
        Next
        Return bCreated
    End Function

    ''' <summary>
    ''' Creates Revit elements for one GSA entity. 2D members become walls or floors; everything
    ''' else becomes a column or framing instance per segment. Any failure is logged, and the
    ''' remaining entities continue.
    ''' </summary>
    Private Sub ImportGsaEntity(iElem As Integer)
        Try
            Dim iProp As Integer = 0
            Dim sname As String = ""
            Dim nMat As Integer = 1
            Dim sMatName As String = ""
            Dim dOrientAngle As Double = 0

            Dim sNodes As String = ""
            Dim arrNodes As List(Of String) = Nothing
            Dim aNodes As List(Of Double()) = Nothing
            Dim arcNodes As List(Of Integer) = Nothing
            Dim sTopo As String = Nothing

            Dim eElemType As GsaComUtil.ElemType = CType(202, GsaComUtil.ElemType)
            Dim mtype As GsaComUtil.MembType = CType(2, GsaComUtil.MembType)
            Dim sParamLink As String = ""
            Dim SectionpropName As String = ""

            If (String.Equals("MEMB", Me.m_sEnt)) Then
                Me.m_gsaObj.Member(iElem, sname, nMat, sMatName, sTopo, iProp, dOrientAngle, arrNodes, aNodes, mtype, sParamLink, SectionpropName)
            Else
                Me.m_gsaObj.Elem1d(iElem, sname, nMat, sMatName, arcNodes, iProp, dOrientAngle, arrNodes, aNodes, eElemType, sNodes)
            End If

            ' True for 2D members.
            Dim bisBeam As Boolean = RevitUtil.Is2D(mtype)

            Dim arrayNodes As List(Of List(Of Integer)) = Nothing 'find array size
            Dim arrayArcNode As List(Of List(Of Integer)) = Nothing
            Dim orderdNodeList As List(Of Integer) = Nothing
            m_gsaObj.StringTolist(sTopo, arrayNodes, orderdNodeList, arrayArcNode)


            If arcNodes IsNot Nothing Then
                If arcNodes.Count > 0 Then
                    arrayNodes.Add(arcNodes)
                End If
            End If

            If (m_bIncludeDummy And sNodes.Equals("DUMMY")) Then
                Return
            End If

            If arrayNodes.Count < 1 Then
                Return
            End If

            Dim sectionSymbol As SymbolSection = Nothing
            If Not GetFamilySymbol(mtype, nMat, sectionSymbol) Then
                Return
            End If

            ' A missing or non-FamilySymbol type stops frame creation.
            Dim eSymbol As Element = Me.m_revitObj.ActiveUIDocument.Document.GetElement(sectionSymbol.uid)

            If Not bisBeam Then
                If m_bframeImport = False Then
                    Return
                End If
                Dim fst As FamilySymbol = DirectCast(eSymbol, FamilySymbol)
                If eSymbol Is Nothing OrElse Not (TypeOf eSymbol Is FamilySymbol) Then
                    Return
                End If

                Dim listUid As List(Of Integer)

                Dim nloop As Integer = 0
                For Each listUid In arrayNodes
                    Dim famins As FamilyInstance = Nothing
                    For j As Integer = 0 To listUid.Count - 2
                        Dim newListXYZ As New List(Of XYZ)
                        Dim arcnode As Boolean = False
                        Dim startpointNode As Integer = listUid(j)
                        Dim endpointNode As Integer = listUid(j + 1)
                        Dim arcnodePointNode As Integer = -1
                        ' An arc marker in the last position makes listUid(j + 2) go out of range.
                        ' The outer Try catches this and logs the import as failed.
                        If (orderdNodeList.Contains(endpointNode)) Then
                            arcnode = True
                            startpointNode = listUid(j)
                            endpointNode = listUid(j + 2)
                            arcnodePointNode = listUid(j + 1)
                            j = j + 1

                        End If


                        ' Points are added in the order start, end, then the arc mid point when
                        ' there is one.
                        Dim startpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(startpointNode)
                        ShiftCoordinateToRevit(startpointNodeArray)
                        m_gsaObj.ChangeUnits(startpointNodeArray)
                        Dim startpointNodeXYZ As New XYZ(startpointNodeArray(0), startpointNodeArray(1), startpointNodeArray(2))

                        newListXYZ.Add(startpointNodeXYZ + Origin)

                        Dim endpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(endpointNode)
                        ShiftCoordinateToRevit(endpointNodeArray)
                        m_gsaObj.ChangeUnits(endpointNodeArray)
                        Dim endpointNodeXYZ As New XYZ(endpointNodeArray(0), endpointNodeArray(1), endpointNodeArray(2))
                        newListXYZ.Add(endpointNodeXYZ + Origin)

                        If arcnode Then
                            Dim arcpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(arcnodePointNode)
                            ShiftCoordinateToRevit(arcpointNodeArray)
                            m_gsaObj.ChangeUnits(arcpointNodeArray)
                            Dim arcpoint As New XYZ(arcpointNodeArray(0), arcpointNodeArray(1), arcpointNodeArray(2))
                            newListXYZ.Add(arcpoint + Origin)

                        End If

                        ' Columns use GSA's vertical test. Beams take their structural type from
                        ' the orientation defaults chosen in the dialog.
                        If (sectionSymbol.Usage = GsaComUtil.SectionUsage.Column) Then
                            famins = RevitUtil.CreateFamilyInstance_Column(Me.m_gsaObj.IsVertical(iElem), Me.m_revitObj, fst, Me.m_mapLevels, newListXYZ, dOrientAngle)
                        ElseIf (sectionSymbol.Usage = GsaComUtil.SectionUsage.Beam) Then
                            Dim eType As StructuralType = StructureType(iElem)
                            famins = RevitUtil.CreateFamilyInstance_Framing(Me.m_revitObj, fst, eType, Me.m_mapLevels, newListXYZ, dOrientAngle, sectionSymbol.justification, m_bOrientationImport)
                        ElseIf sectionSymbol.Usage = GsaComUtil.SectionUsage.NONSTRUCTURAL Then
                            Me.CtrlLogExport.AppendRtf("\cf6 Member/element " & iElem.ToString() & " will not be imported because Section " & CStr(sectionSymbol.GsaSecNum) & " is referred by vertical and non-vertical entities." & "\cf0 \par")
                        End If
                        If famins IsNot Nothing Then
                            RevitUtil.SetElementName(famins, sname)
                            RevitUtil.ImportRelease(famins, arrNodes)

                            ' Only the first segment's instance is linked back to GSA. nloop
                            ' counts every segment, including ones that created nothing, so if the
                            ' first segment fails no SID is written.
                            If (nloop = 0) Then
                                Me.m_gsaObj.SetSid(m_sEnt, iElem, famins.UniqueId)
                            End If

                            Dim famElem As Element = famins
                            Dim sGsaId As String = iElem.ToString()
                            RevitUtil.SetGSAIDToMemberAndElement(famElem, sGsaId)
                            famElem = famins
                            RevitUtil.SetSectionDetailTosharedParameter(famElem, sectionSymbol)
                            Me.CtrlLogExport.AppendRtf("Member/Element created " + iElem.ToString + "\par")
                        End If

                        nloop = nloop + 1
                    Next
                Next


            Else
                ImportWallSlab(New List(Of String)(New String() {sTopo}), eSymbol, iElem, sname)
            End If
        Catch ex As Exception
            Me.CtrlLogExport.AppendRtf("\cf6 Error importing Member/Element " + iElem.ToString + "\par")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one closed CurveArray per node loop. Loops with fewer than three nodes are skipped.
    ''' The last node connects back to the first. Example: [1, 2, 3, 4] gives 1-2, 2-3, 3-4 and 4-1.
    ''' </summary>
    Public Function GerCurveArray(orderdNodes As List(Of List(Of Integer)), arcNode As List(Of Integer)) As List(Of CurveArray)
        Dim ReturnRev As New List(Of CurveArray)
        For Each nodes As List(Of Integer) In orderdNodes
            If (nodes.Count < 3) Then
                Continue For
            End If

            Dim floolCurveArray As New CurveArray
            For i As Integer = 0 To nodes.Count - 1
                Dim startpoint As Integer = nodes(i)
                Dim endpoint As Integer = -1
                If (i = (nodes.Count - 1)) Then
                    endpoint = 0
                Else
                    endpoint = i + 1
                End If
                Dim enndNode As Integer = nodes(endpoint)

                ' A loop that repeats its first node at the end is not closed twice. For [1, 2, 3,
                ' 1], the segments are 1-2, 2-3 and 3-1.
                If (i > 0) Then
                    If (nodes(0).Equals(nodes(i))) Then
                        Continue For
                    End If
                End If

                ' A loop that starts on an arc marker skips that node. arcNode must not be Nothing
                ' here.
                If (i = 0) AndAlso arcNode.Contains(startpoint) Then

                    Continue For
                End If
                Dim arcpoint As Integer = -1
                ' When the next node is an arc marker, the segment runs to the node after it,
                ' wrapping to node 0 at the end of the list. i is advanced so the marker is not
                ' used as a start point.
                If (arcNode.Contains(enndNode)) Then
                    startpoint = nodes(i)
                    arcpoint = nodes(endpoint)
                    If ((endpoint + 1).Equals(nodes.Count)) Then
                        enndNode = nodes(0)
                    Else
                        enndNode = nodes(endpoint + 1)
                    End If

                    i = i + 1
                End If

                Dim startpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(startpoint)
                ShiftCoordinateToRevit(startpointNodeArray)
                m_gsaObj.ChangeUnits(startpointNodeArray)
                Dim startpointNodeXYZ As New XYZ(startpointNodeArray(0), startpointNodeArray(1), startpointNodeArray(2))

                Dim endpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(enndNode)
                ShiftCoordinateToRevit(endpointNodeArray)
                m_gsaObj.ChangeUnits(endpointNodeArray)
                Dim endpointNodeXYZ As New XYZ(endpointNodeArray(0), endpointNodeArray(1), endpointNodeArray(2))

                Dim arcpointNodeXYZ As New XYZ(0, 0, 0)
                ' Node numbers are treated as positive, so -1 means no arc. A node numbered 0
                ' would also be taken as a line.
                If (arcpoint > 0) Then
                    Dim arcpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(arcpoint)
                    ShiftCoordinateToRevit(arcpointNodeArray)
                    m_gsaObj.ChangeUnits(arcpointNodeArray)
                    arcpointNodeXYZ = New XYZ(arcpointNodeArray(0), arcpointNodeArray(1), arcpointNodeArray(2))
                End If

                Dim segment As Curve
                If (arcpoint > 0) Then
                    segment = Arc.Create(startpointNodeXYZ + Origin, endpointNodeXYZ + Origin, arcpointNodeXYZ + Origin)
                Else
                    segment = Line.CreateBound(startpointNodeXYZ + Origin, endpointNodeXYZ + Origin)
                End If

                floolCurveArray.Append(segment)
            Next

            ReturnRev.Add(floolCurveArray)
        Next

        Return ReturnRev
    End Function


    '--- based on the orientation of the member, return the Revit structure type
    Private Function StructureType(ByRef pStart As XYZ, ByRef pEnd As XYZ) As StructuralType

        ' Classifies by geometry. Vertical uses the vertical default. A Z difference within 0.0001
        ' counts as horizontal. Anything else uses the inclined default. The defaults are
        ' substring matches on the combo box text, and Brace is used when none match.
        Dim type As Autodesk.Revit.DB.Structure.StructuralType = StructuralType.Brace
        If (RevitUtil.IsVertical(pStart, pEnd)) Then
            '--- use the vertical default
            If (m_strV.Contains("Columns")) Then
                type = StructuralType.Column
            Else
                type = StructuralType.Brace
            End If
        ElseIf (Utils.IsApproxEqual(pStart.Z, pEnd.Z, 0.0001)) Then
            '--- use the horizontal default
            If (m_strH.Contains("Beams")) Then
                type = StructuralType.Beam
            Else
                type = StructuralType.Brace
            End If
        Else
            '--- use the inclined default
            If (m_strI.Contains("Columns")) Then
                type = StructuralType.Column
            ElseIf (m_strI.Contains("Beams")) Then
                type = StructuralType.Beam
            End If
        End If

        Return type
    End Function

    '--- based on the orientation of the member, return the Revit structure type
    Private Function StructureType(iElem As Integer) As StructuralType
        'Using that Gsa structural type doesn't work, since columns can be a tad slanted.Need to consider angle.
        Dim defaultType As StructuralType = StructuralType.Brace
        ' Same rules as the point overload, but the vertical and horizontal tests come from GSA,
        ' so slightly slanted columns can still count as vertical.
        If m_gsaObj.IsVertical(iElem) Then
            '--- use the vertical default
            If m_strV.Contains("Columns") Then
                Return StructuralType.Column
            End If
            Return StructuralType.Brace
        ElseIf m_gsaObj.IsHorizontal(iElem) Then
            '--- use the horizontal default
            If m_strH.Contains("Beams") Then
                Return StructuralType.Beam
            End If
            Return StructuralType.Brace
        ElseIf m_strI.Contains("Columns") Then
            '--- use the inclined default
            Return StructuralType.Column
        ElseIf m_strI.Contains("Beams") Then
            Return StructuralType.Beam
        End If

        Return defaultType
    End Function

    ''' <summary>
    ''' Returns True only when the type was actually changed. The same type name and family name
    ''' count as no change. A rejected assignment returns False. A uid that is not a FamilySymbol
    ''' throws before the Try, and the caller's handler catches it.
    ''' </summary>
    Private Function UpdateSymbolOfInstance(ByRef instance As FamilyInstance, ByRef newSymUid As String) As Boolean

        Dim bChangeLog As Boolean = False
        If m_bUpdateSymbol Then
            Dim newFamilySymbol As FamilySymbol = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(newSymUid), FamilySymbol)

            If String.Equals(instance.Symbol.Name, newFamilySymbol.Name) Then
                If String.Equals(instance.Symbol.FamilyName, newFamilySymbol.FamilyName) Then
                    Return False

                End If
            End If
            Try
                instance.Symbol = newFamilySymbol
                bChangeLog = True
            Catch ex2 As Exception
                bChangeLog = False
                Return bChangeLog
            End Try

        End If
        Return bChangeLog
    End Function

    ''' <summary>
    ''' Re-reads the GSA entity, updates column geometry per segment, sets the Mark to the GSA name
    ''' and updates releases.
    ''' </summary>
    Private Sub UpdateStructuralColumn(iElem As Integer, ByRef column As FamilyInstance)
        Dim szEnt As String = ""
        Dim ident As String = ""
        Dim iprop As Integer = 0
        Dim nMat As Integer = 0
        Dim dOrientAngle As Double = 0
        Dim sNodes As List(Of String) = Nothing
        Dim arrNodes As List(Of Double()) = Nothing
        Dim arcNodes As List(Of Integer) = Nothing
        Dim eElemType As GsaComUtil.ElemType = CType(202, GsaComUtil.ElemType)
        Dim mtype As GsaComUtil.MembType = CType(2, GsaComUtil.MembType)
        Dim sTopo As String = Nothing

        If (column IsNot Nothing) Then

            Dim ismemberbeam As String = ""
            Dim sMatName As String = ""
            Dim secName As String = ""
            If (String.Equals("MEMB", Me.m_sEnt)) Then
                Me.m_gsaObj.Member(iElem, szEnt, nMat, ident, sTopo, iprop, dOrientAngle, sNodes, arrNodes, mtype, sMatName, secName)
            Else
                Me.m_gsaObj.Elem1d(iElem, szEnt, nMat, ident, arcNodes, iprop, dOrientAngle, sNodes, arrNodes, eElemType, ismemberbeam)
            End If

            Dim sectionSymbol As SymbolSection = Nothing
            If Not GetFamilySymbol(mtype, nMat, sectionSymbol) Then
                Return
            End If

            Dim arrayNodes As List(Of List(Of Integer)) = Nothing 'find array size
            Dim arrayArcNode As List(Of List(Of Integer)) = Nothing
            Dim orderdNodeList As List(Of Integer) = Nothing
            m_gsaObj.StringTolist(sTopo, arrayNodes, orderdNodeList, arrayArcNode)
            If arcNodes IsNot Nothing Then
                If arcNodes.Count > 0 Then
                    arrayNodes.Add(arcNodes)
                End If
            End If

            If (m_bIncludeDummy And ismemberbeam.Equals("DUMMY")) Then
                Return
            End If

            If arrayNodes.Count < 1 Then
                Return
            End If

            For Each listUid As List(Of Integer) In arrayNodes
                For j As Integer = 0 To listUid.Count - 2
                    Dim newListXYZ As New List(Of XYZ)
                    Dim arcnode As Boolean = False
                    Dim startpointNode As Integer = listUid(j)
                    Dim endpointNode As Integer = listUid(j + 1)
                    Dim arcnodePointNode As Integer = -1
                    If (orderdNodeList.Contains(endpointNode)) Then
                        arcnode = True
                        startpointNode = listUid(j)
                        endpointNode = listUid(j + 2)
                        arcnodePointNode = listUid(j + 1)
                        j = j + 1
                    End If

                    Dim startpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(startpointNode)
                    ShiftCoordinateToRevit(startpointNodeArray)
                    m_gsaObj.ChangeUnits(startpointNodeArray)
                    Dim startpointNodeXYZ As New XYZ(startpointNodeArray(0), startpointNodeArray(1), startpointNodeArray(2))
                    newListXYZ.Add(startpointNodeXYZ + Origin)


                    Dim endpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(endpointNode)
                    ShiftCoordinateToRevit(endpointNodeArray)
                    m_gsaObj.ChangeUnits(endpointNodeArray)
                    Dim endpointNodeXYZ As New XYZ(endpointNodeArray(0), endpointNodeArray(1), endpointNodeArray(2))
                    newListXYZ.Add(endpointNodeXYZ + Origin)

                    If (arcnode) Then
                        Dim arcpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(arcnodePointNode)
                        ShiftCoordinateToRevit(arcpointNodeArray)
                        m_gsaObj.ChangeUnits(arcpointNodeArray)
                        Dim arcpoint As New XYZ(arcpointNodeArray(0), arcpointNodeArray(1), arcpointNodeArray(2))
                        newListXYZ.Add(arcpoint + Origin)


                    End If

                    ' Vertical or slanted is decided from the current Revit column, not from GSA.
                    If (RevitUtil.VerticalColumn(column)) Then
                        UpdateVerticalColumn(iElem, column, newListXYZ, dOrientAngle)
                    Else
                        UpdateSlantedColumn(iElem, column, newListXYZ, dOrientAngle)
                    End If
                Next
            Next

            ' The Mark is written only when it differs from the GSA name, so unchanged columns are
            ' not modified.
            Dim paraString As String = ""
            Dim secNamepara As Parameter = column.Parameter(BuiltInParameter.ALL_MODEL_MARK)
            If (secNamepara IsNot Nothing) Then
                paraString = RevitUtil.ParameterValueString(secNamepara)
            End If

            If paraString <> szEnt Then
                If (secNamepara IsNot Nothing) Then
                    secNamepara.Set(szEnt)
                End If
            End If

            Dim boolRsl As Boolean = RevitUtil.UpdateRelease(column, sNodes)
            If boolRsl.Equals(True) Then
                Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member releases to be updated:  " + iElem.ToString + "\par")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Straight two-node columns only. The location curve is rebuilt when either end moved. A GSA
    ''' member stored in the opposite direction is matched end to end, and the rebuilt line keeps
    ''' Revit's direction.
    ''' </summary>
    Private Sub UpdateSlantedColumn(iElem As Integer, ByRef column As FamilyInstance, nodes As List(Of XYZ), ByRef dBeta As Double)
        If (nodes.Count.Equals(2)) Then
            Dim bMemGeoUpdated As Boolean = False
            Dim nodeStart As XYZ = nodes(0)
            Dim nodeEnd As XYZ = nodes(1)

            Dim locCurve As LocationCurve = DirectCast(column.Location, LocationCurve)
            Dim revitLine As Line = DirectCast(locCurve.Curve, Line)

            Dim paramBase As Parameter = Nothing
            Dim paramTop As Parameter = Nothing

            Dim Start As New XYZ(0, 0, 0)
            Dim End1 As New XYZ(0, 0, 0)
            If revitLine IsNot Nothing Then
                Start = revitLine.GetEndPoint(0)
                End1 = revitLine.GetEndPoint(1)
            End If

            ' bFound turns False once the ends have been swapped, so the second check does not
            ' swap them back.
            Dim bFound As Boolean = True
            Dim st As Boolean = RevitUtil.CompareXYZ(nodeStart, Start, m_TolCoorComparison)
            Dim e As Boolean = RevitUtil.CompareXYZ(nodeEnd, End1, m_TolCoorComparison)
            If Not st Then
                st = RevitUtil.CompareXYZ(nodeStart, End1, m_TolCoorComparison)
                If (st) Then
                    nodeStart = nodes(1)
                    nodeEnd = nodes(0)
                    bFound = False
                End If
            End If

            If bFound Then
                If Not e Then
                    e = RevitUtil.CompareXYZ(nodeEnd, Start, m_TolCoorComparison)
                    If (e) Then
                        nodeStart = nodes(1)
                        nodeEnd = nodes(0)
                        bFound = False
                    End If
                End If
            End If

            paramBase = column.Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM)
            If paramBase IsNot Nothing Then
                Dim dOldBaseOffset As Double = paramBase.AsDouble
            End If

            paramTop = column.Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM)
            If paramTop IsNot Nothing Then
                Dim dOldTopOffset As Double = paramTop.AsDouble
            End If

            If (Not st Or Not e) Then

                Dim updatedcol As Line = Line.CreateBound(nodeStart, nodeEnd)
                locCurve.Curve = updatedcol

                bMemGeoUpdated = True
            End If


            If (bMemGeoUpdated) Then
                Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member geometry to be updated:  " + iElem.ToString + "\par")
            End If

            If (m_bUpdateOrientation) Then
                bMemGeoUpdated = RevitUtil.UpdateImportOrientation(column, dBeta, m_revitObj)
                If (bMemGeoUpdated) Then
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member orientation to be updated:  " + iElem.ToString + "\par")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Compares the GSA end points with the column's analytical curve. The column is adjusted
    ''' through its level offsets and a horizontal move of its location point. A single straight
    ''' analytical curve is required; otherwise the failure is logged.
    ''' </summary>
    Private Sub UpdateVerticalColumn(iElem As Integer, ByRef column As FamilyInstance, Nodes As List(Of XYZ), ByRef dBeta As Double)
        Dim vector As IList(Of IList(Of XYZ)) = Nothing
        Dim vectorUp As IList(Of IList(Of XYZ)) = Nothing
        Dim vectorDn As IList(Of IList(Of XYZ)) = Nothing
        Dim pTopPlane As XYZ = Nothing
        Dim pBtmPlane As XYZ = Nothing
        Dim Message As String = ""

        Dim bMemGeoUpdated As Boolean = False

        Dim paramBase As Parameter = Nothing
        Dim paramTop As Parameter = Nothing
        ' Without an analytical curve there is nothing to compare, so the message from RevitUtil
        ' is logged and the update stops.
        If Not RevitUtil.GetAnalyticalCoor(column, vector, vectorUp, vectorDn, pTopPlane, pBtmPlane, Message) Then
            Me.CtrlLogExport.AppendRtf("\cf6 " + Message + ".\par")
            Return
        End If

        If Nodes.Count.Equals(2) OrElse vector(0).Count.Equals(2) Then
            If vector.Count.Equals(1) Then
                Dim nodeStart As XYZ = Nodes(0)
                Dim nodeEnd As XYZ = Nodes(1)
                Dim StartLocation As XYZ = vector(0)(0)
                Dim Endlocation As XYZ = vector(0)(1)
                Dim bOrientation As Boolean = True
                Dim st As Boolean = RevitUtil.CompareXYZ(nodeStart, StartLocation, m_TolCoorComparison)
                Dim e As Boolean = RevitUtil.CompareXYZ(nodeEnd, Endlocation, m_TolCoorComparison)
                If Not st Then
                    st = RevitUtil.CompareXYZ(nodeStart, Endlocation, m_TolCoorComparison)
                    ' When both ends moved, only the heights show that the member runs the other way.
                    If st OrElse (nodeEnd.Z - nodeStart.Z) * (Endlocation.Z - StartLocation.Z) < 0 Then
                        nodeStart = Nodes(1)
                        nodeEnd = Nodes(0)
                        bOrientation = False
                    End If
                End If

                If bOrientation Then
                    If Not e Then
                        e = RevitUtil.CompareXYZ(nodeEnd, StartLocation, m_TolCoorComparison)
                        If (e) Then
                            nodeStart = Nodes(1)
                            nodeEnd = Nodes(0)
                            bOrientation = False
                        End If
                    End If
                End If

                paramBase = column.Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM)
                If (paramBase IsNot Nothing) Then
                    paramBase.AsDouble()
                End If

                paramTop = column.Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM)
                If (paramTop IsNot Nothing) Then
                    paramTop.AsDouble()
                End If

                Dim lvlBaseId As ElementId = Nothing
                Dim lvlTopId As ElementId = Nothing
                paramBase = column.Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_PARAM)
                If (paramBase IsNot Nothing) Then
                    lvlBaseId = paramBase.AsElementId()
                End If

                paramTop = column.Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_PARAM)
                If (paramTop IsNot Nothing) Then
                    lvlTopId = paramTop.AsElementId()
                End If

                Dim lvlBase As Level = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(lvlBaseId), Level)
                Dim lvlTop As Level = DirectCast(Me.m_revitObj.ActiveUIDocument.Document.GetElement(lvlTopId), Level)
                Dim dBaseElev As Double = 0
                Dim dTopElev As Double = 0
                If (lvlBase IsNot Nothing) Then
                    dBaseElev = lvlBase.Elevation
                End If

                If (lvlTop IsNot Nothing) Then
                    dTopElev = lvlTop.Elevation
                End If


                If (Not Utils.IsApproxEqual(Endlocation.Z, nodeEnd.Z, m_TolCoorComparison)) Then
                    Dim newPropertyValue As Double = nodeEnd.Z - dTopElev
                    paramTop = column.Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM)
                    If (paramTop IsNot Nothing) Then
                        paramTop.Set(newPropertyValue)
                        bMemGeoUpdated = True
                    End If
                End If

                If (Not Utils.IsApproxEqual(StartLocation.Z, nodeStart.Z, m_TolCoorComparison)) Then
                    Dim newPropertyValue As Double = nodeStart.Z - dBaseElev
                    paramBase = column.Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM)
                    If (paramBase IsNot Nothing) Then
                        paramBase.Set(newPropertyValue)
                        bMemGeoUpdated = True
                    End If
                End If


                Dim mypoint As LocationPoint = DirectCast(column.Location, LocationPoint)
                If (Not Utils.IsApproxEqual(StartLocation.X, nodeStart.X, m_TolCoorComparison) OrElse Not Utils.IsApproxEqual(Endlocation.Y, nodeEnd.Y, m_TolCoorComparison)) Then
                    Dim newPoint As New XYZ(nodeStart.X - Endlocation.X, nodeStart.Y - StartLocation.Y, 0)
                    mypoint.Move(newPoint)
                    bMemGeoUpdated = True
                End If

                If (bMemGeoUpdated) Then
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member geometry to be updated:  " + iElem.ToString + "\par")
                End If


                If (m_bUpdateOrientation) Then
                    bMemGeoUpdated = RevitUtil.UpdateImportOrientation(column, dBeta, m_revitObj)
                    If (bMemGeoUpdated) Then
                        Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member orientation to be updated:  " + iElem.ToString + "\par")
                    End If
                End If
            Else
                Me.CtrlLogExport.AppendRtf("Element/Member that failed to be updated:  " + iElem.ToString + "\par")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates beam or brace geometry from the GSA entity, then the Mark, orientation and releases.
    ''' Each of these is logged separately.
    ''' </summary>
    Private Sub UpdateStructuralFraming(iElem As Integer, ByRef framing As FamilyInstance)
        Dim szEnt As String = ""
        Dim iElemType As Integer = 1
        Dim iprop As Integer = 0
        Dim dOrientAngle As Double = 0
        Dim sNodes As List(Of String) = Nothing
        Dim arrNodes As List(Of Double()) = Nothing


        Dim eElemType As GsaComUtil.ElemType = CType(202, GsaComUtil.ElemType)
        Dim mtype As GsaComUtil.MembType = CType(2, GsaComUtil.MembType)
        Dim arcNodes As New List(Of Integer)
        Dim sTopo As String = Nothing
        Dim szEnt1 As String = ""
        Dim ismemberbeam As String = ""
        Dim sMatName As String = ""
        Dim secName As String = ""
        Dim bFlag As Boolean = False

        If (String.Equals("MEMB", Me.m_sEnt)) Then
            m_gsaObj.Member(iElem, szEnt, iElemType, sMatName, sTopo, iprop, dOrientAngle, sNodes, arrNodes, mtype, szEnt1, secName)
        Else
            m_gsaObj.Elem1d(iElem, szEnt, iElemType, sMatName, arcNodes, iprop, dOrientAngle, sNodes, arrNodes, eElemType, ismemberbeam)
        End If

        Dim sectionSymbol As SymbolSection = Nothing
        ' Nothing is updated when the section has no structural family mapping.
        If GetFamilySymbol(mtype, iElemType, sectionSymbol) Then
            Dim arrayNodes As List(Of List(Of Integer)) = Nothing 'find array size
            Dim arrayArcNode As List(Of List(Of Integer)) = Nothing
            Dim orderdNodeList As List(Of Integer) = Nothing
            m_gsaObj.StringTolist(sTopo, arrayNodes, orderdNodeList, arrayArcNode)
            If arcNodes IsNot Nothing Then
                If arcNodes.Count > 0 Then
                    arrayNodes.Add(arcNodes)
                End If
            End If

            If (m_bIncludeDummy And ismemberbeam.Equals("DUMMY")) Then
                Return
            End If

            If arrayNodes.Count < 1 Then
                Return
            End If

            Dim NodeStart As New XYZ(0, 0, 0)
            Dim NodeEnd As New XYZ(0, 0, 0)
            Dim pt2 As XYZ = Nothing
            Dim revitCurveType As IList(Of IList(Of XYZ)) = Nothing
            Dim revitCurveTypeUP As IList(Of IList(Of XYZ)) = Nothing
            Dim revitCurveTypeDN As IList(Of IList(Of XYZ)) = Nothing
            Dim message As String = ""

            ' The two XYZ outputs receive the top and bottom plane points. These variable names
            ' are unrelated to the GSA nodes used below.
            If Not RevitUtil.GetAnalyticalCoor(framing, revitCurveType, revitCurveTypeUP, revitCurveTypeDN, NodeStart, NodeEnd, message) Then
                Me.CtrlLogExport.AppendRtf("\cf6 " + message + ".\par")
                Return
            End If

            For Each listUid As List(Of Integer) In arrayNodes
                For j As Integer = 0 To listUid.Count - 2
                    Dim newListXYZ As New List(Of XYZ)
                    Dim arcnode As Boolean = False
                    Dim startpointNode As Integer = listUid(j)
                    Dim endpointNode As Integer = listUid(j + 1)
                    Dim arcnodePointNode As Integer = -1
                    If (orderdNodeList.Contains(endpointNode)) Then
                        arcnode = True
                        startpointNode = listUid(j)
                        endpointNode = listUid(j + 2)
                        arcnodePointNode = listUid(j + 1)
                        j = j + 1
                    End If

                    Dim startpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(startpointNode)
                    ShiftCoordinateToRevit(startpointNodeArray)
                    m_gsaObj.ChangeUnits(startpointNodeArray)
                    Dim startpointNodeXYZ As New XYZ(startpointNodeArray(0), startpointNodeArray(1), startpointNodeArray(2))
                    newListXYZ.Add(startpointNodeXYZ + Origin)


                    Dim endpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(endpointNode)
                    ShiftCoordinateToRevit(endpointNodeArray)
                    m_gsaObj.ChangeUnits(endpointNodeArray)
                    Dim endpointNodeXYZ As New XYZ(endpointNodeArray(0), endpointNodeArray(1), endpointNodeArray(2))
                    newListXYZ.Add(endpointNodeXYZ + Origin)

                    If (arcnode) Then
                        Dim arcpointNodeArray As Double() = m_gsaObj.ExtractNodeCoor(arcnodePointNode)
                        ShiftCoordinateToRevit(arcpointNodeArray)
                        m_gsaObj.ChangeUnits(arcpointNodeArray)
                        Dim arcpoint As New XYZ(arcpointNodeArray(0), arcpointNodeArray(1), arcpointNodeArray(2))
                        newListXYZ.Add(arcpoint + Origin)
                    End If

                    If revitCurveType.Count > 0 Then

                        ' A straight Revit member whose GSA counterpart now has an arc node is
                        ' replaced by an arc through start, end and mid point. Arc.Create takes
                        ' the two ends first, then the point on the arc.
                        If revitCurveType(0).Count = 2 And arcnode Then
                            Dim arcCurve As Curve = Arc.Create(newListXYZ(0), newListXYZ(1), newListXYZ(2))
                            DirectCast(framing.Location, LocationCurve).Curve = arcCurve
                            bFlag = True
                        ElseIf revitCurveType(0).Count = 2 And Not arcnode Then
                            Dim pt1 As XYZ = newListXYZ(0)
                            pt2 = newListXYZ(1)
                            Dim pt1ST As XYZ = revitCurveType(0)(0)
                            Dim pt2ST As XYZ = revitCurveType(0)(1)
                            Dim bOrientation As Boolean = True
                            Dim st As Boolean = RevitUtil.CompareXYZ(pt1, pt1ST, m_TolCoorComparison)
                            Dim e As Boolean = RevitUtil.CompareXYZ(pt2, pt2ST, m_TolCoorComparison)
                            If Not st Then
                                st = RevitUtil.CompareXYZ(pt1, pt2ST, m_TolCoorComparison)
                                If (st) Then
                                    pt1 = newListXYZ(1)
                                    pt2 = newListXYZ(0)
                                    bOrientation = False
                                End If
                            End If

                            If bOrientation Then
                                If Not e Then
                                    e = RevitUtil.CompareXYZ(pt2, pt1ST, m_TolCoorComparison)
                                    If (e) Then
                                        pt1 = newListXYZ(1)
                                        pt2 = newListXYZ(0)
                                        bOrientation = False
                                    End If
                                End If
                            End If

                            ' Re-test after any swap. The line is rebuilt only when an end
                            ' actually moved beyond tolerance, so untouched members keep their
                            ' curve.
                            Dim bfirst As Boolean = RevitUtil.CompareXYZ(pt1, pt1ST, m_TolCoorComparison)
                            Dim bsecond As Boolean = RevitUtil.CompareXYZ(pt2, pt2ST, m_TolCoorComparison)

                            If bfirst.Equals(False) Or bsecond.Equals(False) Then
                                Dim newLine As Line = Line.CreateBound(pt1, pt2)
                                Dim lv As LocationCurve = DirectCast(framing.Location, LocationCurve)
                                If lv Is Nothing Then
                                    Return
                                End If

                                lv.Curve = newLine
                                bFlag = True
                            End If

                        End If

                        ' Curves reported with three points are replaced outright. For an arc, the
                        ' flag records whether the new curve differs.
                        If revitCurveTypeUP.Count > 0 AndAlso (revitCurveTypeUP(0).Count = 3 And arcnode) Then
                            Dim upArc As Curve = Arc.Create(newListXYZ(0), newListXYZ(1), newListXYZ(2))
                            Dim lv As LocationCurve = DirectCast(framing.Location, LocationCurve)
                            bFlag = Not lv.Curve.Equals(upArc)
                            lv.Curve = upArc
                        End If


                        If revitCurveTypeUP.Count > 0 AndAlso (revitCurveTypeUP(0).Count = 3 And Not arcnode) Then
                            Dim upLine As Line = Line.CreateBound(newListXYZ(0), newListXYZ(1))
                            Dim lv As LocationCurve = DirectCast(framing.Location, LocationCurve)
                            If lv Is Nothing Then
                                Return
                            End If

                            lv.Curve = upLine
                            bFlag = True
                        End If
                    End If
                Next
            Next

            Dim paraString As String = ""
            Dim secNamepara As Parameter = framing.Parameter(BuiltInParameter.ALL_MODEL_MARK)
            If (secNamepara IsNot Nothing) Then
                paraString = RevitUtil.ParameterValueString(secNamepara)
            End If

            If paraString <> szEnt Then
                If (secNamepara IsNot Nothing) Then
                    secNamepara.Set(szEnt)
                End If
            End If

            ' bFlag is reused for orientation and releases after this, so each change is logged on
            ' its own line.
            If (bFlag) Then
                Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member geometry to be updated:  " + iElem.ToString + "\par")
            End If

            If (m_bUpdateOrientation) Then
                bFlag = RevitUtil.UpdateImportOrientation(framing, dOrientAngle, m_revitObj)
                If (bFlag) Then
                    Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member orientation to be updated:  " + iElem.ToString + "\par")
                End If
            End If

            ' Releases are compared and updated even when no geometry changed.
            bFlag = RevitUtil.UpdateRelease(framing, sNodes).Equals(True)
            If (bFlag) Then
                Me.CtrlLogExport.AppendRtf("Element/Member that caused the Revit member releases to be updated:  " + iElem.ToString + "\par")
            End If


        End If

    End Sub

    ''' <summary>
    ''' Chooses the 2D or 1D map by member type. Returns False when the number is absent, the family
    ''' type is unmapped, or the section is non-structural. Callers skip the entity in those cases.
    ''' </summary>
    Private Function GetFamilySymbol(mtype As GsaComUtil.MembType, iProp As Integer, ByRef symsec As SymbolSection) As Boolean
        If (RevitUtil.Is2D(mtype)) Then
            If (m_DescMap2D.TryGetValue(iProp, symsec) = False) Then
                Return False
            End If
        Else
            If (m_DescMap.TryGetValue(iProp, symsec) = False) Then
                Return False
            End If
        End If

        ' symsec may already be set by TryGetValue when this returns False. Callers must check the
        ' result, not symsec.
        If symsec Is Nothing OrElse String.IsNullOrEmpty(symsec.uid) OrElse (symsec.Usage = GsaComUtil.SectionUsage.NONSTRUCTURAL) Then
            Return False
        End If
        Return True
    End Function
End Class
