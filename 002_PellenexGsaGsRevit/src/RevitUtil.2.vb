Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Analysis
Imports Pellenex.Gsa
Imports System.Math
Imports Pellenex.Gsa.DotNetHelpers

Partial Public Class RevitUtil

  Public Shared Function HighLevelMappingGsaToRevit(ByRef revit As UIApplication, gsaDesc As String, gsaFormat As String, revitFormat As String, usage As GsaComUtil.SectionUsage, ByRef revitFamily As String, ByRef revitFamilyType As String) As String
    Dim fs As FamilySymbol = Nothing
    Try
      MakeRevitAndGSAFormatConsistent(gsaFormat, revitFormat)

      'Get number of tokens for GSA format and Revit format
      Dim gsaTokens = New List(Of String)
      ' Every non-blank piece between brackets becomes a token, including literal text between
      ' bracketed names, so "[d]x[t]" yields d, x, t and shifts which value each later number is
      ' matched to.
      Dim arrayOfGsaTokens = gsaFormat.Split("["c, "]"c)
      For Each token In arrayOfGsaTokens
        If (Not String.IsNullOrEmpty(token.Trim())) Then gsaTokens.Add(token.Trim())
      Next

      If gsaTokens.Count < 1 Then Return "" 'no description - return

      'Get the revit tokens
      Dim revitTokens = New List(Of String)
      Dim arrayOfRevitTokens = revitFormat.Split("["c, "]"c)
      For Each token In arrayOfRevitTokens
        If (Not String.IsNullOrEmpty(token.Trim())) Then revitTokens.Add(token.Trim())
      Next
      If revitTokens.Count < 1 Then Return "" 'no description - return

      Dim symTemp As FamilySymbol = TemplateSymbol(revitTokens(0), revit, usage)
      If symTemp Is Nothing Then Return ""

      'Remove the first part of the format descriptor.
      'e.g. for gsa format like "P [t]" where t is number, u is number
      'remove "P".

      'replace incorrect comma to dot
      gsaDesc = GetModifiedSectionDes(gsaDesc)

      ' Removes the prefix wherever it occurs in the lowercased description, not only at the
      ' start.
      Dim sectionPropDescriptor As String = gsaDesc.ToLower.Replace(arrayOfGsaTokens(0).Trim().ToLower(), "").Trim()

      'Get GSA values
      Dim gsaValues = New Dictionary(Of String, Double)
      Dim tmp As String = ""
      Dim indx As Integer = 0
      Dim bNumber As Boolean = False

      ' The appended space ends the last numeric run so it is stored too. Example: format "CHS [d]
      ' [t]" and description "CHS 100 5" give d = 100 and t = 5.
      For Each oneChar As String In sectionPropDescriptor + " "
        ' Once every value token after the prefix has a number, further numbers in the description
        ' are ignored.
        If indx < gsaTokens.Count - 1 Then
          Dim d As Double = Nothing
          ' Each character is parsed on its own, so only digits and "." join a number; a sign or
          ' exponent ends it.
          If Double.TryParse(oneChar, d) OrElse oneChar = "." Then
            bNumber = True
            tmp += oneChar
          Else
            If bNumber Then
              ' Incremented before use so the first number goes to gsaTokens(1); gsaTokens(0) is
              ' the prefix text.
              indx += 1
              If Not Double.TryParse(tmp, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then Return ""
              Dim gsaToken As String = gsaTokens(indx)
              ' A repeated token keeps its first value.
              If Not gsaValues.ContainsKey(gsaToken) Then gsaValues.Add(gsaToken, d)
              bNumber = False
              tmp = ""
            End If
          End If
        End If
      Next

      revitFamily = symTemp.Family.Name
      ' The trailing space ends a number at the end of the type name; the result is trimmed
      ' afterwards.
      revitFamilyType = symTemp.Name + " "
      gsaDesc = gsaDesc + " "

      If String.IsNullOrEmpty(revitFamilyType.Trim()) Then revitFamilyType = "" : Return ""
      'Convert revit values to gsa
      tmp = ""
      indx = 0
      bNumber = False
      Dim descriptor = ""
      ' Each numeric run in the template type name is replaced by the GSA value of the Revit token
      ' at the same position, keeping the text between runs. Example: template "CHS 50 3" with
      ' Revit format "CHS [d] [t]" and d = 100, t = 5 gives "CHS 100 5".
      For Each oneChar As String In revitFamilyType
        Dim d As Double = 0.0
        If Double.TryParse(oneChar, d) OrElse oneChar = "." Then
          bNumber = True
          tmp += oneChar
        Else
          If bNumber Then
            indx += 1
            If (Double.TryParse(tmp, d)) Then
              Dim revitToken As String = revitTokens(indx) 'this is token in r-format, e.g. b
              ' A Revit token with no GSA value, or more numbers than Revit tokens, throws here
              ' and the Catch below turns that into an empty result. ToString uses the invariant
              ' culture.
              descriptor += gsaValues(revitToken).ToString(System.Globalization.CultureInfo.InvariantCulture) + oneChar 'this is number for given token
            Else
              Return ""
            End If
            bNumber = False
            tmp = ""
          Else
            descriptor += oneChar
          End If
        End If
      Next

      descriptor = descriptor.Trim()
      revitFamilyType = descriptor

      'Set the famiy symbol
      fs = FamilySymbol(revitFamily, revitFamilyType, revit, usage)
    Catch ex As Exception
    End Try

    If (fs IsNot Nothing) Then
      ' Any failure above, exceptions included, ends here with an empty string.
      Return fs.UniqueId.ToString()
    Else
      Return ""
    End If
  End Function


  Public Shared Function GetPoints(face As Face) As List(Of XYZ)
    Dim results As New List(Of XYZ)
    Dim points As List(Of XYZ) = TryCast(face.Triangulate().Vertices, List(Of XYZ))

    For Each point As XYZ In points
      results.Add(point)
    Next

    Return results
  End Function

  Public Shared Function IsHorizontalFace(face As Face) As Boolean
    Dim points As List(Of XYZ) = GetPoints(face)

    ' Only the first four mesh vertices are compared, with a 0.01 tolerance; a mesh with three
    ' vertices compares those three.
    If points.Count < 4 Then Return IsEqual(points(0).Z, points(1).Z, 0.01) AndAlso IsEqual(points(1).Z, points(2).Z, 0.01) AndAlso IsEqual(points(2).Z, points(0).Z, 0.01)
    Return IsEqual(points(0).Z, points(1).Z, 0.01) AndAlso IsEqual(points(1).Z, points(2).Z, 0.01) AndAlso IsEqual(points(2).Z, points(3).Z, 0.01) AndAlso IsEqual(points(3).Z, points(0).Z, 0.01)
  End Function

  Private Shared Function GetGeometricBoundary(polygons As List(Of List(Of XYZ)), solid As Solid) As Boolean
    Dim bottomFace As PlanarFace = Nothing
    For Each face As face In solid.Faces
      Dim planarFace As PlanarFace = TryCast(face, PlanarFace)
      If planarFace Is Nothing OrElse Not IsHorizontalFace(planarFace) Then Continue For
      ' The lowest horizontal planar face, by origin Z, is taken as the bottom.
      If bottomFace Is Nothing OrElse planarFace.Origin.Z < bottomFace.Origin.Z Then bottomFace = planarFace
    Next

    If bottomFace IsNot Nothing Then
      Dim tmp As XYZ = XYZ.Zero
      For Each edgeArray As EdgeArray In bottomFace.EdgeLoops
        Dim vertices As New List(Of XYZ)
        Dim firstEdge As Boolean = True
        For Each edge As Edge In edgeArray
          Dim pts As IList(Of XYZ) = edge.Tessellate()
          Dim pt_first As XYZ = pts(0)
          Dim pt_last As XYZ = pts(pts.Count - 1)
          tmp = pt_last
          For i As Integer = 0 To pts.Count - 1 - 1
            Dim pt As XYZ = pts(i)
            ' Points are lowered 0.1 internal units (feet) below the face.
            pt = pt - 0.1 * XYZ.BasisZ
            vertices.Add(pt)
          Next
        Next
        tmp = tmp - 0.1 * XYZ.BasisZ
        polygons.Add(vertices)
      Next
    End If

    Return Not bottomFace Is Nothing
  End Function

  Private Shared Function GetAnalyticalBoundary(polygons As List(Of List(Of XYZ)), ByRef arcPoints As List(Of List(Of XYZ)), solid As Solid) As Boolean
    ' Every face is cast to PlanarFace, so a solid with a curved face throws here.
    For Each face As PlanarFace In solid.Faces

      Dim tmp As XYZ = XYZ.Zero
      For Each edgeArray As EdgeArray In face.EdgeLoops
        Dim vertices As New List(Of XYZ)
        Dim firstEdge As Boolean = True
        For Each edge As Edge In edgeArray
          Dim pts As IList(Of XYZ) = edge.Tessellate()

          ' Arc edges are replaced by GetArcPoint's points and also recorded in arcPoints.
          If TypeOf edge.AsCurve() Is Arc Then
            pts = GetArcPoint(edge.Tessellate())
            arcPoints.Add(pts.ToList())
          End If
          Dim pt_first As XYZ = pts(0)
          Dim sizeOfPt As Integer = pts.Count
          Dim pt_last As XYZ = pts(sizeOfPt - 1)

          ' Each edge's last point is left out, as it repeats as the next edge's start in a closed
          ' loop.
          For i As Integer = 0 To sizeOfPt - 1 - 1
            vertices.Add(pts(i))
          Next
        Next

        polygons.Add(vertices)
      Next
    Next

    ' Entries already in the list are counted, so a non-empty list passed in always gives True.
    Return polygons.Count > 0
  End Function

  Private Shared Function GetAnalyticalBoundary(polygons As List(Of List(Of XYZ)), solid As Solid) As Boolean
    ' Faces that are not planar are skipped.
    For Each solidFace As Face In solid.Faces
      Dim face As PlanarFace = TryCast(solidFace, PlanarFace)
      If face Is Nothing Then Continue For

      For Each edgeArray As EdgeArray In face.EdgeLoops
        Dim vertices As New List(Of XYZ)
        Dim firstEdge As Integer = 0
        For Each edge As Edge In edgeArray
          Dim pts As IList(Of XYZ) = edge.Tessellate()
          Dim noOfPts As Integer = pts.Count
          If firstEdge.Equals(0) Then
            For i As Integer = 1 To noOfPts - 1
              vertices.Add(pts(i))
            Next

          Else

            ' Example for a square loop A→B, B→C, C→D, D→A: the first edge adds B, each later edge
            ' starts at the last vertex and adds only its end, giving B, C, D, A with no repeats.
            ' An edge that does not start at the previous end keeps its start and drops its end
            ' instead.
            If (IsEqual(pts(0), vertices(vertices.Count - 1), 1e-06)) Then
              For i As Integer = 1 To noOfPts - 1
                vertices.Add(pts(i))
              Next
            Else
              For i As Integer = 0 To noOfPts - 1 - 1
                vertices.Add(pts(i))
              Next
            End If

          End If

          firstEdge = firstEdge + 1
        Next

        polygons.Add(vertices)
      Next
    Next

    Return polygons.Count > 0
  End Function

  Public Shared Function GetFloorBoundaryPolygons(floorOrWall As Element, opt As Options) As List(Of List(Of XYZ))
    Dim polygons As New List(Of List(Of XYZ))
    Dim points As New List(Of XYZ)

    Dim pGeo As GeometryElement = GetAnalyticalGeometry(floorOrWall, opt)
    If pGeo IsNot Nothing Then

      For Each geomObj As GeometryObject In pGeo
        If TypeOf geomObj Is Solid Then
          Dim geosolid As Solid = TryCast(geomObj, Solid)
          If geosolid IsNot Nothing Then
            ' This overload ignores arcs and collects loops of every face, so a slab yields top,
            ' bottom and side loops.
            GetAnalyticalBoundary(polygons, geosolid)
          End If
        End If
      Next
    End If

    Return polygons
  End Function

  Public Shared Function GetUIDFromParameter(ByRef cParameter As GSAParameter) As Guid
    Dim sGuid As String = ""
    Select Case cParameter
      ' These GUIDs identify shared parameters in saved projects; changing one leaves existing
      ' values under the old parameter.
      Case GSAParameter.GSA_Element_Reference_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A30"
      Case GSAParameter.GSA_Element_Reference_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A31"
      Case GSAParameter.GSA_Member_Reference_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A32"
      Case GSAParameter.GSA_Member_Reference_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A33"
      Case GSAParameter.GSA_Member_Reference_W : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A34"
      Case GSAParameter.GSA_Member_Reference_S : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A35"
      Case GSAParameter.GSA_Section_Name_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A36"
      Case GSAParameter.GSA_Section_Name_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A37"
      Case GSAParameter.GSA_Section_Name_W : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A38"
      Case GSAParameter.GSA_Section_Name_S : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A39"
      Case GSAParameter.GSA_Section_Desc_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A40"
      Case GSAParameter.GSA_Section_Desc_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A41"
      Case GSAParameter.GSA_Section_UniqueID_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A42"
      Case GSAParameter.GSA_Section_UniqueID_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A43"
      Case GSAParameter.GSA_Section_UniqueID_W : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A44"
      Case GSAParameter.GSA_Section_UniqueID_S : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A45"
      Case GSAParameter.GSA_Section_Ref_C : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A46"
      Case GSAParameter.GSA_Section_Ref_F : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A47"
      Case GSAParameter.GSA_Section_Ref_W : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A48"
      Case GSAParameter.GSA_Section_Ref_S : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A49"
      Case GSAParameter.GSA_Grid_Line : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A54"
      Case GSAParameter.GSA_Grid_Plane : sGuid = "7223EE6B-DAE5-4332-86E9-5AADC00E0A55"
    End Select

    ' An enum value without a case leaves uid as Guid.Empty.
    Dim uid As Guid
    Guid.TryParse(sGuid, uid)
    Return uid
  End Function

  Public Shared Function GetProjectBasePoint(ByRef m_revitObj As UIApplication) As IList(Of XYZ)
    Dim retZList = New List(Of XYZ)()
    Dim basePointsfilter As New ElementCategoryFilter(BuiltInCategory.OST_ProjectBasePoint)
    Dim elementBasePoint As IList(Of Element) = New _
        FilteredElementCollector(m_revitObj.ActiveUIDocument.Document).WherePasses(basePointsfilter).ToElements()

    For Each basepoint As Element In elementBasePoint
      Dim revitObj As BasePoint = TryCast(basepoint, BasePoint)
      ' Values are in Revit internal units; one entry per project base point element, and an empty
      ' list when none exist.
      Dim x As Double = basepoint.Parameter(BuiltInParameter.BASEPOINT_EASTWEST_PARAM).AsDouble()
      Dim y As Double = basepoint.Parameter(BuiltInParameter.BASEPOINT_NORTHSOUTH_PARAM).AsDouble()
      Dim z As Double = basepoint.Parameter(BuiltInParameter.BASEPOINT_ELEVATION_PARAM).AsDouble()
      retZList.Add(New XYZ(x, y, z))
    Next

    Return retZList
  End Function

  Public Shared Function ParameterFromName(parameterName As String, iterParameter As ParameterSetIterator) As Parameter
    Dim calcParameter As Parameter = Nothing
    iterParameter.Reset()
    Dim bIter As Boolean = iterParameter.MoveNext()
    Dim bFoundParameter As Boolean = False
    Do While bIter
      Dim o As Object = iterParameter.Current
      If TypeOf o Is Parameter Then
        calcParameter = DirectCast(o, Parameter)
        ' Case matters: a family may carry both "t" and "T".
        If parameterName = calcParameter.Definition.Name Then
          bFoundParameter = True
        End If
      End If
      If bFoundParameter Then Exit Do
      bIter = iterParameter.MoveNext()
    Loop
    If Not bFoundParameter Then calcParameter = Nothing
    Return calcParameter
  End Function

  Public Shared Function NameToRevit(ByRef cName As String, ByRef usage As GsaComUtil.SectionUsage, ByRef gsObj As GsaComUtil, ByRef revitFamily As String, ByRef bFamilyFound As Boolean) As String
    Dim symbName = ""
    bFamilyFound = False
    revitFamily = ""

    Try
      Dim strConnString As String = "data source= " + gsObj.MappingPath()
      Dim dsInMemData As DataSet = New DataSet
      Using sqliteconnection = New Data.SQLite.SQLiteConnection(strConnString)
      sqliteconnection.Open()
      Dim sqliteAdapter As Data.SQLite.SQLiteDataAdapter = Nothing
      ' Column usage reads GsRvt_Columns; every other usage reads GsRvt_Framing.
      If usage.Equals(GsaComUtil.SectionUsage.GSA_COLUMN) Then
        sqliteAdapter = New Data.SQLite.SQLiteDataAdapter("Select Revit_Family,Revit_Family_Type From GsRvt_Columns where GSA_Section_Description=@description", sqliteconnection)
      Else
        sqliteAdapter = New Data.SQLite.SQLiteDataAdapter("Select Revit_Family,Revit_Family_Type From GsRvt_Framing where GSA_Section_Description=@description", sqliteconnection)
      End If
      sqliteAdapter.SelectCommand.Parameters.AddWithValue("@description", cName.ToString)
      sqliteAdapter.Fill(dsInMemData)
      sqliteconnection.Close()
      End Using
      If dsInMemData.Tables(0).Rows.Count > 0 Then
        bFamilyFound = True
        ' Only the first matching row is used; item 0 is the family, item 1 the type name.
        revitFamily = dsInMemData.Tables(0).Rows(0).Item(0).ToString
        symbName = dsInMemData.Tables(0).Rows(0).Item(1).ToString
      Else
        bFamilyFound = False
      End If
    Catch ex As Exception

    End Try
    ' An exception before a row is read leaves symbName empty and bFamilyFound False.
    Return symbName
  End Function
End Class
