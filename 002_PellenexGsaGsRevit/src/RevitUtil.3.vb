Imports Autodesk.Revit
Imports DB = Autodesk.Revit.DB
Imports UI = Autodesk.Revit.UI
Imports System.IO
Imports System.Data
Imports System.Data.SQLite
Partial Public Class RevitUtil

#Region "Family symbol"
    ''' <summary>
    ''' Searches loaded types of the given family for one whose size parameters match listDimension
    ''' within 0.01. The first match in collector order is returned. listDimension must hold as many
    ''' entries as the profile reads (1, 2, 4 or 6). Each matching family must carry the named
    ''' parameters, since their values are read without a null check. With no match, the family's
    ''' first type is duplicated and given the dimensions, which are in feet.
    ''' </summary>
    Public Shared Function LoopSymbol(ByRef HighLevelName As String, ByRef Revit_Family As String, ByRef sectionProfile As String, ByRef listDimension As List(Of Decimal), ByRef usage As DotNetHelpers.GsaComUtil.SectionUsage, ByRef revit As UI.UIApplication) As DB.FamilySymbol


        Dim symbolCollection As New DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
        symbolCollection.OfClass(GetType(DB.FamilySymbol))
        Dim enumerator As IEnumerator = symbolCollection.GetEnumerator
        Dim symbolNow As DB.FamilySymbol = Nothing


        'loop for exisiting section base on 1st dimension
        While enumerator.MoveNext() = True
            'loop and insert family type
            If TypeOf enumerator.Current Is DB.FamilySymbol Then
                Dim oSymbol As DB.FamilySymbol = CType(enumerator.Current, DB.FamilySymbol)

                If oSymbol.FamilyName.Equals(Revit_Family) Then
                    ' Profile "c" compares listDimension(0) with parameter "b" only.
                    If sectionProfile.Equals("c") = True Then
                        Dim Parameter_B As Double = ParameterFromName("b", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim Dimension_a As Double = Convert.ToDouble(listDimension(0))

                        If IsEqual(Parameter_B, Dimension_a, 0.01) = True Then

                            Return oSymbol
                        End If
                    End If

                    ' For "r", listDimension(0) is the height "h" and listDimension(1) is the
                    ' width "b".
                    If sectionProfile.Equals("r") = True Then
                        Dim Parameter_b As Double = ParameterFromName("b", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim Parameter_h As Double = ParameterFromName("h", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim Dimension_a As Double = Convert.ToDouble(listDimension(0))
                        Dim Dimension_b As Double = Convert.ToDouble(listDimension(1))
                        If IsEqual(Parameter_h, Dimension_a, 0.01) = True AndAlso IsEqual(Parameter_b, Dimension_b, 0.01) = True Then
                            Return oSymbol
                        End If
                    End If

                    ' All four of these profiles use the same parameter names. listDimension holds
                    ' height, width, flange thickness and web thickness in that order.
                    If sectionProfile.Equals("i") = True OrElse sectionProfile.Equals("ub") = True OrElse sectionProfile.Equals("uc") = True _
                        OrElse sectionProfile.Equals("pfc") = True Then
                        Dim parameter_Height As Double = ParameterFromName("Height", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_Width As Double = ParameterFromName("Width", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_FT As Double = ParameterFromName("Flange Thickness", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_WT As Double = ParameterFromName("Web Thickness", oSymbol.Parameters.ForwardIterator).AsDouble

                        Dim dimension_Height As Double = Convert.ToDouble(listDimension(0))
                        Dim dimension_Width As Double = Convert.ToDouble(listDimension(1))
                        Dim dimension_b As Double = Convert.ToDouble(listDimension(2))
                        Dim dimension_c As Double = Convert.ToDouble(listDimension(3))


                        If IsEqual(parameter_Height, dimension_Height, 0.01) = True AndAlso IsEqual(parameter_Width, dimension_Width, 0.01) = True _
                            AndAlso IsEqual(parameter_FT, dimension_b, 0.01) = True AndAlso IsEqual(parameter_WT, dimension_c, 0.01) = True Then
                            Return oSymbol

                        End If

                    End If

                    If sectionProfile.Equals("gi") = True Then
                        Dim parameter_D As Double = ParameterFromName("D", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_Wt As Double = ParameterFromName("Wt", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_Wb As Double = ParameterFromName("Wb", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_Tt As Double = ParameterFromName("Tt", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_Tb As Double = ParameterFromName("Tb", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim parameter_t As Double = ParameterFromName("t", oSymbol.Parameters.ForwardIterator).AsDouble
                        Dim dimension_D As Double = Convert.ToDouble(listDimension(0))
                        Dim dimension_Wt As Double = Convert.ToDouble(listDimension(1))
                        Dim dimension_Wb As Double = Convert.ToDouble(listDimension(2))
                        Dim dimension_Tt As Double = Convert.ToDouble(listDimension(3))
                        Dim dimension_Tb As Double = Convert.ToDouble(listDimension(4))
                        Dim dimension_t As Double = Convert.ToDouble(listDimension(5))

                        If IsEqual(dimension_D, parameter_D, 0.01) AndAlso IsEqual(dimension_Wt, parameter_Wt, 0.01) AndAlso
                             IsEqual(dimension_Wb, parameter_Wb, 0.01) AndAlso IsEqual(dimension_Tt, parameter_Tt, 0.01) AndAlso IsEqual(dimension_Tb, parameter_Tb, 0.01) AndAlso IsEqual(dimension_t, parameter_t, 0.01) Then
                            Return oSymbol
                        End If
                    End If
                End If


            End If

        End While

        'Feet to millimetres
        Dim Feet As Double = 304.8
        enumerator.Reset()
        While enumerator.MoveNext() = True
            'loop and insert family type
            If TypeOf enumerator.Current Is DB.FamilySymbol Then
                Dim oSymbol As DB.FamilySymbol = CType(enumerator.Current, DB.FamilySymbol)

                If oSymbol.FamilyName.Equals(Revit_Family) Then
                    If sectionProfile.Equals("c") = True Then
                        Dim dimension_a As Double = Convert.ToDouble(listDimension(0))
                        ' Type names use whole millimetres. For example, 0.5 ft gives 152.4, which
                        ' rounds to 152 and makes "STD C 152". Two sizes that round to the same
                        ' number produce the same name.
                        Dim str_a As String = (Convert.ToInt32(dimension_a * Feet)).ToString
                        Dim newProfile As DB.FamilySymbol = CType(oSymbol.Duplicate("STD C " & str_a), DB.FamilySymbol)
                        Dim parameter_b As DB.Parameter = ParameterFromName("b", newProfile.Parameters.ForwardIterator)
                        If Not parameter_b Is Nothing Then
                            parameter_b.Set(dimension_a)
                            Return newProfile
                        End If
                    End If

                    If sectionProfile.Equals("r") = True Then

                        Dim dimension_a As Double = Convert.ToDouble(listDimension(0))
                        Dim dimension_b As Double = Convert.ToDouble(listDimension(1))
                        Dim str_a As String = (Convert.ToInt32(dimension_a * Feet)).ToString & "x" & (Convert.ToInt32(dimension_b * Feet)).ToString


                        Dim newProfile As DB.FamilySymbol = CType(oSymbol.Duplicate("STD R " & str_a), DB.FamilySymbol)

                        Dim parameter_h As DB.Parameter = ParameterFromName("h", newProfile.Parameters.ForwardIterator)
                        If Not parameter_h Is Nothing Then
                            parameter_h.Set(dimension_a)
                        End If
                        parameter_h = ParameterFromName("b", newProfile.Parameters.ForwardIterator)
                        If Not parameter_h Is Nothing Then
                            parameter_h.Set(dimension_b)
                        End If
                        Return newProfile


                    End If

                    If sectionProfile.Equals("i") = True OrElse sectionProfile.Equals("ub") = True OrElse sectionProfile.Equals("uc") = True _
                        OrElse sectionProfile.Equals("pfc") = True Then

                        Dim dimension_Height As Double = Convert.ToDouble(listDimension(0))
                        Dim dimension_Width As Double = Convert.ToDouble(listDimension(1))
                        Dim dimension_b As Double = Convert.ToDouble(listDimension(2))
                        Dim dimension_c As Double = Convert.ToDouble(listDimension(3))

                        Dim str_Name As String = (Convert.ToInt32(dimension_Height * Feet)).ToString & "x" & (Convert.ToInt32(dimension_Width * Feet)).ToString _
                            & "x" & (Convert.ToInt32(dimension_b * Feet)).ToString & "x" & (Convert.ToInt32(dimension_c * Feet)).ToString

                        Dim newProfile As DB.FamilySymbol = CType(oSymbol.Duplicate("STD R " & str_Name), DB.FamilySymbol)
                        Dim parameter__Height As DB.Parameter = ParameterFromName("Height", newProfile.Parameters.ForwardIterator)

                        If Not parameter__Height Is Nothing Then
                            parameter__Height.Set(dimension_Height)
                        End If
                        parameter__Height = ParameterFromName("Width", newProfile.Parameters.ForwardIterator)
                        If Not parameter__Height Is Nothing Then
                            parameter__Height.Set(dimension_Width)
                        End If

                        parameter__Height = ParameterFromName("Flange Thickness", newProfile.Parameters.ForwardIterator)
                        If Not parameter__Height Is Nothing Then
                            parameter__Height.Set(dimension_b)
                        End If
                        parameter__Height = ParameterFromName("Web Thickness", newProfile.Parameters.ForwardIterator)
                        If Not parameter__Height Is Nothing Then
                            parameter__Height.Set(dimension_c)
                        End If
                        Return newProfile

                    End If

                    If sectionProfile.Equals("gi") = True Then
                        Dim dimension_D As Double = Convert.ToDouble(listDimension(0))
                        Dim dimension_Wt As Double = Convert.ToDouble(listDimension(1))
                        Dim dimension_Wb As Double = Convert.ToDouble(listDimension(2))
                        Dim dimension_Tt As Double = Convert.ToDouble(listDimension(3))
                        Dim dimension_Tb As Double = Convert.ToDouble(listDimension(4))
                        Dim dimension_t As Double = Convert.ToDouble(listDimension(5))

                        Dim str_Name As String = (Convert.ToInt32(dimension_D * Feet)).ToString & "x" & (Convert.ToInt32(dimension_Wt * Feet)).ToString & "x" & (Convert.ToInt32(dimension_Wb * Feet)).ToString & "x" & (Convert.ToInt32(dimension_Tt * Feet)).ToString _
                            & "x" & (Convert.ToInt32(dimension_Tb * Feet)).ToString & "x" & (Convert.ToInt32(dimension_t * Feet)).ToString
                        Dim newProfile As DB.FamilySymbol = CType(oSymbol.Duplicate("STD GI " & str_Name), DB.FamilySymbol)
                        Dim parameter_D As DB.Parameter = ParameterFromName("D", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_D)
                        End If

                        parameter_D = ParameterFromName("Wt", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_Wt)
                        End If

                        parameter_D = ParameterFromName("Wb", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_Wb)
                        End If


                        parameter_D = ParameterFromName("Tt", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_Tt)
                        End If


                        parameter_D = ParameterFromName("Tb", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_Tb)
                        End If


                        parameter_D = ParameterFromName("t", newProfile.Parameters.ForwardIterator)

                        If Not parameter_D Is Nothing Then
                            parameter_D.Set(dimension_t)
                        End If
                        Return newProfile

                    End If
                End If


            End If

        End While
        Return Nothing

    End Function

    ''' <summary>
    ''' Looks up the section name in the GsRvt_2D table of the mapping database. Only the first
    ''' matching row is used: the family goes to revitFamily and the family type is returned. With
    ''' no row, or on any error, the result is "" and bFamilyFound stays False.
    ''' </summary>
    Public Shared Function NameToRevit2D(ByRef cName As String, ByRef gsObj As DotNetHelpers.GsaComUtil, ByRef revitFamily As String, ByRef bFamilyFound As Boolean) As String

        Dim CategoryNow As String = ""
        bFamilyFound = False
        revitFamily = ""

        Try
            Dim connStr As String = "data source= " & gsObj.MappingPath()

            Dim ds As DataSet = New DataSet()

            Dim connection As SQLiteConnection = New SQLiteConnection(connStr)
            connection.Open()
            ' The name is passed as a parameter, so quotes in section names need no escaping.
            Dim adapter As SQLiteDataAdapter = New SQLiteDataAdapter("Select Revit_Family, Revit_Family_Type From GsRvt_2D where GSA_Section_Name=@name", connection)
            adapter.SelectCommand.Parameters.AddWithValue("@name", cName.ToString)
            adapter.Fill(ds)

            connection.Close()
            If ds.Tables(0).Rows.Count > 0 Then
                bFamilyFound = True
                revitFamily = ds.Tables(0).Rows(0)(0).ToString
                CategoryNow = ds.Tables(0).Rows(0)(1).ToString


                Return CategoryNow
            Else
                bFamilyFound = False

            End If

        Catch ex As Exception

        End Try
        Return CategoryNow
    End Function
    ''' <summary>
    '''Returns a string value from parameter.
    ''' </summary>
    ''' <param name="oParameter">The Revit parameter</param>
    ''' <returns>Value of given parameter</returns>
    Public Shared Function ParameterValueString(oParameter As DB.Parameter) As String
        ' Doubles are given in the parameter's internal units, rounded to 6 places. Element ids
        ' carry an "ID: " prefix so they are not mistaken for plain integers.
        ParameterValueString = ""
        If Not oParameter Is Nothing Then
            Select Case (oParameter.StorageType)
                Case DB.StorageType.Double
                    ParameterValueString = Math.Round(oParameter.AsDouble, 6).ToString
                Case DB.StorageType.ElementId
                    ParameterValueString = "ID: " & oParameter.AsElementId().IntegerValue.ToString
                Case DB.StorageType.Integer
                    ParameterValueString = oParameter.AsInteger().ToString
                Case DB.StorageType.String
                    ParameterValueString = oParameter.AsString()
                Case DB.StorageType.None
                    ParameterValueString = ""
            End Select
        End If
    End Function

    ''' <summary>
    ''' Converts internal feet to metres for display. For example, X = 10 ft gives 10 / 3.280839 ≈
    ''' 3.048.
    ''' </summary>
    Public Shared Function PointString(point As DB.XYZ) As String
        Dim s As String = Math.Round(point.X / ConvertMetresToFeet, 6).ToString + ", " + Math.Round(point.Y / ConvertMetresToFeet, 6).ToString + ", " + Math.Round(point.Z / ConvertMetresToFeet, 6).ToString

        Return s
    End Function

    Public Shared Function Can1DCreated(ByRef lListArr As IList(Of IList(Of DB.XYZ)), ByRef lListARc As IList(Of IList(Of DB.XYZ)), ByRef lListNonStandard As IList(Of IList(Of DB.XYZ))) As Boolean
        ' A 1D member needs at least one curve. Lines and free-form curves need two or more
        ' points, and arcs need exactly three, as built by GetArcPoint.
        If lListArr.Count = 0 AndAlso lListARc.Count = 0 AndAlso lListNonStandard.Count = 0 Then
            Return False
        End If

        For Each line As IList(Of DB.XYZ) In lListNonStandard
            If (line.Count < 2) Then
                Return False
            End If
        Next
        For Each line As IList(Of DB.XYZ) In lListARc
            If (line.Count <> 3) Then
                Return False
            End If
        Next

        For Each line As IList(Of DB.XYZ) In lListArr
            If (line.Count < 2) Then
                Return False
            End If
        Next

        Return True
    End Function

    Public Shared Function GetAnalyticalCoor(ByRef element As DB.FamilyInstance, ByRef lines As IList(Of IList(Of DB.XYZ)), ByRef arcs As IList(Of IList(Of DB.XYZ)), ByRef nonStandard As IList(Of IList(Of DB.XYZ)), ByRef offset1 As DB.XYZ, ByRef offset2 As DB.XYZ, ByRef message As String) As Boolean
        Try
            ' Outputs are reset before anything can fail. A caller therefore sees empty lists and
            ' zero offsets on every failure path.
            offset1 = New DB.XYZ(0, 0, 0)
            offset2 = New DB.XYZ(0, 0, 0)
            lines = New List(Of IList(Of DB.XYZ))()
            arcs = New List(Of IList(Of DB.XYZ))()
            nonStandard = New List(Of IList(Of DB.XYZ))()
            Dim pts As New List(Of DB.Curve)
            If AnalyticalElementExist(element) = False Then
                message = "Failed to export/update as analytical model does not exist for " & element.Name & " with Element ID " & element.Id.IntegerValue.ToString
                Return False

            End If
            ' An element yields at most one curve, so at most one of lines, arcs or nonStandard
            ' gains one entry.
            Dim curve1 As DB.Curve = GetAnalyticalCurve(element)


            If Not curve1 Is Nothing Then
                If TypeOf (curve1) Is DB.Line Then
                    Dim lineLst As New List(Of DB.XYZ)()
                    Dim line1 As DB.Line = TryCast(curve1, DB.Line)
                    If Not line1 Is Nothing Then
                        lineLst.Add(line1.GetEndPoint(0))
                        lineLst.Add(line1.GetEndPoint(1))
                        lines.Add(lineLst)
                    End If
                ElseIf TypeOf (curve1) Is DB.Arc Then
                    Dim arc1 As DB.Arc = TryCast(curve1, DB.Arc)
                    If Not arc1 Is Nothing Then
                        Dim arclist As IList(Of DB.XYZ) = arc1.Tessellate()
                        arcs.Add(GetArcPoint(arclist))

                    End If
                Else
                    Dim nsLst As IList(Of DB.XYZ)


                    nsLst = curve1.Tessellate()


                    nonStandard.Add(nsLst)
                End If
            End If
            Dim offsetStartX As Double = 0
            Dim offsetStartY As Double = 0
            Dim offsetStartZ As Double = 0

            Dim offsetEndX As Double = 0
            Dim offsetEndY As Double = 0
            Dim offsetEndZ As Double = 0

            Dim analyticalModel As DB.Structure.AnalyticalModel = element.GetAnalyticalModel()
            If analyticalModel.CanHaveRigidLinks() Then

                Dim rigidLink1 As DB.Curve = Nothing
                Dim rigidLink2 As DB.Curve = Nothing
                ' Any failure while reading rigid links is swallowed, so the element is still
                ' exported with zero offsets.
                Try
                    Dim baseCurve As DB.Curve = analyticalModel.GetCurve()
                    Dim selector As New DB.Structure.AnalyticalModelSelector(baseCurve)

                    selector.CurveSelector = DB.Structure.AnalyticalCurveSelector.StartPoint
                    rigidLink2 = analyticalModel.GetRigidLink(selector)
                    selector.CurveSelector = DB.Structure.AnalyticalCurveSelector.EndPoint
                    rigidLink1 = analyticalModel.GetRigidLink(selector)
                Catch ex As Exception

                End Try

                ' rigidLink2 is the start-point link and feeds offset1; rigidLink1 is the
                ' end-point link and feeds offset2. Each offset is the link's end point minus its
                ' start point, in model units.
                If Not rigidLink2 Is Nothing Then
                    offsetStartX = rigidLink2.GetEndPoint(1).X - rigidLink2.GetEndPoint(0).X
                    offsetStartY = rigidLink2.GetEndPoint(1).Y - rigidLink2.GetEndPoint(0).Y
                    offsetStartZ = rigidLink2.GetEndPoint(1).Z - rigidLink2.GetEndPoint(0).Z
                End If

                If Not rigidLink1 Is Nothing Then
                    offsetEndX = rigidLink1.GetEndPoint(1).X - rigidLink1.GetEndPoint(0).X
                    offsetEndY = rigidLink1.GetEndPoint(1).Y - rigidLink1.GetEndPoint(0).Y
                    offsetEndZ = rigidLink1.GetEndPoint(1).Z - rigidLink1.GetEndPoint(0).Z
                End If

            End If

            Dim offsetstart As New DB.XYZ(offsetStartX, offsetStartY, offsetStartZ)
            Dim offsetEnd As New DB.XYZ(offsetEndX, offsetEndY, offsetEndZ)

            offset1 += offsetstart
            offset2 += offsetEnd

        Catch ex As Exception

        End Try

        ' This still runs after an exception in the block above. If the curve was never read, all
        ' three lists are empty and the element is reported as not well defined.
        If Can1DCreated(lines, arcs, nonStandard) = False Then
            message = "Failed to export/update as curve is not well defined for " & element.Name & " with Element ID " & element.Id.IntegerValue.ToString
            Return False
        End If
        Return True
    End Function
    Public Shared Function ParseDouble(str As String, ByRef Val As Double) As Boolean
        Val = 0
        If Not String.IsNullOrEmpty(str) Then
            Try

                Val = Convert.ToDouble(str)
            Catch ex2 As Exception
                Val = 0
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reduces a tessellated arc to exactly three points: first, middle and last. This matches the
    ''' three-point rule in Can1DCreated. With 7 points, mid = 4 and index 3 is the true centre.
    ''' With 6 points, mid = 3 and index 2 is the lower of the two middle points. An empty list
    ''' fails at arcList(0).
    ''' </summary>
    Public Shared Function GetArcPoint(arcList As IList(Of DB.XYZ)) As IList(Of DB.XYZ)


        Dim arcpoint As New List(Of DB.XYZ)() From {arcList(0)}

        Dim arcCount As Integer = arcList.Count
        Dim mid As Integer = 0
        If arcCount Mod 2 = 0 Then
            mid = CInt(arcCount / 2)
        Else
            mid = CInt((arcCount - 1) / 2) + 1
        End If
        arcpoint.Add(arcList((mid - 1)))
        arcpoint.Add(arcList(arcCount - 1))
        Return arcpoint
    End Function

    ''' <summary>
    ''' Points match when their distance is strictly below precision, in model units.
    ''' </summary>
    Public Shared Function CompareXYZ(s As DB.XYZ, t As DB.XYZ, Optional precision As Double = 0.01) As Boolean

        If s.Subtract(t).GetLength() < precision Then
            Return True
        End If
        Return False
    End Function
    Public Shared Function ElevationComparer() As IComparer(Of Double)
        Return New ElevationComparerHelper()
    End Function

    ''' <summary>
    ''' Matches the type name case-insensitively across every family and category, and returns the
    ''' first hit.
    ''' </summary>
    Public Shared Function SymbolExist2D(ByRef name As String, ByRef revit As UI.UIApplication, ByRef symbol As DB.FamilySymbol) As Boolean
        Dim symbolCollection As New DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
        symbolCollection.OfClass(GetType(DB.FamilySymbol))

        Dim enumerator As IEnumerator = symbolCollection.GetEnumerator()
        'loop for exisiting section
        While enumerator.MoveNext() = True
            'loop and insert family type
            If TypeOf enumerator.Current Is DB.FamilySymbol Then
                Dim oSymbol As DB.FamilySymbol = CType(enumerator.Current, DB.FamilySymbol)
                'insert family type
                If oSymbol.Name.ToLower.Equals(name.ToLower()) Then
                    symbol = oSymbol
                    Return True
                End If
            End If

        End While
        Return False
    End Function

    ''' <summary>
    ''' The name match is case-sensitive, unlike SymbolExist2D. A type is accepted only if its
    ''' category name contains "columns" for column usage or "framing" for beam usage. Any other
    ''' usage never matches.
    ''' </summary>
    Public Shared Function SymbolExist(ByRef name As String, ByRef revit As UI.UIApplication, ByRef symbol As DB.FamilySymbol, usage As DotNetHelpers.GsaComUtil.SectionUsage) As Boolean
        Dim symbolCollection As New DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
        symbolCollection.OfClass(GetType(DB.FamilySymbol))

        Dim enumerator As IEnumerator = symbolCollection.GetEnumerator()
        'loop for exisiting section
        While enumerator.MoveNext() = True
            'loop and insert family type

            If TypeOf enumerator.Current Is DB.FamilySymbol Then
                Dim oSymbol As DB.FamilySymbol = CType(enumerator.Current, DB.FamilySymbol)
                'insert family type                            
                If oSymbol.Name.Equals(name) Then
                    If usage.Equals(DotNetHelpers.GsaComUtil.SectionUsage.Column) = True _
                            AndAlso oSymbol.Category.Name.ToLower.Contains("columns") Then
                        symbol = oSymbol
                        Return True
                    End If

                    If usage.Equals(DotNetHelpers.GsaComUtil.SectionUsage.Beam) = True _
                        AndAlso oSymbol.Category.Name.ToLower.Contains("framing") Then
                        symbol = oSymbol
                        Return True
                    End If

                End If
            End If

        End While


        Return False
    End Function

    ''' <summary>
    ''' An existing type is preferred over loading from file. On success, name is rewritten as
    ''' "Family&gt;Type" and uid is set, so callers must not rely on name keeping its input value.
    ''' </summary>
    Public Shared Function LoadFamilySymbol(ByRef revit As UI.UIApplication, ByRef name As String, ByRef fileName As String, ByRef uid As String, usage As DotNetHelpers.GsaComUtil.SectionUsage, ByRef override As Boolean) As Boolean
        Dim bSuccess As Boolean = False
        Dim Document As DB.Document = revit.ActiveUIDocument.Document
        Dim familySymbol As DB.FamilySymbol = Nothing

        bSuccess = SymbolExist(name, revit, familySymbol, usage)

        If bSuccess = True And Not familySymbol Is Nothing Then

            name = familySymbol.Family.Name & ">" & familySymbol.Name
            uid = familySymbol.UniqueId
            Return bSuccess
        End If

        Dim fullFileName As String = FindFile(revit, fileName)
        ' FindFile returns Nothing when no library holds the file, and File.Exists(Nothing) is
        ' False, so this ends the search.
        If File.Exists(fullFileName) = False Then
            Return False
        End If
        Try
            If File.Exists(fullFileName) Then
                ' With override set, the family is loaded through FamilyOption even when a type of
                ' that name already exists.
                If override = True Then
                    bSuccess = Document.LoadFamilySymbol(fullFileName, name, New FamilyOption(), familySymbol)
                Else
                    bSuccess = SymbolExist(name, revit, familySymbol, usage)
                    If bSuccess = False Then
                        bSuccess = Document.LoadFamilySymbol(fullFileName, name, familySymbol)
                    End If
                End If
            End If
            If bSuccess = True And Not familySymbol Is Nothing Then

                name = familySymbol.Family.Name & ">" & familySymbol.Name
                uid = familySymbol.UniqueId
            End If

        Catch ex As Exception
        End Try

        Return bSuccess
    End Function

    Public Shared Function LoadFamilySymbol2D(ByRef revit As UI.UIApplication, ByRef name As String, ByRef fileName As String, ByRef uid As String, ByRef override As Boolean) As Boolean
        Dim bSuccess As Boolean = False
        Dim Document As DB.Document = revit.ActiveUIDocument.Document
        Dim familySymbol As DB.FamilySymbol = Nothing
        Dim fullFileName As String = FindFile(revit, fileName)
        ' When no file is found, an existing type with the same name in any family is accepted
        ' instead. Its name and uid are then written back below.
        If File.Exists(fullFileName) = False Then
            bSuccess = SymbolExist2D(name, revit, familySymbol)
            If bSuccess = False Then

                Return False
            End If

        End If
        Try
            If File.Exists(fullFileName) Then
                If override = True Then
                    bSuccess = Document.LoadFamilySymbol(fullFileName, name, New FamilyOption(), familySymbol)
                Else
                    bSuccess = SymbolExist2D(name, revit, familySymbol)
                    If bSuccess = False Then
                        bSuccess = Document.LoadFamilySymbol(fullFileName, name, familySymbol)
                    End If
                End If
            End If
            If bSuccess = True And Not familySymbol Is Nothing Then

                name = familySymbol.Family.Name & ">" & familySymbol.Name
                uid = familySymbol.UniqueId
            End If

        Catch ex As Exception
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Library paths are searched in the order the dictionary returns them, and the first file
    ''' found wins. Paths that are not existing directories are skipped. Returns Nothing when
    ''' nothing is found or on any error.
    ''' </summary>
    Public Shared Function FindFile(ByVal rvtApp As Autodesk.Revit.UI.UIApplication, ByVal fileName As String) As String
        Dim libPaths As IDictionary(Of String, String) = rvtApp.Application.GetLibraryPaths()
        Try
            For Each kvp As KeyValuePair(Of String, String) In libPaths

                Dim sPath As String = kvp.Value

                'Search the library directories if they exist.
                If Directory.Exists(sPath) Then

                    Dim fullFileName As String = Nothing
                    fullFileName = DotNetHelpers.Utils.SearchFile(sPath, fileName)

                    If fullFileName IsNot Nothing Then
                        Return fullFileName
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Despite the name, this does not pick the closest level. An exact key wins; below the lowest
    ''' key the lowest level is used, and above the highest key the highest level is used. Otherwise
    ''' it returns the highest level below the elevation. With keys 0, 3.5 and 7 and an elevation of
    ''' 5, the loop stops at i = 2 (7 &gt; 5), so index becomes 1 and the level at 3.5 is returned
    ''' even though 7 is no farther away. The map must not be empty, because Keys(0) is read before
    ''' any loop. Values are passed to GetElement as strings, so they are looked up as unique ids.
    ''' </summary>
    Public Shared Function GetNearestLevel(elevation As Double, ByRef revitObj As DB.Document, ByRef map As SortedList(Of Double, String)) As DB.Level
        Dim strID As String = String.Empty
        Dim iCount As Integer = map.Count
        If map.ContainsKey(elevation) = True Then
            strID = map(elevation)
            Return revitObj.GetElement(strID)
        ElseIf map.Keys(0) > elevation Then
            strID = map.Values(0)
            Return revitObj.GetElement(strID)
        ElseIf map.Keys(iCount - 1) < elevation Then
            strID = map.Values(iCount - 1)
            Return revitObj.GetElement(strID)
        Else
            Dim index As Integer = 0
            For i As Integer = 0 To iCount - 1 Step 1
                index = i
                If map.Keys(i) > elevation Then
                    Exit For
                End If
            Next
            ' The loop always exits at a key above the elevation, because both ends were handled
            ' above. Stepping back one index gives the last key below it.
            index -= 1
            strID = map.Values(index)
            Return revitObj.GetElement(strID)
        End If

    End Function

    ''' <summary>
    ''' Each material overwrites the previous one, so only the unique id of the last id returned by
    ''' GetMaterialIds(False) is kept. The result is "" when the instance has no materials.
    ''' </summary>
    Public Shared Function MaterialId(ByRef familyComponent As Autodesk.Revit.DB.FamilyInstance, ByRef revit As UI.UIApplication) As String
        MaterialId = ""
        For Each materialElementId As DB.ElementId In familyComponent.GetMaterialIds(False)
            MaterialId = TryCast(familyComponent.Document.GetElement(materialElementId), DB.Material).UniqueId
        Next
    End Function
#End Region

End Class
