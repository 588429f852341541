Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports System.Windows.Forms
Imports Pellenex.Gsa
Imports Pellenex.Collections
Imports Pellenex.Taskdialog

Partial Public Class RevitUtil

#Region "USER_FUNC: Parameters Access"

  Public Shared Function CreateSharedParameter(ByRef m_revitObj As UIApplication, _
                            ByRef DefGroupName As String, _
                            ByVal pPram As RevitUtil.GSAParameter, _
                            ByVal cCategory As BuiltInCategory, _
                            ByRef bDelIfExist As Boolean, _
                            ByRef strGuid As Guid, _
                            Optional ByVal Visible As Boolean = True, _
                            Optional ByVal Enable As Boolean = True) As Boolean

    ' Returns False when the parameter GUID is already bound to the category or the shared
    ' parameter file cannot be opened. Returns True only after binding.
    If (False.Equals(IsSharedParameterExist(m_revitObj, strGuid, cCategory))) Then

      Dim sPrmName As String = GetNameFromParameter(pPram)
      Dim defFile As DefinitionFile = AccessOrCreateExternalSharedParameterFile(m_revitObj, False)

      If (defFile Is Nothing) Then
        Return False
      End If

      Dim DefGrps As DefinitionGroups = defFile.Groups
      Dim defGrp As DefinitionGroup = Nothing
      defGrp = DefGrps.Item(DefGroupName)

      If (defGrp Is Nothing) Then
        DefGrps.Create(DefGroupName)
        defGrp = DefGrps.Item(DefGroupName)
      End If

      ' An existing definition with the same name is reused as found. Its GUID is not compared
      ' with strGuid.
      Dim def As Definition = defGrp.Definitions.Item(sPrmName)
      If (def Is Nothing) Then

        Dim szPrmCreationOption As New ExternalDefinitionCreationOptions(sPrmName, ParameterType.Text)
        szPrmCreationOption.Visible = Visible
        szPrmCreationOption.GUID = strGuid
        szPrmCreationOption.UserModifiable = Enable
        defGrp.Definitions.Create(szPrmCreationOption)
        def = defGrp.Definitions.Item(sPrmName)

      End If

      'Bind the Parameter to some instance.
      Dim dst As CategorySet = m_revitObj.Application.Create.NewCategorySet
      Dim cat As Category = Nothing
      cat = m_revitObj.ActiveUIDocument.Document.Settings.Categories.Item(cCategory)
      dst.Insert(cat)

      Dim bind As InstanceBinding = m_revitObj.Application.Create.NewInstanceBinding(dst)

      ' Changing ParameterBindings modifies the document, so the caller must have a Revit
      ' transaction open.
      m_revitObj.ActiveUIDocument.Document.ParameterBindings.Insert(def, bind)
      Return True

    End If

    Return False

  End Function

  ''' <summary>
  ''' The funciton will access last saved SharedParameters.txt, 
  ''' and will recreate SharedParameters.txt if the file doesn't exist.
  ''' </summary>
  Private Shared Function AccessOrCreateExternalSharedParameterFile(ByRef m_revitObj As UIApplication, ByRef bDeleteIfExist As Boolean) As Autodesk.Revit.DB.DefinitionFile

    Dim sInstalledFolder As String = Application.ExecutablePath
    Dim strDBSPFilePath As String = IO.Path.GetTempPath()

    ' One fixed file in the temp folder holds every definition this add-in creates.
    strDBSPFilePath += "\GSASharedParameters_10_0_R19.txt"

    'Reset existing SharedParameter file
    If (bDeleteIfExist.Equals(True)) Then

      If (IO.File.Exists(strDBSPFilePath)) Then
        Try
          IO.File.Delete(strDBSPFilePath)
        Catch ex As Exception : End Try
      End If

    End If

    'File creation
    Dim fInfo As New IO.FileInfo(strDBSPFilePath)

    If (fInfo.Exists = False) Then
      ' Close releases the file handle right away so that Revit can open the file below.
      IO.File.Create(strDBSPFilePath).Close()
    End If

    ' This setting applies to the whole Revit session. It replaces whatever shared parameter file
    ' the user had selected.
    m_revitObj.Application.SharedParametersFilename = strDBSPFilePath
    Return m_revitObj.Application.OpenSharedParameterFile() 'Always manages one file only for GSA

  End Function


  Public Shared Function SetParameter(ByVal family As FamilyInstance, ByRef pEnum As GSAParameter, ByRef value As Integer) As Boolean

    Dim szPram As Parameter = family.Parameter(GetUIDFromParameter(pEnum))
    If (szPram IsNot Nothing) Then
      Return szPram.Set(value.ToString())
    End If

  End Function

  Public Shared Function SetParameter(ByVal family As Level, ByRef pEnum As GSAParameter, ByRef value As Integer) As Boolean

    Dim szPram As Parameter = family.Parameter(GetUIDFromParameter(pEnum))
    If (szPram IsNot Nothing) Then
      szPram.Set(value.ToString())
    End If

  End Function

  Public Shared Function SetParameter(ByVal family As Grid, ByRef pEnum As GSAParameter, ByRef value As Integer) As Boolean
    Dim szPram As Parameter = family.Parameter(GetUIDFromParameter(pEnum))
    If (szPram IsNot Nothing) Then
      szPram.Set(value.ToString())
    End If
  End Function

  Public Shared Function GetFamilyInstanceMap(ByRef EleSet As ElementSet) As SortedList(Of Integer, Element)

    Dim sMap As New SortedList(Of Integer, Element)

    For Each szEle As Element In EleSet
      Dim id As Integer = FindGSAID(szEle)
      If (id > 0) Then
        ' Only positive ids are kept. A missing parameter (-1) and non-numeric text (0) are both
        ' dropped. A later element with the same id replaces the earlier one.
        sMap(id) = szEle
      End If
    Next

    Return sMap

  End Function

  Public Shared Function GetGridInstanceMap(ByRef EleSet As ElementSet) As SortedList(Of Integer, Grid)

    Dim sMap As New SortedList(Of Integer, Grid)

    For Each szEle As Element In EleSet

      If (TypeOf (szEle) Is Grid) Then
        Dim gridParam As Parameter = szEle.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Grid_Line))
        If (gridParam IsNot Nothing) Then
          ' Integer.TryParse writes 0 when parsing fails. A non-numeric value therefore gets key 0
          ' here, and the -1 start value never reaches the test below.
          If (gridParam.AsString() IsNot Nothing) Then

            Dim id As Integer = -1
            Integer.TryParse(gridParam.AsString(), id)

            If (id > -1) Then
              ' The first grid with a given id wins, and later duplicates are ignored.
              If (sMap.ContainsKey(id).Equals(False)) Then
                sMap.Add(id, szEle)
              End If
            End If

          End If
        End If
      End If

    Next

    Return sMap

  End Function

  Public Shared Function GetLevelInstanceMap(ByRef EleSet As ElementSet) As SortedList(Of Integer, Level)

    Dim sMap As New SortedList(Of Integer, Level)

    For Each szEle As Element In EleSet

      If (TypeOf (szEle) Is Level) Then
        Dim GridParam As Parameter = szEle.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Grid_Plane))
        If (GridParam IsNot Nothing) Then
          Dim id As Integer = -1
          If (GridParam.AsString() IsNot Nothing) Then
            Integer.TryParse(GridParam.AsString(), id)

            If (id > -1) Then
              ' The first level with a given id wins, and later duplicates are ignored.
              If (sMap.ContainsKey(id).Equals(False)) Then
                sMap.Add(id, szEle)
              End If
            End If
          End If
        End If
      End If

    Next

    Return sMap

  End Function

  Public Shared Function GetLevelID(ByRef e As Level) As Integer

    Dim id As Integer = -1

    Dim Levelparam As Parameter = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Grid_Plane))

    If (Levelparam IsNot Nothing) Then
      If (Levelparam.AsString() IsNot Nothing) Then
        ' This returns -1 when the parameter or its value is missing, and 0 when the text is not a
        ' number.
        Integer.TryParse(Levelparam.AsString(), id)
      End If
    End If

    Return id

  End Function

  Public Shared Function GetGridID(ByRef e As Grid) As Integer

    Dim id As Integer = -1

    Dim gridParam As Parameter = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Grid_Line))

    If (gridParam IsNot Nothing) Then
      ' A null string makes TryParse fail and write 0. So -1 is returned only when the parameter
      ' itself is missing.
      Integer.TryParse(gridParam.AsString(), id)
    End If

    Return id

  End Function

  Public Shared Function SetGSAIDToMemberAndElement(ByRef e As Element, ByRef GSAID As String) As Boolean

    Dim sPrm As Parameter = Nothing
    Dim iRef As Integer = 0

    ' The text is written back in parsed form. For example, "007" is stored as "7".
    If Integer.TryParse(GSAID, iRef).Equals(False) Then
      Return False
    End If

    'Set parameter for elements
    If (TypeOf (e) Is FamilyInstance) Then 'Framing

      Dim eFai As FamilyInstance = e
      ' Any FamilyInstance that is not a beam or brace gets the column parameters.
      If (IsFraming(eFai).Equals(True)) Then
        sPrm = eFai.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Element_Reference_F)) 'Beam or Brace
      Else
        sPrm = eFai.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Element_Reference_C)) 'Column
      End If

      ' The member reference is used only when the element reference parameter is missing on this
      ' instance.
      If (sPrm Is Nothing) Then
        If (IsFraming(eFai).Equals(True)) Then
          sPrm = eFai.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_F)) 'Beam or Brace
        Else
          sPrm = eFai.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_C)) 'Column
        End If
      End If


    ElseIf (TypeOf (e) Is Wall) Then

      Dim eWal As Wall = e
      sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_W)) 'Wall

    ElseIf (TypeOf (e) Is Floor) Then

      Dim eFlo As Floor = e
      sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_S)) 'Floor

    End If

    'Set parameter, if sPram exists.
    If (sPrm IsNot Nothing) Then
      sPrm.Set(iRef.ToString())
    Else 'No member reference
      ' False is also returned for element types other than FamilyInstance, Wall and Floor.
      Return False
    End If

    Return True

  End Function

  Public Shared Function SetSectionDetailTosharedParameter(ByRef e As Element, ByRef symsec As SymbolSection) As Boolean

    ' Retrieve parameter and set it

    Dim sPrm As Parameter = Nothing

    ' Only GsaSecName is checked for Nothing. The method returns True even when no parameter was
    ' found to set.
    If symsec.GsaSecName IsNot Nothing Then

      If (TypeOf (e) Is FamilyInstance) Then 'Framing
        Dim eFai As FamilyInstance = e
        If (IsFraming(eFai).Equals(True)) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_F)) 'Beam or Brace
        Else
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_C)) 'Column
        End If

        If (sPrm IsNot Nothing) Then
          ' Section names and descriptions are stored with "%" turned into spaces.
          sPrm.Set(symsec.GsaSecName.Replace("%", " "))
        End If

        If (IsFraming(eFai).Equals(True)) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Desc_F)) 'Beam or Brace
        Else
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Desc_C)) 'Column
        End If

        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaDesc.Replace("%", " "))
        End If

        If (IsFraming(eFai).Equals(True)) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_F)) 'Beam or Brace
        Else
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_C)) 'Column
        End If

        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaSecNum.ToString())
        End If

        If (IsFraming(eFai).Equals(True)) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_F)) 'Beam or Brace
        Else
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_C)) 'Column
        End If

        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.uid)
        End If

      ElseIf (TypeOf (e) Is Wall) Then

        Dim eWal As Wall = e
        sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_W)) 'Wall
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaSecName.Replace("%", " "))
        End If

        sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_W)) 'Wall
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaSecNum.ToString())
        End If

        sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_W)) 'Wall
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.uid)
        End If

      ElseIf (TypeOf (e) Is Floor) Then

        Dim eFlo As Floor = e
        sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_S)) 'Floor
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaSecName.Replace("%", " "))
        End If

        sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_S)) 'Floor
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.GsaSecNum.ToString())
        End If

        sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_S)) 'Floor
        If (sPrm IsNot Nothing) Then
          sPrm.Set(symsec.uid)
        End If

      End If
    End If

    Return True

  End Function

  Public Shared Function FindGSASectionUID(ByRef e As Element) As String

    Dim sPrm As Parameter = Nothing

    If (TypeOf (e) Is FamilyInstance) Then 'Framing

      Dim eFai As FamilyInstance = e

      If (IsFraming(eFai)) Then
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_F)) 'Beam or Brace
      Else
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_C)) 'Column
      End If

    ElseIf (TypeOf e Is Autodesk.Revit.DB.Wall) Then

      Dim eWal As Wall = e
      sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_W))

    ElseIf (TypeOf e Is Autodesk.Revit.DB.Floor) Then

      Dim eFlo As Floor = e
      sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_UniqueID_S))

    End If

    If (sPrm IsNot Nothing) Then
      Return sPrm.AsString()
    Else
      Return ""
    End If

  End Function

  Public Shared Function FindGSASectionName(ByRef e As Element) As String

    Dim sPrm As Parameter = Nothing

    If (TypeOf (e) Is FamilyInstance) Then 'Framing

      Dim eFai As FamilyInstance = e

      If IsFraming(eFai) Then
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_F)) 'Beam or Brace
      Else
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_C)) 'Column
      End If

    ElseIf (TypeOf (e) Is Wall) Then

      Dim eWal As Wall = e
      sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_W))

    ElseIf (TypeOf (e) Is Floor) Then

      Dim eFlo As Floor = e
      sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Name_S))

    End If

    If (sPrm IsNot Nothing) Then
      Return sPrm.AsString()
    Else
      Return ""
    End If

  End Function

  Public Shared Function FindGSASectionDesc(ByRef e As Element) As String

    Dim sPrm As Parameter = Nothing
    If (TypeOf (e) Is FamilyInstance) Then 'Framing
      Dim eFai As FamilyInstance = e

      If IsFraming(eFai) Then
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Desc_F)) 'Beam or Brace
      Else
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Desc_C)) 'Column
      End If

    End If

    ' Only FamilyInstances carry a description parameter here, so walls and floors always return
    ' "".
    If (sPrm IsNot Nothing) Then
      Return sPrm.AsString()
    Else
      Return ""
    End If

  End Function

  Public Shared Function FindGSASectionRefrence(ByRef e As Element) As Integer

    Dim sPrm As Parameter = Nothing
    If (TypeOf (e) Is FamilyInstance) Then 'Framing
      Dim eFai As FamilyInstance = e

      If (IsFraming(eFai)) Then
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_F)) 'Beam or Brace
      Else
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_C)) 'Column
      End If

    ElseIf (TypeOf (e) Is Wall) Then

      Dim eWal As Wall = e
      sPrm = eWal.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_W))

    ElseIf (TypeOf (e) Is Floor) Then

      Dim eFlo As Floor = e
      sPrm = eFlo.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Section_Ref_S))

    End If

    Dim iSecNum As Integer = -1

    ' The result is -1 if the parameter is missing and 0 if its text is not a number.
    If (sPrm IsNot Nothing) Then
      Integer.TryParse(sPrm.AsString(), iSecNum)
    End If

    Return (iSecNum)

  End Function

  Public Shared Function FindGSAID(ByRef e As Element) As Integer

    Dim sPrm As Parameter = Nothing
    Dim iID As Integer = -1

    If (TypeOf (e) Is FamilyInstance) Then 'Framing

      Dim eFai As FamilyInstance = e

      ' Only beams, braces and columns are read. Any other structural type returns -1, unlike
      ' IsFraming's else branch, which treats everything else as a column.
      If (StructuralType.Beam = eFai.StructuralType) Or (StructuralType.Brace = eFai.StructuralType) Then

        ' Here the member reference is tried before the element reference.
        ' SetGSAIDToMemberAndElement uses the opposite order.
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_F)) 'Beam or Brace
        If (sPrm Is Nothing) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Element_Reference_F)) 'Beam or Brace
        End If

      ElseIf (StructuralType.Column = eFai.StructuralType) Then
        sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_C)) 'Column
        If (sPrm Is Nothing) Then
          sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Element_Reference_C)) 'Column
        End If
      End If

    ElseIf (TypeOf (e) Is Floor) Then

      sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_S)) 'Floor

    ElseIf (TypeOf (e) Is Wall) Then

      sPrm = e.Parameter(RevitUtil.GetUIDFromParameter(GSAParameter.GSA_Member_Reference_W)) 'Wall

    End If

    If (sPrm IsNot Nothing) Then
      ' The result is -1 if no parameter was found and 0 if its text is not a number.
      Integer.TryParse(sPrm.AsString(), iID)
    End If

    Return (iID)

  End Function

  Public Shared Function GetRealDesc(ByRef sDec As String) As String

    If sDec Is Nothing Then
      Return ("")
    End If

    Dim a() As String = Nothing
    ' The text is split on both "%" and space, and empty pieces are dropped. For example,
    ' "CAT%A%B%C" gives "CAT A B".
    a = sDec.Split(New Char() {"%"c, " "c}, StringSplitOptions.RemoveEmptyEntries)

    If a.Length > 2 AndAlso Object.Equals(a.GetValue(0), "CAT") Then

      Return a(0) + " " + a(1) + " " + a(2)
    Else
      ' Input that does not start with "CAT", or that has fewer than three pieces, is returned
      ' unchanged, including any "%".
      Return sDec
    End If
  End Function

  Public Shared Function IsStructural(ByVal Instance As FamilyInstance) As Boolean

    If (StructuralType.Beam = Instance.StructuralType) Or (StructuralType.Brace = Instance.StructuralType) _
      Or (StructuralType.Column = Instance.StructuralType) Then

      Return True
    Else

      Return False

    End If

  End Function

  Public Shared Function IsFraming(ByVal Instance As FamilyInstance) As Boolean

    If (StructuralType.Beam = Instance.StructuralType) Or (StructuralType.Brace = Instance.StructuralType) Then

      Return True
    Else

      Return False

    End If

  End Function

  Public Shared Function IsColumn(ByVal Instance As FamilyInstance) As Boolean

    If (StructuralType.Column = Instance.StructuralType) Then

      Return True
    Else

      Return False

    End If

  End Function

  Public Shared Function IsSectionNumberExist(ByVal iSecNum As Integer, ByVal SecRef As List(Of Integer)) As Boolean
    'Check symbol hass been created in the RevitUtil.m_SymbolSecNumList

    If SecRef.Contains(iSecNum) Then
      Return (True)
    End If

    Return (False)

  End Function

  Public Shared Function IsSectionNumberExist(ByVal isecNum As Integer, ByVal secMap As SortedList(Of Integer, SymbolSection)) As Boolean

    'Check Section number hass been created in the RevitUtil.m_SymbolSecMap

    Dim bExit As Boolean = False

    For Each step4kvp As KeyValuePair(Of Integer, SymbolSection) In secMap
      If (step4kvp.Value.GsaSecNum.Equals(isecNum)) Then
        bExit = True
      End If
    Next

    Return bExit

  End Function

  Public Shared Function IsSectionNumberExist(ByVal StrUid As String, ByVal SymbolUidToSecNum As SortedList(Of String, Integer)) As Boolean
    'Check Section number hass been created in the RevitUtil.m_SymbolSecMap
    Dim tmp1 As Integer = -1
    ' TryGetValue leaves 0 when the uid is missing. So a missing uid, and also a stored 0 or a
    ' negative number, all count as not existing.
    SymbolUidToSecNum.TryGetValue(StrUid, tmp1)


    If (tmp1 > 0) Then
      Return (True)
    End If

    Return (False)

  End Function

  Public Shared Function FindSectionNumber(ByVal isecNum As Integer, ByVal secMap As SortedList(Of Integer, SymbolSection)) As List(Of SymbolSection)

    Dim tmpListSymbolSection As New List(Of SymbolSection)()

    For Each step4kvp As KeyValuePair(Of Integer, SymbolSection) In secMap
      Dim xttt As SymbolSection = step4kvp.Value


      If (xttt.GsaSecNum.Equals(isecNum)) Then

        tmpListSymbolSection.Add(xttt)
      End If
    Next

    Return tmpListSymbolSection

  End Function

  ''' <summary>
  ''' Gives each duplicated section number a new value. The search starts from the smallest number
  ''' in the map and only ever counts upward, so new numbers are never below that minimum. The entry
  ''' being visited is the one renumbered, not the others that share its number. Example: with
  ''' numbers 3, 3 and 5, the first entry numbered 3 becomes 4 and the second keeps 3. Map keys are
  ''' left as they are, and SymbolUidToSecNum is updated to match. An empty map changes nothing.
  ''' </summary>
  Public Shared Function EditSectionMap(ByRef secMap As SortedList(Of Integer, SymbolSection), ByRef SymbolUidToSecNum As SortedList(Of String, Integer)) As Boolean
    Dim tmp As Integer = 1000000000

    For Each tpm As KeyValuePair(Of Integer, SymbolSection) In secMap
      Dim stp As SymbolSection = tpm.Value
      If (stp.GsaSecNum < tmp) Then
        tmp = stp.GsaSecNum
      End If

    Next

    Dim ListSymbol As List(Of SymbolSection) = New List(Of SymbolSection)

    For Each step4kvp As KeyValuePair(Of Integer, SymbolSection) In secMap

      Dim xttt As SymbolSection = step4kvp.Value


      ListSymbol.Clear()
      ListSymbol = FindSectionNumber(xttt.GsaSecNum, secMap)
      ' ListSymbol was captured before renumbering. So an entry that shares its number with two
      ' others is renumbered twice, and only the second value stays.
      For i As Integer = 0 To ListSymbol.Count - 1
        If (xttt.Equals(ListSymbol(i))) Then
          Continue For
        End If

        ' Each check scans every value in the map, so this loop costs one full pass per candidate
        ' number.
        While IsSectionNumberExist(tmp, secMap)
          tmp = tmp + 1
        End While

        xttt.GsaSecNum = tmp

        SymbolUidToSecNum(xttt.uid) = xttt.GsaSecNum
      Next

    Next

  End Function

  ''' <summary>
  ''' Multiplicity is not compared. For example, {1, 1, 2} and {1, 2, 2} are reported as equal,
  ''' because the counts match and every item of List1 is found in List2.
  ''' </summary>
  Public Shared Function CompareList(ByVal List1 As List(Of Integer), ByVal List2 As List(Of Integer)) As Boolean

    If (Not List1.Count = List2.Count) Then
      Return (False)
    End If

    For ii As Integer = 0 To List1.Count - 1

      If (Not List2.Contains(List1.Item(ii))) Then
        Return (False)
      End If
    Next

    Return (True)
  End Function
#End Region


End Class
