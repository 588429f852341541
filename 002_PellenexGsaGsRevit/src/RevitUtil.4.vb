Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Pellenex.Gsa.DotNetHelpers

Partial Public Class RevitUtil

    ''' <summary>
    ''' Returns the class of the first material whose name contains "concrete" or "steel",
    ''' ignoring case. Concrete is tested first, so a name containing both counts as concrete.
    ''' With no match, or no materials, the result is mmUNDEF. GetMaterialIds(False) leaves out
    ''' paint materials.
    ''' </summary>
    Public Shared Function ElementMaterialType(ByRef EleType As ElementType, ByRef revit As Autodesk.Revit.UI.UIApplication) As GsaComUtil.MembMat
        Dim membmat As GsaComUtil.MembMat = GsaComUtil.MembMat.mmUNDEF
        For Each Nids As ElementId In EleType.GetMaterialIds(False)
            Dim tempMaterial As Material = TryCast(EleType.Document.GetElement(Nids), Material)
            If tempMaterial.Name.ToLower.Contains("concrete") Then
                membmat = GsaComUtil.MembMat.mmCONCRETE
                Return membmat
            ElseIf tempMaterial.Name.ToLower.Contains("steel") Then
                membmat = GsaComUtil.MembMat.mmSTEEL
                Return membmat
            End If
        Next
        Return membmat
    End Function
    Public Shared Function ElementMaterialType(ByRef EleType As Element, ByRef revit As Autodesk.Revit.UI.UIApplication) As GsaComUtil.MembMat
        Dim membmat As GsaComUtil.MembMat = GsaComUtil.MembMat.mmUNDEF
        For Each Nids As ElementId In EleType.GetMaterialIds(False)
            Dim tempMaterial As Material = TryCast(EleType.Document.GetElement(Nids), Material)
            If tempMaterial.Name.ToLower.Contains("concrete") Then
                membmat = GsaComUtil.MembMat.mmCONCRETE
                Return membmat
            ElseIf tempMaterial.Name.ToLower.Contains("steel") Then
                membmat = GsaComUtil.MembMat.mmSTEEL
                Return membmat
            End If
        Next
        Return membmat
    End Function
    ''' <summary>
    ''' Returns the UniqueId of the first non-paint material. An element without materials
    ''' yields an empty string.
    ''' </summary>
    Public Shared Function ElementMaterialID(ByRef EleType As Element, ByRef revit As Autodesk.Revit.UI.UIApplication) As String
        Dim tempMaterialID As String = ""
        For Each Nids As ElementId In EleType.GetMaterialIds(False)
            Dim tempMaterial As Material = TryCast(EleType.Document.GetElement(Nids), Material)
            Return tempMaterial.UniqueId
        Next
        Return tempMaterialID
    End Function
    ''' <summary>
    ''' Tests only X and Y at a 0.01 tolerance, without Z. Coincident points therefore also
    ''' count as vertical.
    ''' </summary>
    Public Shared Function IsVertical(ByVal startpoint As XYZ, ByVal endpoint As XYZ) As Boolean
        Dim Y_Equal As Boolean = Utils.IsApproxEqual(startpoint.Y, endpoint.Y, 0.01)
        Dim X_Equal As Boolean = Utils.IsApproxEqual(startpoint.X, endpoint.X, 0.01)
        If Y_Equal AndAlso X_Equal Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The components are of the unit direction, so the tol threshold does not depend on
    ''' line length. Coincident points give 0/0 = NaN, every comparison is False, and the result
    ''' is False.
    ''' </summary>
    Public Shared Function IsIncline(ByVal startpoint As XYZ, ByVal endpoint As XYZ, ByVal tol As Double) As Boolean
        Dim Vector As New XYZ(endpoint.X - startpoint.X, endpoint.Y - startpoint.Y, endpoint.Z - startpoint.Z)
        Dim X_comp As Double = Math.Abs(Vector.X / Math.Sqrt(Vector.X ^ 2 + Vector.Y ^ 2 + Vector.Z ^ 2))
        Dim Y_comp As Double = Math.Abs(Vector.Y / Math.Sqrt(Vector.X ^ 2 + Vector.Y ^ 2 + Vector.Z ^ 2))
        Dim Z_comp As Double = Math.Abs(Vector.Z / Math.Sqrt(Vector.X ^ 2 + Vector.Y ^ 2 + Vector.Z ^ 2))
        If Z_comp > tol AndAlso (X_comp > tol OrElse Y_comp > tol) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same test as the two-argument overload, with a tolerance chosen by the caller.
    ''' </summary>
    Public Shared Function IsVertical(ByVal startpoint As XYZ, ByVal endpoint As XYZ, ByVal tol As Double) As Boolean
        Dim Y_Equal As Boolean = Utils.IsApproxEqual(startpoint.Y, endpoint.Y, tol)
        Dim X_Equal As Boolean = Utils.IsApproxEqual(startpoint.X, endpoint.X, tol)
        If Y_Equal And X_Equal Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns the plan length from start to end, rounded with Math.Round's default banker's
    ''' rounding (2.5 gives 2). It also sets angle to the plan direction in radians, measured
    ''' counterclockwise from +X. Example: start (0,0), end (-3,4) gives r = 5 and angle = π -
    ''' asin(4/5) ≈ 2.214.
    ''' </summary>
    Public Shared Function VectorRTheta(ByVal startpoint As XYZ, ByVal endpoint As XYZ, ByRef angle As Double) As Double
        Dim uvDirection As New UV(endpoint.X - startpoint.X, endpoint.Y - startpoint.Y)
        Dim r As Double = Math.Sqrt(uvDirection.U ^ 2 + uvDirection.V ^ 2)
        Try
            angle = Math.Asin(Math.Abs(uvDirection.V) / r)
        Catch ex As Exception
            angle = 0
        End Try
        ' Asin only yields 0 to π/2 from the absolute V, so the signs of U and V pick the
        ' quadrant. Example: (0,-1) gives asin(1) = π/2, then π + π/2 = 3π/2.
        If uvDirection.U >= 0 And uvDirection.V >= 0 Then
            angle = angle
        ElseIf uvDirection.U < 0 And uvDirection.V >= 0 Then
            angle = Math.PI - angle
        ElseIf uvDirection.U <= 0 And uvDirection.V < 0 Then
            angle = Math.PI + angle
        Else
            angle = (2 * Math.PI) - angle
        End If
        Return Math.Round(r)

    End Function

    ''' <summary>
    ''' Builds a straight grid from (X, Y) along theta in radians for len, at elevation 0.
    ''' Example: (0,0), len 10, theta π/2 ends at (0,10) before scaling. A throw from either
    ''' Create call, such as for a too-short line, returns Nothing.
    ''' </summary>
    Public Shared Function CreateGridLine_Line(ByRef X As Double, ByRef Y As Double, ByRef len As Double, ByRef theta As Double, ByRef revitObj As UIApplication, ByRef gsaObj As GsaComUtil) As Grid
        Dim x_val As Double = X + len * System.Math.Cos(theta)
        Dim y_val As Double = Y + len * System.Math.Sin(theta)
        Dim StartPoint As New Autodesk.Revit.DB.XYZ(X, Y, 0)
        Dim EndPoint As New Autodesk.Revit.DB.XYZ(x_val, y_val, 0)
        ' Both ends are scaled only after the end point is computed, so the factor applies to
        ' position and length alike.
        StartPoint *= gsaObj.m_cfactor
        EndPoint *= gsaObj.m_cfactor
        Try
            Dim NewLine As Line = Line.CreateBound(StartPoint, EndPoint)
            Return Grid.Create(revitObj.ActiveUIDocument.Document, NewLine)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds an arc grid through the points at theta1 and theta2 in radians. Example: center
    ''' (0,0), radius 5, 0 and π/2 give ends (5,0) and (0,5). Any exception, such as from
    ''' coincident ends, returns Nothing.
    ''' </summary>
    Public Shared Function CreateGridLine_Arc(ByRef X_center As Double, ByRef Y_center As Double, ByRef theta1 As Double, ByRef theta2 As Double, ByRef radius As Double, ByRef revitObj As UIApplication, ByRef gsaObj As GsaComUtil) As Grid
        Dim startX As Double = X_center + radius * System.Math.Cos(theta1)
        Dim startY As Double = Y_center + radius * System.Math.Sin(theta1)
        Dim endX As Double = X_center + radius * System.Math.Cos(theta2)
        Dim endY As Double = Y_center + radius * System.Math.Sin(theta2)
        Dim StartPoint As New Autodesk.Revit.DB.XYZ(startX, startY, 0)
        StartPoint *= gsaObj.m_cfactor
        Dim EndPoint As New Autodesk.Revit.DB.XYZ(endX, endY, 0)
        EndPoint *= gsaObj.m_cfactor
        ' The mid-angle point tells Arc.Create which way the arc runs between the ends.
        ' Example: 0 and π/2 give π/4, i.e. (3.536, 3.536).
        Dim ArcValue As Double = (theta2 + theta1) / 2
        Dim ArcX As Double = X_center + radius * System.Math.Cos(ArcValue)
        Dim ArcY As Double = Y_center + radius * System.Math.Sin(ArcValue)
        Dim ArcPoint As New Autodesk.Revit.DB.XYZ(ArcX, ArcY, 0)
        ArcPoint *= gsaObj.m_cfactor
        Try
            Dim oArc As Arc = Arc.Create(StartPoint, EndPoint, ArcPoint)
            Return Grid.Create(revitObj.ActiveUIDocument.Document, oArc)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function AreCategorySame(ByVal catenum As Autodesk.Revit.DB.BuiltInCategory, ByRef revitObj As UIApplication, ByRef element_category As Category) As Boolean
        Dim cate As Category = revitObj.ActiveUIDocument.Document.Settings.Categories.Item(catenum)
        ' Compares category ids, so two separate Category objects for the same category still
        ' match.
        If Equals(element_category.Id, cate.Id) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads a member's rotation in degrees, inverting RotationPhi. With the parameter present,
    ''' 0.5236 rad gives -30. Otherwise a point location's rotation of π/2 gives 90 - 90 = 0. A
    ''' missing instance, a missing location point or any exception leaves 0.
    ''' </summary>
    Public Shared Function OrientationAngle(ByRef Instance As FamilyInstance) As Double
        Dim dReturnValue As Double = 0
        Try
            If Instance IsNot Nothing Then
                Dim oParameter As Parameter = Instance.get_Parameter(CType(-1001586, BuiltInParameter))
                If oParameter IsNot Nothing Then
                    If oParameter IsNot Nothing Then
                        dReturnValue = oParameter.AsDouble * 180 / Math.PI
                        dReturnValue = -dReturnValue
                    End If
                Else
                    Dim oLocation As Autodesk.Revit.DB.Location = Instance.Location
                    Dim oLocationPoint As LocationPoint = Nothing
                    If TypeOf oLocation Is LocationPoint Then
                        oLocationPoint = oLocation
                    End If
                    If oLocationPoint IsNot Nothing Then
                        dReturnValue = oLocationPoint.Rotation * 180 / Math.PI - 90
                    End If
                End If

            End If
        Catch ex As Exception

        End Try
        Return dReturnValue
    End Function
    ''' <summary>
    ''' Applies an imported beta only to beam, column and brace structural types. It returns
    ''' True only when something was changed, and False when the current value is already within
    ''' 0.00001 rad of the target.
    ''' </summary>
    Public Shared Function UpdateImportOrientation(ByRef familyComponent As FamilyInstance, ByRef dBeta As Double, ByRef Rvtapp As UIApplication) As Boolean

        Dim bChanged As Boolean = False
        Dim dAngularPrecision As Double = 0.00001

        If familyComponent Is Nothing Then
            Return bChanged
        End If
        Dim phi As Double = RotationPhi(familyComponent, dBeta)

        If ((StructuralType.Beam = familyComponent.StructuralType OrElse StructuralType.Column = familyComponent.StructuralType) Or StructuralType.Brace = familyComponent.StructuralType) Then
            Dim oParameter As Parameter = familyComponent.get_Parameter(CType(-1001586, BuiltInParameter))
            If oParameter IsNot Nothing Then
                Dim dOrientation As Double = oParameter.AsDouble
                If Utils.IsApproxEqual(phi, dOrientation, dAngularPrecision) Then
                    Return False
                End If
                ' The parameter takes the absolute angle. The location-point branch below
                ' rotates by a difference instead.
                oParameter.Set(phi)
                Return True
            Else
                Dim oLocationPoint As LocationPoint = TryCast(familyComponent.Location, LocationPoint)
                If oLocationPoint IsNot Nothing Then
                    'rotation id done only for columns which is vertical.
                    Dim dLocOrientation As Double = oLocationPoint.Rotation
                    ' Compared against the absolute target before phi becomes a delta.
                    ' Reordering these lines would compare a delta to an absolute rotation.
                    If Utils.IsApproxEqual(phi, dLocOrientation, dAngularPrecision) Then
                        Return False
                    End If
                    ' Rotate turns by a relative amount. Example: current 0.5 rad, target 1.2
                    ' rad gives a rotation of 0.7 rad.
                    phi -= dLocOrientation
                    Dim oXYZVertical As XYZ = oLocationPoint.Point
                    ' The 10-unit offset only defines a vertical axis through the point. Any
                    ' nonzero height gives the same rotation, but a zero height would make
                    ' CreateBound throw.
                    Dim oXYZVerticalMagical As XYZ = New XYZ(oXYZVertical.X, oXYZVertical.Y, oXYZVertical.Z + 10)
                    Dim oVerticalLine As Line = Line.CreateBound(oXYZVertical, oXYZVerticalMagical)
                    bChanged = CType(oLocationPoint, LocationPoint).Rotate(oVerticalLine, phi)
                    Return bChanged
                End If
            End If
        End If
        Return bChanged
    End Function
    ''' <summary>
    ''' Turns an imported beta in degrees into the Revit rotation in radians. Columns add 90°;
    ''' other members flip the sign. Example: column beta 30 gives 120° ≈ 2.094 rad; beam beta
    ''' 30 gives ≈ -0.5236 rad. OrientationAngle undoes this on export.
    ''' </summary>
    Public Shared Function RotationPhi(ByRef familyComponent As FamilyInstance, ByVal dBeta As Double) As Double
        If RevitUtil.IsColumn(familyComponent) Then
            dBeta += 90
        Else
            dBeta = -dBeta
        End If

        Return dBeta * Math.PI / 180
    End Function

    ''' <summary>
    ''' True for any instance placed by a point, whatever its category.
    ''' </summary>
    Public Shared Function VerticalColumn(ByRef Instance As FamilyInstance) As Boolean
        'Currently, rotation is applied for vertical Column only, for other orientation is captured while creating an instance of familyinstance.
        If TypeOf Instance.Location Is LocationPoint Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Only uppercase P and R map to 1. Every other character, including lowercase r, maps to
    ''' 0.
    ''' </summary>
    Public Shared Function ReleaseValue(ByRef c As Char) As Integer
        'F-Not Released=0 - M,T not applied This case doesn't happen
        'R-Released=1 - M,T applied
        If "P"c = c OrElse "R"c = c Then
            Return 1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Appends two 6-character strings to sRelease, in the order ImportRelease reads them. Each
    ''' character is R when the parameter exists and is nonzero, otherwise F, so a missing
    ''' parameter exports as F.
    ''' </summary>
    Public Shared Sub ExportBeamRelease(ByRef framing As FamilyInstance, ByRef sRelease As List(Of String), ByRef bTransRelease As Boolean)
        Dim sLineRelease As String = ""
        Dim sTranRelease As String = ""
        Dim mTermP As Parameter = GetAnalyticalParameter(framing, CType(-1001517, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            ' Only the first three positions of either string set bTransRelease. It is never
            ' reset to False here, so the caller's initial value stands when none of those
            ' positions is released.
            bTransRelease = True
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If
        mTermP = Nothing
        mTermP = GetAnalyticalParameter(framing, CType(-1001518, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If
        mTermP = Nothing
        mTermP = GetAnalyticalParameter(framing, CType(-1001519, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001520, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001521, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001522, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "R"
        Else
            sLineRelease &= "F"
        End If

        mTermP = GetAnalyticalParameter(framing, CType(-1001523, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001524, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001525, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If

        mTermP = GetAnalyticalParameter(framing, CType(-1001526, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001527, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If

        mTermP = GetAnalyticalParameter(framing, CType(-1001528, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTranRelease &= "R"
        Else
            sTranRelease &= "F"
        End If

        sRelease.Add(sLineRelease)
        sRelease.Add(sTranRelease)

    End Sub
    ''' <summary>
    ''' Works like ExportBeamRelease but writes P instead of R, and reads its own two sets of
    ''' six parameters.
    ''' </summary>
    Public Shared Sub ExportColumnRelease(ByRef framing As FamilyInstance, ByRef sRelease As List(Of String), ByRef bTransRelease As Boolean, ByRef bProjPlaneHandled As Boolean)
        Dim sLineRelease As String = ""
        Dim sTransRelease As String = ""
        Dim mTermP As Parameter = GetAnalyticalParameter(framing, CType(-1001535, BuiltInParameter))
        If mTermP IsNot Nothing Then
            ' -1 is the integer value of an invalid ElementId. Any other id clears
            ' bProjPlaneHandled, and nothing here sets it back to True.
            If mTermP.AsElementId().IntegerValue <> -1 Then
                bProjPlaneHandled = False
            End If
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001534, BuiltInParameter))
        If mTermP IsNot Nothing Then
            If mTermP.AsElementId().IntegerValue <> -1 Then
                bProjPlaneHandled = False
            End If
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001544, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001545, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001546, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If

        mTermP = GetAnalyticalParameter(framing, CType(-1001547, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001548, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001549, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sLineRelease &= "P"
        Else
            sLineRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001538, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001539, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001540, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            bTransRelease = True
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001541, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If
        mTermP = GetAnalyticalParameter(framing, CType(-1001542, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If

        mTermP = GetAnalyticalParameter(framing, CType(-1001543, BuiltInParameter))
        If mTermP IsNot Nothing AndAlso mTermP.AsInteger <> 0 Then
            sTransRelease &= "P"
        Else
            sTransRelease &= "F"
        End If
        sRelease.Add(sLineRelease)
        sRelease.Add(sTransRelease)
    End Sub

    ''' <summary>
    ''' sRelease(0) and sRelease(1) are read before the Try, so the list needs at least two
    ''' entries. Nothing is written unless both strings are exactly 6 characters. Exceptions
    ''' inside the Try are swallowed, so any parameters set before the failure keep their new
    ''' values.
    ''' </summary>
    Public Shared Sub ImportRelease(ByRef framing As FamilyInstance, ByVal sRelease As List(Of String))
        If sRelease Is Nothing Then Return
        Dim LRelease As String = sRelease(0)
        Dim TRelease As String = sRelease(1)
        Dim oParam As Parameter = Nothing

        Try
            If 6 = LRelease.Length And 6 = (TRelease.Length) Then
                Dim iUserDefined As Integer = 3
                'LineRelease
                If LRelease.Equals("FFFFFF") Then
                    oParam = GetAnalyticalParameter(framing, CType(-1001515, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(0)
                    End If
                Else
                    ' The mode is set to 3 before the six flags are written. Every character
                    ' other than P or R writes 0.
                    oParam = GetAnalyticalParameter(framing, CType(-1001515, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(iUserDefined)
                    End If
                    ' Positions 0 to 5 map to the same parameters, in the same order, that
                    ' ExportBeamRelease reads. Example: "RRFFFF" writes 1, 1, 0, 0, 0, 0.
                    oParam = GetAnalyticalParameter(framing, CType(-1001517, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(0)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001518, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(1)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001519, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(2)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001520, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(3)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001521, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(4)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001522, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(LRelease(5)))
                    End If
                End If
                'TransRelease
                If TRelease.Equals("FFFFFF") Then
                    oParam = GetAnalyticalParameter(framing, CType(-1001516, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(0)
                    End If
                Else
                    oParam = GetAnalyticalParameter(framing, CType(-1001516, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(iUserDefined)
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001523, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(0)))
                    End If

                    oParam = GetAnalyticalParameter(framing, CType(-1001524, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(1)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001525, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(2)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001526, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(3)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001527, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(4)))
                    End If
                    oParam = GetAnalyticalParameter(framing, CType(-1001528, BuiltInParameter))
                    If oParam IsNot Nothing Then
                        oParam.Set(ReleaseValue(TRelease(5)))
                    End If

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' True when the stored integer disagrees with the code. P or R expects 1 and F expects 0.
    ''' Example: stored 1 with 'F' gives True. A missing parameter or any other character gives
    ''' False.
    ''' </summary>
    Public Shared Function HasReleaseChanged(ByRef oParameter As Parameter, ByRef c As Char) As Boolean
        ''----F-Not Released=0 - M,T not applied This case doesn't happen
        ''----R-Released - >1 M,T applied
        ''----P-Partially released - > 1 M,T applied
        If oParameter Is Nothing Then Return False
        Dim dVal As Integer = oParameter.AsInteger
        If "P"c = c OrElse "R"c = c Then
            If 1 = dVal Then Return False
            Return True
        ElseIf "F"c = c Then
            If 0 <> dVal Then Return True
            Return False
        End If
        Return False
    End Function
End Class
