Imports System.Globalization
Imports System.IO
Imports System.Reflection

Namespace Global.Pellenex.Gsa.DotNetHelpers

    Public Module ComObjects
        ''' <summary>
        ''' Makes the object registered under a ProgId: a class whose ProgId attribute or full name
        ''' is progId, in a COM-visible library loaded or beside this one; otherwise the COM class.
        ''' </summary>
        Public Function CreateObject(ByVal progId As String) As Object
            Dim dir As String = Path.GetDirectoryName(GetType(ComObjects).Assembly.Location)
            For Each file As String In Directory.GetFiles(dir, "*.dll")
                Try
                    Assembly.LoadFrom(file)
                Catch ex As Exception
                End Try
            Next
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                ' only libraries that expose COM classes are searched, as the COM registry holds only those
                Dim visible = CType(Attribute.GetCustomAttribute(asm, GetType(Runtime.InteropServices.ComVisibleAttribute)), Runtime.InteropServices.ComVisibleAttribute)
                If visible Is Nothing OrElse Not visible.Value Then Continue For
                For Each t As Type In asm.GetTypes()
                    Dim attr = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute)), Runtime.InteropServices.ProgIdAttribute)
                    If t.IsClass AndAlso (t.FullName = progId OrElse (attr IsNot Nothing AndAlso attr.Value = progId)) Then
                        Return Activator.CreateInstance(t)
                    End If
                Next
            Next
            Return Interaction.CreateObject(progId)
        End Function
    End Module

    ''' <summary>
    ''' Reads and writes a GSA model through GSA's COM object, one GWA command line at a time
    ''' (SET, GET, EXIST, HIGHEST). Lengths are held in the model's units; m_cfactor turns them
    ''' into Revit's internal feet. Revit unique ids are kept as sids in SID_* records.
    ''' </summary>
    Public Class GsaComUtil

        Public Enum Units
            metric = 0
            imperial = 1
            Unit_METRE = 0
            Unit_FEET = 1
        End Enum
        Public Enum SectionUsage
            SECTION_EMPTY = -1
            UNDEF = 0
            eUndefined = 0
            none = 0
            Beam = 1
            eBeam = 1
            SECTION_3D_BEAM = 1
            Column = 2
            eColumn = 2
            SECTION_3D_COLUMN = 2
            GSA_COLUMN = 2
            slab = 3
            eFloor = 3
            SECTION_2D_LOAD_CASE_AREA = 3
            wall = 4
            eWall = 4
            coltoBeam = 5
            NONSTRUCTURAL = 6
            eExclude = 6
        End Enum
        Public Enum MembMat
            mmUNDEF = 0
            mmSTEEL = 1
            MAT_STEEL = 1
            MaterialSteel = 1
            mmCONCRETE = 2
            MAT_CONCRETE = 2
            MAT_TIMBER = 3
            MAT_ALUMINIUM = 4
        End Enum
        Public Enum MembType
            column = 1
            e_column = 1
            beam = 2
            e_beam = 2
            slab = 3
            FLOOR_2WAY = 3
            wall = 4
            PLANE_STRESS = 4
            RIGID_2D = 5
        End Enum
        Public Enum ElemType
            BEAM = 1
        End Enum
        Public Enum Type2D
            Type2D_UNDEF = 0
            SECTION_1D = 1
            SLAB_2D = 2
            WALL_2D = 3
        End Enum
        Public Enum EntType
            ENTITY_EL = 1
            eTYPEEL = 1
            EntAnalysis = 1
            ENTITY_ELEM = 2
            eTYPEMEMB = 2
            EntDesign = 2
        End Enum
        Public Enum GridLoadType
            POINT_LOAD = 0
            LINE_LOAD = 1
            AREAL_UDL = 2
        End Enum
        Public Enum GridPlaneType
            GLOBAL_X = 0
            STOREY = 1
        End Enum

        ''' <summary>Millimetres in one unit of each length.</summary>
        Public Class ToMilliMeter
            Public Const FromMeter As Double = 1000.0
            Public Const FromCentimeter As Double = 10.0
            Public Const FromFeet As Double = 304.8
            Public Const FromInch As Double = 25.4
        End Class

        Private m_GsaObj As Object
        ''' <summary>Multiplies a GSA length (model units) into Revit's internal unit, feet.</summary>
        Public m_cfactor As Double = 1.0
        Public RevitUnits As Units = Units.Unit_FEET
        Public SelType As EntType = EntType.EntDesign
        Private m_sectionsExisting As New Dictionary(Of Integer, Boolean)

        Public Sub New()
            m_GsaObj = CreateObject("Gsa.ComAuto")
        End Sub

#Region "GWA text"
        Private Function Gwa(ByVal command As String) As String
            Return CStr(m_GsaObj.GwaCommand(command))
        End Function

        ''' <summary>Fields of a comma-separated GWA line; a field in double quotes keeps its commas.</summary>
        Private Shared Function SplitGwa(ByVal line As String) As String()
            Dim fields As New List(Of String)
            Dim cur As New System.Text.StringBuilder
            Dim quoted As Boolean = False
            For Each c As Char In line
                If c = """"c Then
                    quoted = Not quoted
                    cur.Append(c)
                ElseIf c = ","c AndAlso Not quoted Then
                    fields.Add(cur.ToString())
                    cur.Clear()
                Else
                    cur.Append(c)
                End If
            Next
            fields.Add(cur.ToString())
            Return fields.ToArray()
        End Function

        Private Function Rec(ByVal keyword As String, ByVal num As Integer) As String()
            Dim line As String = Gwa("GET," & keyword & "," & num.ToString())
            If String.IsNullOrEmpty(line) Then Return Nothing
            Return SplitGwa(line)
        End Function

        Private Shared Function FieldAt(ByVal fields As String(), ByVal i As Integer) As String
            If fields Is Nothing OrElse i >= fields.Length Then Return ""
            Return fields(i)
        End Function

        Private Shared Function DblAt(ByVal fields As String(), ByVal i As Integer) As Double
            Dim v As Double = 0
            Double.TryParse(FieldAt(fields, i), NumberStyles.Float, CultureInfo.InvariantCulture, v)
            Return v
        End Function

        Private Shared Function IntAt(ByVal fields As String(), ByVal index As Integer) As Integer
            Dim v As Integer = 0
            Integer.TryParse(FieldAt(fields, index), v)
            Return v
        End Function

        Private Shared Function N(ByVal v As Double) As String
            Return v.ToString("R", CultureInfo.InvariantCulture)
        End Function

        Private Sub SetRec(ByVal ParamArray fields As Object())
            Gwa("SET," & String.Join(",", fields.Select(Function(o) If(TypeOf o Is Double, N(CDbl(o)), CStr(o)))))
        End Sub

        Private Function Highest(ByVal keyword As String) As Integer
            Return CInt(m_GsaObj.GwaCommand("HIGHEST," & keyword))
        End Function

        Private Function Exists(ByVal keyword As String, ByVal num As Integer) As Boolean
            Return CInt(m_GsaObj.GwaCommand("EXIST," & keyword & "," & num.ToString())) = 1
        End Function

        ''' <summary>The number to write a record under: the one given, or the next free one.</summary>
        Private Function NumberFor(ByVal keyword As String, ByVal num As Integer) As Integer
            If num > 0 Then Return num
            Return Highest(keyword) + 1
        End Function
#End Region

#Region "File"
        Public Function GsaNewFile() As Boolean
            Return CInt(m_GsaObj.NewFile()) = 0
        End Function

        Public Function GsaOpenFile(ByVal fileName As String) As Boolean
            Return CInt(m_GsaObj.Open(fileName)) = 0
        End Function

        ''' <summary>Saves to the file given, or to the file that was opened when it is empty.</summary>
        Public Function GsaSaveFile(ByVal fileName As String) As Boolean
            If String.IsNullOrEmpty(fileName) Then Return CInt(m_GsaObj.Save()) = 0
            Return CInt(m_GsaObj.SaveAs(fileName)) = 0
        End Function

        Public Function GsaCloseFile() As Boolean
            Return CInt(m_GsaObj.Close()) = 0
        End Function

        ''' <summary>Counts a use of a feature in the model's own record of uses.</summary>
        Public Sub LogFeatureUsage(ByVal feature As String)
            SetRec("FEATURE_USE", Highest("FEATURE_USE") + 1, feature)
        End Sub

        ''' <summary>The mapping database beside this library, made from mappings.sql there when missing.</summary>
        Public Function MappingPath() As String
            Dim dir As String = Path.GetDirectoryName(GetType(GsaComUtil).Assembly.Location)
            Dim db As String = Path.Combine(dir, "mappings.db3")
            Dim script As String = Path.Combine(dir, "mappings.sql")
            If Not File.Exists(db) AndAlso File.Exists(script) Then
                ' made aside and moved in whole, so no one opens it half made
                Dim made As String = db & "." & Guid.NewGuid().ToString("N")
                Using conn As New System.Data.SQLite.SQLiteConnection("data source= " & made)
                    conn.Open()
                    Using cmd = conn.CreateCommand()
                        cmd.CommandText = File.ReadAllText(script)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                System.Data.SQLite.SQLiteConnection.ClearAllPools()
                Try
                    File.Move(made, db)
                Catch ex As IOException
                    File.Delete(made)
                End Try
            End If
            Return db
        End Function
#End Region

#Region "Units"
        ''' <summary>Sets the model's units: metres and millimetres, or feet and inches.</summary>
        Public Sub SetGsaModelUnits(ByVal units As Units)
            If units = GsaComUtil.Units.imperial Then
                SetGsaTemporaryUnitsMaterial(New String() {"UNIT_DATA,FORCE,lbf", "UNIT_DATA,LENGTH,ft", "UNIT_DATA,DISP,in", "UNIT_DATA,SECTION,in"})
            Else
                SetGsaTemporaryUnitsMaterial(New String() {"UNIT_DATA,FORCE,N", "UNIT_DATA,LENGTH,m", "UNIT_DATA,DISP,mm", "UNIT_DATA,SECTION,mm"})
            End If
            AssignUnitsCF()
        End Sub

        Private Shared ReadOnly Quantities As String() = {"FORCE", "LENGTH", "DISP", "SECTION", "MASS", "TIME", "TEMP", "STRESS", "ACCEL"}

        ''' <summary>Sets units from "UNIT_DATA,quantity,unit[,factor]" lines, kept as UNIT_DATA by quantity.</summary>
        Public Sub SetGsaTemporaryUnitsMaterial(ByVal unitData As String())
            For Each line As String In unitData
                Dim fields As String() = SplitGwa(line)
                SetRec("UNIT_DATA", Array.IndexOf(Quantities, fields(1)) + 1, String.Join(",", fields.Skip(1)))
            Next
        End Sub

        ''' <summary>Takes m_cfactor from the model's length unit (metres when none is set).</summary>
        Public Sub AssignUnitsCF()
            Dim r As String() = Rec("UNIT_DATA", 2)
            m_cfactor = LengthToMillimetre(If(r Is Nothing, "m", FieldAt(r, 3))) / ToMilliMeter.FromFeet
        End Sub

        Private Shared Function LengthToMillimetre(ByVal unit As String) As Double
            Select Case unit.Trim().ToLowerInvariant()
                Case "mm" : Return 1.0
                Case "cm" : Return ToMilliMeter.FromCentimeter
                Case "ft" : Return ToMilliMeter.FromFeet
                Case "in" : Return ToMilliMeter.FromInch
                Case Else : Return ToMilliMeter.FromMeter
            End Select
        End Function

        ''' <summary>
        ''' The factor from the unit a section description names in brackets, e.g. "STD R(cm) 30 10",
        ''' to millimetres; 1 when it names none.
        ''' </summary>
        Public Shared Function DisplacementUnitFactor(ByVal desc As String) As Double
            Dim open As Integer = desc.IndexOf("("c)
            Dim close As Integer = desc.IndexOf(")"c)
            If open < 0 OrElse close < open Then Return 1.0
            Return LengthToMillimetre(desc.Substring(open + 1, close - open - 1))
        End Function

        Public Sub ChangeUnits(ByRef values As Double())
            For k As Integer = 0 To values.Length - 1
                values(k) *= m_cfactor
            Next
        End Sub

        Public Sub ChangeUnits(ByRef value As Double)
            value *= m_cfactor
        End Sub
#End Region

#Region "Nodes, elements and members"
        Public Function HighestNode() As Integer
            Return Highest("NODE")
        End Function

        Public Function ExtractNodeCoor(ByVal node As Integer) As Double()
            Dim r As String() = Rec("NODE", node)
            Return New Double() {DblAt(r, 4), DblAt(r, 5), DblAt(r, 6)}
        End Function

        Public Sub ExtractNodeCoor(ByVal node As Integer, ByRef x As Double, ByRef y As Double, ByRef z As Double)
            Dim c As Double() = ExtractNodeCoor(node)
            x = c(0)
            y = c(1)
            z = c(2)
        End Sub

        ''' <summary>The node within tol of the point (model units), a new one when none is.</summary>
        Public Function NodeAt(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal tol As Double) As Integer
            For node As Integer = 1 To HighestNode()
                If Exists("NODE", node) Then
                    Dim c As Double() = ExtractNodeCoor(node)
                    If Math.Abs(c(0) - x) <= tol AndAlso Math.Abs(c(1) - y) <= tol AndAlso Math.Abs(c(2) - z) <= tol Then Return node
                End If
            Next
            Dim num As Integer = HighestNode() + 1
            SetRec("NODE", num, "", "NO_RGB", x, y, z)
            Return num
        End Function

        ''' <summary>"EL" for elements, "MEMB" or "MEMBER" for members.</summary>
        Private Shared Function EntKeyword(ByVal ent As String) As String
            Return If(ent.ToUpperInvariant().StartsWith("MEMB"), "MEMB", "EL")
        End Function

        Public Function HighestEnt(ByVal ent As String) As Integer
            Return Highest(EntKeyword(ent))
        End Function

        Public Function EntExists(ByVal ent As String, ByVal num As Integer) As Boolean
            Return Exists(EntKeyword(ent), num)
        End Function

        Public Function EntSection(ByVal ent As String, ByVal num As Integer) As Integer
            Return IntAt(Rec(EntKeyword(ent), num), 5)
        End Function

        Public Function EntSid(ByVal ent As String, ByVal num As Integer) As String
            Return SidOf(EntKeyword(ent), num)
        End Function

        Private Shared Function JoinInts(ByVal list As IEnumerable(Of Integer)) As String
            Return String.Join(" ", list.Select(Function(v) v.ToString()))
        End Function

        Private Shared Function ParseInts(ByVal text As String) As List(Of Integer)
            Dim list As New List(Of Integer)
            For Each s As String In text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim v As Integer
                If Integer.TryParse(s, v) Then list.Add(v)
            Next
            Return list
        End Function

        Private Shared Function JoinOffsets(ByVal offsets As List(Of Double())) As String
            If offsets Is Nothing Then Return ""
            Return String.Join(" ", offsets.Select(Function(o) String.Join(";", o.Select(Function(v) N(v)))))
        End Function

        Private Shared Function ParseOffsets(ByVal text As String) As List(Of Double())
            Return text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(o) o.Split(";"c).Select(Function(v) Double.Parse(v, CultureInfo.InvariantCulture)).ToArray()).ToList()
        End Function

        Private Shared Function JoinReleases(ByVal releases As List(Of String)) As String
            If releases Is Nothing Then Return ""
            Return String.Join(" ", releases)
        End Function

        ''' <summary>
        ''' Writes a 1D element: EL, num, name, colour, type, property, group, topology, orientation
        ''' node, angle, releases, offsets, dummy. Number 0 takes the next free number.
        ''' </summary>
        Public Function SetElem1d(ByVal num As Integer, ByVal name As String, ByVal prop As Integer, ByVal sid As String, ByVal topo As List(Of Integer), ByVal orNode As Integer, ByVal beta As Double, ByVal releases As List(Of String), ByVal offsets As List(Of Double()), ByVal type As ElemType, ByVal dummy As String) As Integer
            num = NumberFor("EL", num)
            SetRec("EL", num, name, "NO_RGB", type.ToString(), prop, 1, JoinInts(topo), orNode, beta, JoinReleases(releases), JoinOffsets(offsets), dummy)
            SetSid("EL", num, sid)
            Return num
        End Function

        Public Function Elem1d(ByVal num As Integer, ByRef name As String, ByRef prop As Integer, ByRef sid As String, ByRef topo As List(Of Integer), ByRef orNode As Integer, ByRef beta As Double, ByRef releases As List(Of String), ByRef offsets As List(Of Double()), ByRef type As ElemType, ByRef dummy As String) As Boolean
            Dim r As String() = Rec("EL", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            [Enum].TryParse(FieldAt(r, 4), type)
            prop = IntAt(r, 5)
            topo = ParseInts(FieldAt(r, 7))
            orNode = IntAt(r, 8)
            beta = DblAt(r, 9)
            releases = FieldAt(r, 10).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
            offsets = ParseOffsets(FieldAt(r, 11))
            dummy = FieldAt(r, 12)
            sid = SidOf("EL", num)
            Return True
        End Function

        ''' <summary>
        ''' Writes a member: MEMB, num, name, colour, type, property, group, topology text, orientation
        ''' node, angle, releases, offsets, end I release, end J release.
        ''' </summary>
        Public Function SetMember(ByVal num As Integer, ByVal name As String, ByVal prop As Integer, ByVal sid As String, ByVal topo As String, ByVal orNode As Integer, ByVal beta As Double, ByVal releases As List(Of String), ByVal offsets As List(Of Double()), ByVal type As MembType, ByVal releaseI As String, ByVal releaseJ As String) As Integer
            num = NumberFor("MEMB", num)
            SetRec("MEMB", num, name, "NO_RGB", type.ToString().ToUpperInvariant(), prop, 1, topo, orNode, beta, JoinReleases(releases), JoinOffsets(offsets), releaseI, releaseJ)
            SetSid("MEMB", num, sid)
            Return num
        End Function

        Public Function Member(ByVal num As Integer, ByRef name As String, ByRef prop As Integer, ByRef sid As String, ByRef topo As String, ByRef orNode As Integer, ByRef beta As Double, ByRef releases As List(Of String), ByRef offsets As List(Of Double()), ByRef type As MembType, ByRef releaseI As String, ByRef releaseJ As String) As Boolean
            Dim r As String() = Rec("MEMB", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            [Enum].TryParse(FieldAt(r, 4), True, type)
            prop = IntAt(r, 5)
            topo = FieldAt(r, 7)
            orNode = IntAt(r, 8)
            beta = DblAt(r, 9)
            releases = FieldAt(r, 10).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
            offsets = ParseOffsets(FieldAt(r, 11))
            releaseI = FieldAt(r, 12)
            releaseJ = FieldAt(r, 13)
            sid = SidOf("MEMB", num)
            Return True
        End Function

        Public Sub BlankElement(ByVal num As Integer)
            Gwa("DELETE,EL," & num.ToString())
        End Sub

        Public Sub BlankMember(ByVal num As Integer)
            Gwa("DELETE,MEMB," & num.ToString())
        End Sub

        Public Function ElementCord(ByVal num As Integer) As List(Of Integer)
            Return ParseInts(FieldAt(Rec("EL", num), 7))
        End Function

        Public Function MembCord(ByVal num As Integer) As String
            Return FieldAt(Rec("MEMB", num), 7)
        End Function

        ''' <summary>
        ''' Splits a member topology such as "1 A 2 3 V(4 5 6)": the boundary nodes in order (arc
        ''' points included) as the first list of nodeLists, each bracketed group other than a void
        ''' as a further list, the arc points (after A) in arcNodes, and each void V(...) in voids.
        ''' </summary>
        Public Sub StringTolist(ByVal topo As String, ByRef nodeLists As List(Of List(Of Integer)), ByRef arcNodes As List(Of Integer), ByRef voids As List(Of List(Of Integer)))
            nodeLists = New List(Of List(Of Integer))
            arcNodes = New List(Of Integer)
            voids = New List(Of List(Of Integer))
            If String.IsNullOrEmpty(topo) Then Return
            Dim main As New List(Of Integer)
            Dim group As List(Of Integer) = Nothing
            Dim groupIsVoid As Boolean = False
            Dim nextIsArc As Boolean = False
            Dim text As String = topo.Replace("(", " ( ").Replace(")", " ) ")
            Dim tokens As String() = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            For k As Integer = 0 To tokens.Length - 1
                Dim t As String = tokens(k)
                Dim v As Integer
                If t = "(" Then
                    group = New List(Of Integer)
                    groupIsVoid = k > 0 AndAlso tokens(k - 1).ToUpperInvariant() = "V"
                ElseIf t = ")" Then
                    If group IsNot Nothing Then
                        If groupIsVoid Then voids.Add(group) Else nodeLists.Add(group)
                    End If
                    group = Nothing
                ElseIf t.ToUpperInvariant() = "A" Then
                    nextIsArc = True
                ElseIf Integer.TryParse(t, v) Then
                    If group IsNot Nothing Then
                        group.Add(v)
                    Else
                        main.Add(v)
                        If nextIsArc Then arcNodes.Add(v)
                    End If
                    nextIsArc = False
                End If
            Next
            If main.Count > 0 Then nodeLists.Insert(0, main)
        End Sub

        Private Function Direction(ByVal num As Integer) As Double()
            Dim nodes As List(Of Integer)
            If SelType = EntType.EntAnalysis Then
                nodes = ElementCord(num)
            Else
                Dim lists As List(Of List(Of Integer)) = Nothing
                Dim arcs As List(Of Integer) = Nothing
                Dim voids As List(Of List(Of Integer)) = Nothing
                StringTolist(MembCord(num), lists, arcs, voids)
                nodes = If(lists.Count > 0, lists(0), New List(Of Integer))
            End If
            If nodes.Count < 2 Then Return Nothing
            Dim a As Double() = ExtractNodeCoor(nodes.First())
            Dim b As Double() = ExtractNodeCoor(nodes.Last())
            Return New Double() {b(0) - a(0), b(1) - a(1), b(2) - a(2)}
        End Function

        ''' <summary>True when the entity's ends differ in Z only (within a thousandth of its length).</summary>
        Public Function IsVertical(ByVal num As Integer) As Boolean
            Dim v As Double() = Direction(num)
            If v Is Nothing Then Return False
            Dim len As Double = Math.Sqrt(v(0) * v(0) + v(1) * v(1) + v(2) * v(2))
            Return len > 0 AndAlso Math.Sqrt(v(0) * v(0) + v(1) * v(1)) <= 0.001 * len
        End Function

        ''' <summary>True when the entity's ends are at one height (within a thousandth of its length).</summary>
        Public Function IsHorizontal(ByVal num As Integer) As Boolean
            Dim v As Double() = Direction(num)
            If v Is Nothing Then Return False
            Dim len As Double = Math.Sqrt(v(0) * v(0) + v(1) * v(1) + v(2) * v(2))
            Return len > 0 AndAlso Math.Abs(v(2)) <= 0.001 * len
        End Function

        Public Function ListToString(ByVal nodes As List(Of Integer)) As String
            Return JoinInts(nodes)
        End Function

        ''' <summary>Three nodes as an arc: first, A and the point on the arc, last.</summary>
        Public Function ListToArcString(ByVal nodes As List(Of Integer)) As String
            If nodes.Count <> 3 Then Return JoinInts(nodes)
            Return nodes(0).ToString() & " A " & nodes(1).ToString() & " " & nodes(2).ToString()
        End Function
#End Region

#Region "Sids"
        Public Sub SetSid(ByVal keyword As String, ByVal num As Integer, ByVal sid As String)
            SetRec("SID_" & keyword, num, If(sid, ""))
        End Sub

        Private Function SidOf(ByVal keyword As String, ByVal num As Integer) As String
            Return FieldAt(Rec("SID_" & keyword, num), 2)
        End Function

        Public Function MaterialSid(ByVal num As Integer) As String
            Return SidOf("MAT", num)
        End Function

        Public Function GridLineSid(ByVal num As Integer) As String
            Return SidOf("GRID_LINE", num)
        End Function

        Public Function GridPlaneSid(ByVal num As Integer) As String
            Return SidOf("GRID_PLANE", num)
        End Function

        Public Sub SetModelSid(ByVal sid As String)
            SetSid("MODEL", 0, sid)
        End Sub

        ''' <summary>The model's sid, "{RVT:{key:value}{key:value}...}", as key and value pairs.</summary>
        Public Function ParseModelSid(ByRef pairs As SortedList(Of String, String)) As Boolean
            Dim text As String = SidOf("MODEL", 0)
            If Not text.StartsWith("{RVT:") Then Return False
            For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(text, "\{([A-Za-z_]+):([^{}]*)\}")
                pairs(m.Groups(1).Value) = m.Groups(2).Value
            Next
            Return True
        End Function

        Public Sub SetSectionSid(ByVal num As Integer, ByVal sid As String, ByVal usage As SectionUsage, ByVal b1 As Boolean, ByVal b2 As Boolean)
            SetSid("PROP_SEC", num, sid)
        End Sub

        Public Sub SetSectionSid2D(ByVal num As Integer, ByVal sid As String, ByVal usage As SectionUsage)
            SetSid("PROP_2D", num, sid)
        End Sub
#End Region

#Region "Sections, properties and materials"
        Public Function HighestSection() As Integer
            Return Highest("PROP_SEC")
        End Function

        Public Function HighestProp2d() As Integer
            Return Highest("PROP_2D")
        End Function

        Public Function HighestMaterial() As Integer
            Return Highest("MAT")
        End Function

        ''' <summary>Whether the section is there; with bRecord the answer is kept until the section is written or ClearSectionExistsInfo.</summary>
        Public Function SectionExists(ByVal num As Integer, ByVal bRecord As Boolean) As Boolean
            If bRecord AndAlso m_sectionsExisting.ContainsKey(num) Then Return m_sectionsExisting(num)
            Dim e As Boolean = Exists("PROP_SEC", num)
            If bRecord Then m_sectionsExisting(num) = e
            Return e
        End Function

        Public Sub ClearSectionExistsInfo()
            m_sectionsExisting.Clear()
        End Sub

        Public Function Section2DExists(ByVal num As Integer) As Boolean
            Return Exists("PROP_2D", num)
        End Function

        Public Function MaterialExists(ByVal num As Integer) As Boolean
            Return Exists("MAT", num)
        End Function

        ''' <summary>
        ''' Writes a section: PROP_SEC, num, name, colour, material type, material number,
        ''' description, usage, justification. Its sid is the Revit type it came from.
        ''' </summary>
        Public Function SetSection(ByVal num As Integer, ByVal name As String, ByVal sid As String, ByVal usage As SectionUsage, ByVal matNum As Integer, ByVal desc As String, ByVal mat As MembMat, ByVal justification As String, ByVal b1 As Boolean, ByVal b2 As Boolean) As Integer
            num = NumberFor("PROP_SEC", num)
            ' a material below 0 keeps the one the section has
            Dim matText As String = If(mat < 0, FieldAt(Rec("PROP_SEC", num), 4), mat.ToString())
            SetRec("PROP_SEC", num, name, "NO_RGB", If(matText = "", MembMat.mmUNDEF.ToString(), matText), matNum, desc, usage.ToString(), If(justification, ""))
            SetSid("PROP_SEC", num, sid)
            m_sectionsExisting.Remove(num)
            Return num
        End Function

        Public Function Section(ByVal num As Integer, ByRef name As String, ByRef sid As String, ByRef usage As SectionUsage, ByRef matNum As Integer, ByRef desc As String, ByRef mat As MembMat, ByRef justification As String, ByRef gui As String) As Boolean
            Dim r As String() = Rec("PROP_SEC", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            [Enum].TryParse(FieldAt(r, 4), mat)
            matNum = IntAt(r, 5)
            desc = FieldAt(r, 6)
            [Enum].TryParse(FieldAt(r, 7), usage)
            justification = FieldAt(r, 8)
            sid = SidOf("PROP_SEC", num)
            gui = sid
            Return True
        End Function

        ''' <summary>Writes a 2D property: PROP_2D, num, name, colour, type, material type, material number, description, usage.</summary>
        Public Function SetProp2D(ByVal num As Integer, ByVal sid As String, ByVal usage As SectionUsage, ByVal name As String, ByVal desc As String, ByVal type As Type2D, ByVal mat As MembMat, ByVal matNum As Integer) As Integer
            num = NumberFor("PROP_2D", num)
            SetRec("PROP_2D", num, name, "NO_RGB", type.ToString(), mat.ToString(), matNum, desc, usage.ToString())
            SetSid("PROP_2D", num, sid)
            Return num
        End Function

        Public Function Prop2D(ByVal num As Integer, ByRef sid As String, ByRef usage As SectionUsage, ByRef name As String, ByRef desc As String, ByRef mat As MembMat, ByRef matNum As Integer, ByRef type As Type2D) As Boolean
            Dim r As String() = Rec("PROP_2D", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            [Enum].TryParse(FieldAt(r, 4), type)
            [Enum].TryParse(FieldAt(r, 5), mat)
            matNum = IntAt(r, 6)
            desc = FieldAt(r, 7)
            [Enum].TryParse(FieldAt(r, 8), usage)
            sid = SidOf("PROP_2D", num)
            Return True
        End Function

        ''' <summary>A section description is valid when it is a catalogue (CAT) or standard (STD) shape with its values.</summary>
        Public Function IsDescValid(ByVal desc As String) As Boolean
            Dim parts As String() = desc.Trim().Split(New Char() {" "c, "%"c}, StringSplitOptions.RemoveEmptyEntries)
            If parts.Length < 2 Then Return False
            Select Case parts(0).ToUpperInvariant()
                Case "CAT", "STD", "GEO", "EXP" : Return True
                Case Else : Return False
            End Select
        End Function

        ''' <summary>
        ''' The GSA section description for a Revit family type, from the mapping database:
        ''' columns from GsRvt_Columns and other framing from GsRvt_Framing; "" when not mapped.
        ''' </summary>
        Public Function RevitFamilyToSection(ByVal typeName As String, ByVal familyName As String, ByVal usage As SectionUsage) As String
            If Not File.Exists(MappingPath()) Then Return ""
            Dim table As String = If(usage = SectionUsage.Column, "GsRvt_Columns", "GsRvt_Framing")
            Using conn As New System.Data.SQLite.SQLiteConnection("data source= " & MappingPath())
                conn.Open()
                Using cmd = conn.CreateCommand()
                    cmd.CommandText = "SELECT GSA_Section_Description FROM " & table & " WHERE Revit_Family_Type=@type AND Revit_Family=@family"
                    cmd.Parameters.AddWithValue("@type", typeName)
                    cmd.Parameters.AddWithValue("@family", familyName)
                    Return If(cmd.ExecuteScalar(), "").ToString()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The Revit family type of a catalogue or standard section, when no mapping names one:
        ''' "CAT UB UB305x165x40" gives type UB305x165x40 of family file UB; "STD R 300 500" gives
        ''' type 300x500 of family file R.
        ''' </summary>
        Public Function SectionToRevitFamily(ByVal desc As String, ByVal usage As SectionUsage, ByRef fileName As String, ByRef bFound As Boolean) As String
            Dim parts As String() = desc.Trim().Split(New Char() {" "c, "%"c}, StringSplitOptions.RemoveEmptyEntries)
            bFound = parts.Length >= 3 AndAlso (parts(0).ToUpperInvariant() = "CAT" OrElse parts(0).ToUpperInvariant() = "STD")
            If Not bFound Then Return ""
            fileName = parts(1)
            If parts(0).ToUpperInvariant() = "CAT" Then Return parts(2)
            Return String.Join("x", parts.Skip(2))
        End Function

        ''' <summary>
        ''' How the 1D sections (or 2D properties) are used by the entities of entityKeyword: empty when no
        ''' entity uses it; for 2D the member kind; for 1D a column when every user is vertical and
        ''' beam when each is horizontal, with vertical and inclined ones taken as the Revit kinds
        ''' chosen (or by member type when byMemberType); UNDEF when the users differ.
        ''' </summary>
        Public Function SectionUsageType(ByVal b2D As Boolean, ByVal entityKeyword As String, ByVal prop As Integer, ByVal vertical As String, ByVal inclined As String, ByVal byMemberType As Boolean) As SectionUsage
            Dim result As SectionUsage = SectionUsage.SECTION_EMPTY
            Dim keyword As String = EntKeyword(entityKeyword)
            For num As Integer = 1 To Highest(keyword)
                Dim r As String() = Rec(keyword, num)
                If r Is Nothing OrElse IntAt(r, 5) <> prop Then Continue For
                Dim kind As String = FieldAt(r, 4).ToUpperInvariant()
                Dim is2D As Boolean = kind = "SLAB" OrElse kind = "WALL" OrElse kind = "RIGID_2D"
                If is2D <> b2D Then Continue For
                Dim usage As SectionUsage
                If b2D Then
                    usage = If(kind = "WALL", SectionUsage.wall, SectionUsage.slab)
                ElseIf byMemberType AndAlso keyword = "MEMB" Then
                    usage = If(kind = "COLUMN", SectionUsage.Column, SectionUsage.Beam)
                ElseIf IsVertical(num) Then
                    usage = If(vertical.Contains("Column"), SectionUsage.Column, SectionUsage.Beam)
                ElseIf IsHorizontal(num) Then
                    usage = SectionUsage.Beam
                Else
                    usage = If(inclined.Contains("Column"), SectionUsage.Column, SectionUsage.Beam)
                End If
                If result = SectionUsage.SECTION_EMPTY Then
                    result = usage
                ElseIf result <> usage Then
                    Return SectionUsage.UNDEF
                End If
            Next
            Return result
        End Function

        ''' <summary>Writes a material: MAT, num, name, type, E, nu, G, density, expansion, damping (sid: its Revit key).</summary>
        Public Function SetMaterial(ByVal num As Integer, ByVal name As String, ByVal sid As String, ByVal type As String, ByVal e As Double, ByVal nu As Double, ByVal g As Double, ByVal rho As Double, ByVal alpha As Double, ByVal damp As Double) As Integer
            num = NumberFor("MAT", num)
            SetRec("MAT", num, name, type, e, nu, g, rho, alpha, damp)
            SetSid("MAT", num, sid)
            Return num
        End Function

        Public Function Material(ByVal num As Integer, ByRef name As String, ByRef sid As String, ByRef type As String, ByRef e As Double, ByRef nu As Double, ByRef g As Double, ByRef rho As Double, ByRef alpha As Double, ByRef damp As Double) As Boolean
            Dim r As String() = Rec("MAT", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            type = FieldAt(r, 3)
            e = DblAt(r, 4)
            nu = DblAt(r, 5)
            g = DblAt(r, 6)
            rho = DblAt(r, 7)
            alpha = DblAt(r, 8)
            damp = DblAt(r, 9)
            sid = SidOf("MAT", num)
            Return True
        End Function
#End Region

#Region "Grids"
        ''' <summary>The answer of the COM object as it comes.</summary>
        Public Function HighestGridPlane() As Object
            Return m_GsaObj.GwaCommand("HIGHEST,GRID_PLANE")
        End Function

        Public Function GridPlaneExists(ByVal num As Integer) As Boolean
            Return Exists("GRID_PLANE", num)
        End Function

        ''' <summary>Writes a grid plane: GRID_PLANE, num, name, type, axis angle, elevation, tolerance (sid: its Revit level).</summary>
        Public Function SetGridPlane(ByVal num As Integer, ByVal name As String, ByVal sid As String, ByVal degrees As Integer, ByVal elevation As Double, ByVal tolerance As Double, ByVal type As GridPlaneType) As Integer
            num = NumberFor("GRID_PLANE", num)
            SetRec("GRID_PLANE", num, name, type.ToString(), degrees, elevation, tolerance)
            SetSid("GRID_PLANE", num, sid)
            Return num
        End Function

        Public Function GridPlane(ByVal num As Integer, ByRef name As String, ByRef sid As String, ByRef elevation As Double) As Boolean
            Dim degrees As Integer
            Dim type As GridPlaneType
            Dim tolerance As Double
            Return GridPlane(num, name, sid, degrees, elevation, type, tolerance)
        End Function

        Public Function GridPlane(ByVal num As Integer, ByRef name As String, ByRef sid As String, ByRef degrees As Integer, ByRef elevation As Double, ByRef type As GridPlaneType, ByRef tolerance As Double) As Boolean
            Dim r As String() = Rec("GRID_PLANE", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            [Enum].TryParse(FieldAt(r, 3), type)
            degrees = IntAt(r, 4)
            elevation = DblAt(r, 5)
            tolerance = DblAt(r, 6)
            sid = SidOf("GRID_PLANE", num)
            Return True
        End Function

        Public Function HighestGridLine() As Integer
            Return Highest("GRID_LINE")
        End Function

        Public Function GridLineExists(ByVal num As Integer) As Boolean
            Return Exists("GRID_LINE", num)
        End Function

        ''' <summary>Writes a grid line: GRID_LINE, num, name, LINE or ARC, x, y, length or radius, theta1, theta2.</summary>
        Public Function SetGridLine(ByVal num As Integer, ByVal name As String, ByVal arc As Boolean, ByVal sid As String, ByVal x As Double, ByVal y As Double, ByVal length As Double, ByVal theta1 As Double, ByVal theta2 As Double) As Integer
            num = NumberFor("GRID_LINE", num)
            SetRec("GRID_LINE", num, name, If(arc, "ARC", "LINE"), x, y, length, theta1, theta2)
            SetSid("GRID_LINE", num, sid)
            Return num
        End Function

        Public Function GridLine(ByVal num As Integer, ByRef name As String, ByRef arc As Boolean, ByRef sid As String, ByRef x As Double, ByRef y As Double, ByRef length As Double, ByRef theta1 As Double, ByRef theta2 As Double) As Boolean
            Dim r As String() = Rec("GRID_LINE", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            arc = FieldAt(r, 3) = "ARC"
            x = DblAt(r, 4)
            y = DblAt(r, 5)
            length = DblAt(r, 6)
            theta1 = DblAt(r, 7)
            theta2 = DblAt(r, 8)
            sid = SidOf("GRID_LINE", num)
            Return True
        End Function

        ''' <summary>Writes a grid surface: GRID_SURFACE, num, name, grid plane (sid given).</summary>
        Public Function SetGridSurface(ByVal num As Integer, ByVal name As String, ByVal sid As String, ByVal plane As Integer, ByVal b1 As Boolean, ByVal b2 As Boolean) As Integer
            num = NumberFor("GRID_SURFACE", num)
            SetRec("GRID_SURFACE", num, name, plane)
            SetSid("GRID_SURFACE", num, sid)
            Return num
        End Function

        ''' <summary>Finds a grid surface on the grid plane.</summary>
        Public Function IsGridAssociatedWithGridSurface(ByVal plane As Integer, ByRef surface As Integer) As Boolean
            For num As Integer = 1 To Highest("GRID_SURFACE")
                Dim r As String() = Rec("GRID_SURFACE", num)
                If r IsNot Nothing AndAlso IntAt(r, 3) = plane Then
                    surface = num
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function SetPolyLine(ByVal num As Integer, ByVal name As String, ByVal sid As String, ByVal desc As String) As Integer
            num = NumberFor("POLYLINE", num)
            SetRec("POLYLINE", num, name, desc)
            Return num
        End Function

        ''' <summary>Finds a polyline with the description (unquoted).</summary>
        Public Function IsPolyLineExist(ByVal desc As String, ByRef num As Integer) As Boolean
            For k As Integer = 1 To Highest("POLYLINE")
                Dim r As String() = Rec("POLYLINE", k)
                If r IsNot Nothing AndAlso FieldAt(r, 3).Trim(""""c) = desc Then
                    num = k
                    Return True
                End If
            Next
            Return False
        End Function
