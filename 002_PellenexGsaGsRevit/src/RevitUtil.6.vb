Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.DB.Analysis
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices

Partial Public Class RevitUtil

    Public Shared Function CreateFloor(ByVal m_revitObj As UIApplication, ByVal type As FloorType, ByVal m_mapLevels As SortedList(Of Double, String), ByRef Regioncurves As List(Of List(Of CurveArray)), ByRef voidcurves As List(Of List(Of CurveArray))) As List(Of Floor)
        Dim listFloors As New List(Of Floor)
        Dim floorLevel As Level = Nothing
        Dim lowest_z As Double = Double.MaxValue

        'Get lowest z and create region curveloop from region curvearray
        Dim curveloopList As List(Of CurveLoop) = New List(Of CurveLoop)()

        For Each CAL As List(Of CurveArray) In Regioncurves
            For Each CA As CurveArray In CAL
                ' If Append throws, the rest of this array is skipped. Z values already read
                ' from its earlier curves still count toward lowest_z.
                Try
                    Dim regionLoop As New CurveLoop()
                    For Each c As Curve In CA
                        regionLoop.Append(c)

                        ' Only arcs and lines add to lowest_z. An arc is tessellated because
                        ' its lowest point can fall between its ends. Other curve types are
                        ' appended to the loop but do not count.
                        If TypeOf c Is Arc Then
                            Dim arcCurve As Arc = CType(c, Arc)
                            Dim tessellate As IList(Of XYZ) = arcCurve.Tessellate()

                            For Each point As XYZ In tessellate
                                lowest_z = Math.Min(lowest_z, point.Z)
                            Next
                        End If

                        If TypeOf c Is Line Then
                            Dim lineCurve As Line = CType(c, Line)
                            lowest_z = Math.Min(lowest_z, lineCurve.GetEndPoint(0).Z)
                            lowest_z = Math.Min(lowest_z, lineCurve.GetEndPoint(1).Z)
                        End If
                    Next
                    curveloopList.Add(regionLoop)
                Catch ex As Exception

                End Try
            Next
        Next

        ' All regions go on one level, chosen by the lowest point over every region. Loops at
        ' z 10.2 and 11.0 both go on the level nearest 10.2. If no region holds a Line or Arc,
        ' Double.MaxValue is passed on unchanged.
        Dim elevation As Double = lowest_z
        floorLevel = GetNearestLevel(elevation, m_revitObj.ActiveUIDocument.Document, m_mapLevels)

        ' One failure here ends the remaining floors and all openings. The error is passed
        ' on to the caller.
        Try
            For Each CAL As List(Of CurveArray) In Regioncurves
                For Each CA As CurveArray In CAL
                    Dim geom_floor As Floor = m_revitObj.ActiveUIDocument.Document.Create.NewFloor(CA, type, floorLevel, True)
                    If geom_floor IsNot Nothing Then
                        listFloors.Add(geom_floor)
                    End If
                Next
            Next
            ' Regenerate so the new floors have computed geometry before openings are cut in
            ' them.
            m_revitObj.ActiveUIDocument.Document.Regenerate()

            'Create openings as specified
            For Each flr As Floor In listFloors
                For Each CA As List(Of CurveArray) In voidcurves
                    For Each voidArray As CurveArray In CA
                        CreateOpening(m_revitObj, flr, voidArray)
                    Next
                Next
            Next
        Catch ex As Exception
            Throw
        End Try

        Return listFloors
    End Function

    ''' <summary>
    ''' Returns Nothing if the API rejects the opening, so callers can try many voids without
    ''' handling errors.
    ''' </summary>
    Public Shared Function CreateOpening(ByVal m_revitObj As UIApplication, ByVal Flr As Element, crv As CurveArray) As Opening
        Dim newOpening As Opening = Nothing
        Try
            newOpening = m_revitObj.ActiveUIDocument.Document.Create.NewOpening(Flr, crv, False)
        Catch ex As Exception
            newOpening = Nothing
        End Try
        Return newOpening
    End Function

    Public Shared Function JustificationEnumFromString(justification As String) As ZJustification
        ' Matching is exact and case-sensitive. Anything else, including "centroid" in lower
        ' case, maps to Top.
        Select Case justification
            Case "CENTROID"
                Return ZJustification.Center
            Case "TOP_CENTRE"
                Return ZJustification.Top
            Case "BOTTOM_CENTRE"
                Return ZJustification.Bottom
            Case Else
                Return ZJustification.Top
        End Select
    End Function
    ''' <summary>
    ''' Any other value maps to "TOP_CENTRE", which reads back as Top. So only Center, Top and
    ''' Bottom survive a round trip through both functions.
    ''' </summary>
    Public Shared Function StringFromJustification(justification As ZJustification) As String
        Select Case justification
            Case ZJustification.Center
                Return "CENTROID"
            Case ZJustification.Top
                Return "TOP_CENTRE"
            Case ZJustification.Bottom
                Return "BOTTOM_CENTRE"
            Case Else
                Return "TOP_CENTRE"
        End Select
    End Function

    Public Shared Function CreateFamilyInstance_Framing(ByRef m_revitObj As UIApplication, ByRef symbol As FamilySymbol, ByRef type As StructuralType,
                                                        ByRef m_mapLevels As SortedList(Of Double, String), Nodes As List(Of XYZ), ByVal dBeta As Double,
                                                        ByVal justification As String, ByVal bImportOrientation As Boolean) As FamilyInstance

        Dim bArc As Boolean = False
        Dim startNodePosition As XYZ = Nodes(0)
        Dim endNodePosition As XYZ = Nodes(1)
        Dim CentrePosition = New XYZ(0, 0, 0)

        ' Two nodes give a straight member. Three or more give an arc from Nodes(0), Nodes(1)
        ' and Nodes(2), and later nodes are ignored. Fewer than two nodes throws before
        ' anything is created.
        If Nodes.Count > 2 Then
            CentrePosition = Nodes(1)
            endNodePosition = Nodes(2)
            bArc = True
        End If

        Dim startNodeElevation As Double = startNodePosition.Z
        Dim startLevel As Level = GetNearestLevel(startNodeElevation, m_revitObj.ActiveUIDocument.Document, m_mapLevels)
        Dim endNodeElevation As Double = endNodePosition.Z
        Dim endLevel As Level = GetNearestLevel(endNodeElevation, m_revitObj.ActiveUIDocument.Document, m_mapLevels)
        Dim ElementLevelId As ElementId = startLevel.Id

        Dim geom_framingMember As Curve = Nothing
        ' A family symbol has to be active before the API will place instances of it.
        If symbol.IsActive.Equals(False) Then
            symbol.Activate()
        End If

        Dim FamilyIns As FamilyInstance = Nothing
        If bArc = True Then
            geom_framingMember = Arc.Create(startNodePosition, CentrePosition, endNodePosition)
        Else
            geom_framingMember = Line.CreateBound(startNodePosition, endNodePosition)
        End If

        ' The member is hosted on the level nearest its start node, even when the end node is
        ' nearer another level.
        FamilyIns = m_revitObj.ActiveUIDocument.Document.Create.NewFamilyInstance(geom_framingMember, symbol, startLevel, type)
        If FamilyIns IsNot Nothing Then

            Dim LevelParam As Parameter = FamilyIns.get_Parameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM)
            If LevelParam IsNot Nothing AndAlso Not LevelParam.IsReadOnly Then
                LevelParam.Set(startLevel.Id)
            End If

            ' This block checks the structural type of the created instance. The beam block
            ' below checks the type that was requested.
            If FamilyIns.StructuralType = Autodesk.Revit.DB.Structure.StructuralType.Brace Then
                Dim StartlevelParam As Parameter = FamilyIns.get_Parameter(CType(-1001395, BuiltInParameter))
                If StartlevelParam IsNot Nothing AndAlso Not StartlevelParam.IsReadOnly() Then
                    StartlevelParam.Set(startLevel.Id)
                End If

                Dim startOffset As Parameter = FamilyIns.get_Parameter(CType(-1001397, BuiltInParameter))
                If startOffset IsNot Nothing Then
                    ' Offsets are signed and relative to the chosen level. A node at 10.5 over
                    ' a level at 10.0 gives 0.5, and a node below its level gives a negative
                    ' value.
                    startOffset.Set(startNodePosition.Z - startLevel.Elevation)
                End If
                Dim EndlevelParam As Parameter = FamilyIns.get_Parameter(CType(-1001396, BuiltInParameter))
                If EndlevelParam IsNot Nothing AndAlso Not EndlevelParam.IsReadOnly() Then
                    EndlevelParam.Set(endLevel.Id)
                End If

                Dim endOffset As Parameter = FamilyIns.get_Parameter(CType(-1001398, BuiltInParameter))
                If endOffset IsNot Nothing Then
                    endOffset.Set(endNodePosition.Z - endLevel.Elevation)
                End If
            End If

            If Autodesk.Revit.DB.Structure.StructuralType.Beam = type Then
                Dim ColumnstartOffset As Parameter = FamilyIns.get_Parameter(CType(-1001571, BuiltInParameter))
                Dim ColumnendOffset As Parameter = FamilyIns.get_Parameter(CType(-1001572, BuiltInParameter))
                If ColumnstartOffset IsNot Nothing Then
                    ColumnstartOffset.Set(startNodePosition.Z - startLevel.Elevation)
                End If
                If ColumnendOffset IsNot Nothing Then
                    ' The end offset is measured from the start level's elevation, not the end
                    ' level's. With start level 10.0 and end node at 13.0, it is set to 3.0.
                    ColumnendOffset.Set(endNodePosition.Z - startLevel.Elevation)
                End If
            End If

            Dim justificationParam As Parameter = FamilyIns.get_Parameter(CType(-1152364, BuiltInParameter))
            ' The string maps through JustificationEnumFromString, so any unrecognised text
            ' ends up as Top.
            If justification IsNot Nothing Then
                justificationParam.[Set](CInt(JustificationEnumFromString(justification)))
            End If

            ' Rotation is only applied on request. RotationPhi works out the angle from the
            ' placed instance and dBeta.
            If bImportOrientation = True Then
                Dim dRotationBeam As Double = RotationPhi(FamilyIns, dBeta)
                Dim RotationParam As Parameter = FamilyIns.get_Parameter(CType(-1001586, BuiltInParameter))
                If RotationParam IsNot Nothing Then
                    RotationParam.Set(dRotationBeam)
                End If
            End If

        End If
        Return FamilyIns
    End Function

    Public Shared Function CreateFamilyInstance_Column(ByVal bIsVert As Boolean, ByRef m_revitObj As UIApplication, ByRef symbol As FamilySymbol,
                                                       ByRef m_mapLevels As SortedList(Of Double, String), Nodes As List(Of XYZ), ByRef dbeta As Double) As FamilyInstance

        Dim bArc As Boolean = False
        Dim startNodePosition As XYZ = Nodes(0)
        Dim endNodePosition As XYZ = Nodes(1)
        Dim CentrePosition = New XYZ(0, 0, 0)

        If Nodes.Count > 2 Then
            CentrePosition = Nodes(1)
            endNodePosition = Nodes(2)
            bArc = True
        End If

        Dim startNodeElevation As Double = startNodePosition.Z
        ' Each end is matched to its own nearest level. A column between two nodes near one
        ' level gets that level as both base and top.
        Dim startLevel As Level = GetNearestLevel(startNodeElevation, m_revitObj.ActiveUIDocument.Document, m_mapLevels)
        Dim endNodeElevation As Double = endNodePosition.Z
        Dim endLevel As Level = GetNearestLevel(endNodeElevation, m_revitObj.ActiveUIDocument.Document, m_mapLevels)
        Dim geom_framingMember As Curve = Nothing
        If symbol.IsActive.Equals(False) Then
            symbol.Activate()
        End If

        Dim FamilyIns As FamilyInstance = Nothing
        If bArc = True Then
            geom_framingMember = Arc.Create(startNodePosition, CentrePosition, endNodePosition)
        Else
            geom_framingMember = Line.CreateBound(startNodePosition, endNodePosition)
        End If

        'Use the start node of the line in the creation point of the column - but ignore the
        'geometry curve on elements that do not need this (e.g. 4x column)
        If bIsVert Then
            FamilyIns = m_revitObj.ActiveUIDocument.Document.Create.NewFamilyInstance(startNodePosition, symbol, startLevel, Autodesk.Revit.DB.Structure.StructuralType.Column)
            If FamilyIns IsNot Nothing Then
                Dim LevelParam As Parameter = FamilyIns.get_Parameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM)
                If LevelParam IsNot Nothing AndAlso Not LevelParam.IsReadOnly Then
                    LevelParam.Set(startLevel.Id)
                End If
            End If
        Else
            FamilyIns = m_revitObj.ActiveUIDocument.Document.Create.NewFamilyInstance(geom_framingMember, symbol, startLevel, Autodesk.Revit.DB.Structure.StructuralType.Column)
            If FamilyIns IsNot Nothing Then
                Dim LevelParam As Parameter = FamilyIns.get_Parameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM)
                If LevelParam IsNot Nothing AndAlso Not LevelParam.IsReadOnly Then
                    LevelParam.Set(startLevel.Id)
                End If

                Dim JustificationParam As Parameter = FamilyIns.get_Parameter(CType(-1150171, BuiltInParameter))
                If JustificationParam IsNot Nothing Then
                    JustificationParam.[Set](2)
                End If
            End If
        End If

        ' Base and top are set again after creation. Each offset is taken from its own level:
        ' start 0.0 on level 0.0 and end 12.0 nearest level 10.0 give a base offset of 0.0 and
        ' a top offset of 2.0.
        If FamilyIns IsNot Nothing Then

            Dim TopLevelParam As Parameter = FamilyIns.get_Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_PARAM)
            If TopLevelParam IsNot Nothing Then
                TopLevelParam.Set(endLevel.Id)
            End If

            Dim BaseLevelParam As Parameter = FamilyIns.get_Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_PARAM)
            If BaseLevelParam IsNot Nothing Then
                BaseLevelParam.Set(startLevel.Id)
            End If

            Dim baseOffset As Parameter = FamilyIns.get_Parameter(BuiltInParameter.FAMILY_BASE_LEVEL_OFFSET_PARAM)
            Dim topOffset As Parameter = FamilyIns.get_Parameter(BuiltInParameter.FAMILY_TOP_LEVEL_OFFSET_PARAM)

            If baseOffset IsNot Nothing Then
                baseOffset.Set(startNodePosition.Z - startLevel.Elevation)
            End If

            If topOffset IsNot Nothing Then
                topOffset.Set(endNodePosition.Z - endLevel.Elevation)
            End If

            Dim dRotationColumn As Double = RotationPhi(FamilyIns, dbeta)
            ' Only line-based columns are turned, about their own axis. Arc columns and angles
            ' within 0.001 rad skip the call.
            If TypeOf geom_framingMember Is Line AndAlso Math.Abs(dRotationColumn) > 0.001 Then
                ElementTransformUtils.RotateElement(m_revitObj.ActiveUIDocument.Document, FamilyIns.Id, CType(geom_framingMember, Line), dRotationColumn)
            End If

        End If

        Return FamilyIns
    End Function


    ''' <summary>
    ''' Nothing is returned unchanged. Otherwise "%" becomes a space, dots are removed and the
    ''' ends are trimmed, so "Level%1.0 " becomes "Level 10".
    ''' </summary>
    Public Shared Function FormatMapKey(ByVal StrIn As String) As String
        If StrIn Is Nothing Then
            FormatMapKey = StrIn
            Exit Function
        End If
        Return StrIn.Replace("%", " ").Replace(".", "").Trim()
    End Function

    Public Shared Sub CreateSharedParameterFraming(ByRef m_revitObj As UIApplication, ByVal bEle As Boolean)

        ' bEle picks the element reference or the member reference; one call never registers
        ' both. The section parameters are registered either way.
        If bEle = True Then
            CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Element_Reference_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Element_Reference_F), True, False)
        Else
            CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Member_Reference_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Member_Reference_F), True, False)
        End If
        CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Section_Name_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Name_F), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Section_Desc_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Desc_F), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Section_Ref_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Ref_F), True, False)
        CreateSharedParameter(m_revitObj, "GSAParameter_Framing", RevitUtil.GSAParameter.GSA_Section_UniqueID_F, BuiltInCategory.OST_StructuralFraming, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_UniqueID_F), False, True)
    End Sub
    Public Shared Sub CreateSharedParameterColumn(ByRef m_revitObj As UIApplication, ByVal bEle As Boolean)

        If bEle = True Then
            CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Element_Reference_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Element_Reference_C), True, False)
        Else
            CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Member_Reference_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Member_Reference_C), True, False)
        End If
        CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Section_Name_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Name_C), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Section_Desc_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Desc_C), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Section_Ref_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Ref_C), True, False)
        CreateSharedParameter(m_revitObj, "GSAParameter_Column", RevitUtil.GSAParameter.GSA_Section_UniqueID_C, BuiltInCategory.OST_StructuralColumns, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_UniqueID_C), False, True)
    End Sub

    ''' <summary>
    ''' Walls and floors share one group name, with a parameter registered for each category.
    ''' </summary>
    Public Shared Sub CreateSharedParameterWallSlab(ByRef m_revitObj As UIApplication)

        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Member_Reference_W, BuiltInCategory.OST_Walls, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Member_Reference_W), True, False)
        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Member_Reference_S, BuiltInCategory.OST_Floors, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Member_Reference_S), True, False)
        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Section_Name_W, BuiltInCategory.OST_Walls, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Name_W), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Section_Name_S, BuiltInCategory.OST_Floors, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_Name_S), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Section_UniqueID_S, BuiltInCategory.OST_Floors, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_UniqueID_S), True, True)
        CreateSharedParameter(m_revitObj, "GSAParameter_WallSlab", RevitUtil.GSAParameter.GSA_Section_UniqueID_W, BuiltInCategory.OST_Walls, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Section_UniqueID_W), True, True)
    End Sub

    Public Shared Sub CreateSharedParameterGridLine(ByRef m_revitObj As UIApplication)
        CreateSharedParameter(m_revitObj, "GSAParameter_Grid", RevitUtil.GSAParameter.GSA_Grid_Line, BuiltInCategory.OST_Grids, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Grid_Line), False, False)
    End Sub

    Public Shared Sub CreateSharedParameterGridPlane(ByRef m_revitObj As UIApplication)
        CreateSharedParameter(m_revitObj, "GSAParameter_Plane", RevitUtil.GSAParameter.GSA_Grid_Plane, BuiltInCategory.OST_Levels, True, RevitUtil.GetUIDFromParameter(RevitUtil.GSAParameter.GSA_Grid_Plane), False, False)
    End Sub

    ''' <summary>
    ''' Registers framing, column and wall/slab parameters. Grid line and grid plane parameters
    ''' are only registered through their own subs.
    ''' </summary>
    Public Shared Sub CreateSharedParameter(ByRef m_revitObj As UIApplication, ByVal bEle As Boolean)
        CreateSharedParameterFraming(m_revitObj, bEle)
        CreateSharedParameterColumn(m_revitObj, bEle)
        CreateSharedParameterWallSlab(m_revitObj)
    End Sub

End Class
