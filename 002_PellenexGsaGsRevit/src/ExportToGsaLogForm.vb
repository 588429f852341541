Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.IO
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Pellenex.Gsa.DotNetHelpers

''' <summary>
''' Log window that runs the whole export once, on first activation, using options copied from the
''' ExportToGsaForm given to the constructor. Sections and materials are always written. Levels,
''' grid lines, structural elements and loads are written only when their check boxes are ticked.
''' </summary>
Public Class ExportToGsaLogForm

#Region "Fields"
    ''' <summary>
    ''' Decimal places kept for grid line origins; Math.Round(1.23456789, 6) gives 1.234568.
    ''' </summary>
    Const RoundPrecision As Integer = 6
    ''' <summary>
    ''' Used as the node coincidence distance in GsaNodeAt and IfContains, after conversion to
    ''' metres. It is also the angle tolerance, in degrees, when comparing grid line end angles.
    ''' </summary>
    Const CoincidenceTol As Double = 0.01
    'Rough conversion factors from Revit internal units to GSA SI units
    Const m_RevitftToGSASI As Double = 0.3048        ' ft to m
    'Conversion factors from Revit internal units to GSA user units
    Private m_cfLenSections As Double = 1                 'Section property dimensions
    ''' <summary>
    ''' Multiplier for offsets, level elevations and grid geometry. SetExportUnits sets it to 1 for
    ''' imperial and to m_RevitftToGSASI for metric, so a level at 10 ft is written at 3.048 in a
    ''' metric model.
    ''' </summary>
    Private m_cfLenLarge As Double = 1                'Other length measures:

    ''' <summary>
    ''' Multiplier applied to every exported load component. SetExportUnits sets it to 1.0 for both
    ''' unit systems before any load is written, so the constructor's value never reaches a load.
    ''' </summary>
    Private m_cforce As Double = 1

    ''' <summary>
    ''' Reference points passed unchanged, together with m_GivenrotationAngle, to
    ''' RevitUtil.ShiftedCoordinateToGsa. Every ShiftCoordinate overload uses the same five values.
    ''' </summary>
    Dim m_pt1commonGsa As XYZ = Nothing
    Dim m_pt2commonGsa As XYZ = Nothing
    Dim m_pt1commonRevit As XYZ = Nothing
    Dim m_pt2commonRevit As XYZ = Nothing
    Dim m_GivenrotationAngle As Double

    Dim m_revitObj As UIApplication = Nothing
    Dim m_gsaObj As GsaComUtil
    ''' <summary>
    ''' Entity keyword passed to HighestEnt, EntExists, EntSid and EntityByCoordinate. It is "MEMB"
    ''' for the design layer; GsaExport switches it to "EL" for the analysis layer. ElementExist
    ''' changes it temporarily and restores it.
    ''' </summary>
    Dim m_sEnt As String
    ''' <summary>
    ''' Guards the Activated handler so the export runs only once, although Activated fires every
    ''' time the window regains focus.
    ''' </summary>
    Dim m_bDone As Boolean
    Private m_units As GsaComUtil.Units                 'Record the current model units for setting temporary units for material data and reset original units
    Dim m_line As SortedList(Of XYZ, XYZ)
    ''' <summary>
    ''' Copied from three radio buttons. ElementNum tests m_bCompareSID first and then
    ''' m_bCompareSIDCord; any other state falls through to coordinate matching.
    ''' </summary>
    Dim m_bCompareCord As Boolean = False
    Dim m_bCompareSID As Boolean = True
    Dim m_bCompareSIDCord As Boolean = False

    Dim m_allElements As ElementSet
    Dim m_selection As ElementSet
    ''' <summary>
    ''' Existing entity number to sid, filled by MapElements only when syncing. ElementNum searches
    ''' it by value, so each lookup is linear in the number of entities.
    ''' </summary>
    Dim m_listElements As SortedList(Of Integer, String)
    ''' <summary>
    ''' Level UniqueId to grid plane number, written by ExportGridPlanesToGsa. It stays empty when
    ''' levels are not exported, and NearestGrid returns 1 when no mapped level matches.
    ''' </summary>
    Dim m_mapLevels As SortedList(Of String, Integer)

    ''' <summary>
    ''' Keyed by the UniqueId of the Revit type (family symbol, floor type or wall type), the same
    ''' key that MapKeyValue builds. Synced entries are keyed by the sid read from the model, so a
    ''' sid equal to a type UniqueId makes the two meet.
    ''' </summary>
    Dim m_SectionMap As SortedList(Of String, SymbolSection)
    ''' <summary>
    ''' Section description or name found on a framing element, mapped to the UniqueId of its type.
    ''' The first element seen wins for each text.
    ''' </summary>
    Dim m_SectionMapDescGuid As SortedList(Of String, String)
    Dim m_SectionMapNameGuid As SortedList(Of String, String)

    ''' <summary>
    ''' Distinct type UniqueIds of the beams, braces and columns collected in SetSelection;
    ''' MapProperties checks existing section sids against this list.
    ''' </summary>
    Dim m_ListsofSectionGuid As List(Of String)
    Dim m_SymbolNameToSecNum As SortedList(Of String, Integer)
    Dim m_SymbolDescToSecNum As SortedList(Of String, Integer)

    ''' <summary>
    ''' Material number to Revit material UniqueId. When syncing, numbers already in the model come
    ''' first, and new materials get numbers above HighestMaterial. MaterialNum searches by value
    ''' and returns 0 when the UniqueId is absent.
    ''' </summary>
    Dim m_listMaterials As SortedList(Of Integer, String)
    ''' <summary>
    ''' Loads are only collected while ExportElementsToGsa walks the selection, and ExportLoads
    ''' writes them later. A load is therefore exported only when both the structural option and the
    ''' loads option are ticked.
    ''' </summary>
    Dim m_ListOfLoads As List(Of Element)
    '
    Dim m_sSectionDim As String
    ''' <summary>
    ''' Space-separated numbers of the entities changed in the current step. GsaExport clears it
    ''' before each step and prints it under the "List of modified" heading.
    ''' </summary>
    Dim m_sModified As String

    ''' <summary>
    ''' Filled per exported 1D entity. Of these, only m_sBadProjPlane is written to the log.
    ''' </summary>
    Dim m_sBadTransRls As String
    Dim m_sBadRotRls As String
    Dim m_sBadProjPlane As String

    Dim m_bBadArea As Boolean
    Dim m_sLinesNoArea As String

    Dim m_nGrdNodes As Integer
    ''' <summary>
    ''' Model sid built in GsaExport from brace-wrapped key:value parts, for example
    ''' "{RVT:{filename:...}{layer:design}{entities:all}{sections:referenced}{units:metric}{sid_type:uniqueid}}".
    ''' </summary>
    Dim m_sGlobalSid As String
    ''' <summary>
    ''' Starts at 1 and is incremented once per collected element in SetSelection. Several later
    ''' steps use it as a progress-bar maximum.
    ''' </summary>
    Dim m_nRvtObjs As Integer

    ''' <summary>
    ''' Mapping grid from the options form. ExportSectionsToGsa reads it row by row when a type has
    ''' no direct section mapping.
    ''' </summary>
    Dim m_grdHighLevelMapping As DataGridView
    Dim m_sGsaFileName As String = ""
    Dim m_bExportElem As Boolean = False
    Dim m_bCreateSP As Boolean = False
    Dim m_bSyncExisting As Boolean = False
    Dim m_bExportSel As Boolean = False
    Dim m_bExportAllSec As Boolean = False
    Dim m_bOpenGsa As Boolean = False
    Dim m_bEditMapping As Boolean = False
    Public m_bExportLoads As Boolean = False
    Public m_bexportStructural As Boolean = False
    Public m_bexportGrid As Boolean = False
    Public m_bexportlevel As Boolean = False
    ''' <summary>
    ''' Coordinate tolerance passed to RevitUtil.EntityByCoordinate when existing entities are
    ''' matched by end points; it is replaced by the value from the options form.
    ''' </summary>
    Public m_Tolerance As Double = 0.001
    ''' <summary>
    ''' Existing grid line number to sid, filled only when syncing. It is searched by value in
    ''' ExportGridLinesToGsa and GridLineIfExist, so it must be filled before either is used.
    ''' </summary>
    Dim listGridLines As Generic.SortedList(Of Integer, String) = New Generic.SortedList(Of Integer, String)
#End Region

