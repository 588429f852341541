Imports System.Windows.Forms

Partial Public Class RevitUtil

  Public Const Revit_Stress As Double = 3.28
  Public Const Revit_UnitWt As Double = 3.28

  Private Const RoundPrecision As Integer = 6
  Private Const ConvertMetresToFeet As Double = 3.280839

  Public Shared Function IsWriteable(filepath As String) As Boolean
    Dim directory = System.IO.Path.GetDirectoryName(filepath)

    ' A path with no directory part, such as a root, gives False here.
    If Not System.IO.Directory.Exists(directory) Then Return False

    Dim dInfo As New System.IO.DirectoryInfo(directory)
    If dInfo.Exists Then
      Return IsWriteable(dInfo)
    Else
      Return False
    End If
  End Function

  Public Shared Function IsWriteable(dInfo As System.IO.DirectoryInfo) As Boolean

    Dim acl As Security.AccessControl.AuthorizationRuleCollection
    Dim WindowsIdentity As Security.Principal.WindowsIdentity
    Try
      ' Identities come back as SIDs so they can be compared with the current user's SID string
      ' and the user's group SIDs. Both inherited and explicit rules are read.
      acl = dInfo.GetAccessControl().GetAccessRules(True, True, GetType(Security.Principal.SecurityIdentifier))
      WindowsIdentity = Security.Principal.WindowsIdentity.GetCurrent()
    Catch ex As System.UnauthorizedAccessException
      Return False
    Catch ex As PlatformNotSupportedException
      ' Mono has no Windows access rules: the folder's read-only flag decides.
      Return (dInfo.Attributes And System.IO.FileAttributes.ReadOnly) = 0
    End Try
    Dim isWriteAccessAllowed As Boolean = False
    Dim CurrentUser As String = WindowsIdentity.User.Value

    ' A Deny rule carrying any one write right returns False at once, even if an earlier rule
    ' granted access, so a deny always wins over an allow.
    For Each rule As Security.AccessControl.FileSystemAccessRule In acl
      If (Not rule.IdentityReference.ToString() = CurrentUser) AndAlso (Not WindowsIdentity.Groups.Contains(rule.IdentityReference)) Then Continue For
      If (rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.Write) _
        OrElse rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteAttributes) _
        OrElse rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteData) _
        OrElse rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.AppendData) _
        OrElse rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteData)) AndAlso rule.AccessControlType = Security.AccessControl.AccessControlType.Deny Then
        Return False
      End If

      ' An Allow rule counts only when it carries every listed write right together; a rule
      ' granting just some of them leaves the result False.
      If (rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.Write) _
        AndAlso rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteAttributes) _
        AndAlso rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteData) _
        AndAlso rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.AppendData) _
        AndAlso rule.FileSystemRights.HasFlag(Security.AccessControl.FileSystemRights.WriteData) _
        AndAlso rule.AccessControlType = Security.AccessControl.AccessControlType.Allow) Then isWriteAccessAllowed = True
    Next

    Return isWriteAccessAllowed
  End Function

  Public Shared Function GetNameFromParameter(ByRef cParameter As GSAParameter) As String
    Dim paramName = ""
    Select Case cParameter
      Case GSAParameter.GSA_Element_Reference_F
        paramName = "GSA Framing Element Reference"
      Case GSAParameter.GSA_Element_Reference_C
        paramName = "GSA Column Element Reference"
      Case GSAParameter.GSA_Member_Reference_F
        paramName = "GSA Framing Member Reference"
      Case GSAParameter.GSA_Member_Reference_C
        paramName = "GSA Column Member Reference"
      Case GSAParameter.GSA_Member_Reference_W
        paramName = "GSA Wall Member Reference"
      Case GSAParameter.GSA_Member_Reference_S
        paramName = "GSA Slab Member Reference"
      Case GSAParameter.GSA_Section_Name_F
        paramName = "GSA Framing Section Name"
      Case GSAParameter.GSA_Section_Name_C
        paramName = "GSA Column Section Name"
      Case GSAParameter.GSA_Section_Name_S
        paramName = "GSA Slab Section Name"
      Case GSAParameter.GSA_Section_Name_W
        paramName = "GSA Wall Section Name"
      Case GSAParameter.GSA_Section_Desc_F
        paramName = "GSA Framing Section Description"
      Case GSAParameter.GSA_Section_Desc_C
        paramName = "GSA Column Section Description"
      Case GSAParameter.GSA_Section_Ref_C
        paramName = "GSA Column Section Reference"
      Case GSAParameter.GSA_Section_Ref_F
        paramName = "GSA Framing Section Reference"
      Case GSAParameter.GSA_Section_Ref_W
        paramName = "GSA Wall Section Reference"
      Case GSAParameter.GSA_Section_Ref_S
        paramName = "GSA Slab Section Reference"
      Case GSAParameter.GSA_Section_UniqueID_F
        paramName = "GSA Framing Section UniqueID"
      Case GSAParameter.GSA_Section_UniqueID_C
        paramName = "GSA Column Section UniqueID"
      Case GSAParameter.GSA_Grid_Line
        paramName = "GSA Grid Line"
      Case GSAParameter.GSA_Grid_Plane
        paramName = "GSA Grid Plane"
    End Select
    ' Any value not listed yields an empty string.
    Return paramName
  End Function

  Public Shared Function FamilySymbol(ByRef FamilyName As String, ByRef familyType As String, ByRef revit As Autodesk.Revit.UI.UIApplication, usage As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage) As Autodesk.Revit.DB.FamilySymbol
    Dim collector As Autodesk.Revit.DB.FilteredElementCollector = New Autodesk.Revit.DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
    collector.OfClass(GetType(Autodesk.Revit.DB.FamilySymbol))

    For Each ele In collector
      If TypeOf ele Is Autodesk.Revit.DB.FamilySymbol Then

        Dim fsymbol As Autodesk.Revit.DB.FamilySymbol = CType(ele, Autodesk.Revit.DB.FamilySymbol)
        ' Family names are compared trimmed and case-insensitively, but type names must match
        ' exactly.
        If fsymbol.FamilyName.ToLower.Trim.Equals(FamilyName.ToLower.Trim) AndAlso fsymbol.Name.Equals(familyType) Then
          ' Category is checked by display name text, and any usage other than Column or Beam
          ' always yields Nothing.
          If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Column) AndAlso fsymbol.Category.Name.Contains("Columns") Then Return fsymbol
          If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Beam) AndAlso fsymbol.Category.Name.Contains("Framing") Then Return fsymbol
        End If
      End If
    Next
    Return Nothing
  End Function

  Public Shared Function TemplateSymbol(revitFamily As String, ByRef revit As Autodesk.Revit.UI.UIApplication, usage As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage) As Autodesk.Revit.DB.FamilySymbol
    Dim collector As Autodesk.Revit.DB.FilteredElementCollector = New Autodesk.Revit.DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
    collector.OfClass(GetType(Autodesk.Revit.DB.FamilySymbol))

    For Each ele In collector
      If TypeOf ele Is Autodesk.Revit.DB.FamilySymbol Then
        Dim fsymbol As Autodesk.Revit.DB.FamilySymbol = CType(ele, Autodesk.Revit.DB.FamilySymbol)
        If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Column) AndAlso fsymbol.Category.Id.IntegerValue = CInt(Autodesk.Revit.DB.BuiltInCategory.OST_StructuralColumns) AndAlso fsymbol.Family.Name.Equals(revitFamily) Then
          Dim template As String = fsymbol.Name
          ' Check for numbers
          If template.Any(Function(c As Char) Char.IsDigit(c)) Then
            Return fsymbol
          End If
        End If
        If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Beam) AndAlso fsymbol.Category.Id.IntegerValue = CInt(Autodesk.Revit.DB.BuiltInCategory.OST_StructuralFraming) AndAlso fsymbol.Family.Name.Equals(revitFamily) Then
          Dim template As String = fsymbol.Name
          ' Check for numbers
          If template.Any(Function(c As Char) Char.IsDigit(c)) Then
            Return fsymbol
          End If
        End If
      End If
    Next
    Return Nothing
  End Function

  Public Shared Function FindSampleFamilyType(revitFamily As String, ByRef revit As Autodesk.Revit.UI.UIApplication, usage As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage) As String
    Dim collector As Autodesk.Revit.DB.FilteredElementCollector = New Autodesk.Revit.DB.FilteredElementCollector(revit.ActiveUIDocument.Document)
    collector.OfClass(GetType(Autodesk.Revit.DB.FamilySymbol))
    For Each ele In collector
      If TypeOf ele Is Autodesk.Revit.DB.FamilySymbol Then
        Dim fsymbol As Autodesk.Revit.DB.FamilySymbol = CType(ele, Autodesk.Revit.DB.FamilySymbol)
        ' Returns the first type of the family in the matching category whatever its name, or an
        ' empty string if there is none.
        If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Column) AndAlso fsymbol.Category.Id.IntegerValue = CInt(Autodesk.Revit.DB.BuiltInCategory.OST_StructuralColumns) AndAlso fsymbol.Family.Name.Equals(revitFamily) Then Return fsymbol.Name
        If usage.Equals(Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage.Beam) AndAlso fsymbol.Category.Id.IntegerValue = CInt(Autodesk.Revit.DB.BuiltInCategory.OST_StructuralFraming) AndAlso fsymbol.Family.Name.Equals(revitFamily) Then Return fsymbol.Name
      End If
    Next
    Return ""
  End Function

  Private Shared Function FindIndex(val As String, ValArr As String()) As Integer
    Dim iCount As Integer = 0
    For Each t As String In ValArr
      ' Compared trimmed and case-insensitively; the first match wins, and -1 means absent.
      If t.Trim.ToLower.Equals(val.Trim.ToLower) Then
        Return iCount
      End If
      iCount += 1
    Next t
    Return -1
  End Function
  Public Shared Function FindIndex(val As Double, ByRef values As List(Of Tuple(Of Double, Boolean))) As Integer
    For index = 0 To values.Count - 1
      Dim v = values(index)
      If Pellenex.Gsa.DotNetHelpers.Utils.IsApproxEqual(val, v.Item1, 0.0001) Then
        If v.Item2.Equals(False) Then
          ' Tuples are immutable, so the entry is replaced to mark it used. Repeated calls with
          ' the same value return successive matches. For [2.0, 2.0], the first call gives 0,
          ' the second gives 1 and the third gives -1.
          values(index) = New Tuple(Of Double, Boolean)(v.Item1, True)
          Return index
        End If
      End If
    Next
    Return -1
  End Function


  Public Shared Function AreGSAofSameFamilyType(GsaDesc As String, gsaFormat As String) As Boolean

    Dim lstToCheck As New List(Of String)

    lstToCheck.Add("std r")
    lstToCheck.Add("std c")
    lstToCheck.Add("std i")
    lstToCheck.Add("std t")
    lstToCheck.Add("std i")
    lstToCheck.Add("std ch")
    lstToCheck.Add("std o")
    lstToCheck.Add("std a")
    lstToCheck.Add("std ta")
    lstToCheck.Add("std rhs")
    lstToCheck.Add("std chs")
    lstToCheck.Add("std gi")
    lstToCheck.Add("std tt")
    lstToCheck.Add("std ta")

    ' Matching is by substring, so a short key also matches longer ones. A description with "std
    ' chs" and a format with "std ch" both contain "std c" and count as the same type.
    For Each val As String In lstToCheck
      If GsaDesc.ToLower().Contains(val) AndAlso gsaFormat.ToLower().Contains(val) Then
        Return True
      End If
    Next
    Dim gsaFormatBeforeNumber As String = ""
    ' Collects the format's text up to its first digit. This prefix is compared case-sensitively
    ' and only when longer than 3 characters.
    For Each chr As String In gsaFormat
      Dim number As Double = 0.0
      If Double.TryParse(chr, number) Then
        Exit For
      End If
      gsaFormatBeforeNumber += chr
    Next

    If gsaFormatBeforeNumber.Length > 3 AndAlso GsaDesc.Contains(gsaFormatBeforeNumber) Then
      Return True
    End If
    Dim arr As String() = gsaFormat.Split(","c, "-"c, "_"c, " "c)

    Dim lastVal As String = ""
    For Each val As String In arr
      If Not String.IsNullOrEmpty(val) Then
        lastVal = val
      End If
    Next

    If GsaDesc.ToLower.Trim.Contains(gsaFormat.ToLower.Trim) Then
      Return True
    ElseIf GsaDesc.ToLower.Trim.Contains(lastVal.ToLower.Trim) Then
      Return True
    End If
    Return False

  End Function

  Public Shared Function MapSections(ByRef symbolSection As SymbolSection, ByRef gsObj As Pellenex.Gsa.DotNetHelpers.GsaComUtil, ByRef revit As Autodesk.Revit.UI.UIApplication, bOverRide As Boolean, ByRef familyTobeCreated As Boolean, ByRef revitFamily As String, ByRef revitFamilyType As String, grdView As DataGridView) As String
    revitFamily = ""
    revitFamilyType = ""
    Dim SymbolFileName As String = ""
    Dim bFound As Boolean = False
    Dim uid As String = ""
    familyTobeCreated = False
    ' Lookups run in order: section name, then description, then the section-to-family table.
    ' Each later step runs only while nothing is found and the name is still empty.
    symbolSection.SymbolName = NameToRevit(symbolSection.GsaSecName, symbolSection.Usage, gsObj, SymbolFileName, bFound)
    If (Not bFound) AndAlso String.IsNullOrEmpty(symbolSection.SymbolName) Then
      symbolSection.SymbolName = NameToRevit(symbolSection.GsaDesc, symbolSection.Usage, gsObj, SymbolFileName, bFound)
    End If
    If (Not bFound) AndAlso String.IsNullOrEmpty(symbolSection.SymbolName) Then
      symbolSection.SymbolName = gsObj.SectionToRevitFamily(symbolSection.GsaDesc, symbolSection.Usage, SymbolFileName, bFound)
    End If
    If bFound Then
      LoadFamilySymbol(revit, symbolSection.SymbolName, SymbolFileName & ".rfa", uid, symbolSection.Usage, bOverRide)
    End If
    symbolSection.uid = uid
    ' With no loaded type, the user mapping rows are tried in grid order. Only rows whose first
    ' cell contains a bracketed parameter are considered, and the first row whose family prefix
    ' matches decides the result.
    If String.IsNullOrEmpty(uid) Then
      symbolSection.SymbolName = ""
      symbolSection.uid = ""
      For Each row As DataGridViewRow In grdView.Rows
        Dim cellText As String = row.Cells(0).Value
        Dim symbolText As String = row.Cells(1).Value
        If Not String.IsNullOrEmpty(cellText) AndAlso Not String.IsNullOrEmpty(symbolText) Then
          Dim arr As String() = cellText.Split("["c, "]"c)
          If arr.Length > 2 Then

            If AreGSAofSameFamilyType(symbolSection.GsaDesc, arr(0)) Then

              uid = HighLevelMappingGsaToRevit(revit, symbolSection.GsaDesc, cellText, symbolText, symbolSection.Usage, revitFamily, revitFamilyType)
              revitFamilyType = revitFamilyType.Trim()
              revitFamilyType = revitFamilyType.Trim()
              If Not String.IsNullOrEmpty(uid) Then
                symbolSection.SymbolName = revitFamilyType
                symbolSection.uid = uid
                Return uid
              ElseIf Not String.IsNullOrEmpty(revitFamily) AndAlso Not String.IsNullOrEmpty(revitFamilyType) Then
                familyTobeCreated = True
                Return uid
              End If
            End If

          End If
        End If
      Next
    End If

    Return uid
  End Function

  Public Shared Function LoadHighLevelMapping(ByRef Obj As Autodesk.Revit.UI.UIApplication, ByRef gView As DataGridView, ByRef table As DataTable) As Boolean
    gView.DataSource = table

    ' Any DataStorage element counts here, not only one for this schema. Without one the grid
    ' stays bound to the unchanged table and False is returned.
    Dim dataStorage As Autodesk.Revit.DB.ExtensibleStorage.DataStorage = New Autodesk.Revit.DB.FilteredElementCollector(Obj.ActiveUIDocument.Document).OfClass(GetType(Autodesk.Revit.DB.ExtensibleStorage.DataStorage)).FirstElement

    If dataStorage Is Nothing Then
      Return False
    End If


    Dim gsa_mappings_field As IList(Of String) = Nothing
    Try
      Dim gsa_mappings_field2 As Autodesk.Revit.DB.ExtensibleStorage.Field = Nothing
      Dim oSchema As Autodesk.Revit.DB.ExtensibleStorage.Schema = HighLevelMappingSchema.GetSchema
      If oSchema IsNot Nothing Then
        gsa_mappings_field2 = oSchema.GetField("gsa_mappings_field")
        ' A field stored with a non-array container cannot be read as a list, so the schema and
        ' all its entities are erased before the schema is fetched again.
        If gsa_mappings_field2.ContainerType <> Autodesk.Revit.DB.ExtensibleStorage.ContainerType.Array Then
          Autodesk.Revit.DB.ExtensibleStorage.Schema.EraseSchemaAndAllEntities(oSchema, True)
          oSchema = HighLevelMappingSchema.GetSchema
        End If
      End If
      Dim oEntity As Autodesk.Revit.DB.ExtensibleStorage.Entity = Obj.ActiveUIDocument.Document.ProjectInformation.GetEntity(oSchema)
      'The required Entity does not exist
      If oEntity.IsValid = False Then
        Return False
      End If
      gsa_mappings_field2 = oSchema.GetField("gsa_mappings_field")
      gsa_mappings_field = oEntity.Get(Of IList(Of String))(gsa_mappings_field2)
    Catch ex As Exception
      Return False
    End Try

    If gsa_mappings_field IsNot Nothing Then
      gView.DataSource = Nothing
      table.Rows.Clear()
      For Each str As String In gsa_mappings_field
        ' Entries are "revit_to_gsa", matching what SaveHighLevelMapping writes. A value that
        ' itself contains "_to_" splits at its first occurrence, and entries with no separator
        ' are skipped.
        Dim arr As String() = str.Split(New String() {"_to_"}, StringSplitOptions.None)
        If arr.Count > 1 Then
          Dim revitStr As String = arr(0).Trim
          Dim gsaStr As String = arr(1).Trim
          table.Rows.Add(New Object() {revitStr, gsaStr})
        End If
      Next
      gView.DataSource = table
    End If
    Return True
  End Function
  ''' <summary>
  ''' Revit only allows these changes inside an open transaction. Any exception, including that
  ''' one, ends in False.
  ''' </summary>
  Public Shared Function SaveHighLevelMapping(ByRef m_revitObj As Autodesk.Revit.UI.UIApplication, ByRef grdHighLevelMapping As DataGridView) As Boolean
    If grdHighLevelMapping.RowCount <= 0 Then
      Return False
    End If
    Try
      'Store InFile in ExtensibleStorage DataStorage
      Autodesk.Revit.DB.ExtensibleStorage.DataStorage.Create(m_revitObj.ActiveUIDocument.Document)
      Dim schema As Autodesk.Revit.DB.ExtensibleStorage.Schema = HighLevelMappingSchema.GetSchema
      Dim entity As Autodesk.Revit.DB.ExtensibleStorage.Entity = New Autodesk.Revit.DB.ExtensibleStorage.Entity(schema)
      Dim gsa_mappings_field As IList(Of String) = New List(Of String)

      For index As Integer = 0 To grdHighLevelMapping.RowCount - 1
        ' Rows with either cell empty are left out of the saved list.
        If grdHighLevelMapping.Rows(index).Cells(0).Value IsNot Nothing AndAlso grdHighLevelMapping.Rows(index).Cells(1).Value IsNot Nothing Then
          Dim revitString As String = grdHighLevelMapping.Rows(index).Cells(0).Value.ToString()
          Dim gsaString As String = grdHighLevelMapping.Rows(index).Cells(1).Value.ToString()
          gsa_mappings_field.Add(revitString & "_to_" & gsaString)
        End If
      Next

      Dim highLevelMapping As Autodesk.Revit.DB.ExtensibleStorage.Field = schema.GetField("gsa_mappings_field")
      entity.Clear(highLevelMapping)
      entity.Set(highLevelMapping, gsa_mappings_field)
      m_revitObj.ActiveUIDocument.Document.ProjectInformation.SetEntity(entity)
      Return True
    Catch ex As Exception
    End Try
    Return False
  End Function

  Public Shared Function GetValueInSequence(strDesc As String) As List(Of Double)
    ' Text from "_gsa_prop" on is ignored. The appended space makes sure a trailing number is
    ' flushed.
    strDesc = strDesc.Split(New String() {"_gsa_prop"}, StringSplitOptions.None)(0) & " "
    Dim lstValues As New List(Of Double)
    Dim bValueStarted As Boolean = False
    Dim strVal As String = ""
    For Each c As String In strDesc
      Dim dValue As Double = 0
      ' "." only continues a number already started, and signs are not read. For example,
      ' "400x200x12.5" gives [400, 200, 12.5].
      If Double.TryParse(c, dValue) OrElse (bValueStarted AndAlso c = ".") Then
        bValueStarted = True
        strVal += c
      ElseIf bValueStarted Then
        dValue = 0.0
        If Double.TryParse(strVal, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dValue) Then
          lstValues.Add(dValue)
        End If
        bValueStarted = False
        strVal = ""
      End If
    Next
    Return lstValues
  End Function


  Public Shared Function GetModifiedSectionDes(strDesc As String) As String
    Dim DisplacementUnitFactor As Double = Pellenex.Gsa.DotNetHelpers.GsaComUtil.DisplacementUnitFactor(strDesc)
    ' A factor within 0.001 of 1 returns the description trimmed and unchanged.
    If Pellenex.Gsa.DotNetHelpers.Utils.IsApproxEqual(DisplacementUnitFactor, 1, 0.001) = False Then
      strDesc += " "
      Dim bValueStarted As Boolean = False
      Dim newValues As New List(Of String)
      Dim strVal As String = ""
      For Each c As String In strDesc
        Dim dValue As Double = 0
        If Double.TryParse(c, dValue) OrElse (bValueStarted AndAlso c = ".") Then
          bValueStarted = True
          strVal += c
        Else
          If bValueStarted Then
            dValue = 0.0
            If Double.TryParse(strVal, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dValue) Then
              ' Math.Round rounds halves to even. With a factor of 10, "STD R 30.55 10" becomes
              ' "STD R 306 100". A run that fails to parse, such as "1.2.3", is written as "0".
              dValue = Math.Round(dValue * DisplacementUnitFactor)
            End If
            newValues.Add(dValue.ToString(System.Globalization.CultureInfo.InvariantCulture))
            strVal = ""
            bValueStarted = False
          End If
          newValues.Add(c)
        End If
      Next
      strDesc = ""
      For Each s In newValues
        strDesc += s
      Next

    End If

    Return strDesc.Trim
  End Function

  Public Shared Function HighLevelMappingRevitToGsa(gsaFormat As String, revitFormat As String, ByRef Symb As Autodesk.Revit.DB.FamilySymbol) As String
    ' Both formats must carry bracketed parameters before parsing, so a format without any
    ' borrows them from the other.
    MakeRevitAndGSAFormatConsistent(gsaFormat, revitFormat)
    Dim gsaString As String = ""
    Try
      Dim gsaLst As New List(Of String)
      Dim arr As String() = revitFormat.Split("["c, "]"c)
      For Each val As String In arr
        If Not String.IsNullOrEmpty(val.Trim) Then
          gsaLst.Add(val.Trim)
        End If
      Next
      Dim revitLst As New List(Of String)
      Dim arr2 As String() = gsaFormat.Split("["c, "]"c)
      For Each val As String In arr2
        If Not String.IsNullOrEmpty(val.Trim) Then
          revitLst.Add(val.Trim)
        End If
      Next

      If Not arr(0).Trim.ToLower.Equals(Symb.Family.Name.ToLower.Trim) Then
        Return ""
      End If
      Dim template As String = Symb.Name

      template = template.Split(New String() {"_gsa_prop"}, StringSplitOptions.None)(0) & " "
      If String.IsNullOrEmpty(template.Trim) Then
        Return ""
      End If
      Dim valmap As New Dictionary(Of String, Double)
      Dim strVal As String = ""
      Dim indxCount As Integer = 0
      Dim bValueStarted As Boolean = False
      ' Digits and "." are gathered into one number. Each completed number goes to the next
      ' bracket token of the Revit format, counting from token 1, so the mapping is by position,
      ' not by name. For example, family "UC", format "UC[d][b]" and type "300x150" give d=300
      ' and b=150.
      For Each c As String In template
        Dim dvalue As Double = 0
        If Double.TryParse(c, dvalue) OrElse c = "." Then
          bValueStarted = True
          strVal += c
        Else
          If bValueStarted Then
            indxCount = indxCount + 1
            If Not Double.TryParse(strVal, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dvalue) Then
              Return ""
            Else
              ' Too many numbers or a repeated token name throws here, and the catch then
              ' returns an empty string.
              valmap.Add(gsaLst(indxCount), dvalue)
            End If
            bValueStarted = False
            strVal = ""
          End If
        End If
      Next

      Dim lastValue As Double = 0
      If valmap.Count > 0 Then
        lastValue = valmap.ElementAt(valmap.Count - 1).Value
      End If

      ' Parameters in the GSA format that the type name did not supply take the value of the
      ' last entry, but only when that value is positive.
      If lastValue > 0 Then
        For Each rval As String In revitLst
          If Not rval.Equals(revitLst(0)) AndAlso Not rval.Equals("x") AndAlso Not String.IsNullOrEmpty(rval.Trim) AndAlso Not rval.Equals("_") Then
            If Not valmap.ContainsKey(rval) Then
              valmap.Add(rval, lastValue)
            End If
          End If
        Next
      End If
      ' Brackets are dropped and matched tokens become rounded numbers. With the example above,
      ' "STD I [d] [b]" becomes "STD I 300 150".
      For Each str As String In gsaFormat.Split(New [Char]() {"["c, "]"c})
        If valmap.ContainsKey(str) Then
          str = Math.Round(valmap(str)).ToString()
        End If
        gsaString += str
      Next

      gsaString = gsaString.Trim

    Catch ex As Exception
    End Try
    Return gsaString
  End Function
  Public Shared Function MakeRevitAndGSAFormatConsistent(ByRef gsaFormat As String, ByRef revitFormat As String) As Boolean
    'Make both the revit and gsaFormat consistent - same length and parameters count
    Dim gsaFormat_Existing_params As String = ""
    Dim arr2 As String() = gsaFormat.Split("["c, "]"c)
    ' Every non-empty piece after the first is re-wrapped in brackets, including literal text
    ' between parameters. For example, "UC[d]x[b]" yields "[d][x][b]".
    For li As Integer = 1 To arr2.Length - 1
      If Not String.IsNullOrEmpty(arr2(li).Trim) Then
        gsaFormat_Existing_params += "[" & arr2(li) & "]"
      End If
    Next
    Dim revitFormat_Existing_params As String = ""
    Dim arr As String() = revitFormat.Split("["c, "]"c)
    For li As Integer = 1 To arr.Length - 1
      If Not String.IsNullOrEmpty(arr(li).Trim) Then
        revitFormat_Existing_params += "[" & arr(li) & "]"
      End If
    Next

    ' False only when neither format has parameters. When either one has them, the result is
    ' True even if nothing was appended.
    If String.IsNullOrEmpty(gsaFormat_Existing_params) AndAlso String.IsNullOrEmpty(revitFormat_Existing_params) Then
      Return False
    End If

    If String.IsNullOrEmpty(gsaFormat_Existing_params) AndAlso Not String.IsNullOrEmpty(revitFormat_Existing_params) Then
      gsaFormat += revitFormat_Existing_params
    End If

    If Not String.IsNullOrEmpty(gsaFormat_Existing_params) AndAlso String.IsNullOrEmpty(revitFormat_Existing_params) Then
      revitFormat += gsaFormat_Existing_params
    End If
    Return True
  End Function
End Class
