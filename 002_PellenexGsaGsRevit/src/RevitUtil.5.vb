Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Pellenex.Gsa.DotNetHelpers
Partial Public Class RevitUtil
    ''' <summary>
    ''' Sets start and end release parameters from two six-character codes and returns True if any
    ''' parameter was written. sRelease must hold at least two entries. Indexing happens before the
    ''' Try, so a shorter list raises to the caller.
    ''' </summary>
    Public Shared Function UpdateRelease(ByRef framing As FamilyInstance,
                                         ByRef sRelease As List(Of String)) As Boolean
        Dim bChanged As Boolean = False
        If Not sRelease Is Nothing Then
            Dim sMemberRelease As String = sRelease(0)
            Dim sSlabRelease As String = sRelease(1)
            Try
                ' Each character maps to one component in the order x, y, z, xx, yy, zz. Any other
                ' length leaves the framing untouched and returns False.
                If 6 = sMemberRelease.Length And 6 = sSlabRelease.Length Then
                    Dim pr As Parameter = Nothing
                    'J1s=1 
                    Dim val As Int32 = 3
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_AXIAL_TRANS_FORCE)
                    ' A parameter is written only when its character differs from the stored value
                    ' and the parameter exists. An element that already matches returns False.
                    If HasReleaseChanged(pr, sMemberRelease(0)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in x
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_AXIAL_TRANS_FORCE).Set(ReleaseValue(sMemberRelease(0)))
                            bChanged = True
                        End If
                    End If
                    'J1s=4
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_NORMAL_TRANS_FORCE)
                    If HasReleaseChanged(pr, sMemberRelease(1)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in y
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_NORMAL_TRANS_FORCE).Set(ReleaseValue(sMemberRelease(1)))
                            bChanged = True
                        End If
                    End If
                    'J1s=7
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_SHEAR_FORCE)
                    If HasReleaseChanged(pr, sMemberRelease(2)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in z
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_SHEAR_FORCE).Set(ReleaseValue(sMemberRelease(2)))
                            bChanged = True
                        End If
                    End If
                    'J1s=10
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_TRAN_MOMENT)
                    If HasReleaseChanged(pr, sMemberRelease(3)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in xx
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_TRAN_MOMENT).Set(ReleaseValue(sMemberRelease(3)))
                            bChanged = True
                        End If
                    End If
                    'J1s=13
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_BENDING_MOMENT)
                    If HasReleaseChanged(pr, sMemberRelease(4)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in yy
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_BENDING_MOMENT).Set(ReleaseValue(sMemberRelease(4)))
                            bChanged = True
                        End If
                    End If
                    'J1s=16
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_TORSION_MOMENT)
                    If HasReleaseChanged(pr, sMemberRelease(5)) Then
                        If Not pr Is Nothing Then
                            'mark start node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_FORCE_MOMENT).Set(val)
                            'release node in zz
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_START_TORSION_MOMENT).Set(ReleaseValue(sMemberRelease(5)))
                            bChanged = True
                        End If
                    End If
                    'J2s=5
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_NORMAL_FORCE)
                    ' The end block maps x to RELEASE_END_NORMAL_FORCE and y to
                    ' RELEASE_END_AXIAL_TRANS_FORCE, which differs from the start block's pairing.
                    If HasReleaseChanged(pr, sSlabRelease(0)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in x
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_NORMAL_FORCE).Set(ReleaseValue(sSlabRelease(0)))
                            bChanged = True
                        End If
                    End If
                    'J2s=8
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_AXIAL_TRANS_FORCE)
                    If HasReleaseChanged(pr, sSlabRelease(1)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in y
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_AXIAL_TRANS_FORCE).Set(ReleaseValue(sSlabRelease(1)))
                            bChanged = True
                        End If
                    End If
                    'J2s=11
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_SHEAR_FORCE)
                    If HasReleaseChanged(pr, sSlabRelease(2)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in z
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_SHEAR_FORCE).Set(ReleaseValue(sSlabRelease(2)))
                            bChanged = True
                        End If
                    End If
                    'J2s=14
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_TRANS_MOMENT)
                    If HasReleaseChanged(pr, sSlabRelease(3)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in xx
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_TRANS_MOMENT).Set(ReleaseValue(sSlabRelease(3)))
                            bChanged = True
                        End If
                    End If
                    'J2s=17
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_BENDING_MOMENT)
                    If HasReleaseChanged(pr, sSlabRelease(4)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in yy
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_BENDING_MOMENT).Set(ReleaseValue(sSlabRelease(4)))
                            bChanged = True
                        End If
                    End If
                    'J2s=20
                    pr = GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_TORSION_MOMENT)
                    If HasReleaseChanged(pr, sSlabRelease(5)) Then
                        If Not pr Is Nothing Then
                            'mark end node to user defined
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_FORCE_MOMENT).Set(val)
                            'release node in zz
                            GetAnalyticalParameter(framing, BuiltInParameter.RELEASE_END_A_TORSION_MOMENT).Set(ReleaseValue(sSlabRelease(5)))
                            bChanged = True
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
        ' An exception from any Set stops the sequence, but components already written stay
        ' written, and bChanged reports them.
        Return bChanged
    End Function

    Public Shared Function IsEqual(ByVal d1 As Double, ByVal d2 As Double, Optional ByVal Tol As Double = 0.01) As Boolean
        ' The comparison is strict, so a difference equal to Tol is not equal. Example: 1.0 and
        ' 1.0099 match, but 1.0 and 1.01 do not.
        Return (Math.Abs(d1 - d2) < Tol)
    End Function 'IsEqual

    Public Shared Function IsEqual(ByVal x As XYZ, ByVal y As XYZ, Optional ByVal Tol As Double = 0.01) As Boolean
        ' Each axis is tested on its own, not by distance. Example: (0,0,0) and
        ' (0.009,0.009,0.009) match although they are about 0.0156 apart.
        Return (Math.Abs(x.X - y.X) < Tol) AndAlso (Math.Abs(x.Y - y.Y) < Tol) AndAlso (Math.Abs(x.Z - y.Z) < Tol)
    End Function 'IsEqual

    Public Shared Function ShiftedCoordinateToGsa(ByRef m_gsaObj As GsaComUtil, ByVal CoordRevit As XYZ,
                                                   ByVal pt1commonGsa As XYZ, ByVal pt2commonGsa As XYZ,
                                                   ByVal pt1commonRevit As XYZ, ByVal pt2commonRevit As XYZ,
                                                   ByVal rotAngle As Double,
                                                   Optional ByVal bShift As Boolean = True) As XYZ
        Dim ScalingFactor As Double = 3.28084
        Dim ptGsa As XYZ = Nothing
        Dim pt1commonGsaX As Double = pt1commonGsa.X
        Dim pt1commonGsaY As Double = pt1commonGsa.Y
        Dim pt1commonGsaZ As Double = pt1commonGsa.Z
        m_gsaObj.ChangeUnits(pt1commonGsaX)
        m_gsaObj.ChangeUnits(pt1commonGsaY)
        m_gsaObj.ChangeUnits(pt1commonGsaZ)
        ' The rotation pivot pt1Gsa is built from the unit-converted copies, while the shift below
        ' uses the unconverted pt1commonGsa.
        Dim pt1Gsa As New XYZ(pt1commonGsaX, pt1commonGsaY, pt1commonGsaZ)

        Dim ShiftedtoGsaX As Double = 0
        Dim ShiftedtoGsaY As Double = 0
        Dim ShiftedtoGsaZ As Double = 0

        ' With bShift False the shifted values stay 0, so CoordRevit does not contribute to the
        ' result.
        If bShift = True Then
            Dim DistX1 As Double = pt1commonRevit.X - pt1commonGsa.X 'As XYZ
            Dim DistY1 As Double = pt1commonRevit.Y - pt1commonGsa.Y 'As XYZ
            Dim DistZ1 As Double = pt1commonRevit.Z - pt1commonGsa.Z 'As XYZ
            ' 3.28084 is feet per metre. The common-point offset is scaled by it and then rounded
            ' to 4 decimals. Example: DistX1 = 2 gives 6.56168, rounded to 6.5617, so CoordRevit.X
            ' = 10 becomes 3.4383.
            ShiftedtoGsaX = CoordRevit.X - Math.Round(DistX1 * ScalingFactor, 4)
            ShiftedtoGsaY = CoordRevit.Y - Math.Round(DistY1 * ScalingFactor, 4)
            ShiftedtoGsaZ = CoordRevit.Z - Math.Round(DistZ1 * ScalingFactor, 4)
        End If

        ' Rotation needs both pairs of common points to differ in X, because the slopes divide by
        ' those differences. Otherwise only the shift is applied, even if rotAngle was given.
        If Math.Abs(pt1commonGsa.X - pt2commonGsa.X) > 0 AndAlso
            Math.Abs(pt1commonRevit.X - pt2commonRevit.X) > 0 Then
            'slope between two common points in Gsa (radians)
            Dim fRotAngle As Double = 0.0
            ' Only a positive rotAngle overrides the computed angle. Zero or a negative value
            ' means the angle is derived from the common points.
            If rotAngle > 0 Then
                fRotAngle = rotAngle 'use same angle for all coord
            Else
                ' This angle is the negative of the one ShiftedCoordinateToRevit computes, so the
                ' two functions rotate in opposite directions. Example: if the Revit common points
                ' run at 45 degrees and the GSA ones at 0, this gives -pi/4 and the Revit
                ' direction gives +pi/4. Atan returns only -pi/2..pi/2, so lines that differ by
                ' 180 degrees give the same angle.
                fRotAngle = -(Math.Atan((pt1commonRevit.Y - pt2commonRevit.Y) / (pt1commonRevit.X - pt2commonRevit.X)) -
                        Math.Atan((pt1commonGsa.Y - pt2commonGsa.Y) / (pt1commonGsa.X - pt2commonGsa.X)))
            End If
            Dim cos_a As Double = Math.Cos(fRotAngle)
            Dim sin_a As Double = Math.Sin(fRotAngle)
            '---------------------------------------------------
            Dim xx As Double = (ShiftedtoGsaX - pt1Gsa.X) * Math.Cos(fRotAngle) -
                                    (ShiftedtoGsaY - pt1Gsa.Y) * Math.Sin(fRotAngle) + pt1Gsa.X
            Dim yy As Double = (ShiftedtoGsaY - pt1Gsa.Y) * Math.Cos(fRotAngle) +
                                    (ShiftedtoGsaX - pt1Gsa.X) * Math.Sin(fRotAngle) + pt1Gsa.Y
            ' Rotation is in plan about pt1Gsa. Z keeps its shifted value.
            ptGsa = New XYZ(xx, yy, ShiftedtoGsaZ)
        Else
            '----------------export only---------------------
            ptGsa = New XYZ(ShiftedtoGsaX, ShiftedtoGsaY, ShiftedtoGsaZ)
        End If

        Return ptGsa

    End Function

    Public Shared Function ShiftedCoordinateToRevit(ByRef m_gsaObj As GsaComUtil, ByVal CoordGSA As XYZ,
                                              ByVal pt1commonGsa As XYZ, ByVal pt2commonGsa As XYZ,
                                              ByVal pt1commonRevit As XYZ, ByVal pt2commonRevit As XYZ,
                                              ByVal rotAngle As Double) As XYZ

        Dim ptRevit As XYZ = Nothing

        Dim X1commonRevit As Double = pt1commonRevit.X
        Dim Y1commonRevit As Double = pt1commonRevit.Y
        Dim Z1commonRevit As Double = pt1commonRevit.Z 'common point in revit modeL
        Dim pt1Revit As New XYZ(X1commonRevit, Y1commonRevit, Z1commonRevit)
        ''---------------------------------------------------

        Dim DistX1 As Double = pt1commonRevit.X - pt1commonGsa.X 'As XYZ
        Dim DistY1 As Double = pt1commonRevit.Y - pt1commonGsa.Y 'As XYZ
        Dim DistZ1 As Double = pt1commonRevit.Z - pt1commonGsa.Z 'As XYZ

        ' This direction adds the offset unscaled and rounded to whole units. Math.Round rounds
        ' halves to even: 2.5 gives 2, 3.5 gives 4, 2.6 gives 3.
        Dim ShiftedToRevitX As Double = CoordGSA.X + Math.Round(DistX1)
        Dim ShiftedToRevitY As Double = CoordGSA.Y + Math.Round(DistY1)
        Dim ShiftedToRevitZ As Double = CoordGSA.Z + Math.Round(DistZ1)

        If Math.Abs(pt1commonGsa.X - pt2commonGsa.X) > 0 AndAlso
            Math.Abs(pt1commonRevit.X - pt2commonRevit.X) > 0 Then
            'slope between two common points in Gsa (radians)
            Dim fRotAngle As Double = 0.0
            If rotAngle > 0 Then
                fRotAngle = rotAngle 'use same angle for all coord
            Else
                fRotAngle = Math.Atan((pt1commonRevit.Y - pt2commonRevit.Y) / (pt1commonRevit.X - pt2commonRevit.X)) -
                        Math.Atan((pt1commonGsa.Y - pt2commonGsa.Y) / (pt1commonGsa.X - pt2commonGsa.X))
            End If
            Dim cos_a As Double = Math.Cos(fRotAngle)
            Dim sin_a As Double = Math.Sin(fRotAngle)
            '---------------------------------------------------
            Dim x1 As Double = (ShiftedToRevitX - pt1Revit.X) * Math.Cos(fRotAngle) -
                                     (ShiftedToRevitY - pt1Revit.Y) * Math.Sin(fRotAngle) + pt1Revit.X
            Dim y1 As Double = (ShiftedToRevitY - pt1Revit.Y) * Math.Cos(fRotAngle) +
                                    (ShiftedToRevitX - pt1Revit.X) * Math.Sin(fRotAngle) + pt1Revit.Y
            ' Rotation is in plan about the first Revit common point. Z keeps its shifted value.
            ptRevit = New XYZ(x1, y1, ShiftedToRevitZ)
        Else
            '----------------import only---------------------
            ptRevit = New XYZ(ShiftedToRevitX, ShiftedToRevitY, ShiftedToRevitZ)
        End If

        Return ptRevit
    End Function

    ''' <summary>
    ''' Returns the lowest id from 1 to HighestEnt whose two nodes match the given points within
    ''' fTol per axis, or -1 if none does. "EL" reads element nodes; any other string is read as a
    ''' member.
    ''' </summary>
    Public Shared Function EntityByCoordinate(ByRef m_gsaObj As GsaComUtil,
                                                 ByVal stPt1 As XYZ,
                                                 ByVal enPt2 As XYZ,
                                                 ByVal entity As String,
                                                 ByVal fTol As Double) As Integer

        Dim iHigh As Integer = m_gsaObj.HighestEnt(entity)
        For ii = 1 To iHigh

            ' These lists are recreated for each id so that nodes from the previous entity do not
            ' carry over.
            Dim listIitem1 As New List(Of List(Of Integer))
            Dim listIitem2 As New List(Of List(Of Integer))
            Dim listcolor As New List(Of Integer)
            If entity = "EL" Then
                Dim ElNodes As List(Of Integer) = m_gsaObj.ElementCord(ii)
                If ElNodes.Count > 0 Then
                    listIitem1.Add(ElNodes)
                    '-----------------------
                End If
            Else
                Dim sMemStr As String = m_gsaObj.MembCord(ii)
                m_gsaObj.StringTolist(sMemStr, listIitem1, listcolor, listIitem2)
                '-------------------------
            End If

            ' Only entities with exactly one node list of two nodes are compared. Area elements
            ' and longer members are skipped.
            If listIitem1.Count = 1 AndAlso listIitem1(0).Count = 2 Then
                Dim X1 As Double = 0.0
                Dim Y1 As Double = 0.0
                Dim Z1 As Double = 0.0
                m_gsaObj.ExtractNodeCoor(listIitem1(0)(0), X1, Y1, Z1)

                Dim X2 As Double = 0.0
                Dim Y2 As Double = 0.0
                Dim Z2 As Double = 0.0
                m_gsaObj.ExtractNodeCoor(listIitem1(0)(1), X2, Y2, Z2)

                ' Both orientations match, so a member drawn in reverse is still found.
                If IsEqual(stPt1.X, X1, fTol) AndAlso IsEqual(stPt1.Y, Y1, fTol) AndAlso IsEqual(stPt1.Z, Z1, fTol) AndAlso
                       IsEqual(enPt2.X, X2, fTol) AndAlso IsEqual(enPt2.Y, Y2, fTol) AndAlso IsEqual(enPt2.Z, Z2, fTol) Then
                    Return ii
                ElseIf IsEqual(enPt2.X, X1, fTol) AndAlso IsEqual(enPt2.Y, Y1, fTol) AndAlso IsEqual(enPt2.Z, Z1, fTol) AndAlso
                        IsEqual(stPt1.X, X2, fTol) AndAlso IsEqual(stPt1.Y, Y2, fTol) AndAlso IsEqual(stPt1.Z, Z2, fTol) Then
                    Return ii
                End If
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Only these three member types count as 2D.
    ''' </summary>
    Public Shared Function Is2D(ByVal type As GsaComUtil.MembType) As Boolean
        If type.Equals(GsaComUtil.MembType.RIGID_2D) OrElse
            type.Equals(GsaComUtil.MembType.PLANE_STRESS) OrElse
            type.Equals(GsaComUtil.MembType.FLOOR_2WAY) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only floors and walls count as 2D.
    ''' </summary>
    Public Shared Function Is2D(ByVal eElement As Element) As Boolean
        If TypeOf (eElement) Is Floor Then
            Return True
        ElseIf TypeOf (eElement) Is Wall Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Each CurveArray with at least three curves becomes a wall profile on the level nearest its
    ''' lowest Z. Walls that fail to create are skipped. This must run inside an open transaction.
    ''' </summary>
    Public Shared Function CreateWall(ByVal m_revitObj As UIApplication,
                                      type As WallType,
                                      ByVal m_mapLevels As SortedList(Of Double, String),
                                      ByRef Regioncurves As List(Of List(Of CurveArray)),
                                      ByRef voidcurves As List(Of List(Of CurveArray))) As List(Of Wall)
        Dim walls As New List(Of Wall)
        For Each vec As List(Of CurveArray) In Regioncurves
            For Each curvearry As CurveArray In vec
                Dim curvemaxtop As Double = 0
                Dim curveminz As Double = 0.0
                Dim iCurveNo As Integer = 0
                Dim clist As New List(Of Autodesk.Revit.DB.Curve)
                ' Arcs contribute their tessellated points to the Z range, and lines their end
                ' points. Other curve types join the profile but do not affect Z.
                For Each cv As Autodesk.Revit.DB.Curve In curvearry
                    clist.Add(cv)
                    If TypeOf cv Is Autodesk.Revit.DB.Arc Then
                        Dim ListPt As IList(Of XYZ) = CType(cv, Autodesk.Revit.DB.Curve).Tessellate()
                        For Each pt In ListPt
                            If iCurveNo > 0 Then
                                curveminz = Math.Min(curveminz, pt.Z)
                                curvemaxtop = Math.Max(curvemaxtop, pt.Z)
                            Else
                                curveminz = pt.Z
                                curvemaxtop = pt.Z
                            End If
                            iCurveNo += 1
                        Next
                    ElseIf TypeOf cv Is Autodesk.Revit.DB.Line Then
                        Dim oline As Autodesk.Revit.DB.Line = CType(cv, Autodesk.Revit.DB.Line)
                        If iCurveNo > 0 Then
                            curveminz = Math.Min(curveminz, oline.GetEndPoint(0).Z)
                            curveminz = Math.Min(curveminz, oline.GetEndPoint(1).Z)
                            curvemaxtop = Math.Max(curvemaxtop, oline.GetEndPoint(0).Z)
                            curvemaxtop = Math.Max(curvemaxtop, oline.GetEndPoint(1).Z)
                        Else
                            curveminz = Math.Min(oline.GetEndPoint(0).Z, oline.GetEndPoint(1).Z)
                            curvemaxtop = Math.Max(oline.GetEndPoint(0).Z, oline.GetEndPoint(1).Z)
                        End If
                        iCurveNo += 1
                    End If
                Next
                If clist.Count >= 3 Then
                    Dim nearLevel As Level = GetNearestLevel(curveminz, m_revitObj.ActiveUIDocument.Document, m_mapLevels)
                    ' Base and height are measured from the level elevation. Example: level 10,
                    ' lowest Z 10.5 and top 20 give base 0.5 and height 10.
                    Dim height As Double = curvemaxtop - nearLevel.Elevation
                    Dim base As Double = curveminz - nearLevel.Elevation
                    Try
                        ' The last argument makes the wall structural.
                        Dim newwall As Wall = Wall.Create(m_revitObj.ActiveUIDocument.Document, clist, type.Id, nearLevel.Id, True)
                        Dim prm As Parameter = newwall.Parameter(BuiltInParameter.WALL_BASE_CONSTRAINT)
                        If Not prm Is Nothing Then prm.Set(nearLevel.Id)
                        prm = newwall.Parameter(BuiltInParameter.WALL_BASE_OFFSET)
                        If Not prm Is Nothing Then prm.Set(base)
                        prm = newwall.Parameter(BuiltInParameter.WALL_HEIGHT_TYPE)
                        If Not prm Is Nothing Then prm.Set(ElementId.InvalidElementId)
                        prm = newwall.Parameter(BuiltInParameter.WALL_USER_HEIGHT_PARAM)
                        If Not prm Is Nothing Then prm.Set(height)
                        walls.Add(newwall)
                    Catch ex As Exception

                    End Try
                End If
            Next
        Next
        ' Every void is tried against every created wall, not only the wall it lies in. NewOpening
        ' failures are swallowed, so a pair that does not fit simply adds no opening.
        For Each onewall As Wall In walls
            For Each vec As List(Of CurveArray) In voidcurves
                For Each curvearry As CurveArray In vec
                    ' Only four-curve voids become openings. The start of curve 0 and the end of
                    ' curve 1 are opposite corners when the curves run in order around the
                    ' rectangle. Example: with A to B then B to C, the corners are A and C.
                    If curvearry.Size.Equals(4) Then
                        Dim pt1 As XYZ = curvearry(0).GetEndPoint(0)
                        Dim pt2 As XYZ = curvearry(1).GetEndPoint(1)
                        Try
                            onewall.Document.Create.NewOpening(onewall, pt1, pt2)
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Next
        Next

        Return walls
    End Function

    ''' <summary>
    ''' Returns True only when all lists together hold at most one CurveArray, so an outline with
    ''' one hole (count 2) gives False. Empty input gives True.
    ''' </summary>
    Public Shared Function CanFloorUpdated(ByVal boundaries As List(Of List(Of CurveArray))) As Boolean
        Dim iCount As Integer = 0
        For Each boundary As List(Of CurveArray) In boundaries
            For Each bound As CurveArray In boundary
                iCount += 1
            Next
        Next
        If iCount > 1 Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