#End Region

#Region "Loads"
        Public Function HighestLoadCase() As Integer
            Return Highest("LOAD_TITLE")
        End Function

        ''' <summary>The GSA case type of a Revit load nature.</summary>
        Public Function NatureToGsaType(ByVal nature As String) As String
            Select Case nature.ToLowerInvariant()
                Case "dead" : Return "DEAD"
                Case "live" : Return "IMPOSED"
                Case "wind" : Return "WIND"
                Case "snow" : Return "SNOW"
                Case "seismic" : Return "SEISMIC"
                Case Else : Return "UNDEF"
            End Select
        End Function

        ''' <summary>Writes a load case: LOAD_TITLE, num, name, type (sid: its Revit load case).</summary>
        Public Function SetLoadCase(ByVal num As Integer, ByVal sid As String, ByVal name As String, ByVal nature As String) As Integer
            num = NumberFor("LOAD_TITLE", num)
            SetRec("LOAD_TITLE", num, name, NatureToGsaType(nature))
            SetSid("LOAD_TITLE", num, sid)
            Return num
        End Function

        Public Function LoadCase(ByVal num As Integer, ByRef sid As String, ByRef name As String, ByRef type As String) As Boolean
            Dim r As String() = Rec("LOAD_TITLE", num)
            If r Is Nothing Then Return False
            name = FieldAt(r, 2)
            type = FieldAt(r, 3)
            sid = SidOf("LOAD_TITLE", num)
            Return True
        End Function

        Private Shared Function LoadKeyword(ByVal type As GridLoadType) As String
            Select Case type
                Case GridLoadType.POINT_LOAD : Return "LOAD_GRID_POINT"
                Case GridLoadType.LINE_LOAD : Return "LOAD_GRID_LINE"
                Case Else : Return "LOAD_GRID_AREA"
            End Select
        End Function

        Public Function HighestGridAreaLoad() As Integer
            Return Highest("LOAD_GRID_AREA")
        End Function

        Public Function HighestGridLineLoad() As Integer
            Return Highest("LOAD_GRID_LINE")
        End Function

        Public Function HighestGridPointLoad() As Integer
            Return Highest("LOAD_GRID_POINT")
        End Function

        ''' <summary>Finds the grid load of this kind that came from the Revit load in this direction.</summary>
        Public Function IsGridAreaLoadExistInDirection(ByVal sid As String, ByVal axis As String, ByRef num As Integer, ByVal type As GridLoadType) As Boolean
            Dim keyword As String = LoadKeyword(type)
            For k As Integer = 1 To Highest(keyword)
                Dim r As String() = Rec(keyword, k)
                If r IsNot Nothing AndAlso FieldAt(r, 6) = axis AndAlso SidOf(keyword, k) = sid Then
                    num = k
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Writes a grid load: keyword by type, num, name, grid surface, polyline (x, y for a point load), axis number,
        ''' direction, value, second value, projected, orientation to the global axes.
        ''' </summary>
        Public Function SetGridAreaLoad(ByVal num As Integer, ByVal sid As String, ByVal name As String, ByVal surface As Integer, ByVal polyline As String, ByVal axis As String, ByVal value As Double, ByVal value2 As Double, ByVal axisNum As Integer, ByVal projected As Boolean, ByVal orientGlobal As Boolean, ByVal type As GridLoadType) As Integer
            Dim keyword As String = LoadKeyword(type)
            num = NumberFor(keyword, num)
            SetRec(keyword, num, name, surface, polyline, axisNum, axis, value, value2, If(projected, "YES", "NO"), If(orientGlobal, "GLOBAL", "LOCAL"))
            SetSid(keyword, num, sid)
            Return num
        End Function
#End Region

#Region "Lists"
        Public Function HighestList() As Integer
            Return Highest("LIST")
        End Function

        Public Function ListExists(ByVal num As Integer) As Boolean
            Return Exists("LIST", num)
        End Function

        Public Function ListName(ByVal num As Integer) As String
            Return FieldAt(Rec("LIST", num), 2)
        End Function

        Public Function ListTypeIsMember(ByVal num As Integer) As Boolean
            Return FieldAt(Rec("LIST", num), 3).ToUpperInvariant() = "MEMBER"
        End Function

        Public Function ListTypeIsElement(ByVal num As Integer) As Boolean
            Return FieldAt(Rec("LIST", num), 3).ToUpperInvariant() = "ELEMENT"
        End Function

        ''' <summary>The numbers a list holds: "1 2 5 to 8" gives 1, 2, 5, 6, 7, 8.</summary>
        Public Function ListItemsInList(ByVal num As Integer) As List(Of Integer)
            Dim items As New List(Of Integer)
            Dim tokens As String() = FieldAt(Rec("LIST", num), 4).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            For k As Integer = 0 To tokens.Length - 1
                If tokens(k).ToLowerInvariant() = "to" AndAlso items.Count > 0 AndAlso k + 1 < tokens.Length Then
                    For v As Integer = items.Last() + 1 To CInt(tokens(k + 1))
                        items.Add(v)
                    Next
                    k += 1
                Else
                    Dim v As Integer
                    If Integer.TryParse(tokens(k), v) Then items.Add(v)
                End If
            Next
            Return items
        End Function
#End Region

    End Class

End Namespace