#Region "Private methods - including catching Iterator interrupts of GSA interface"

    ''' <summary>
    ''' Copies every option from gsaform at construction, so changes made on the options form
    ''' afterwards do not affect this run.
    ''' </summary>
    Public Sub New(ByRef dataBuffer As UIApplication, ByRef gsaform As ExportToGsaForm)
        InitializeComponent()
        ' The log is saved to the options form's log file. GsaExport reloads that file first, so
        ' this run's entries follow the earlier ones.
        CtrlLogExport.m_sLogFilename = gsaform.m_sLogFileName
        CtrlLogExport.m_bAutoSave = True
        m_line = New SortedList(Of XYZ, XYZ)
        m_revitObj = gsaform.m_dataBuffer.m_revitObj
        m_gsaObj = gsaform.m_gsaObj
        m_sGsaFileName = gsaform.m_sGsaFileName
        m_bExportElem = gsaform.elementsLayerRadioButton.Checked
        m_bCreateSP = gsaform.ChkShared.Checked
        m_bSyncExisting = gsaform.chkSyncGsa.Checked
        m_bExportSel = gsaform.selectedEntitiesRadioButton.Checked
        m_bExportAllSec = gsaform.allSectionsRadioButton.Checked
        m_bOpenGsa = gsaform.openGsaSessionCheckBox.Checked
        m_bEditMapping = gsaform.chkEditMappingBeforeExport.Checked
        m_bExportLoads = gsaform.chkLoads.Checked

        ' These factors are set again by SetExportUnits from the document's display unit system
        ' before any conversion happens.
        m_cfLenSections = 304.8
        m_cfLenLarge = m_RevitftToGSASI
        m_cforce = 4.4482

        ' Design layer by default. GsaExport switches to "EL" before any existing entity is read.
        m_sEnt = "MEMB"
        m_bDone = False

        m_bCompareCord = gsaform.rbCoordinate.Checked
        m_bCompareSID = gsaform.rbUseSID.Checked
        m_bCompareSIDCord = gsaform.rbCoordinateSID.Checked
        m_bExportLoads = gsaform.chkLoads.Checked
        m_bexportStructural = gsaform.chkstructurl.Checked
        m_bexportGrid = gsaform.chkexportGrid.Checked
        m_bexportlevel = gsaform.chkexportLevel.Checked

        m_pt1commonGsa = gsaform.m_GsaCommonPt1
        m_pt2commonGsa = gsaform.m_GsaCommonPt2
        m_pt1commonRevit = gsaform.m_RevitCommonPt1
        m_pt2commonRevit = gsaform.m_RevitCommonPt2
        m_GivenrotationAngle = gsaform.m_GivenrotationAngle
        m_Tolerance = gsaform.m_Tolerance

        m_allElements = New ElementSet
        m_selection = New ElementSet
        m_listElements = New SortedList(Of Integer, String)
        m_mapLevels = New SortedList(Of String, Integer)
        m_SymbolNameToSecNum = New SortedList(Of String, Integer)
        m_SymbolDescToSecNum = New SortedList(Of String, Integer)
        m_listMaterials = New SortedList(Of Integer, String)
        m_ListOfLoads = New List(Of Element)

        m_SectionMap = New SortedList(Of String, SymbolSection)
        m_SectionMapDescGuid = New SortedList(Of String, String)
        m_SectionMapNameGuid = New SortedList(Of String, String)
        m_ListsofSectionGuid = New List(Of String)
        m_sSectionDim = ""
        m_sModified = ""
        m_sBadTransRls = ""
        m_sBadRotRls = ""
        m_sBadProjPlane = ""
        m_sLinesNoArea = ""
        m_nGrdNodes = 0
        ' Opening of the model sid; GsaExport appends the parts and the closing brace.
        m_sGlobalSid = "{RVT:"
        m_nRvtObjs = 1
        m_grdHighLevelMapping = gsaform.grdHighLevelMapping
    End Sub

    ''' <summary>
    ''' Runs the whole export in a fixed order: open or create the model, set units, collect
    ''' elements, map existing entities and properties, then write sections, materials, levels, grid
    ''' lines, elements and loads, write shared parameters, and save. Sections and materials must
    ''' come before elements, because elements take their property numbers from m_SectionMap. Levels
    ''' must come before loads, because each load is placed on the nearest mapped grid plane.
    ''' </summary>
    Private Sub GsaExport()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim sMsg As String
        CtrlLogExport.ProgressBar_elem.Visible = True

        'Load any previous log
        If File.Exists(CtrlLogExport.m_sLogFilename) Then
            ' The earlier log is loaded and a separator rule is added, so this run is appended
            ' after it.
            CtrlLogExport.logRichTextBox.LoadFile(CtrlLogExport.m_sLogFilename)
            CtrlLogExport.AppendRtf("________________________________________________________________________\par\par")
        End If

        CtrlLogExport.AppendRtf("\b Started\b0  " & DateTime.Now.ToString() _
            & "    - running " & Me.GetType.Assembly.GetName().Name.ToString() _
            & " " & Me.GetType.Assembly.GetName().Version.ToString() & "\par")

        ' The model sid records the options of this run. SetModelSid receives it only after the
        ' model is opened or created.
        m_sGlobalSid &= "{filename:" & m_sGsaFileName
        m_sGlobalSid &= "}"

        ' Backslashes are doubled because RTF reads a single backslash as the start of a control
        ' word.
        Dim sGsaFileName As String = m_sGsaFileName.Replace("\", "\\")

        ' Created before any export step. The element routines and
        ' AssignValueToRevitSharedParameter write into these parameters only when m_bCreateSP is
        ' set.
        If m_bCreateSP Then
            RevitUtil.CreateSharedParameter(m_revitObj, m_bExportElem)
        End If

        If m_bSyncExisting Then
            CtrlLogExport.AppendRtf("\b Sync with\b0  " & sGsaFileName)
        Else
            CtrlLogExport.AppendRtf("\b Export to\b0  " & sGsaFileName)
        End If

        'Set target layer of export/sync
        If m_bExportElem Then
            CtrlLogExport.AppendRtf(" - ANALYSIS LAYER\par")
            ' Must happen before MapElements reads existing entities, because every entity call
            ' from here on uses "EL".
            m_sEnt = "EL"
            m_sGlobalSid &= "{layer:" & "analysis}"
        Else
            CtrlLogExport.AppendRtf(" - DESIGN LAYER\par")
            m_sGlobalSid &= "{layer:" & "design}"
        End If
        '               

        sMsg = ""
        'Set target range of export: selection or all. 
        If m_bExportSel Then
            sMsg = sMsg & "Current selection"
            m_sGlobalSid &= "{entities:" & "selection}"
        Else
            sMsg = sMsg & "Whole model"
            m_sGlobalSid &= "{entities:" & "all}"
        End If
        sMsg = sMsg & " | "
        'Set target section and material: all or referenced
        If m_bExportAllSec Then
            sMsg = sMsg & "All sections and materials"
            m_sGlobalSid &= "{sections:" & "all}"
        Else
            sMsg = sMsg & "Referenced sections and materials"
            m_sGlobalSid &= "{sections:" & "referenced}"
        End If
        sMsg = sMsg & " | "
        'Record the units 
        If DisplayUnit.IMPERIAL = m_revitObj.ActiveUIDocument.Document.DisplayUnitSystem Then
            sMsg = sMsg & "Imperial"
            m_sGlobalSid &= "{units:" & "imperial}"
        Else
            sMsg = sMsg & "Metric"
            m_sGlobalSid &= "{units:" & "metric}"
        End If
        m_sGlobalSid &= "{sid_type:" & "uniqueid}"

        CtrlLogExport.AppendRtf(sMsg & "\par")

        m_sGlobalSid &= "}"

        'Store info from previous GSA model
        If m_bSyncExisting Then
            m_gsaObj.GsaOpenFile(m_sGsaFileName)
        Else
            m_gsaObj.GsaNewFile()
        End If
        ' In sync mode the existing file is opened and compared against later; otherwise a new
        ' model is started and every entity is new.
        m_gsaObj.SetModelSid(m_sGlobalSid)
        ' Get user's choice of units for export
        SetExportUnits()

        ' Create the element pointer array, and the list of elements: allElements 
        SetSelection()

        ' Map GSA entities to Revit elements
        MapElements()

        ' Map GSA properties to Revit types; add any new ones to the 
        ' section, prop 2D, and material SortedLists
        MapProperties()

        'add an empty line on log form
        CtrlLogExport.AppendRtf("\par")

        ' Export Sections
        CtrlLogExport.AppendRtf("\b Sections\b0\par")
        m_sModified = ""
        ' Counts are the growth of the highest number, not the number of entities written. A
        ' section updated in place is not counted, and 10 before with 15 after reports 5,
        ' whichever numbers were actually written.
        Dim nSectionCountIn As Integer = m_gsaObj.HighestSection()
        Dim nProp2dCountIn As Integer = m_gsaObj.HighestProp2d()
        ExportSectionsToGsa()
        Dim nSectionCountOut As Integer = m_gsaObj.HighestSection() - nSectionCountIn
        Dim nProp2dCountOut As Integer = m_gsaObj.HighestProp2d() - nProp2dCountIn

        CtrlLogExport.AppendRtf("Number of new Sections(1D & 2D) = " + (nSectionCountOut + nProp2dCountOut).ToString() + "\par")
        If Me.m_bSyncExisting Then
            CtrlLogExport.AppendRtf("List of modified Sections:")
            If m_sModified <> "" Then
                CtrlLogExport.AppendRtf("\par")
                CtrlLogExport.AppendRtf(m_sModified & "\par")
            Else
                CtrlLogExport.AppendRtf(" None\par")
            End If
        End If

        '
        ' Export Materials
        CtrlLogExport.AppendRtf("\par")
        CtrlLogExport.AppendRtf("\b Materials\b0\par")
        m_sModified = ""
        Dim nMatCountIn As Integer = m_gsaObj.HighestMaterial()
        ExportMaterialsToGsa()
        Dim nMatCountOut As Integer = m_gsaObj.HighestMaterial() - nMatCountIn
        CtrlLogExport.AppendRtf("Number of new Materials = " + nMatCountOut.ToString() + "\par")
        If Me.m_bSyncExisting Then
            CtrlLogExport.AppendRtf("List of modified Materials:")
            If m_sModified <> "" Then
                CtrlLogExport.AppendRtf("\par")
                CtrlLogExport.AppendRtf(m_sModified & "\par")
            Else
                CtrlLogExport.AppendRtf(" None\par")
            End If
        End If
        If m_bexportlevel Then
            CtrlLogExport.AppendRtf("\par")
            CtrlLogExport.AppendRtf("\b Grid Planes\b0 \par")
            m_sModified = ""
            Dim nGridPlaneCountIn As Integer = m_gsaObj.HighestGridPlane()
            ExportGridPlanesToGsa()
            Dim nGridPlaneCountOut As Integer = m_gsaObj.HighestGridPlane() - nGridPlaneCountIn
            CtrlLogExport.AppendRtf("Number of new Grid Planes = " + nGridPlaneCountOut.ToString() + "\par")
            If Me.m_bSyncExisting Then
                CtrlLogExport.AppendRtf("List of modified Grid Planes:")
                If m_sModified <> "" Then
                    CtrlLogExport.AppendRtf("\par")
                    CtrlLogExport.AppendRtf(m_sModified & "\par")
                Else
                    CtrlLogExport.AppendRtf(" None\par")
                End If
            End If
        End If

        If m_bexportGrid Then
            CtrlLogExport.AppendRtf("\par")
            ' Export GridLines
            CtrlLogExport.AppendRtf("\b Gridlines\b0 \par")
            m_sModified = ""
            Dim nGridLineCountIn As Integer = m_gsaObj.HighestGridLine()
            ExportGridLinesToGsa()
            Dim nGridLineCountOut As Integer = m_gsaObj.HighestGridLine() - nGridLineCountIn
            CtrlLogExport.AppendRtf("Number of new Grid Lines = " + nGridLineCountOut.ToString() + "\par")
            If Me.m_bSyncExisting Then
                CtrlLogExport.AppendRtf("List of modified Grid Lines:")
                If m_sModified <> "" Then
                    CtrlLogExport.AppendRtf("\par")
                    CtrlLogExport.AppendRtf(m_sModified & "\par")
                Else
                    CtrlLogExport.AppendRtf(" None\par")
                End If
            End If
        End If
        ' Export Nodes & Elements
        If m_bexportStructural Then
            CtrlLogExport.AppendRtf("\par")
            CtrlLogExport.AppendRtf(" \b Nodes\b0 and \b Elements\b0 \par")
            m_sModified = ""
            m_sBadTransRls = ""
            m_sBadRotRls = ""
            m_sBadProjPlane = ""
            Dim nNodeCountIn As Integer = m_gsaObj.HighestNode()
            ' Counted with m_sEnt, so the figure is for members or for elements, whichever layer
            ' is the target.
            Dim nElementCountIn As Integer = m_gsaObj.HighestEnt(m_sEnt)
            ExportElementsToGsa()
            Dim nNodeCountOut As Integer = m_gsaObj.HighestNode() - nNodeCountIn
            Dim nElementCountOut As Integer = m_gsaObj.HighestEnt(m_sEnt) - nElementCountIn
            CtrlLogExport.AppendRtf("Number of new Nodes = " + nNodeCountOut.ToString() + " (" + m_nGrdNodes.ToString() + " Grid Nodes) \par")
            CtrlLogExport.AppendRtf("Number of new Elements = " + nElementCountOut.ToString() + "\par")

            If Me.m_bSyncExisting Then
                CtrlLogExport.AppendRtf("List of modified members/elements:")
                If m_sModified <> "" Then
                    CtrlLogExport.AppendRtf("\par")
                    CtrlLogExport.AppendRtf(m_sModified & "\par")
                Else
                    CtrlLogExport.AppendRtf(" None\par")
                End If


            End If
            If m_sBadProjPlane <> "" Then
                CtrlLogExport.AppendRtf("List of members/elements for which the \cf2 Analytical Projection Plane was not handled\cf0 :\par")
                CtrlLogExport.AppendRtf(m_sBadProjPlane & "\par")
            End If
            CtrlLogExport.AppendRtf("\par")
        End If

        '-----Export Loads-------------------------------------------
        If m_bExportLoads Then
            ' m_sModified is cleared again between load cases and loads, so the list printed below
            ' covers the grid loads only.
            m_sModified = ""
            Dim nLoadCountIn As Integer = m_gsaObj.HighestLoadCase()
            ExportLoadCaseToGsa()
            Dim nLoadCountOut As Integer = m_gsaObj.HighestLoadCase() - nLoadCountIn
            CtrlLogExport.AppendRtf("Number of new load case = " + nLoadCountOut.ToString() + "\par")

            m_sModified = ""
            Dim nGridAreaLoadCountIn As Integer = m_gsaObj.HighestGridAreaLoad()
            Dim nGridLineLoadCountIn As Integer = m_gsaObj.HighestGridLineLoad()
            Dim nGridPointLoadCountIn As Integer = m_gsaObj.HighestGridPointLoad()

            ExportLoads()

            Dim nGridAreaLoadCountOut As Integer = m_gsaObj.HighestGridAreaLoad() - nGridAreaLoadCountIn
            Dim nGridLineLoadCountOut As Integer = m_gsaObj.HighestGridLineLoad() - nGridLineLoadCountIn
            Dim nGridPointLoadCountOut As Integer = m_gsaObj.HighestGridPointLoad() - nGridPointLoadCountIn
            CtrlLogExport.AppendRtf("Number of Grid Area Loads generated = " + nGridAreaLoadCountOut.ToString() + "\par")
            CtrlLogExport.AppendRtf("Number of Grid Line Loads generated = " + nGridLineLoadCountOut.ToString() + "\par")
            CtrlLogExport.AppendRtf("Number of Grid Point Loads generated = " + nGridPointLoadCountOut.ToString() + "\par")
            If Me.m_bSyncExisting Then
                CtrlLogExport.AppendRtf("List of modified Loads:")
                If m_sModified <> "" Then
                    CtrlLogExport.AppendRtf("\par")
                    CtrlLogExport.AppendRtf(m_sModified & "\par")
                Else
                    CtrlLogExport.AppendRtf(" None\par")
                End If

            End If
            CtrlLogExport.AppendRtf("\par")
        End If
        '----------------------------------------------------

        ' Finishing processing - handle bookkeeping details
        ' Copy element information back to the shared parameters
        If m_bCreateSP Then
            ' Runs after sections are written, so it reads the section numbers now stored in
            ' m_SectionMap.
            AssignValueToRevitSharedParameter()
        End If
        ' Reset the GSA model units
        SetExportUnits()
        ' Report feature usage
        m_gsaObj.LogFeatureUsage("REVIT_EXP")
        ' and save the model
        m_gsaObj.GsaSaveFile(m_sGsaFileName)
        ' The model is saved and closed before the analysis program is started on the file.
        m_gsaObj.GsaCloseFile()

        ' Display user-feedback:

        CtrlLogExport.AppendRtf("\par Support       mailto:support@vendor.example")
        CtrlLogExport.AppendRtf("\par")
        CtrlLogExport.AppendRtf("\b Completed\b0  " + DateTime.Now.ToString() + "\par")
        CtrlLogExport.ProgressBar_elem.Visible = False

        If Me.m_bOpenGsa Then
            Dim startInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo

            startInfo.FileName = "C:\\Program Files\\Pellenex\\GSA 10.2\\GSA.exe"
            ' If the executable is not at the fixed path, the saved file is opened through its
            ' shell file association instead.
            If Not System.IO.File.Exists(startInfo.FileName) Then
                System.Diagnostics.Process.Start(m_sGsaFileName)
            Else
                ' The file name is quoted so that a path containing spaces reaches the program as
                ' one argument.
                startInfo.Arguments = """" & m_sGsaFileName & """"
                startInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal
                startInfo.UseShellExecute = True
                startInfo.ErrorDialog = True

                System.Diagnostics.Process.Start(startInfo)
            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Revit stores lengths in feet. Imperial keeps lengths as they are (factor 1) and gives
    ''' section dimensions in inches (×12). Metric gives metres (×0.3048) and section dimensions
    ''' ×304.8, so a 1.5 ft flange becomes 18 or 457.2. The model units are set to match, and
    ''' GsaExport calls this again at the end.
    ''' </summary>
    Private Sub SetExportUnits()
        m_sSectionDim = "(ft)"
        If m_revitObj.ActiveUIDocument.Document.DisplayUnitSystem _
            = DisplayUnit.IMPERIAL Then
            m_units = Pellenex.Gsa.DotNetHelpers.GsaComUtil.Units.imperial
            m_cfLenSections = 12.0
            m_cfLenLarge = 1.0
            m_cforce = 1.0
            m_gsaObj.SetGsaModelUnits(Pellenex.Gsa.DotNetHelpers.GsaComUtil.Units.imperial)
        Else
            m_cfLenSections = 304.8
            m_cfLenLarge = m_RevitftToGSASI
            m_cforce = 1.0
            m_units = Pellenex.Gsa.DotNetHelpers.GsaComUtil.Units.metric
            m_gsaObj.SetGsaModelUnits(Pellenex.Gsa.DotNetHelpers.GsaComUtil.Units.metric)
        End If
    End Sub

    ''' <summary>
    ''' Collects structural beams, braces and columns; floors flagged structural; bearing,
    ''' non-curtain walls that have an analytical model; and loads. It also records each framing
    ''' type's section name and description.
    ''' </summary>
    Private Sub SetSelection()
        ' HostObject covers floors and walls, FamilyInstance covers framing and columns, and
        ' LoadBase covers the loads. The type tests below narrow these further.
        Dim elementClassFloorFilter As ElementClassFilter _
            = New ElementClassFilter(GetType(HostObject))
        Dim elementClassBeamFilter As ElementClassFilter _
            = New ElementClassFilter(GetType(FamilyInstance))
        Dim elementClassLoadFilter As ElementClassFilter _
           = New ElementClassFilter(GetType(LoadBase))


        Dim elemFilterCollection As IList(Of ElementFilter) = New List(Of ElementFilter)
        elemFilterCollection.Add(elementClassFloorFilter)
        elemFilterCollection.Add(elementClassBeamFilter)
        elemFilterCollection.Add(elementClassLoadFilter)
        Dim elementLogicOrFilter As LogicalOrFilter = New LogicalOrFilter(elemFilterCollection)

        Dim elementCollector As FilteredElementCollector _
            = New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        elementCollector.WherePasses(elementLogicOrFilter)

        Dim elementsIterator As IEnumerator
        elementsIterator = elementCollector.GetElementIterator
        ' The collector is walked twice, once to count elements for the progress-bar maximum and
        ' once to collect them, so Reset is needed before each pass.
        elementsIterator.Reset()
        While (elementsIterator.MoveNext)
            m_nRvtObjs += 1
        End While
        Me.CtrlLogExport.ProgressBar_elem.Maximum = m_nRvtObjs
        elementsIterator.Reset()

        While (elementsIterator.MoveNext)
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()
            If (TypeOf (elementsIterator.Current) Is AreaLoad) Then
                Dim Areaload As AreaLoad _
                    = CType(elementsIterator.Current, AreaLoad)
                m_allElements.Insert(Areaload)
            End If
            If (TypeOf (elementsIterator.Current) Is LineLoad) Then
                Dim Lineload As LineLoad _
                    = CType(elementsIterator.Current, LineLoad)
                m_allElements.Insert(Lineload)
            End If
            If (TypeOf (elementsIterator.Current) Is PointLoad) Then
                Dim Pointload As PointLoad _
                    = CType(elementsIterator.Current, PointLoad)
                m_allElements.Insert(Pointload)
            End If
            If (TypeOf (elementsIterator.Current) Is LoadCase) Then
                Dim LoadCase As LoadCase _
                    = CType(elementsIterator.Current, LoadCase)
                m_allElements.Insert(LoadCase)
            End If
            If (TypeOf (elementsIterator.Current) Is FamilyInstance) Then
                Dim elementBeam As FamilyInstance _
                        = CType(elementsIterator.Current, FamilyInstance)
                ' Any other StructuralType is not collected.
                If elementBeam.StructuralType = StructuralType.Beam _
                    Or elementBeam.StructuralType = StructuralType.Brace _
                     Or elementBeam.StructuralType = StructuralType.Column Then
                    m_allElements.Insert(elementBeam)
                    Dim uid As String = elementBeam.Symbol.UniqueId
                    Dim ObjSelect As Element = CType(elementsIterator.Current, Element)
                    Dim GSASecName As String = RevitUtil.FindGSASectionName(ObjSelect)
                    ' Only the first element found with a given section name records its type's
                    ' UniqueId; later types with the same name do not replace it.
                    If Not String.IsNullOrEmpty(GSASecName) Then
                        If m_SectionMapNameGuid.ContainsKey(GSASecName) <> True Then
                            m_SectionMapNameGuid(GSASecName) = uid
                        End If
                    End If
                    ObjSelect = CType(elementsIterator.Current, Element)
                    Dim GsaSecDesc As String = RevitUtil.FindGSASectionDesc(ObjSelect)
                    If Not String.IsNullOrEmpty(GsaSecDesc) Then
                        If m_SectionMapDescGuid.ContainsKey(GsaSecDesc) <> True Then
                            m_SectionMapDescGuid(GsaSecDesc) = uid
                        End If
                    End If
                    ' Each type UniqueId is kept once. List.Contains is linear, so the cost grows
                    ' with the number of distinct types.
                    Dim ContainsUid As Boolean = m_ListsofSectionGuid.Contains(uid)
                    If ContainsUid.Equals(False) Then
                        m_ListsofSectionGuid.Add(uid)
                    End If
                End If
            ElseIf (TypeOf (elementsIterator.Current) Is Floor) Then
                Dim floor As Floor _
                            = CType(elementsIterator.Current, Floor)
                ' The Category check skips floors with no category before the structural parameter
                ' is read.
                If floor.Category IsNot Nothing AndAlso floor.Parameter(BuiltInParameter.FLOOR_PARAM_IS_STRUCTURAL).AsInteger = 1 Then
                    m_allElements.Insert(floor)
                End If
            ElseIf (TypeOf (elementsIterator.Current) Is Wall) Then
                Dim wall As Wall _
                              = CType(elementsIterator.Current, Wall)
                ' A wall needs a category, an analytical model, a structural usage other than
                ' non-bearing, and a type that is not a curtain wall.
                If wall.Category IsNot Nothing _
                    AndAlso RevitUtil.AnalyticalModelExist(wall) _
                    AndAlso wall.StructuralUsage <> StructuralWallUsage.NonBearing _
                    AndAlso wall.WallType.Kind <> WallKind.Curtain Then
                    m_allElements.Insert(wall)
                End If
            End If

        End While

        Me.CtrlLogExport.ProgressBar_elem.Value = 0

        Dim GetSelectedElements As ElementSet

        GetSelectedElements = New ElementSet
        For Each selectedElem As ElementId In m_revitObj.ActiveUIDocument.Selection.GetElementIds
            GetSelectedElements.Insert(m_revitObj.ActiveUIDocument.Document.GetElement(selectedElem))
        Next

        ' With the selection option on but nothing selected, the whole model is exported. A
        ' selection is used as it stands, without the structural filters above, and
        ' ExportElementsToGsa reports any element it cannot handle.
        If m_bExportSel And (Not GetSelectedElements.IsEmpty) Then
            m_selection = GetSelectedElements
        Else
            m_selection = m_allElements
        End If


    End Sub

    ''' <summary>
    ''' When syncing, records each existing entity number with its sid so ElementNum can match Revit
    ''' UniqueIds. Numbers with no entity are skipped. On a new export the list stays empty and
    ''' every element is added as new.
    ''' </summary>
    Private Sub MapElements()
        If m_bSyncExisting Then
            Dim cElem As Integer = m_gsaObj.HighestEnt(m_sEnt)
            CtrlLogExport.ProgressBar_elem.Maximum = cElem
            For iElem As Integer = 1 To cElem
                Me.CtrlLogExport.ProgressBar_elem.PerformStep()

                If m_gsaObj.EntExists(m_sEnt, iElem) Then
                    Dim sID As String = m_gsaObj.EntSid(m_sEnt, iElem)
                    If m_listElements.ContainsKey(iElem).Equals(False) Then
                        m_listElements.Add(iElem, sID)
                    End If
                End If
            Next

            CtrlLogExport.ProgressBar_elem.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the existing entity number to update, or 0 to add a new one. SID mode matches the
    ''' Revit UniqueId only. SID-and-coordinate mode tries the UniqueId first, then the end points.
    ''' Any other mode matches end points only. End-point matching applies only to two-node
    ''' topologies, so arcs and 2D entities are never matched by position.
    ''' </summary>
    Private Function ElementNum(ByVal uid As String, iTopoList As List(Of Integer)) As Integer
        If Me.m_bCompareSID Then
            Dim iIndex As Integer = m_listElements.IndexOfValue(uid)
            If iIndex >= 0 Then
                Return m_listElements.Keys.Item(iIndex)
            Else
                Return 0
            End If
        Else
            If Me.m_bCompareSIDCord Then
                Dim iIndex As Integer = m_listElements.IndexOfValue(uid)
                If iIndex >= 0 Then
                    Return m_listElements.Keys.Item(iIndex)
                Else
                    Dim bCheck As Boolean = True
                    If iTopoList.Count <> 2 Then
                        bCheck = False
                    End If

                    If bCheck Then
                        Dim x1 As Double = 0
                        Dim y1 As Double = 0
                        Dim z1 As Double = 0

                        ' Node coordinates come from the model itself, so matching is done in
                        ' model coordinates.
                        m_gsaObj.ExtractNodeCoor(iTopoList(0), x1, y1, z1)

                        Dim x2 As Double = 0
                        Dim y2 As Double = 0
                        Dim z2 As Double = 0

                        m_gsaObj.ExtractNodeCoor(iTopoList(1), x2, y2, z2)

                        Dim iLineNo As Integer = RevitUtil.EntityByCoordinate(m_gsaObj, New XYZ(x1, y1, z1), New XYZ(x2, y2, z2), m_sEnt, m_Tolerance)
                        If iLineNo > 0 Then
                            Return iLineNo
                        End If
                    End If

                    Return 0
                End If
            Else

                Dim bCheck As Boolean = True
                If iTopoList.Count <> 2 Then
                    bCheck = False
                End If

                If bCheck Then
                    Dim x1 As Double = 0
                    Dim y1 As Double = 0
                    Dim z1 As Double = 0

                    m_gsaObj.ExtractNodeCoor(iTopoList(0), x1, y1, z1)

                    Dim x2 As Double = 0
                    Dim y2 As Double = 0
                    Dim z2 As Double = 0

                    m_gsaObj.ExtractNodeCoor(iTopoList(1), x2, y2, z2)
                    Dim iLineNo As Integer = RevitUtil.EntityByCoordinate(m_gsaObj, New XYZ(x1, y1, z1), New XYZ(x2, y2, z2), m_sEnt, m_Tolerance)
                    If iLineNo > 0 Then
                        Return iLineNo
                    End If
                End If

                Return 0

            End If

        End If
    End Function

    ' Map GSA properties to Revit types; add any new ones to the 
    ' section, prop 2D, and material SortedLists
    Private Sub MapProperties()
        ' In sync mode, existing 1D sections with both a description and a sid, and existing 2D
        ' properties with a sid, enter m_SectionMap flagged as sync; existing materials with a sid
        ' enter m_listMaterials. Then each framing, column, floor and wall type not yet mapped
        ' gets a new entry, numbered from one past the highest current number of its kind.
        Dim iSecNum As Integer
        Dim iMatNum As Integer
        Dim iProp2DNum As Integer
        Dim SectionElement As Element
        Dim elements As ElementSet

        ' Find an unused section and material id from GSA
        'clear the section map
        m_SectionMap.Clear()
        ' These values only bound the sync loops. New numbering starts from values read again
        ' after syncing.
        iSecNum = m_gsaObj.HighestSection()
        iMatNum = m_gsaObj.HighestMaterial()

        ' If we are synchonising, add the information about the existing GSA
        ' section and property types to the shared dictionaries
        If m_bSyncExisting Then
            Dim sID_Grp1 As String
            Dim en_sID_Grp1 As GsaComUtil.SectionUsage
            Dim sID_Grp2 As String
            Dim sID_Grp5 As String

            Dim iHighSec As Integer
            Dim sMat As String
            Dim iHighMat As Integer
            Dim sMatKey As String
            Dim iSecNum_current As Integer
            Dim symSec As SymbolSection
            sID_Grp2 = ""
            en_sID_Grp1 = GsaComUtil.SectionUsage.none
            sID_Grp1 = ""
            sID_Grp5 = ""
            iHighSec = iSecNum
            sMat = ""
            iHighMat = iMatNum
            sMatKey = ""
            Dim enMat_Grp7 As GsaComUtil.MembMat = GsaComUtil.MembMat.MAT_CONCRETE
            Dim enSteel As GsaComUtil.Type2D = GsaComUtil.Type2D.SECTION_1D
            For iSecNum_current = 1 To iHighSec
                If m_gsaObj.SectionExists(iSecNum_current, False) Then
                    ' iMatNum is used as a ByRef output here. It is reassigned at the numbering
                    ' step below, so the value read here never reaches new numbering.
                    m_gsaObj.Section(iSecNum_current, sID_Grp1, sID_Grp2, en_sID_Grp1, iMatNum, sID_Grp5, enMat_Grp7, sMatKey, sMat)
                    If Not (String.IsNullOrEmpty(sID_Grp5)) AndAlso Not (String.IsNullOrEmpty(sID_Grp2)) Then
                        If m_ListsofSectionGuid.Contains(sID_Grp2) <> True Then
                            m_gsaObj.SetSid("PROP_SEC", iSecNum_current, sID_Grp2)
                        End If

                        symSec = New SymbolSection
                        symSec.sync = True
                        symSec.GsaSecNum = iSecNum_current
                        symSec.GsaDesc = sID_Grp5
                        symSec.Usage = en_sID_Grp1

                        symSec.SecMat = enMat_Grp7
                        symSec.GsaSecName = sID_Grp1
                        symSec.uid = sID_Grp2
                        symSec.justification = sMatKey

                        ' RvtMatID is set only when the section's material exists and has a sid.
                        If (m_gsaObj.MaterialExists(iMatNum)) Then
                            Dim sMatId As String
                            sMatId = m_gsaObj.MaterialSid(iMatNum)
                            If Not (String.IsNullOrEmpty(sMatId)) Then
                                symSec.RvtMatID = sMatId
                            End If
                        End If

                        ' Keyed by the sid. When the sid equals a type UniqueId, the type pass
                        ' below finds the entry and keeps the existing number.
                        m_SectionMap(symSec.uid) = symSec
                    End If

                End If
            Next
            iHighSec = m_gsaObj.HighestProp2d()

            For iSecNum_current = 1 To iHighSec
                If m_gsaObj.Section2DExists(iSecNum_current) Then
                    ' This 2D card already exists - create SectionElement for it if it 
                    ' is not already
                    ' Extract information and add to the Prop 2D dictionary                  
                    m_gsaObj.Prop2D(iSecNum_current, sID_Grp2, en_sID_Grp1, sID_Grp1, sID_Grp5, enMat_Grp7, iMatNum, enSteel)
                    If Not (String.IsNullOrEmpty(sID_Grp2)) Then
                        symSec = New SymbolSection
                        symSec.sync = True
                        symSec.uid = sID_Grp2
                        symSec.b2D = True
                        symSec.GsaSecNum = iSecNum_current
                        symSec.thick = Utils.thinknessFrom2dProfile(sID_Grp5)
                        symSec.SecMat = enMat_Grp7
                        symSec.GsaSecName = sID_Grp1
                        symSec.Usage = en_sID_Grp1
                        symSec.GsaDesc = sID_Grp5

                        m_SectionMap(symSec.uid) = symSec

                    End If

                End If

            Next

            For iMatNum = 1 To iHighMat
                If m_gsaObj.MaterialExists(iMatNum) Then
                    Dim sMatId As String
                    sMatId = m_gsaObj.MaterialSid(iMatNum)
                    If Not (String.IsNullOrEmpty(sMatId)) Then
                        m_listMaterials.Add(iMatNum, sMatId)
                    End If
                End If
            Next
        End If

        ' Set up the variables to export Prop2D and Prop3D information
        iSecNum = m_gsaObj.HighestSection() + 1
        ' Next free numbers are one past the highest section, material and 2D property in the
        ' model; for example, highest material 3 gives new materials 4, 5, and so on.
        iMatNum = m_gsaObj.HighestMaterial() + 1
        iProp2DNum = m_gsaObj.HighestProp2d() + 1

        ' Loop thorough all elements

        If m_bExportAllSec Then
            ' With all sections chosen, types come from every collected element rather than only
            ' the selection.
            elements = m_allElements
        Else
            elements = m_selection
        End If

        Me.CtrlLogExport.ProgressBar_elem.Maximum = elements.Size

        For Each SectionElement In elements
            Dim Prefix As String = "Revit Type -"
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()
            If TypeOf SectionElement Is FamilyInstance Then
                Dim instanceSection As FamilyInstance _
                    = CType(SectionElement, FamilyInstance)

                If RevitUtil.IsFraming(instanceSection) OrElse RevitUtil.IsColumn(instanceSection) Then

                    ' Sort out any new section or member types

                    Dim gsaMat As GsaComUtil.MembMat _
                        = Material(instanceSection.StructuralMaterialType)

                    Dim sKeySec As String = instanceSection.Symbol.UniqueId
                    Dim symbolSection As SymbolSection _
                        = New SymbolSection
                    symbolSection.GsaSecName = RevitUtil.FindGSASectionName(SectionElement)
                    If String.IsNullOrEmpty(symbolSection.GsaSecName) Then
                        ' Fallback name in the form "Category-Family Type".
                        symbolSection.GsaSecName = instanceSection.Symbol.Category.Name & "-" & instanceSection.Symbol.Family.Name & " " & instanceSection.Symbol.Name
                    End If
                    symbolSection.GsaDesc = RevitUtil.FindGSASectionDesc(SectionElement)
                    symbolSection.GsaSecNum = iSecNum
                    symbolSection.SecMat = gsaMat
                    symbolSection.uid = sKeySec

                    Dim cat As Category _
                       = instanceSection.Symbol.Category
                    If RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralFraming, m_revitObj, cat) Then
                        symbolSection.Usage = GsaComUtil.SectionUsage.beam
                    ElseIf RevitUtil.AreCategorySame(BuiltInCategory.OST_StructuralColumns, m_revitObj, cat) Then
                        symbolSection.Usage = GsaComUtil.SectionUsage.column
                    End If

                    ' Extract the material type for the Revit section and
                    ' add the material to the list of shared materials
                    Try
                        ' A type whose material cannot be read is still exported. MaterialNum then
                        ' finds no match and gives material 0.
                        symbolSection.RvtMatID = RevitUtil.ElementMaterialID(SectionElement, m_revitObj)
                    Catch exHere As Exception
                    End Try

                    ' A type that is already mapped (from sync or from an earlier element) keeps
                    ' its entry and number. Numbers advance only when a new type is added, so all
                    ' instances of one type share one section.
                    If Not m_SectionMap.ContainsKey(sKeySec) Then
                        m_SectionMap(sKeySec) = symbolSection

                        If Not (String.IsNullOrEmpty(symbolSection.RvtMatID)) Then
                            ' We have a material ID - is it in the list already?
                            If Not m_listMaterials.ContainsValue(symbolSection.RvtMatID) Then
                                ' If not, add it
                                m_listMaterials.Add(iMatNum, symbolSection.RvtMatID)
                                iMatNum += 1
                            End If
                        End If

                        iSecNum = iSecNum + 1
                    End If
                End If
            ElseIf TypeOf SectionElement Is Floor Then
                Dim prop2DSectionType As FloorType _
                    = CType(CType(SectionElement, Floor).FloorType, FloorType)
                Dim sKey2dProf As String = prop2DSectionType.UniqueId
                If m_SectionMap.ContainsKey(sKey2dProf) <> True Then
                    Dim symbolSection As SymbolSection = New SymbolSection
                    symbolSection.uid = prop2DSectionType.UniqueId
                    symbolSection.Usage = GsaComUtil.SectionUsage.slab
                    symbolSection.b2D = True
                    symbolSection.GsaSecNum = iProp2DNum
                    ' Thickness is in Revit internal units; SectionDescription2D builds the
                    ' description from it.
                    symbolSection.thick = prop2DSectionType.Parameter(BuiltInParameter.FLOOR_ATTR_THICKNESS_PARAM).AsDouble
                    symbolSection.SecMat = RevitUtil.ElementMaterialType(SectionElement, m_revitObj)

                    Prefix &= "Floors - " & prop2DSectionType.Name
                    symbolSection.GsaSecName = Prefix
                    symbolSection.GsaDesc = Utils.SectionDescription2D(symbolSection.thick, m_sSectionDim)
                    Try '
                        symbolSection.RvtMatID = RevitUtil.ElementMaterialID(SectionElement, m_revitObj)
                    Catch exHere As Exception  'Ignore failure for that may have failed to access the material ID.
                    End Try

                    If Not m_SectionMap.ContainsKey(sKey2dProf) Then
                        m_SectionMap(symbolSection.uid) = symbolSection

                        If Not (String.IsNullOrEmpty(symbolSection.RvtMatID)) Then
                            ' We have a material ID - is it in the list already?
                            If Not m_listMaterials.ContainsValue(symbolSection.RvtMatID) Then
                                ' If not, add it
                                m_listMaterials.Add(iMatNum, symbolSection.RvtMatID)
                                iMatNum += 1
                            End If
                        End If


                        iProp2DNum = iProp2DNum + 1
                    End If
                End If
            ElseIf TypeOf SectionElement Is Wall Then
                Dim prop2DSectionType As WallType _
                    = CType(CType(SectionElement, Wall).WallType, WallType)
                Dim sKey2dProf As String = prop2DSectionType.UniqueId
                If m_SectionMap.ContainsKey(sKey2dProf) <> True Then
                    Dim symbolSection As SymbolSection = New SymbolSection
                    symbolSection.uid = prop2DSectionType.UniqueId
                    symbolSection.Usage = GsaComUtil.SectionUsage.wall
                    symbolSection.GsaSecNum = iProp2DNum
                    symbolSection.b2D = True
                    symbolSection.thick = prop2DSectionType.Parameter(BuiltInParameter.WALL_ATTR_WIDTH_PARAM).AsDouble
                    symbolSection.SecMat = RevitUtil.ElementMaterialType(SectionElement, m_revitObj)

                    Prefix &= "Walls - " & prop2DSectionType.Name
                    symbolSection.GsaSecName = Prefix
                    symbolSection.GsaDesc = Utils.SectionDescription2D(symbolSection.thick, m_sSectionDim)
                    Try
                        symbolSection.RvtMatID = RevitUtil.ElementMaterialID(SectionElement, m_revitObj)
                    Catch exHere As Exception  'Ignore failure for that may have failed to access the material ID.
                    End Try

                    If Not m_SectionMap.ContainsKey(sKey2dProf) Then
                        m_SectionMap(symbolSection.uid) = symbolSection

                        If Not (String.IsNullOrEmpty(symbolSection.RvtMatID)) Then
                            ' We have a material ID - is it in the list already?
                            If Not m_listMaterials.ContainsValue(symbolSection.RvtMatID) Then
                                ' If not, add it
                                m_listMaterials.Add(iMatNum, symbolSection.RvtMatID)
                                iMatNum += 1
                            End If
                        End If


                        iProp2DNum = iProp2DNum + 1
                    End If
                End If
            End If
        Next
        CtrlLogExport.ProgressBar_elem.Value = 0
    End Sub

    ' Find the GSA material number for a given material unique ID
    Private Function MaterialNum(ByVal uid As String) As Integer
        Dim iMat As Integer = 0
        ' Linear search by value. Returns 0 when the UniqueId is not in m_listMaterials, for
        ' example when a material id was empty or could not be read.
        Dim iIndex As Integer = m_listMaterials.IndexOfValue(uid)

        If iIndex >= 0 Then
            iMat = m_listMaterials.Keys.Item(iIndex)
        End If
        Return iMat
    End Function
#End Region

    ''' <summary>
    ''' Writes one grid plane per Revit level and records level UniqueId to plane number in
    ''' m_mapLevels for load placement. Existing planes are matched by sid; an unchanged plane is
    ''' not written again but is still mapped.
    ''' </summary>
    Private Sub ExportGridPlanesToGsa()
        ' Export grid planes for each revit levels
        Dim ilPlanes As New List(Of Level)
        Dim rilPlanes As New List(Of Level)
        Dim ilGsaPlanes As New SortedList(Of Integer, String)
        Dim ilEnumerator As IEnumerator
        Dim bevel As Boolean
        Dim iHighGP, gpnum As Integer
        Dim gpsid As String

        If Me.m_bSyncExisting _
            Then
            iHighGP = m_gsaObj.HighestGridPlane()
            gpnum = 1
            While gpnum <= iHighGP
                If m_gsaObj.GridPlaneExists(gpnum) Then
                    gpsid = m_gsaObj.GridPlaneSid(gpnum)
                    If Not (String.IsNullOrEmpty(gpsid)) Then
                        ilGsaPlanes.Add(gpnum, gpsid)
                    End If
                End If
                gpnum += 1
            End While
        End If

        Dim prcCollector As New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        prcCollector.OfClass(GetType(Level))
        ilEnumerator = prcCollector.GetEnumerator()
        bevel = ilEnumerator.MoveNext
        Dim rvtElem As Level
        While bevel
            If TypeOf ilEnumerator.Current Is Level Then
                rvtElem = CType(ilEnumerator.Current, Level)
                ilPlanes.Add(rvtElem)
            End If
            bevel = ilEnumerator.MoveNext
        End While
        ' Descending followed by Reverse gives ascending elevation, so levels are processed from
        ' lowest to highest.
        rilPlanes = ilPlanes.OrderByDescending(Function(x) x.Elevation).Reverse().ToList()

        Me.CtrlLogExport.ProgressBar_elem.Maximum = m_nRvtObjs

        For Each rvtLevel As Level In rilPlanes
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()
            Dim revitLevelId As String = rvtLevel.UniqueId
            Dim GsaGridId As Integer = 0
            Dim sGsaSid As String = revitLevelId
            Dim nSGDegrees As Integer = 0
            ' Elevation is in feet; in a metric model a level at 10 ft is written at 3.048.
            Dim dzLoc As Double = rvtLevel.Elevation * m_cfLenLarge
            Dim sName As String = "Revit Level '" + rvtLevel.Name + "'"
            ' The 0.05 ft plane tolerance is scaled the same way, giving 0.01524 in metric.
            Dim dTolerance As Double = 0.05 * m_cfLenLarge
            Dim planeType As GsaComUtil.GridPlaneType = GsaComUtil.GridPlaneType.GLOBAL_X 'Work Around
            Dim Exist As Boolean = True
            Dim state As String = "translated to"
            Dim iIndexLine As Integer = ilGsaPlanes.IndexOfValue(revitLevelId)
            If iIndexLine >= 0 Then
                GsaGridId = ilGsaPlanes.Keys(iIndexLine)
                Dim GsaLocation As Double
                Dim GsaDegree As Integer
                m_gsaObj.GridPlane(GsaGridId, sName, sGsaSid, GsaDegree, GsaLocation, planeType, dTolerance)
                ' Only the degree and the elevation decide whether a plane has changed; renaming
                ' the level alone does not update it.
                If nSGDegrees <> GsaDegree Or Not Utils.IsApproxEqual(dzLoc, GsaLocation, 0.0001) Then
                    state = "updated"
                    m_sModified &= GsaGridId.ToString + " "
                Else
                    ' Exist is used here as "needs writing". False means the plane is unchanged
                    ' and is skipped.
                    Exist = False
                End If

            End If
            If Exist Then
                ' GsaGridId is 0 for a level with no matching plane and the existing number
                ' otherwise. The number returned is the one that gets mapped.
                GsaGridId = m_gsaObj.SetGridPlane(GsaGridId, sName, sGsaSid, nSGDegrees, dzLoc, dTolerance, GsaComUtil.GridPlaneType.GLOBAL_X)
                CtrlLogExport.AppendRtf("Level " + "'" + rvtLevel.Name + "' - " + state + " GSA grid plane " + GsaGridId.ToString() + "\par")
                ' The plane number is written into the level's parameter whether or not
                ' m_bCreateSP is set.
                RevitUtil.SetParameter(rvtLevel, RevitUtil.GSAParameter.GSA_Grid_Plane, GsaGridId)
            End If


            ' Mapped even when unchanged, so loads can still find the plane.
            m_mapLevels(revitLevelId) = GsaGridId
        Next
        CtrlLogExport.ProgressBar_elem.Value = 0
    End Sub

    ''' <summary>
    ''' Returns the grid plane number of the mapped level nearest to elev (in metres, as the loads'
    ''' points are), or 1 when no mapped level matches.
    ''' </summary>
    Private Function NearestGrid(ByVal elev As Double) As Integer
        Dim zMap As New SortedList(Of Double, String)
        Dim rvtLevel As Level
        For Each kvp As KeyValuePair(Of String, Integer) In m_mapLevels
            Dim sRvtPlane As String = kvp.Key
            rvtLevel = CType(m_revitObj.ActiveUIDocument.Document.GetElement(sRvtPlane), Level)
            If Not (rvtLevel Is Nothing) Then
                ' SortedList.Add throws ArgumentException when two mapped levels share the same
                ' elevation.
                zMap.Add(rvtLevel.Elevation * m_RevitftToGSASI, rvtLevel.UniqueId)
            End If
        Next

        Dim nrLevel As Level = RevitUtil.GetNearestLevel(elev, m_revitObj.ActiveUIDocument.Document, zMap)

        For Each kvp As KeyValuePair(Of String, Integer) In m_mapLevels
            If kvp.Key.Equals(nrLevel.UniqueId) Then
                Return kvp.Value
            End If
        Next

        Return 1
    End Function

    ''' <summary>
    ''' Writes each Revit grid as a straight or arc grid line. A straight grid stores its start
    ''' point, length and angle; an arc stores its centre, radius and start and end angles. Angles
    ''' are rounded to whole degrees and lengths to whole units.
    ''' </summary>
    Private Sub ExportGridLinesToGsa()
        ' Export grid lines
        Dim gridEnumerator As IEnumerator
        Dim bevel As Boolean
        Dim iHighGL, glnum As Integer
        Dim glsid As String
        If m_bSyncExisting Then
            iHighGL = m_gsaObj.HighestGridLine()
            glnum = 1
            While glnum <= iHighGL
                If m_gsaObj.GridLineExists(glnum) Then
                    glsid = m_gsaObj.GridLineSid(glnum)
                    If Not (String.IsNullOrEmpty(glsid)) Then
                        listGridLines.Add(glnum, glsid)
                    End If
                End If
                glnum += 1
            End While
        End If
        Dim GridCollector As New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        GridCollector.OfClass(GetType(Grid))
        gridEnumerator = GridCollector.GetEnumerator()
        bevel = gridEnumerator.MoveNext
        While bevel
            If TypeOf gridEnumerator.Current Is Grid Then
                Dim GsaGride As Grid
                GsaGride = CType(gridEnumerator.Current, Grid)
                Dim GridName As String = GsaGride.Name
                Dim GridUid As String = GsaGride.UniqueId

                Dim crv As Curve = GsaGride.Curve
                Dim Dist As Double = 0
                Dim t1, t2 As Double
                t1 = 0
                t2 = 0
                Dim pt_Origin As UV
                Dim bCircular As Boolean = False


                If TypeOf crv Is Line Then
                    Dim Point1 As XYZ = crv.GetEndPoint(0)
                    Dim Point2 As XYZ = crv.GetEndPoint(1)
                    ' t1 is converted from radians to degrees below, so the angle returned through
                    ' VectorRTheta is in radians.
                    Dist = RevitUtil.VectorRTheta(Point1, Point2, t1)
                    pt_Origin = New UV(Point1.X, Point1.Y)
                Else
                    ' Any curve that is not a Line is cast to Arc. Another curve type throws
                    ' InvalidCastException here, and this method has no handler for it.
                    bCircular = True
                    Dim gridArc As Arc = CType(crv, Arc)
                    Dim sPoint As XYZ = gridArc.GetEndPoint(0)
                    Dim ePoint As XYZ = gridArc.GetEndPoint(1)
                    Dim mPoint As XYZ = gridArc.Center

                    RevitUtil.VectorRTheta(mPoint, sPoint, t1)
                    RevitUtil.VectorRTheta(mPoint, ePoint, t2)

                    Dist = gridArc.Radius
                    pt_Origin = New UV(mPoint.X, mPoint.Y)
                End If

                Dim GsaGridlineId As Integer = 0

                ' Rounded to a whole number: a 9.8 ft grid is 2.98704 in metric and is written as
                ' 3.
                Dist = Math.Round(Dist * m_cfLenLarge)

                ' Only the plan position is used (Z is dropped). Unlike element points, grid
                ' points are not passed through ShiftCoordinate.
                Dim revitPt As XYZ = New XYZ(pt_Origin.U, pt_Origin.V, 0)                       'Offset from grid plane
                Dim revitoffset As UV = New UV(Math.Round(revitPt.X * m_cfLenLarge, RoundPrecision), Math.Round(revitPt.Y * m_cfLenLarge, RoundPrecision))

                ' Rounded to whole degrees, so 0.7854 rad becomes 45.
                t1 = Math.Round(t1 * 180 / Math.PI)
                t2 = Math.Round(t2 * 180 / Math.PI)

                Dim Exist As Boolean = True
                Dim state As String = "translated to"

                Dim iIndexLine As Integer = listGridLines.IndexOfValue(GridUid)
                If iIndexLine >= 0 Then
                    GsaGridlineId = listGridLines.Keys.Item(iIndexLine)
                    Dim gsaname As String = ""
                    Dim gsaGuid As String = ""
                    Dim gsaCircular As Boolean
                    Dim gsaOX As Double
                    Dim gsaOY As Double
                    Dim gsaDist As Double
                    Dim gsaTheta1 As Double
                    Dim gsaTheta2 As Double
                    m_gsaObj.GridLine(GsaGridlineId, gsaname, gsaCircular, gsaGuid, gsaOX, gsaOY, gsaDist, gsaTheta1, gsaTheta2)
                    ' Name, shape, origin and length are compared to within 0.001 and the angles
                    ' to within CoincidenceTol. Any difference causes the line to be written
                    ' again.
                    If GridName <> gsaname Or bCircular <> gsaCircular Or Not Utils.IsApproxEqual(revitoffset.U, gsaOX, 0.001) Or Not Utils.IsApproxEqual(revitoffset.V, gsaOY, 0.001) Or Not Utils.IsApproxEqual(Dist, gsaDist, 0.001) Or Not Utils.IsApproxEqual(t1, gsaTheta1, CoincidenceTol) Or Not Utils.IsApproxEqual(t2, gsaTheta2, CoincidenceTol) Then
                        state = "updated"
                        m_sModified &= GsaGridlineId.ToString + " "
                    Else
                        Exist = False
                    End If
                End If
                If Exist Then
                    GsaGridlineId = m_gsaObj.SetGridLine(GsaGridlineId, GridName, bCircular, GridUid, revitoffset.U, revitoffset.V, Dist, t1, t2)
                    CtrlLogExport.AppendRtf("GridLine '" + GsaGride.Name + "' - " + state + " GSA grid line " + GridName + "\par")
                    ' The line number is written into the grid's parameter whether or not
                    ' m_bCreateSP is set.
                    RevitUtil.SetParameter(GsaGride, RevitUtil.GSAParameter.GSA_Grid_Line, GsaGridlineId)
                End If
            End If
            bevel = gridEnumerator.MoveNext
        End While

    End Sub

    ''' <summary>
    ''' Returns the existing grid line number whose sid equals uid, or 0. Only the sid is compared.
    ''' </summary>
    Private Function GridLineIfExist(uid As String, X As Double, Y As Double, theta1 As Double, theta2 As Double) As Integer


        Dim iIndexLine As Integer = listGridLines.IndexOfValue(uid)
        If iIndexLine >= 0 Then
            Return listGridLines.Keys.Item(iIndexLine)
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Writes each Revit load case with the name of its load nature. When syncing, an existing case
    ''' is matched by sid and written again only if the comparison below finds a difference.
    ''' </summary>
    Private Sub ExportLoadCaseToGsa()
        ' Export load cases
        Dim TypeLoad As Generic.SortedList(Of String, String) = New Generic.SortedList(Of String, String)
        Dim ilEnumerator As IEnumerator
        Dim prcCollector As New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        prcCollector.OfClass(GetType(LoadNature))
        ilEnumerator = prcCollector.GetEnumerator()
        Dim bevel As Boolean = ilEnumerator.MoveNext
        While bevel
            If TypeOf ilEnumerator.Current Is LoadNature Then
                Dim rvtElem As LoadNature = CType(ilEnumerator.Current, LoadNature)
                ' Load nature id, as text, to its name; used below to look up each case's nature.
                TypeLoad(rvtElem.Id.ToString) = rvtElem.Name
            End If
            bevel = ilEnumerator.MoveNext
        End While
        Dim listGsaLoadCase As New SortedList(Of Integer, String)

        If Me.m_bSyncExisting Then
            Dim nHighLayer As Integer
            Dim iLayerNum As Integer

            nHighLayer = m_gsaObj.HighestLoadCase()
            iLayerNum = 1
            While iLayerNum <= nHighLayer
                Dim sLayer As String = ""
                Dim sName As String = ""
                Dim sTitle As String = ""
                ' The value stored for each case is compared with Revit UniqueIds below, so it
                ' serves as the case's sid.
                If m_gsaObj.LoadCase(iLayerNum, sLayer, sName, sTitle) Then
                    listGsaLoadCase.Add(iLayerNum, sLayer)
                End If
                iLayerNum += 1
            End While
        End If

        Dim collectorLoad As New FilteredElementCollector(m_revitObj.ActiveUIDocument.Document)
        collectorLoad.OfClass(GetType(LoadCase))
        ilEnumerator = collectorLoad.GetEnumerator()
        bevel = ilEnumerator.MoveNext
        While bevel
            If TypeOf ilEnumerator.Current Is LoadCase Then
                Dim exist As Boolean = True
                Dim iIndexLine As Integer = 0
                Dim rvtElemLoad As LoadCase = CType(ilEnumerator.Current, LoadCase)
                Dim sGsaLyrName As String = rvtElemLoad.Name
                Dim uid As String = rvtElemLoad.UniqueId
                ' This is an index into listGsaLoadCase, not a case number; the number is read
                ' from Keys below.
                Dim GsaLoadCaseId As Integer = listGsaLoadCase.IndexOfValue(uid)
                ' Item throws KeyNotFoundException if a case's nature is not among the natures
                ' collected above.
                Dim samenature As String = TypeLoad.Item(rvtElemLoad.NatureId.ToString)
                Dim sGsaInLyrName As String = ""
                Dim sGsaInLyrNature As String = ""
                Dim sGsaLayerGuid As String = ""
                Dim state As String = "translated to"
                If GsaLoadCaseId >= 0 Then
                    iIndexLine = listGsaLoadCase.Keys(GsaLoadCaseId)
                    If (m_gsaObj.LoadCase(iIndexLine, sGsaInLyrName, sGsaInLyrNature, sGsaLayerGuid)) Then
                        If (sGsaInLyrNature <> sGsaLyrName) Or (sGsaLayerGuid <> m_gsaObj.NatureToGsaType(samenature)) Then
                            m_sModified &= iIndexLine.ToString + " "
                            state = "updated"
                        Else
                            exist = False
                        End If

                    Else
                        exist = False
                    End If

                End If

                If exist Then
                    m_gsaObj.SetLoadCase(iIndexLine, rvtElemLoad.UniqueId, sGsaLyrName, samenature)
                    CtrlLogExport.AppendRtf("Load Case '" & sGsaLyrName & "' - " & state & " GSA Load Case " & sGsaLyrName & "\par")
                End If
            End If
            bevel = ilEnumerator.MoveNext
        End While
    End Sub
    ''' <summary>
    ''' Checks for an analysis element numbered i even when the design layer is the target, by
    ''' switching m_sEnt to "EL" and restoring it on both return paths.
    ''' </summary>
    Private Function ElementExist(ByVal i As Integer) As Boolean
        Dim sEntOld As String
        sEntOld = m_sEnt
        If sEntOld.Equals("MEMB") Then
            m_sEnt = "EL"
        End If
        If m_gsaObj.EntExists(m_sEnt, i) Then
            m_sEnt = sEntOld
            Return True
        End If
        m_sEnt = sEntOld
        Return False
    End Function

    ''' <summary>
    ''' Beam and Columns are exported first
    ''' later, Floors, Walls and Openings are exported.
    ''' This function also catches all the in-export problems and
    ''' notifies the user at the end about which elements created problems
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ExportElementsToGsa()
        ' Beam, column, wall and floor
        Dim bSingleSel As Boolean = (1 = m_selection.Size)
        ' Elements that cannot be handled are reported once at the end. When exactly one element
        ' is selected, it is reported on its own instead.
        Dim bAllComp As Boolean = True
        CtrlLogExport.ProgressBar_elem.Maximum = m_selection.Size
        ' Elements are exported in the order m_selection yields them; no element type is handled
        ' before another.
        For Each pointerElement As Element _
            In m_selection

            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            If TypeOf pointerElement Is FamilyInstance Then
                Dim instancePointer As FamilyInstance _
                    = CType(pointerElement, FamilyInstance)
                If Not (instancePointer Is Nothing) Then
                    If RevitUtil.IsFraming(instancePointer) Then
                        ExportBeamToGsa(instancePointer)
                    ElseIf RevitUtil.IsColumn(instancePointer) Then
                        ExportColumnToGsa(instancePointer)
                    End If
                End If
            ElseIf TypeOf pointerElement Is Floor _
                Or TypeOf pointerElement Is Wall Then
                Dim HostPtr As HostObject _
                    = CType(pointerElement, HostObject)
                ExportFloor_WallToGsaEntity(HostPtr)
            ElseIf TypeOf pointerElement Is AreaLoad _
                Or TypeOf pointerElement Is LineLoad _
                Or TypeOf pointerElement Is PointLoad Then
                ' Loads are only collected here. ExportLoads writes them after the load cases, so
                ' this step must run first.
                Me.m_ListOfLoads.Add(pointerElement)
            ElseIf bSingleSel Then
                CtrlLogExport.AppendRtf("\cf6 " _
                & "Single selection is not a Structural Column/Structural Framing/Wall/Floor. " _
                & "\cf0 \par")
            Else
                bAllComp = False
            End If

        Next
        If Not bAllComp Then
            CtrlLogExport.AppendRtf("\cf6 " _
            & "Some elements of selection are not Structural Column/Structural Framing/Wall/Floor. " _
            & "\cf0 \par")
        End If

    End Sub

    ''' <summary>
    ''' Relies on ExportElementsToGsa having filled m_ListOfLoads earlier in the same run.
    ''' </summary>
    Private Sub ExportLoads()
        CtrlLogExport.ProgressBar_elem.Maximum = m_ListOfLoads.Count

        For Each elem As Element In m_ListOfLoads
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()
            Export_Load(elem)
        Next
    End Sub

    ''' <summary>
    ''' Maps the Revit structural material to the member material. Any other material gives -1.
    ''' </summary>
    Private Function Material(ByVal mat As StructuralMaterialType) _
        As GsaComUtil.MembMat

        Material = CType(-1, GsaComUtil.MembMat)
        Select Case mat
            Case StructuralMaterialType.Concrete, StructuralMaterialType.PrecastConcrete
                Return GsaComUtil.MembMat.MAT_CONCRETE
            Case StructuralMaterialType.Steel
                Return GsaComUtil.MembMat.MAT_STEEL
            Case StructuralMaterialType.Wood
                Return GsaComUtil.MembMat.MAT_TIMBER
            Case StructuralMaterialType.Aluminum
                Return GsaComUtil.MembMat.MAT_ALUMINIUM
            Case Else
                Return CType(-1, GsaComUtil.MembMat)
        End Select

    End Function

    ''' <summary>
    ''' Replaces obj with the point moved by the common-point alignment and rotation chosen on the
    ''' options form. Shift is passed through unchanged.
    ''' </summary>
    Private Sub ShiftCoordinate(ByRef obj As XYZ, Optional Shift As Boolean = True)
        obj = RevitUtil.ShiftedCoordinateToGsa(m_gsaObj, obj, m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle, Shift)
    End Sub

    ''' <summary>
    ''' The list overloads replace each point inside the existing lists, so callers see the change
    ''' through the same list objects. An empty list is left as it is.
    ''' </summary>
    Private Sub ShiftCoordinate(ByRef obj As IList(Of IList(Of XYZ)))
        Dim CountFirst As Integer = obj.Count - 1
        For i As Integer = 0 To CountFirst
            Dim CountSecond = obj(i).Count - 1
            For j As Integer = 0 To CountSecond
                obj(i)(j) = RevitUtil.ShiftedCoordinateToGsa(m_gsaObj, obj(i)(j), m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle, True)
            Next

        Next
    End Sub

    Private Sub ShiftCoordinate(ByRef obj As List(Of List(Of XYZ)))
        Dim CountFirst As Integer = obj.Count - 1
        For i As Integer = 0 To CountFirst
            Dim CountSecond = obj(i).Count - 1
            For j As Integer = 0 To CountSecond
                obj(i)(j) = RevitUtil.ShiftedCoordinateToGsa(m_gsaObj, obj(i)(j), m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle, True)
            Next

        Next
    End Sub
    Private Sub ShiftCoordinate(ByRef obj As List(Of XYZ))
        Dim CountFirst As Integer = obj.Count - 1
        For i As Integer = 0 To CountFirst
            obj(i) = RevitUtil.ShiftedCoordinateToGsa(m_gsaObj, obj(i), m_pt1commonGsa, m_pt2commonGsa, m_pt1commonRevit, m_pt2commonRevit, m_GivenrotationAngle, True)
        Next

    End Sub

    ''' <summary>
    ''' Exports one framing instance from its analytical geometry. Splines and straight segments
    ''' give one 1D entity per pair of consecutive points; each arc gives one 3-node entity. Any
    ''' failure is logged with the element id and does not stop the export.
    ''' </summary>
    Private Sub ExportBeamToGsa(ByRef familyComponent As FamilyInstance)

        Dim dAngle As Double


        Try
            Dim sID_Grp1 As String = ""
            Dim bProjectPlanHandle As Boolean = True
            Dim bTranRel As Boolean = False

            ' pair of nodes describing the location of the member
            Dim rvtTopo As IList(Of IList(Of XYZ)) = Nothing
            Dim beamArcs As IList(Of IList(Of XYZ)) = Nothing
            Dim elementSplines As IList(Of IList(Of XYZ)) = Nothing
            Dim ptLine As XYZ = Nothing
            Dim ptNormal As XYZ = Nothing
            Dim sError As String = ""

            ' If the analytical geometry cannot be read, the message from GetAnalyticalCoor is
            ' logged and the beam is skipped.
            If Not RevitUtil.GetAnalyticalCoor(familyComponent, rvtTopo, beamArcs, elementSplines, ptLine, ptNormal, sError) Then
                CtrlLogExport.AppendRtf("\cf6 " & sError & ".\par")
                Return
            End If

            'Shift to origin
            ShiftCoordinate(rvtTopo)
            ' Topology points are aligned here but stay in feet; GsaNodeAt converts them to metres
            ' when it looks up nodes. The offset points are only scaled by m_cfLenLarge and are
            ' never aligned.
            ShiftCoordinate(beamArcs)
            ShiftCoordinate(elementSplines)
            ToGSAUnit(ptLine)
            ToGSAUnit(ptNormal)

            ' Offsets are passed as two arrays, the analytical line offset first and the normal
            ' offset second. IsOffsetEqual compares them in that order.
            Dim arrLine = New Double() {ptLine.X, ptLine.Y, ptLine.Z}
            Dim arrNormal = New Double() {ptNormal.X, ptNormal.Y, ptNormal.Z}

            Dim sReleases As List(Of String) = New List(Of String)
            RevitUtil.ExportBeamRelease(familyComponent, sReleases, bTranRel)

            Dim dOffset As List(Of Double()) = New List(Of Double())
            dOffset.Add(arrLine)
            dOffset.Add(arrNormal)
            dAngle = RevitUtil.OrientationAngle(familyComponent)

            Dim uid As String = MapKeyValue(familyComponent)
            Dim symbol As SymbolSection = m_SectionMap(uid)
            Dim iSec As Integer = symbol.GsaSecNum
            Dim iNode As Integer = 0

            If symbol IsNot Nothing Then
                Dim uid_elem As String = familyComponent.UniqueId
                Dim iMat As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)

                ' iMat is set only for the design layer and is passed only to the arc export.
                If Not m_bExportElem Then
                    iMat = Material(CType(familyComponent, FamilyInstance).StructuralMaterialType)
                End If

                ' If the revit ID already has a mapped GSA member or element ID, then change the
                ' object's prop to match the type's prop. If it doesn't, then add it.
                Dim paramId As Parameter = familyComponent.Parameter(BuiltInParameter.ALL_MODEL_MARK)
                ' The Mark parameter becomes the entity name. With no Mark, the name stays empty.
                If paramId IsNot Nothing Then
                    sID_Grp1 = RevitUtil.ParameterValueString(paramId)
                End If

                ' Each polyline gives n-1 entities for n points, so a 4-point spline gives 3
                ' entities.
                If elementSplines.Count > 0 Then
                    For Each pt In elementSplines
                        ' Export one Element1D for each polyline in the topology.
                        ExportElement_1D(familyComponent, pt, iSec, uid_elem, sID_Grp1, iNode, dAngle,
                                        sReleases, dOffset, bTranRel, bProjectPlanHandle,
                                        GsaComUtil.MembType.beam, GsaComUtil.ElemType.BEAM)
                    Next
                End If

                If rvtTopo.Count > 0 Then
                    For Each pt In rvtTopo
                        ' Export one Element1D for each polyline in the topology.
                        ExportElement_1D(familyComponent, pt, iSec, uid_elem, sID_Grp1, iNode, dAngle,
                                       sReleases, dOffset, bTranRel, bProjectPlanHandle,
                                       GsaComUtil.MembType.beam, GsaComUtil.ElemType.BEAM)
                    Next
                End If

                If beamArcs.Count > 0 Then
                    For Each pt In beamArcs
                        ' Export one Element1D for each circle in the topology.
                        ExportElement_1D_Arc(familyComponent, pt, iSec, uid_elem, sID_Grp1, iNode,
                                   dAngle, sReleases, dOffset, bTranRel,
                                   bProjectPlanHandle, GsaComUtil.MembType.beam, GsaComUtil.ElemType.BEAM, iMat)
                    Next
                End If
            End If

        Catch ex As Exception
            CtrlLogExport.AppendRtf("Failed to export framing member with ID " + familyComponent.Id.IntegerValue.ToString() + "\par")
        End Try
    End Sub

    ''' <summary>
    ''' Like ExportBeamToGsa, but skips columns with no analytical model. A column whose Location is
    ''' neither a point nor a curve is also skipped, with one log line per topology polyline.
    ''' </summary>
    Private Sub ExportColumnToGsa(ByRef familyComponent As FamilyInstance)
        Try
            Dim sID_Grp1 As String = ""
            Dim sType As String = "??"
            Dim bProjectPlanHandle As Boolean = False

            ' pair of nodes describing the location of the member
            Dim rvtTopo As IList(Of IList(Of XYZ)) = Nothing
            Dim beamArcs As IList(Of IList(Of XYZ)) = Nothing
            Dim elementSplines As IList(Of IList(Of XYZ)) = Nothing
            Dim ptLine As XYZ = Nothing
            Dim ptNormal As XYZ = Nothing

            Dim iNode As Integer = 0
            Dim bTranRel As Boolean = False
            '
            ' Load the data.
            '
            If Not RevitUtil.AnalyticalModelExist(familyComponent) Then Return


            m_revitObj.Application.Create.NewGeometryOptions()
            Dim sError As String = ""
            If Not RevitUtil.GetAnalyticalCoor(familyComponent, rvtTopo, beamArcs, elementSplines, ptLine, ptNormal, sError) Then

                CtrlLogExport.AppendRtf("\cf6 " & sError & ".\par")
                Return
            End If


            'Shift to origin
            ShiftCoordinate(rvtTopo)
            ShiftCoordinate(beamArcs)
            ShiftCoordinate(elementSplines)
            ToGSAUnit(ptLine)
            ToGSAUnit(ptNormal)

            Dim arrLine = New Double() {ptLine.X, ptLine.Y, ptLine.Z}
            Dim arrNormal = New Double() {ptNormal.X, ptNormal.Y, ptNormal.Z}

            ' there isn't an actual topo line for member - just a single point with a rotation and a height
            Dim dAngle As Double = 0.0
            Dim loc As Autodesk.Revit.DB.Location _
                = familyComponent.Location
            If Not (TypeOf loc Is LocationPoint) _
                AndAlso Not (TypeOf loc Is LocationCurve) _
                 Then
                If rvtTopo.Count > 0 Then
                    For Each pt As IList(Of XYZ) In rvtTopo
                        sType = RevitUtil.PointString(pt(0))
                        CtrlLogExport.AppendRtf("\cf6 " + "Location Point not found for column at " _
                        + "'" + sType + "' - not exported" + "\cf0 \par")
                    Next
                End If
                Return
            End If

            dAngle = RevitUtil.OrientationAngle(familyComponent)

            Dim sReleases As List(Of String) = New List(Of String)

            ' bProjectPlanHandle comes back from ExportColumnRelease. When it is False, each
            ' number exported for this column is added to m_sBadProjPlane, which GsaExport lists
            ' in the log.
            RevitUtil.ExportColumnRelease(familyComponent, sReleases, bTranRel, bProjectPlanHandle)

            Dim dOffset As List(Of Double()) = New List(Of Double())
            dOffset.Add(arrLine)
            dOffset.Add(arrNormal)

            Dim uid As String = MapKeyValue(familyComponent)
            Dim symbol As SymbolSection = m_SectionMap(uid)
            If symbol Is Nothing Then
                Return
            End If
            Dim iSec As Integer = symbol.GsaSecNum

            If Not symbol Is Nothing Then
                Dim uid_elem As String = ""
                uid_elem = familyComponent.UniqueId

                Dim iMat As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)

                If Not m_bExportElem Then
                    iMat = Material(CType(familyComponent, FamilyInstance).StructuralMaterialType)
                End If

                ' If the revit ID already has a mapped GSA member or element ID, then change the
                ' object's prop to match the type's prop. If it doesn't, then add it.
                Dim paramId As Parameter _
                    = familyComponent.Parameter(BuiltInParameter.ALL_MODEL_MARK)
                If paramId IsNot Nothing Then
                    sID_Grp1 = RevitUtil.ParameterValueString(paramId)
                End If

                If elementSplines.Count > 0 Then
                    For Each pt In elementSplines
                        ' Export one Element1D for each edge in the topology.
                        ExportElement_1D(familyComponent, pt, iSec,
                                        uid_elem, sID_Grp1,
                                        iNode, dAngle, sReleases,
                                        dOffset, bTranRel,
                                        bProjectPlanHandle, GsaComUtil.MembType.column,
                                        GsaComUtil.ElemType.BEAM)
                    Next
                End If

                If rvtTopo.Count > 0 Then
                    For Each pt In rvtTopo
                        ' Export one Element1D for each edge in the topology.
                        ExportElement_1D(familyComponent, pt, iSec,
                                        uid_elem, sID_Grp1,
                                        iNode, dAngle, sReleases,
                                        dOffset, bTranRel,
                                        bProjectPlanHandle, GsaComUtil.MembType.column,
                                        GsaComUtil.ElemType.BEAM)
                    Next
                End If


                If beamArcs.Count > 0 Then
                    For Each pt In beamArcs
                        ' Export one Element1D for each circle in the topology.
                        ExportElement_1D_Arc(familyComponent, pt, iSec,
                        uid_elem, sID_Grp1, iNode,
                        dAngle, sReleases, dOffset, bTranRel,
                        bProjectPlanHandle, GsaComUtil.MembType.column, GsaComUtil.ElemType.BEAM, iMat)
                    Next
                End If

            End If
        Catch ex As Exception
            CtrlLogExport.AppendRtf("Failed to export column with ID " + familyComponent.Id.IntegerValue.ToString() + "\par")

        End Try
    End Sub

    ''' <summary>
    ''' Sends each load to the routine for its type; any other element is ignored.
    ''' </summary>
    Private Sub Export_Load(ByRef e As Element)

        If TypeOf e Is AreaLoad Then
            Dim cAreaLoad As AreaLoad = CType(e, AreaLoad)
            ExportPolyLine(cAreaLoad)
        End If
        If TypeOf e Is LineLoad Then
            Dim cLineLoad As LineLoad = CType(e, LineLoad)
            ExportPolyLine(cLineLoad)
        End If
        If TypeOf e Is PointLoad Then
            Dim cPtLoad As PointLoad = CType(e, PointLoad)
            ExportPointLoad(cPtLoad)
        End If
    End Sub
    ''' <summary>
    ''' Each entry has the form "id+node1+node2" and must have at least three '+'-separated fields,
    ''' or node(2) throws. An entry whose first field equals strLineOut is skipped. The first other
    ''' entry touching strNode is removed from Line and returned whole in strLineOut. The loop ends
    ''' at once after the removal, so changing Line during For Each does not fail.
    ''' </summary>
    Private Function FindNode(ByRef Line As List(Of String), ByRef strNode As String, ByRef strLineOut As String) As Boolean
        For Each Pair In Line
            Dim node() As String = Pair.Split("+"c)
            If node(0).Equals(strLineOut) Then
                Continue For
            End If
            Dim strP1 As String = node(1)
            Dim strP2 As String = node(2)
            If strP1.Equals(strNode) Then
                Dim existPair As String = Pair
                strLineOut = existPair
                Line.Remove(Pair)
                Return True
            End If
            If strP2.Equals(strNode) Then
                Dim existPair As String = Pair
                Line.Remove(Pair)
                strLineOut = existPair
                Return True
            End If
        Next
        Return False
    End Function
#Region "To GSA"
    Private Sub GetNodeInSI(ByRef node As Double)
        node *= m_RevitftToGSASI
    End Sub
    ''' <summary>
    ''' Always converts feet to metres with the fixed factor, whatever the display units; 10 ft
    ''' becomes 3.048.
    ''' </summary>
    Private Function GetNodeInSI(ByVal node As XYZ) As XYZ
        Dim x As Double = node.X * m_RevitftToGSASI
        Dim y As Double = node.Y * m_RevitftToGSASI
        Dim z As Double = node.Z * m_RevitftToGSASI
        Return New XYZ(x, y, z)
    End Function
    ''' <summary>
    ''' True when some point lies within CoincidenceTol of val on each of X, Y and Z, with each
    ''' coordinate tested on its own.
    ''' </summary>
    Private Function IfContains(val As XYZ, ByRef vals As List(Of XYZ)) As Boolean
        Return vals.Any(Function(n) (RevitUtil.IsEqual(n.X, val.X, CoincidenceTol) AndAlso RevitUtil.IsEqual(n.Y, val.Y, CoincidenceTol) AndAlso RevitUtil.IsEqual(n.Z, val.Z, CoincidenceTol)))
    End Function
    ''' <summary>
    ''' Writes an area load as a polyline of its loop points in metres, plus one grid area load for
    ''' each axis with a non-zero summed force. An identical existing polyline is reused. The load
    ''' goes on the grid surface of the nearest level's plane, which is created if missing.
    ''' </summary>
    Private Function ExportPolyLine(ByVal cAreaLoad As AreaLoad) As Boolean
        Dim ilLoop As List(Of CurveLoop) = cAreaLoad.GetLoops.ToList()
        Dim iGridLoadType As GsaComUtil.GridLoadType = GsaComUtil.GridLoadType.AREAL_UDL 'Area Load
        Dim nAxis As Integer = 1
        Dim sPolyLine As String = String.Empty
        Dim ptList As New List(Of XYZ)
        For Each item In ilLoop
            For Each loop_line In item
                ' Straight edges add both end points, so shared corners appear twice. Curved edges
                ' add their tessellation points.
                If TypeOf loop_line Is Line Then
                    Dim line As Line = CType(loop_line, Line)
                    Dim pt1 As XYZ = line.GetEndPoint(0)
                    Dim pt2 As XYZ = line.GetEndPoint(1)
                    pt1 = GetNodeInSI(pt1)
                    pt2 = GetNodeInSI(pt2)
                    ptList.Add(pt1)
                    ptList.Add(pt2)
                Else
                    ' Export line work as segments
                    Dim collections As IList(Of XYZ) = loop_line.Tessellate()
                    For Each pt As XYZ In collections
                        Dim m_pt As XYZ = GetNodeInSI(pt)
                        ptList.Add(m_pt)
                    Next
                End If
            Next
        Next
        Dim dZ As Double = 0
        For Each pt As XYZ In ptList
            ' Only X and Y go into the polyline, for example "(1.5,2) (3,2)". Z is taken from the
            ' last point for the level lookup.
            sPolyLine &= " (" & pt.X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pt.Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            dZ = pt.Z
        Next
        sPolyLine = sPolyLine.Trim()
        Dim nPolyLine As Integer = 0
        If Not m_gsaObj.IsPolyLineExist(sPolyLine, nPolyLine) Then
            ' The polyline is stored wrapped in double quotes, while IsPolyLineExist is given the
            ' unquoted string.
            nPolyLine = m_gsaObj.SetPolyLine(nPolyLine, "", "", Chr(34) & sPolyLine & Chr(34))
        End If

        Dim nlvl = NearestGrid(dZ)
        Dim bIsProjected As Boolean = False
        Dim sAxis As String = "Z"
        Dim dLoad As Double = 0
        Dim dLoadY As Double = 0
        Dim dForceX1 As Double = 0
        Dim dForceY1 As Double = 0
        Dim dForceZ1 As Double = 0
        bIsProjected = cAreaLoad.IsProjected
        ' The three force vectors are summed, so three vectors with Z = -2 give a Z load of -6.
        dForceX1 = cAreaLoad.ForceVector1.X + cAreaLoad.ForceVector2.X + cAreaLoad.ForceVector3.X
        dForceY1 = cAreaLoad.ForceVector1.Y + cAreaLoad.ForceVector2.Y + cAreaLoad.ForceVector3.Y
        dForceZ1 = cAreaLoad.ForceVector1.Z + cAreaLoad.ForceVector2.Z + cAreaLoad.ForceVector3.Z
        Dim nGridSurface As Integer = 0
        If Not m_gsaObj.IsGridAssociatedWithGridSurface(nlvl, nGridSurface) Then
            nGridSurface = m_gsaObj.SetGridSurface(nGridSurface, "", "", nlvl, True, True)
        End If

        Dim OrientTo As Boolean = True
        If cAreaLoad.OrientTo.Equals(LoadOrientTo.HostLocalCoordinateSystem) Then
            OrientTo = False
        End If
        OrientTo = True
        Dim gridLoadId As Integer = 0

        ' One grid load is written per axis with a non-zero component. gridLoadId is reset to 0
        ' before each axis lookup, and a number found for this load's UniqueId, axis and type is
        ' listed as modified.
        If Math.Abs(dForceX1) > 0 Then
            sAxis = "X"
            dLoad = dForceX1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cAreaLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cAreaLoad.UniqueId, cAreaLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceY1) > 0 Then
            sAxis = "Y"
            dLoad = dForceY1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cAreaLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cAreaLoad.UniqueId, cAreaLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceZ1) > 0 Then
            sAxis = "Z"
            dLoad = dForceZ1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cAreaLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cAreaLoad.UniqueId, cAreaLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        Return True
    End Function
    ''' <summary>
    ''' A line load is written as a two-point polyline with start and end values per axis, where
    ''' dLoadY carries the end value.
    ''' </summary>
    Private Function ExportPolyLine(ByVal cLineLoad As LineLoad) As Boolean

        Dim pt1 As XYZ = cLineLoad.StartPoint
        Dim pt2 As XYZ = cLineLoad.EndPoint
        Dim iGridLoadType As GsaComUtil.GridLoadType = GsaComUtil.GridLoadType.LINE_LOAD
        Dim nAxis As Integer = 1
        pt1 = GetNodeInSI(pt1)
        pt2 = GetNodeInSI(pt2)
        Dim sPolyLine As String = String.Empty
        Dim ptList As New List(Of XYZ)
        ptList.Add(pt1)
        ptList.Add(pt2)
        Dim dZ As Double = 0
        For Each pt As XYZ In ptList
            sPolyLine &= " (" & pt.X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pt.Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            dZ = pt.Z
        Next
        sPolyLine = sPolyLine.Trim()
        Dim nPolyLine As Integer = 0
        If Not m_gsaObj.IsPolyLineExist(sPolyLine, nPolyLine) Then
            nPolyLine = m_gsaObj.SetPolyLine(nPolyLine, "", "", Chr(34) & sPolyLine & Chr(34))
        End If

        Dim nlvl = NearestGrid(dZ)
        Dim bIsProjected As Boolean = False
        Dim sAxis As String = "Z"
        Dim dLoad As Double = 0
        Dim dLoadY As Double = 0
        Dim dForceX1 As Double = 0
        Dim dForceY1 As Double = 0
        Dim dForceZ1 As Double = 0
        Dim dForceX2 As Double = 0
        Dim dForceY2 As Double = 0
        Dim dForceZ2 As Double = 0

        bIsProjected = cLineLoad.IsProjected
        dForceX1 = cLineLoad.ForceVector1.X
        dForceY1 = cLineLoad.ForceVector1.Y
        dForceZ1 = cLineLoad.ForceVector1.Z


        dForceX2 = cLineLoad.ForceVector2.X
        dForceY2 = cLineLoad.ForceVector2.Y
        dForceZ2 = cLineLoad.ForceVector2.Z

        Dim nGridSurface As Integer = 0
        If Not m_gsaObj.IsGridAssociatedWithGridSurface(nlvl, nGridSurface) Then
            nGridSurface = m_gsaObj.SetGridSurface(nGridSurface, "", "", nlvl, True, True)
        End If

        Dim OrientTo As Boolean = True
        If cLineLoad.OrientTo.Equals(LoadOrientTo.HostLocalCoordinateSystem) Then
            OrientTo = False
        End If
        OrientTo = True
        Dim gridLoadId As Integer = 0

        ' An axis is written when either end is non-zero, so X1 = 0 with X2 = -3 still gives an X
        ' load.
        If Math.Abs(dForceX1) > 0 OrElse Math.Abs(dForceX2) > 0 Then
            sAxis = "X"
            dLoad = dForceX1 * m_cforce
            dLoadY = dForceX2 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cLineLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cLineLoad.UniqueId, cLineLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceY1) > 0 OrElse Math.Abs(dForceY2) > 0 Then
            sAxis = "Y"
            dLoad = dForceY1 * m_cforce
            dLoadY = dForceY2 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cLineLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cLineLoad.UniqueId, cLineLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceZ1) > 0 OrElse Math.Abs(dForceZ2) > 0 Then
            sAxis = "Z"
            dLoad = dForceZ1 * m_cforce
            dLoadY = dForceZ2 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cLineLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cLineLoad.UniqueId, cLineLoad.Name, nGridSurface, nPolyLine.ToString, sAxis, dLoad, dLoadY, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        Return True
    End Function

    ''' <summary>
    ''' A point load is written with its "x,y" as the polyline argument and a second value of 0, on
    ''' the grid surface of the nearest level's plane.
    ''' </summary>
    Private Function ExportPointLoad(ByVal cPtLoad As PointLoad) As Boolean

        Dim pt1 As XYZ = cPtLoad.Point

        Dim iGridLoadType As GsaComUtil.GridLoadType = GsaComUtil.GridLoadType.POINT_LOAD 'Point Load
        Dim nAxis As Integer = 1
        pt1 = GetNodeInSI(pt1)
        Dim sPolyLine As String = String.Empty
        Dim dZ As Double = pt1.Z
        sPolyLine = pt1.X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pt1.Y.ToString(System.Globalization.CultureInfo.InvariantCulture)
        sPolyLine = sPolyLine.Trim()

        Dim nlvl = NearestGrid(dZ)
        Dim bIsProjected As Boolean = False
        Dim sAxis As String = "Z"
        Dim dLoad As Double = 0
        Dim dForceX1 As Double = 0
        Dim dForceY1 As Double = 0
        Dim dForceZ1 As Double = 0
        dForceX1 = cPtLoad.ForceVector.X
        dForceY1 = cPtLoad.ForceVector.Y
        dForceZ1 = cPtLoad.ForceVector.Z

        Dim nGridSurface As Integer = 0
        If Not m_gsaObj.IsGridAssociatedWithGridSurface(nlvl, nGridSurface) Then
            nGridSurface = m_gsaObj.SetGridSurface(nGridSurface, "", "", nlvl, True, True)
        End If

        Dim OrientTo As Boolean = True
        If cPtLoad.OrientTo.Equals(LoadOrientTo.HostLocalCoordinateSystem) Then
            OrientTo = False
        End If
        OrientTo = True
        Dim gridLoadId As Integer = 0

        If Math.Abs(dForceX1) > 0 Then
            sAxis = "X"
            dLoad = dForceX1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cPtLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cPtLoad.UniqueId, cPtLoad.Name, nGridSurface, sPolyLine, sAxis, dLoad, 0, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceY1) > 0 Then
            sAxis = "Y"
            dLoad = dForceY1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cPtLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cPtLoad.UniqueId, cPtLoad.Name, nGridSurface, sPolyLine, sAxis, dLoad, 0, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        If Math.Abs(dForceZ1) > 0 Then
            sAxis = "Z"
            dLoad = dForceZ1 * m_cforce
            gridLoadId = 0
            m_gsaObj.IsGridAreaLoadExistInDirection(cPtLoad.UniqueId, sAxis, gridLoadId, iGridLoadType)
            If gridLoadId > 0 Then
                m_sModified &= gridLoadId.ToString + " "
            End If
            m_gsaObj.SetGridAreaLoad(gridLoadId, cPtLoad.UniqueId, cPtLoad.Name, nGridSurface, sPolyLine, sAxis, dLoad, 0, nAxis, bIsProjected, OrientTo, iGridLoadType)
        End If
        Return True
    End Function


    ''' <summary>
    ''' True only when both lists have the same count and every value matches to within 0.0001.
    ''' Arrays at the same position must have matching lengths; a shorter array in dOffset2 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Function IsOffsetEqual(ByRef dOffset1 As List(Of Double()), ByRef dOffset2 As List(Of Double())) As Boolean
        Dim nOffset As Integer = dOffset1.Count
        If nOffset.Equals(dOffset2.Count) Then
            nOffset = dOffset1.Count - 1
            For i As Integer = 0 To nOffset
                For index As Integer = 0 To dOffset1(i).Count - 1
                    If Not Utils.IsApproxEqual(dOffset1(i)(index), dOffset2(i)(index), 0.0001) Then
                        Return False
                    End If
                Next
            Next
        Else
            Return False
        End If
        Return True

    End Function

    Private Function IsReleaseEqual(ByRef Release1 As List(Of String), ByRef Release2 As List(Of String)) As Boolean
        If Not m_bExportElem Then
            Return True
        End If
        Dim nRelease As Integer = Release1.Count
        If nRelease.Equals(Release2.Count) Then
            nRelease = Release1.Count - 1
            For i As Integer = 0 To nRelease
                If Not Release1(i).Equals(Release2(i)) Then
                    Return False
                End If
            Next
        Else
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Writes one 1D or 2D entity and returns its number. When syncing, an entity matched by
    ''' ElementNum is compared on topology, property, angle, name, releases and offsets. If anything
    ''' differs, the entity is blanked and written again at the same number; if nothing differs, it
    ''' is left as it is and its number is still returned. An element with no match is written with
    ''' number 0.
    ''' </summary>
    Private Function Export1dElement(ByVal iProp As Integer, _
                                    ByVal sID As String, _
                                    ByVal sName As String,
                                     ByVal iTopoList As List(Of Integer), _
                                    ByVal sTopo As String, ByVal iOrNode As Integer, _
                                    ByVal dBeta As Double, ByVal sRelease As List(Of String), _
                                     ByRef dOffset As List(Of Double()), _
                                    ByVal mem_type As GsaComUtil.MembType, _
                                    ByVal ele_type As GsaComUtil.ElemType) As Integer

        Dim sReleaseI As String = ""
        Dim sReleaseJ As String = ""

        Dim bExportMember As Boolean = True
        Dim iElemNum As Integer = 0
        If m_bSyncExisting Then
            iElemNum = ElementNum(sID, iTopoList)
            If iElemNum <> 0 Then
                Dim iLayerGsrObj As Integer
                Dim sEntGsrObj As String
                sEntGsrObj = ""
                Dim dBetaGsrObj As Double
                Dim gsraOffset As List(Of Double()) = Nothing
                Dim GsraTopo As List(Of Integer) = Nothing
                Dim iTopoGsrObj As Integer
                Dim sTopoGsrObj As String = ""
                Dim gsraRelease As List(Of String) = Nothing
                Dim releasenum As String = ""
                Dim releasenumStandard As String = ""


                Dim memtype As GsaComUtil.MembType = GsaComUtil.MembType.beam
                Dim eleType As GsaComUtil.ElemType = GsaComUtil.ElemType.BEAM

                If m_bExportElem Then
                    m_gsaObj.Elem1d(iElemNum, sEntGsrObj, iLayerGsrObj,
                                    releasenumStandard, GsraTopo, iTopoGsrObj, dBetaGsrObj, gsraRelease,
                                    gsraOffset, eleType, releasenum)
                Else
                    m_gsaObj.Member(iElemNum, sEntGsrObj, iLayerGsrObj, releasenumStandard,
                                    sTopoGsrObj, iTopoGsrObj, dBetaGsrObj, gsraRelease,
                                    gsraOffset, memtype, sReleaseI, sReleaseJ)
                End If

                ' Design-layer topology is compared as trimmed text, analysis-layer topology as
                ' node lists. A topology is also accepted when it matches the text reversed.
                sTopoGsrObj = sTopoGsrObj.Trim()
                sTopo = sTopo.Trim()


                Dim s As String = sTopo
                Dim rev As String = StrReverse(s)

                Dim bSidTopo As Boolean
                If m_bExportElem Then
                    bSidTopo = RevitUtil.CompareList(iTopoList, GsraTopo)
                Else
                    bSidTopo = sTopoGsrObj.Equals(sTopo)
                End If
                If Not bSidTopo Then
                    bSidTopo = rev.Equals(sTopoGsrObj)
                End If
                Dim bSameAngle As Boolean = Utils.IsApproxEqual(dBeta, dBetaGsrObj, 0.0001)
                Dim bSameRelease As Boolean = sRelease.SequenceEqual(gsraRelease)
                Dim bSameOffset As Boolean = IsOffsetEqual(dOffset, gsraOffset)
                Dim bSameName As Boolean = sEntGsrObj.Equals(sName)
                ' If nothing changed there is no need to edit
                If Not bSidTopo Or Not iProp = iLayerGsrObj Or Not bSameAngle Or Not bSameName Or Not bSameRelease Or Not bSameOffset Then
                    m_sModified &= iElemNum.ToString & " "
                    If m_bExportElem Then
                        m_gsaObj.BlankElement(iElemNum)
                    Else
                        m_gsaObj.BlankMember(iElemNum)
                    End If

                Else
                    bExportMember = False
                End If
            End If
        End If

        ' sReleaseI and sReleaseJ are filled only by the Member read above. The restraint words
        ' fixed, pinned and free, in any case, are cleared before writing.
        Dim sReleaseIlow As String = sReleaseI.ToLower()
        If sReleaseIlow.Equals("fixed") _
        OrElse sReleaseIlow.Equals("pinned") _
        OrElse sReleaseIlow.ToLower.Equals("free") Then
            sReleaseI = ""
        End If
        Dim sReleaseJlow As String = sReleaseJ.ToLower()
        If sReleaseJlow.Equals("fixed") _
        OrElse sReleaseJlow.Equals("pinned") _
        OrElse sReleaseJlow.ToLower.Equals("free") Then
            sReleaseJ = ""
        End If

        If bExportMember Then
            If m_bExportElem Then
                iElemNum = m_gsaObj.SetElem1d(iElemNum, sName, iProp, sID, iTopoList, iOrNode, dBeta, sRelease, dOffset, ele_type, "")
            Else
                iElemNum = m_gsaObj.SetMember(iElemNum, sName, iProp, sID, sTopo, iOrNode, dBeta, sRelease, dOffset, mem_type, sReleaseI, sReleaseJ)
            End If
        End If
        Return iElemNum

    End Function

    ''' <summary>
    ''' Builds a single 2D topology string for the whole host and writes one entity. Each outer
    ''' boundary becomes "A(...)" and is followed by its openings as "V(...)", for example "A( 1 2 3
    ''' 4) V(5 6 7)". Outer loops and openings with fewer than 3 points are skipped.
    ''' </summary>
    Private Sub ExportElement2D(ByRef familyComponent As Element,
                                boundary As Dictionary(Of List(Of XYZ), List(Of List(Of XYZ))),
                               ByVal iProp As Integer, ByVal sID As String, ByVal sName As String,
                               ByVal iOrNode As Integer, ByVal dBeta As Double, ByRef sRelease As List(Of String),
                               ByRef dOffset As List(Of Double()), ByRef bTranRel As Boolean,
                               ByRef bProjectPlanHandle As Boolean, ByVal mem_type As GsaComUtil.MembType, ByVal ele_type As GsaComUtil.ElemType)

        Dim sTopo As String = ""
        Dim iTopoList As New List(Of Integer)

        ' For 2D Elements it is necessary to create a topology list, where contains the external boundary
        ' and the internal boundary.
        '

        For Each item In boundary

            Dim lin As List(Of XYZ) = item.Key
            If lin.Count < 3 Then
                Continue For
            End If

            ' ShiftCoordinate rewrites the points of the key list in place. This is fine because
            ' the dictionary is only enumerated here, never looked up by key.
            ShiftCoordinate(lin)

            Dim Areas As List(Of List(Of XYZ)) = item.Value
            ShiftCoordinate(Areas)

            '' Find the topology String for the GSA model.
            ' for each polyline.
            sTopo &= " A("

            Dim gsaNode As Integer
            Dim gsaNodes As String
            Dim existGsaNode As String = ""
            For Each pt As XYZ In lin
                gsaNode = GsaNodeAt(pt)
                gsaNodes = gsaNode.ToString()
                ' Drops a node number equal to the one just before it, which happens when
                ' neighbouring boundary points fall within CoincidenceTol of each other.
                If Not gsaNodes.Equals(existGsaNode) Then

                    sTopo += " " + gsaNodes
                    existGsaNode = gsaNodes
                End If
            Next
            sTopo &= ")"
            sTopo = sTopo.Trim()

            If Not String.IsNullOrEmpty(sTopo) Then
                For Each Area As List(Of XYZ) _
                    In Areas
                    If Area.Count < 3 Then
                        Continue For
                    End If
                    ' for each area in the polyline.
                    For index As Integer = 0 To Area.Count - 1
                        Dim pt As XYZ = Area(index)
                        If index = 0 Then
                            ' First point in the Area direction.
                            sTopo = sTopo + " V(" + GsaNodeAt(pt).ToString()
                        ElseIf index = Area.Count - 1 Then
                            ' Last point in the Area direction.
                            sTopo = sTopo + " " + GsaNodeAt(pt).ToString() + ")"
                        Else
                            ' Middle points in the Area direction.
                            sTopo = sTopo + " " + GsaNodeAt(pt).ToString()
                        End If
                    Next
                Next
            End If

        Next
        ' iTopoList is always empty for 2D entities. When syncing, ElementNum can therefore match
        ' them by UniqueId only, never by coordinates.
        Dim nGsaElemNo As Integer = Export1dElement(iProp, sID, sName, iTopoList, sTopo, iOrNode, dBeta, sRelease, dOffset, mem_type, ele_type)
        If m_bCreateSP Then
            RevitUtil.SetGSAIDToMemberAndElement(familyComponent, nGsaElemNo.ToString())
        End If
    End Sub
    ''' <summary>
    ''' Fuction to export Floors and Walls
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExportFloor_WallToGsaEntity(ByRef e As HostObject)
        Try
            Dim guid As String = ""

            If RevitUtil.Is2D(e) Then
                Dim iNode As Integer = 0
                Dim dBeta As Double = 0
                Dim sName As String = ""
                Dim iMemberType2D As GsaComUtil.MembType
                ' 2D entities carry two empty release strings and two zero-filled offset arrays of
                ' length 3.
                Dim rots As Double() = New Double(2) {}
                Dim dOffset As Double() = New Double(2) {}

                '' Sort out the section or member type for 2D elements ( walls/slabs).


                Dim mat As SymbolSection
                Dim sRelease As String = ""
                Dim sOffset As String = ""
                Dim bTranRel As Boolean = False

                Dim Release As List(Of String) = New List(Of String)
                Release.Add(sRelease)
                Release.Add(sOffset)
                Dim Offset As List(Of Double()) = New List(Of Double())
                Offset.Add(rots)
                Offset.Add(dOffset)
                '

                Dim boundary As Dictionary(Of List(Of XYZ), List(Of List(Of XYZ))) _
                    = New Dictionary(Of List(Of XYZ), List(Of List(Of XYZ)))
                Dim opts As Options = m_revitObj.Application.Create.NewGeometryOptions()

                RevitUtil.PolygonsInOut(RevitUtil.GetFloorBoundaryPolygons(e, opts), boundary)

                ' Extract information to create the profile and material information
                If TypeOf e Is Floor Then
                    guid = CType(CType(e, Floor).FloorType, FloorType).UniqueId
                    iMemberType2D = GsaComUtil.MembType.slab
                Else
                    guid = CType(CType(e, Wall).WallType, WallType).UniqueId
                    iMemberType2D = GsaComUtil.MembType.wall
                End If

                ' If the revit ID already has a mapped GSA member or element ID, then change the
                ' object's prop to match the type's prop. If it doesn't, then add it.
                Dim paramId As Parameter _
                    = e.Parameter(BuiltInParameter.ALL_MODEL_MARK)
                If paramId IsNot Nothing Then
                    sName = RevitUtil.ParameterValueString(paramId)
                End If

                ' Looked up by the type's UniqueId, the same key that MapProperties used.
                mat = m_SectionMap(guid)
                If mat Is Nothing Then
                    Return
                End If

                ExportElement2D(e, boundary, mat.GsaSecNum, e.UniqueId, sName,
                          iNode, dBeta, Release, Offset, bTranRel, False, iMemberType2D, GsaComUtil.ElemType.BEAM)
            End If
        Catch ex As Exception
            If TypeOf e Is Wall Then
                CtrlLogExport.AppendRtf("Failed to export wall with ID " + e.Id.IntegerValue.ToString() + "\par")
            ElseIf TypeOf e Is Floor Then
                CtrlLogExport.AppendRtf("Failed to export slab with ID " + e.Id.IntegerValue.ToString() + "\par")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes one 2-node entity per consecutive point pair, so n points give n-1 entities joined
    ''' through the shared node numbers from GsaNodeAt. An array with fewer than two points writes
    ''' nothing.
    ''' </summary>
    Private Sub ExportElement_1D(ByRef familyComponent As FamilyInstance, ByRef arrayPoints As IList(Of XYZ), _
                               ByVal iProp As Integer, ByVal sID As String, ByVal sName As String, _
                               ByVal iOrNode As Integer, ByVal dBeta As Double, ByRef sRelease As List(Of String), _
                               ByRef dOffset As List(Of Double()), ByRef bTranRel As Boolean, _
                               ByRef bProjectPlanHandle As Boolean, ByVal mem_type As GsaComUtil.MembType, _
                               ByVal ele_type As GsaComUtil.ElemType)

        Dim nResult As Integer = 0
        For p As Integer = 0 To arrayPoints.Count - 2
            Dim GsaIdList As List(Of Integer) = New List(Of Integer)
            Dim pt As XYZ = arrayPoints.Item(p)
            '
            GsaIdList.Add(GsaNodeAt(pt))

            pt = arrayPoints.Item(p + 1)
            GsaIdList.Add(GsaNodeAt(pt))
            Dim topo As String = m_gsaObj.ListToString(GsaIdList)
            nResult = Export1dElement(iProp, sID, sName, GsaIdList, topo, iOrNode, dBeta, sRelease, dOffset, mem_type, ele_type)
            If bTranRel Then
                m_sBadTransRls &= nResult.ToString() + " "
            End If
            If Not bProjectPlanHandle Then
                m_sBadProjPlane &= nResult.ToString() + " "
            End If
            If m_bCreateSP Then
                RevitUtil.SetGSAIDToMemberAndElement(familyComponent, nResult.ToString())
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only arrays of exactly three points are written, as one arc entity built with
    ''' ListToArcString. Any other count is skipped without a message.
    ''' </summary>
    Private Sub ExportElement_1D_Arc(ByRef familyComponent As FamilyInstance, ByRef arrayPoints As IList(Of XYZ), _
                               ByVal iProp As Integer, ByVal sID As String, ByVal sName As String, _
                               ByVal iOrNode As Integer, ByVal dBeta As Double, ByRef sRelease As List(Of String), _
                               ByRef dOffset As List(Of Double()), ByRef bTranRel As Boolean, _
                               ByRef bProjectPlanHandle As Boolean, ByVal mem_type As GsaComUtil.MembType, _
                               ByVal ele_type As GsaComUtil.ElemType, ByVal mem_mat As GsaComUtil.MembMat)

        If arrayPoints.Count = 3 Then
            Dim GsaIdList As List(Of Integer) = New List(Of Integer)

            Dim pt As XYZ = arrayPoints.Item(0)
            GsaIdList.Add(GsaNodeAt(pt))

            pt = arrayPoints.Item(1)
            GsaIdList.Add(GsaNodeAt(pt))

            pt = arrayPoints.Item(2)

            GsaIdList.Add(GsaNodeAt(pt))
            Dim topo As String = m_gsaObj.ListToArcString(GsaIdList)

            Dim nGsaListID As Integer = Export1dElement(iProp, sID, sName, GsaIdList, topo,
                                                        iOrNode, dBeta, sRelease, dOffset, mem_type, ele_type)

            If m_bCreateSP Then
                RevitUtil.SetGSAIDToMemberAndElement(familyComponent, nGsaListID.ToString())
            End If

            If bTranRel Then
                m_sBadTransRls &= nGsaListID.ToString() + " "
            End If

            If Not bProjectPlanHandle Then
                m_sBadProjPlane &= nGsaListID.ToString() + " "
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies section details to each selected family instance and 2D host whose type is in
    ''' m_SectionMap.
    ''' </summary>
    Private Sub AssignValueToRevitSharedParameter()

        For Each e As Element _
            In m_selection
            Me.CtrlLogExport.ProgressBar_elem.PerformStep()

            If TypeOf e Is FamilyInstance OrElse RevitUtil.Is2D(e) Then
                ' Retrieve the corresponding GSA section type
                Dim sKey As String = MapKeyValue(e)

                If m_SectionMap.ContainsKey(sKey) Then
                    Dim symbol As SymbolSection = m_SectionMap(sKey)
                    Dim sectionNum As Integer = symbol.GsaSecNum
                    If symbol IsNot Nothing Then
                        RevitUtil.SetSectionDetailTosharedParameter(e, symbol)
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' First pass over the 1D entries. It resolves each type's description from the direct family
    ''' mapping, then the high-level mapping table, then the type's own description, and finally
    ''' "EXP". An entry is marked "updated" when the existing section at its number differs. 2D
    ''' entries are skipped here; exportsectionafterinput writes everything.
    ''' </summary>
    Private Sub ExportSectionsToGsa()
        Try
            CtrlLogExport.ProgressBar_elem.Maximum = m_SectionMap.Count + m_nRvtObjs
            For i As Integer = 0 To m_SectionMap.Count - 1
                CtrlLogExport.ProgressBar_elem.PerformStep()

                Dim sKey As String = m_SectionMap.Keys.Item(i)
                Dim symbol As SymbolSection = m_SectionMap.Item(sKey)
                Dim iSecNum As Integer = symbol.GsaSecNum
                Dim justification As String = symbol.justification
                ' 2d element is handled later
                If symbol IsNot Nothing AndAlso symbol.b2D = False Then
                    'Section usage decided earlier when symbolSection was created in MapProperties().
                    'For Beam, usage=1; column, usage=2
                    Dim enUsage As GsaComUtil.SectionUsage = symbol.Usage
                    If Not String.IsNullOrEmpty(sKey) Then
                        Dim rvtFamSym As FamilySymbol = Nothing
                        ' A key that is not a Revit element, such as a synced entry whose sid came
                        ' from the model, gives Nothing, and that entry is left unchanged here.
                        rvtFamSym = CType(m_revitObj.ActiveUIDocument.Document.GetElement(sKey), FamilySymbol)
                        If rvtFamSym IsNot Nothing Then
                            ' Get the profile or name details from the Revit section
                            Dim iMaterialNum_in_gsa_Grp6 As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)

                            iMaterialNum_in_gsa_Grp6 = symbol.SecMat
                            Dim sGsaSecName_in_Grp1 As String = symbol.GsaSecName
                            Dim iMatNum_in_Grp6 As Integer = MaterialNum(symbol.RvtMatID)
                            Dim sgsaDescInput As String = symbol.GsaDesc
                            Dim action As String = "translated to"

                            'First check if the section is mapped
                            Dim GsaSectionName As String = ""

                            GsaSectionName = m_gsaObj.RevitFamilyToSection(rvtFamSym.Name, rvtFamSym.Family.Name, enUsage)


                            'Else meaning we need augment mapping
                            If String.IsNullOrEmpty(GsaSectionName) Then
                                Dim row As DataGridViewRow
                                For Each row In m_grdHighLevelMapping.Rows
                                    Dim key As String = CType(row.Cells.Item(0).Value, String)
                                    Dim value As String = CType(row.Cells.Item(1).Value, String)
                                    ' Rows with an empty key or value are ignored, and the first
                                    ' row that yields a name wins.
                                    If Not (String.IsNullOrEmpty(key) OrElse String.IsNullOrEmpty(value)) Then
                                        GsaSectionName = (RevitUtil.HighLevelMappingRevitToGsa(key, value, rvtFamSym))
                                        If Not String.IsNullOrEmpty(GsaSectionName) Then
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If

                            ' A mapped name replaces the description only when IsDescValid accepts
                            ' it.
                            If Not String.IsNullOrEmpty(GsaSectionName) AndAlso m_gsaObj.IsDescValid(GsaSectionName) Then
                                sgsaDescInput = GsaSectionName
                            End If

                            If String.IsNullOrEmpty(sgsaDescInput) Then
                                sgsaDescInput = "EXP"
                            End If

                            ' "%" is replaced by spaces, and the description read back below gets
                            ' the same treatment so the two compare like for like; for example
                            ' "STD%CHS%100%5" becomes "STD CHS 100 5".
                            sgsaDescInput = sgsaDescInput.Replace("%", " ")
                            ' An empty action means a new section. It becomes "updated" only when
                            ' an existing section at this number differs in material number,
                            ' justification, material type or description.
                            action = ""


                            If m_gsaObj.SectionExists(iSecNum, False) Then
                                Dim sDescription As String = ""
                                Dim sID As String = ""
                                Dim sCat As String = ""
                                Dim iMatNum As Integer
                                Dim iMat As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)
                                Dim enMemberType As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage
                                enMemberType = Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.coltoBeam
                                Dim re As String = ""
                                ' Get the description from gsa
                                m_gsaObj.Section(iSecNum, sGsaSecName_in_Grp1, sID, enMemberType, iMatNum, sDescription, iMat, sCat, re)
                                sDescription = sDescription.Replace("%", " ")
                                If iMatNum_in_Grp6 <> iMatNum Or
                                justification <> sCat Or
                                iMaterialNum_in_gsa_Grp6 <> iMat Or
                                sgsaDescInput <> sDescription Then
                                    action = "updated"
                                End If
                            End If

                            symbol.justification = justification
                            symbol.GsaDesc = sgsaDescInput
                            symbol.GsaSecName = sGsaSecName_in_Grp1
                            symbol.action = action
                            m_SectionMap(sKey) = symbol

                        End If
                    End If
                End If

            Next
            CtrlLogExport.ProgressBar_elem.Value = 0
            ' Runs only after every 1D entry has its final description and action.
            exportsectionafterinput()

        Catch ex As Exception
            CtrlLogExport.AppendRtf("\cf6 " + "Failed to export sections" + "\cf0 \par")
        End Try
    End Sub


    ''' <summary>
    ''' With mapping edits on, shows every section in a table, lets the user change descriptions and
    ''' numbers, and then writes in two passes: first the numbered rows, then the rest. Cancel
    ''' writes the map as it stood. Without mapping edits, the map is written directly.
    ''' </summary>
    Private Sub exportsectionafterinput()
        If m_bEditMapping Then

            ' Get the symbol sections to export.
            Dim SectionMap As SortedList(Of String, SymbolSection) _
                = New SortedList(Of String, SymbolSection)
            ' Each entry is rebuilt with New SymbolSection(symbol) into a separate map with the
            ' same keys. Row i+1 of the table refers to the i-th key.
            For i As Integer = 0 To m_SectionMap.Count - 1
                Dim sKey As String _
                    = (CType(m_SectionMap, SortedList(Of String, SymbolSection))).Keys.Item(i)
                Dim symbol As SymbolSection _
                    = m_SectionMap.Item(sKey)
                SectionMap(sKey) = New SymbolSection(symbol)
            Next

            ' Create a table "Revit Section", "GSA Entry", "GSA Section Index".
            Dim TableSecUpdate As DataTable
            TableSecUpdate = New DataTable
            TableSecUpdate.Columns.Add("RecNo", GetType(Integer))
            TableSecUpdate.Columns.Add("Revit Section", GetType(String))
            TableSecUpdate.Columns.Add("Section Usage", GetType(String))
            TableSecUpdate.Columns.Add("Gsa Section", GetType(String))
            TableSecUpdate.Columns.Add("Gsa Property index", GetType(String))
            Dim nSyncSections As New List(Of Integer)
            Dim secModified As New List(Of SecInfoToUpdate)

            For i As Integer = 0 To SectionMap.Count - 1
                Dim sKey As String = SectionMap.Keys.Item(i)
                Dim symbol As SymbolSection _
                    = SectionMap.Item(sKey)
                ' RecNo is the 1-based position in SectionMap. The write pass turns it back into a
                ' key with Keys(RecNo - 1), so the table must keep RecNo intact.
                TableSecUpdate.Rows.Add(i + 1, symbol.GsaSecName, symbol.Usage.ToString, symbol.GsaDesc, "auto")
                ' These rows are passed to ModifyMapping as synced or updated sections.
                If symbol.action.Equals("updated") OrElse symbol.sync Then
                    nSyncSections.Add(i + 1)
                End If
            Next

            ' Emptied here. The write passes put every row back, written or not.
            m_SectionMap.Clear()

            If TableSecUpdate.Rows.Count > 0 Then
                Dim setncmapping As ModifyMapping = New ModifyMapping(m_gsaObj, nSyncSections)
                setncmapping.dgupdateSectionInfo.DataSource = TableSecUpdate.DefaultView
                ' Cancel restores the rebuilt map and writes it without the table edits.
                If setncmapping.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Dim bCol As Boolean = True
                    exportsectionafterinput(SectionMap, TableSecUpdate, bCol, setncmapping.columnStartIndex, setncmapping.framingStartIndex, setncmapping.StartIndex2d)
                    bCol = False
                    exportsectionafterinput(SectionMap, TableSecUpdate, bCol, setncmapping.columnStartIndex, setncmapping.framingStartIndex, setncmapping.StartIndex2d)
                Else
                    m_SectionMap = SectionMap
                    exportsectionafterinput(m_SectionMap)
                End If
            End If
        Else
            exportsectionafterinput(m_SectionMap)
        End If
        m_gsaObj.ClearSectionExistsInfo()
    End Sub

    ''' <summary>
    ''' Writes entries that are new or marked updated; synced entries that did not change are not
    ''' written again. 2D entries go to SetProp2D with a slab or wall type taken from the Revit
    ''' element type, and 1D entries go to SetSection.
    ''' </summary>
    Private Sub exportsectionafterinput(ByRef mSecMap As SortedList(Of String, SymbolSection))
        For i As Integer = 0 To m_SectionMap.Count - 1
            CtrlLogExport.ProgressBar_elem.PerformStep()

            Dim sKey As String = mSecMap.Keys.Item(i)
            Dim symbol As SymbolSection = mSecMap.Item(sKey)
            Dim iSecNum As Integer = symbol.GsaSecNum

            Dim color As String = "\cf0 "
            Dim enMat As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)
            'synced sections maynot needed update. Extended properties are updated after section works
            If symbol.action.Equals("updated") OrElse Not symbol.sync Then
                enMat = symbol.SecMat



                If symbol.b2D Then
                    ' TryCast gives Nothing for a key that is not an ElementType, and the 2D type
                    ' then stays SLAB_2D.
                    Dim secFamSym As ElementType = TryCast(m_revitObj.ActiveUIDocument.Document.GetElement(sKey), ElementType)
                    Dim enMemberType2D As GsaComUtil.Type2D = GsaComUtil.Type2D.SLAB_2D
                    If TypeOf secFamSym Is FloorType Then
                        enMemberType2D = GsaComUtil.Type2D.SLAB_2D
                    ElseIf TypeOf secFamSym Is WallType Then
                        enMemberType2D = GsaComUtil.Type2D.WALL_2D
                    End If
                    Dim prop2DId As Integer = m_gsaObj.SetProp2D(symbol.GsaSecNum, symbol.uid, symbol.Usage, symbol.GsaSecName, symbol.GsaDesc, enMemberType2D, symbol.SecMat, MaterialNum(symbol.RvtMatID))
                    CtrlLogExport.AppendRtf(symbol.GsaSecName & " exported to 2D Property " & prop2DId.ToString() & "\par")
                Else

                    iSecNum = m_gsaObj.SetSection(iSecNum, symbol.GsaSecName, symbol.uid, symbol.Usage, MaterialNum(symbol.RvtMatID), symbol.GsaDesc, enMat, symbol.justification, False, False)
                    CtrlLogExport.AppendRtf(color & "'" + symbol.GsaSecName + "' - " + symbol.action + " GSA section " + iSecNum.ToString() + " '" + symbol.GsaDesc + "'" & "\cf0 \par")
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' One pass of the edited-table write. With bIndexed True it writes rows that get a number from
    ''' the table or from a start index; with bIndexed False it writes the remaining rows at their
    ''' current numbers, or the next free ones where a new row's is taken.
    ''' Each row is handled in exactly one of the two passes. A start index of 0 or
    ''' less leaves that usage alone. A positive start S gives S, S+1, and so on in row order,
    ''' skipping numbers already in use; for example, column start 10 with 10 and 11 taken gives the
    ''' first column 12.
    ''' </summary>
    Private Sub exportsectionafterinput(ByRef mSecMap As SortedList(Of String, SymbolSection),
                                        ByRef table As DataTable,
                                        ByRef bIndexed As Boolean,
                                        intColIndex As Integer,
                                        intFramIndex As Integer,
                                        int2dIndex As Integer)
        Dim color As String = "\cf0 "
        Dim nSecColIndex As Integer = intColIndex - 1
        Dim nSecFramIndex As Integer = intFramIndex - 1
        Dim nSec2dIndex As Integer = int2dIndex - 1
        Dim iModelSecNum As Integer = 0


        For Each row As DataRow In table.Rows
            Dim i As Integer = CInt(row(0)) - 1
            Dim desc As String = CStr(row(3))
            Dim index As String = CStr(row(4))

            Dim sKey As String = mSecMap.Keys.Item(i)
            Dim symbol As SymbolSection = mSecMap.Item(sKey)
            Dim iSecNum As Integer = symbol.GsaSecNum

            Dim updateSecTo As Boolean = False
            Dim bIndexFromTable As Boolean = False
            Dim bUpdateNeeded As Boolean = Not bIndexed

            ' An edited description in the table marks the row as updated.
            If Not desc.Trim().Equals(symbol.GsaDesc.Trim()) Then
                symbol.action = "updated"
            End If
            ' An unchanged synced row keeps its number and goes back into the map without being
            ' written, in both passes.
            If Not symbol.action.Equals("updated") Then
                If symbol.sync Then
                    symbol.GsaSecNum = iSecNum
                    m_SectionMap(sKey) = symbol
                    Continue For
                End If
            End If
            If symbol.action.Equals("updated") OrElse symbol.sync Then
                bUpdateNeeded = True
            Else
                bUpdateNeeded = False
            End If
            ' A numeric index typed in the table takes precedence over the start indexes. "auto"
            ' or non-numeric text leaves the numbering to them.
            If Not index.Equals("auto") AndAlso Integer.TryParse(index, iModelSecNum) Then
                bUpdateNeeded = True
                iSecNum = iModelSecNum
                updateSecTo = True
                bIndexFromTable = True
            Else
                bUpdateNeeded = False
            End If

            If symbol.Usage.Equals(GsaComUtil.SectionUsage.column) AndAlso intColIndex > 0 AndAlso Not bUpdateNeeded Then
                nSecColIndex += 1
                iSecNum = nSecColIndex
                bUpdateNeeded = True
                updateSecTo = True
            End If
            If symbol.Usage.Equals(GsaComUtil.SectionUsage.beam) AndAlso intFramIndex > 0 AndAlso Not bUpdateNeeded Then
                nSecFramIndex += 1
                iSecNum = nSecFramIndex
                bUpdateNeeded = True
                updateSecTo = True
            End If
            ' Walls and slabs share one 2D counter.
            If symbol.Usage.Equals(GsaComUtil.SectionUsage.wall) OrElse symbol.Usage.Equals(GsaComUtil.SectionUsage.slab) Then
                If int2dIndex > 0 AndAlso Not bUpdateNeeded Then
                    nSec2dIndex += 1
                    iSecNum = nSec2dIndex
                    bUpdateNeeded = True
                    updateSecTo = True
                End If
            End If
            If bIndexed.Equals(True) AndAlso bUpdateNeeded.Equals(False) Then
                Continue For
            End If
            If bIndexed.Equals(False) AndAlso bUpdateNeeded.Equals(True) Then
                Continue For
            End If


            symbol.GsaDesc = desc
            Dim enMat As GsaComUtil.MembMat = CType(-1, GsaComUtil.MembMat)
            enMat = symbol.SecMat
            If updateSecTo OrElse Not symbol.sync Then
                ' search for existing record
                Dim existRec As Boolean = True
                ' Moves past numbers that already hold a section. When the number came from a
                ' start index, the counter follows, so the next row starts after the number found.
                While existRec
                    existRec = If(symbol.b2D, m_gsaObj.Section2DExists(iSecNum), m_gsaObj.SectionExists(iSecNum, True))
                    If existRec Then
                        iSecNum += 1
                        If Not bIndexFromTable Then
                            If symbol.Usage.Equals(GsaComUtil.SectionUsage.beam) Then
                                nSecFramIndex = iSecNum
                            ElseIf symbol.b2D Then
                                nSec2dIndex = iSecNum
                            Else
                                nSecColIndex = iSecNum
                            End If
                        End If
                    End If
                End While
            End If

            symbol.GsaSecNum = iSecNum
            m_SectionMap(sKey) = symbol
            ' Only rows marked updated are listed as modified; new rows are not.
            If symbol.action.Equals("updated") Then
                m_sModified &= iSecNum.ToString + " "
            End If

            If symbol.b2D Then
                Dim secFamSym As ElementType = TryCast(m_revitObj.ActiveUIDocument.Document.GetElement(sKey), ElementType)
                Dim enMemberType2D As GsaComUtil.Type2D = GsaComUtil.Type2D.SLAB_2D
                If TypeOf secFamSym Is FloorType Then
                    enMemberType2D = GsaComUtil.Type2D.SLAB_2D
                ElseIf TypeOf secFamSym Is WallType Then
                    enMemberType2D = GsaComUtil.Type2D.WALL_2D
                End If
                Dim prop2DId As Integer = m_gsaObj.SetProp2D(symbol.GsaSecNum, symbol.uid, symbol.Usage, symbol.GsaSecName, symbol.GsaDesc, enMemberType2D, symbol.SecMat, MaterialNum(symbol.RvtMatID))
                CtrlLogExport.AppendRtf(symbol.GsaSecName & " exported to 2D Property " & prop2DId.ToString() & "\par")
            Else

                iSecNum = m_gsaObj.SetSection(iSecNum, symbol.GsaSecName, symbol.uid, symbol.Usage, MaterialNum(symbol.RvtMatID), symbol.GsaDesc, enMat, symbol.justification, False, False)
                CtrlLogExport.AppendRtf(color & "'" & symbol.GsaSecName & "' - " & symbol.action & " GSA section " & iSecNum.ToString() & " '" & symbol.GsaDesc & "'" & "\cf0 \par")
            End If
        Next
    End Sub
    ' Various decoding functions for different symbol types
    Private Function DecodeSymbolSTD(ByRef symbol As FamilySymbol) As String
        Dim GsaShape As Parameter = Nothing
        GsaShape = RevitUtil.ParameterFromName("GsaShape", symbol.Parameters.ForwardIterator)
        Dim GsaDescription As String = ""
        If GsaShape Is Nothing Then
            Return GsaDescription
        End If

        Select Case GsaShape.AsString
            Case "GI", "I"
                GsaDescription = GetDescSTD_I(symbol)
            Case "CH"
                GsaDescription = GetDescSTD_CH_RHS(symbol, False)
            Case "CHS"
                GsaDescription = GetDescSTD_CHS(symbol)
            Case "RHS"
                GsaDescription = GetDescSTD_CH_RHS(symbol, True)
            Case "R"
                GsaDescription = GetDescSTD_R(symbol)
        End Select
        Return GsaDescription
    End Function

    ''' <summary>
    ''' Key under which an element's type is stored in m_SectionMap; empty for anything other than a
    ''' family instance, wall or floor.
    ''' </summary>
    Public Function MapKeyValue(ByRef e As Element) As String
        Dim sKey As String = ""
        If TypeOf e Is FamilyInstance Then
            sKey = CType(e, FamilyInstance).Symbol.UniqueId
        ElseIf TypeOf e Is Wall Then
            sKey = CType(CType(e, Wall).WallType, WallType).UniqueId
        ElseIf TypeOf e Is Floor Then
            sKey = CType(CType(e, Floor).FloorType, FloorType).UniqueId
        End If

        Return sKey
    End Function

    ''' <summary>
    ''' Each dimension is read from a parameter by name, scaled by m_cfLenSections and rounded to 4
    ''' places, and a missing parameter gives 0. A value of 0.5 ft becomes 152.4 in metric and 6 in
    ''' imperial.
    ''' </summary>
    Private Function GetDescSTD_I(ByRef symbol As FamilySymbol) As String
        Dim dsymParamD As Double = 0
        Dim dsymParamWt As Double = 0
        Dim dsymParamWb As Double = 0
        Dim dsymParamTt As Double = 0
        Dim dsymParamTb As Double = 0
        Dim dsymParamt As Double = 0


        Dim param As Parameter = Nothing
        param = RevitUtil.ParameterFromName("D", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamD = param.AsDouble * m_cfLenSections
            dsymParamD = Math.Round(dsymParamD, 4)
        End If
        param = RevitUtil.ParameterFromName("Wt", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamWt = param.AsDouble * m_cfLenSections
            dsymParamWt = Math.Round(dsymParamWt, 4)
        End If
        param = RevitUtil.ParameterFromName("Wb", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamWb = param.AsDouble * m_cfLenSections
            dsymParamWb = Math.Round(dsymParamWb, 4)
        End If
        param = RevitUtil.ParameterFromName("Tt", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamTt = param.AsDouble * m_cfLenSections
            dsymParamTt = Math.Round(dsymParamTt, 4)
        End If
        param = RevitUtil.ParameterFromName("Tb", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamTb = param.AsDouble * m_cfLenSections
            dsymParamTb = Math.Round(dsymParamTb, 4)
        End If
        param = RevitUtil.ParameterFromName("t", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamt = param.AsDouble * m_cfLenSections
            dsymParamt = Math.Round(dsymParamt, 4)
        End If

        Return String.Format("STD%GI%{0:g}%{1:g}%{2:g}%{3:g}%{4:g}%{5:g}", dsymParamD, dsymParamWt, dsymParamWb, dsymParamTt, dsymParamTb, dsymParamt)

    End Function

    Private Function GetDescSTD_CH_RHS(ByRef symbol As FamilySymbol, ByVal isRHS As Boolean) As String
        Dim descTmp As String = ""
        Dim param As Parameter = Nothing

        Dim dsymParamD As Double = 0
        Dim dsymParamW As Double = 0
        Dim dsymParamTw As Double = 0
        Dim dsymParamT As Double = 0

        param = RevitUtil.ParameterFromName("D", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamD = param.AsDouble * m_cfLenSections
            dsymParamD = Math.Round(dsymParamD, 4)
        End If
        param = RevitUtil.ParameterFromName("W", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamW = param.AsDouble * m_cfLenSections
            dsymParamW = Math.Round(dsymParamW, 4)
        End If
        ' Lowercase "t" fills the web thickness, and uppercase "T" fills the other thickness
        ' below.
        param = RevitUtil.ParameterFromName("t", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamTw = param.AsDouble * m_cfLenSections
            dsymParamTw = Math.Round(dsymParamTw, 4)
        End If
        param = RevitUtil.ParameterFromName("T", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamT = param.AsDouble * m_cfLenSections
            dsymParamT = Math.Round(dsymParamT, 4)
        End If

        If isRHS Then
            descTmp = String.Format("STD%RHS%{0:g}%{1:g}%{2:g}%{3:g}", dsymParamD, dsymParamW, dsymParamTw, dsymParamT)
        Else
            descTmp = String.Format("STD%CH%{0:g}%{1:g}%{2:g}%{3:g}", dsymParamD, dsymParamW, dsymParamTw, dsymParamT)
        End If
        Return descTmp
    End Function

    Private Function GetDescSTD_CHS(ByRef symbol As FamilySymbol) As String
        Dim descTmp As String = ""
        Dim param As Parameter = Nothing

        Dim dsymParamD As Double = 0
        Dim dsymParamT As Double = 0

        param = RevitUtil.ParameterFromName("D", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamD = param.AsDouble * m_cfLenSections
            dsymParamD = Math.Round(dsymParamD, 4)
        End If
        param = RevitUtil.ParameterFromName("T", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamT = param.AsDouble * m_cfLenSections
            dsymParamT = Math.Round(dsymParamT, 4)
        End If

        descTmp = String.Format("STD%CHS%{0:g}%{1:g}", dsymParamD, dsymParamT)
        Return descTmp
    End Function

    Private Function GetDescSTD_R(ByRef symbol As FamilySymbol) As String
        Dim param As Parameter = Nothing

        Dim dsymParamD As Double = 0
        Dim dsymParamT As Double = 0

        param = RevitUtil.ParameterFromName("D", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamD = param.AsDouble * m_cfLenSections
            dsymParamD = Math.Round(dsymParamD, 4)
        End If
        param = RevitUtil.ParameterFromName("T", symbol.Parameters.ForwardIterator)
        If Not param Is Nothing Then
            dsymParamT = param.AsDouble * m_cfLenSections
            dsymParamT = Math.Round(dsymParamT, 4)
        End If

        Return String.Format("STD%R%{0:g}%{1:g}", dsymParamD, dsymParamT)
    End Function

    ''' <summary>
    ''' Writes each Revit material in m_listMaterials under temporary material units. Only isotropic
    ''' structural assets are translated. A material with no structural asset is neither written nor
    ''' logged. A non-isotropic asset is logged as not translated. An existing material whose values
    ''' all match within 0.0001 is left unchanged.
    ''' </summary>
    Private Sub ExportMaterialsToGsa()
        Dim ListTypeUnitSection As String() = {
           "UNIT_DATA,FORCE,N",
            "UNIT_DATA,LENGTH,m",
            "UNIT_DATA,DISP,m",
            "UNIT_DATA,SECTION,m",
            "UNIT_DATA,MASS,Rvt_mass,1",
            "UNIT_DATA,TIME,s",
            "UNIT_DATA,TEMP,°C",
            "UNIT_DATA,STRESS,Rvt_strs,0.3048",
            "UNIT_DATA,ACCEL,m/s²"}
        ' Set before any material is written. SetGsaModelUnits(m_units) restores the model units
        ' on both the normal path and the exception path below.
        m_gsaObj.SetGsaTemporaryUnitsMaterial(ListTypeUnitSection)
        Try
            ' Export the materials
            CtrlLogExport.ProgressBar_elem.Maximum = m_listMaterials.Count + m_nRvtObjs
            For i As Integer = 0 To m_listMaterials.Count - 1
                CtrlLogExport.ProgressBar_elem.PerformStep()
                Dim sKey As String = m_listMaterials.Values.Item(i)
                If Not String.IsNullOrEmpty(sKey) Then
                    Dim rvtMaterial As Material _
                        = CType(m_revitObj.ActiveUIDocument.Document.GetElement(sKey), Material)
                    If Not rvtMaterial Is Nothing Then
                        ' A numerical id already exists for this type; change the object's material
                        ' to the existing type's material. Otherwise, add it.
                        Dim nMatNum As Integer = m_listMaterials.Keys.Item(i)
                        ' Commas in names are replaced by underscores, so "Concrete, cast" becomes
                        ' "Concrete_ cast".
                        Dim sMatName As String = rvtMaterial.Name.Replace(",", "_")
                        Dim sMatNameTrue As String = sMatName
                        Dim sType As String = "MT_UNDEF"
                        Dim dElast As Double = 0
                        Dim dPoiss As Double = 0
                        Dim dG As Double = 0
                        Dim dMass As Double = 0
                        Dim dTemp As Double = 0
                        Dim dDamp As Double = 0
                        Dim HasAsset As Boolean = False
                        Dim TranSupported As Boolean = True
                        Dim stateMat As String = "translated to"
                        Dim assetId As ElementId = rvtMaterial.StructuralAssetId
                        If assetId <> ElementId.InvalidElementId Then
                            Dim structuralAsset As PropertySetElement _
                                = TryCast(m_revitObj.ActiveUIDocument.Document.GetElement(assetId), PropertySetElement)
                            If Not structuralAsset Is Nothing Then
                                Dim materialAsset As StructuralAsset _
                                    = structuralAsset.GetStructuralAsset()
                                If materialAsset.Behavior = StructuralBehavior.Isotropic Then
                                    Dim assetType As StructuralAssetClass = materialAsset.StructuralAssetClass
                                    'Temporary assign moduls to Force/M2
                                    dPoiss = materialAsset.PoissonRatio.X
                                    dElast = materialAsset.YoungModulus.X
                                    dTemp = materialAsset.ThermalExpansionCoefficient.X
                                    ' Density is multiplied by 35.31 before it is compared and
                                    ' written, so a density of 2 becomes 70.62.
                                    dMass = materialAsset.Density * 35.31
                                    dG = materialAsset.ShearModulus.X
                                    ' Damping is written as a percentage: a ratio of 0.05 becomes
                                    ' 5.
                                    dDamp = materialAsset.DampingRatio * 100
                                    ' Only metal and concrete assets get a type; all others stay
                                    ' MT_UNDEF.
                                    If assetType = StructuralAssetClass.Metal Then
                                        sType = "MT_STEEL"
                                    ElseIf assetType = StructuralAssetClass.Concrete Then
                                        sType = "MT_CONCRETE"
                                    End If
                                    HasAsset = True
                                Else
                                    TranSupported = False
                                End If
                            End If
                        End If
                        If TranSupported Then
                            If m_gsaObj.MaterialExists(nMatNum) Then
                                Dim sGSATypeFromSID As String = ""
                                Dim sGSANameFromSID As String = ""
                                Dim dYoungModulus As Double = 0
                                Dim dPoissionRatio As Double = 0
                                Dim dShearModulus As Double = 0
                                Dim dDensity As Double = 0
                                Dim dCoeff As Double = 0
                                Dim dDamping As Double = 0

                                m_gsaObj.Material(nMatNum, sMatNameTrue, sGSANameFromSID, sGSATypeFromSID, dYoungModulus, dPoissionRatio, dShearModulus, dDensity, dCoeff, dDamping)
                                If sType <> sGSATypeFromSID _
                                        OrElse Not Utils.IsApproxEqual(dElast, dYoungModulus, 0.0001) _
                                        OrElse Not Utils.IsApproxEqual(dPoiss, dPoissionRatio, 0.0001) _
                                        OrElse Not Utils.IsApproxEqual(dG, dShearModulus, 0.0001) _
                                        OrElse Not Utils.IsApproxEqual(dMass, dDensity, 0.0001) _
                                        OrElse Not Utils.IsApproxEqual(dTemp, dCoeff, 0.0001) _
                                        OrElse Not Utils.IsApproxEqual(dDamp, dDamping, 0.0001) Then
                                    stateMat = "updated"
                                    m_sModified &= nMatNum.ToString + " "
                                Else
                                    ' An unchanged existing material is neither written again nor
                                    ' logged.
                                    HasAsset = False
                                End If
                            End If
                            If HasAsset Then
                                nMatNum = m_gsaObj.SetMaterial(nMatNum, sMatNameTrue, sKey, sType, dElast, dPoiss, _
                                                           dG, dMass, dTemp, dDamp)
                                CtrlLogExport.AppendRtf("'" & sMatName & "' - " & stateMat & " GSA material " & nMatNum.ToString() & "\par")
                            End If
                        Else
                            CtrlLogExport.AppendRtf("\cf6 " & "'" & sMatName & "' not translated" & "\cf0 \par")
                        End If

                    End If
                End If
            Next

            m_gsaObj.SetGsaModelUnits(m_units)
        Catch gEx As Exception
            m_gsaObj.SetGsaModelUnits(m_units)
        End Try
    End Sub

#End Region

    ' Convert revit format to GSA raw format
    Private Sub ToGSAUnit(ByRef point As XYZ)
        Dim pt As XYZ
        Dim x, y, z As Double

        ' Scaled by m_cfLenLarge, which is 1 for imperial: a point at (10, 0, 0) ft becomes
        ' (3.048, 0, 0) in metric and stays (10, 0, 0) in imperial.
        x = point.X * m_cfLenLarge
        y = point.Y * m_cfLenLarge
        z = point.Z * m_cfLenLarge

        pt = New XYZ(x, y, z)
        point = pt
    End Sub

    ' Find the GSA node number from the input revit data node
    Private Function GsaNodeAt(ByRef point As XYZ) As Integer
        Dim x, y, z As Double

        ' Convert the revit node to the GSA SI coordinate:
        x = point.X * m_RevitftToGSASI
        y = point.Y * m_RevitftToGSASI
        z = point.Z * m_RevitftToGSASI
        ' Always in metres via the fixed factor, independent of SetExportUnits. CoincidenceTol is
        ' passed as the node tolerance.
        Return m_gsaObj.NodeAt(x, y, z, CoincidenceTol)
    End Function

    ''' <summary>
    ''' Runs the export once, the first time the window is activated, so the window is already shown
    ''' while the log fills. Save and close stay disabled until the export finishes.
    ''' </summary>
    Private Sub ExportToGsaLogForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        If Not m_bDone Then
            m_bDone = True

            CtrlLogExport.saveLogButton.Enabled = False
            CtrlLogExport.closeButton.Enabled = False
            GsaExport()
            CtrlLogExport.saveLogButton.Enabled = True
            CtrlLogExport.closeButton.Enabled = True
        End If
    End Sub

End Class
