Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Pellenex.Gsa.DotNetHelpers
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Partial Public Class RevitUtil

	''' <summary>
	''' Elevations closer than tol compare as equal, so sorted or keyed collections treat
	''' near-identical levels as one.
	''' </summary>
	Private Class ElevationComparerHelper
		Implements IComparer(Of Double)

		Private Const tol As Double = 0.0032808399

		Public Function Compare(x As Double, y As Double) As Integer Implements IComparer(Of Double).Compare
			' With tol = 0.0032808399, 10.0 and 10.002 return 0, while 10.0 and 10.01 return -1.
			If Utils.IsApproxEqual(x, y, tol) Then
				Return 0
			End If

			Return If((x < y), -1, 1)
		End Function
	End Class

	''' <summary>
	''' Returns Nothing when the element is Nothing, has no analytical model, or its model is not a
	''' single curve.
	''' </summary>
	Public Shared Function GetAnalyticalCurve(element As FamilyInstance) As Curve

		Dim curve As Curve = Nothing

		If element IsNot Nothing Then

			Dim analyticalModel As [Structure].AnalyticalModel = element.GetAnalyticalModel()

			If analyticalModel IsNot Nothing AndAlso
				 analyticalModel.IsSingleCurve() Then

				curve = analyticalModel.GetCurve()

			End If

		End If

		Return curve

	End Function

	''' <summary>
	''' Returns Nothing when the element is Nothing or has no analytical model.
	''' </summary>
	Public Shared Function GetAnalyticalGeometry(element As Element, opt As Options) As GeometryElement

		Dim retGeometry As GeometryElement = Nothing

		If element IsNot Nothing Then
			Dim analyticalModel As [Structure].AnalyticalModel = element.GetAnalyticalModel()

			If analyticalModel IsNot Nothing Then
				retGeometry = analyticalModel.Geometry(opt)
			End If

		End If

		Return retGeometry

	End Function

	Public Shared Function AnalyticalModelExist(element As Element) As Boolean
		Dim bResult As Boolean
		If element IsNot Nothing Then
			Dim analyticalmodel As [Structure].AnalyticalModel = element.GetAnalyticalModel()
			If analyticalmodel Is Nothing Then
				bResult = False
			Else
				bResult = True
			End If

		Else
			bResult = False
		End If
		Return bResult
	End Function

	Public Enum GSAParameter
		GSA_Element_Reference_F
		GSA_Element_Reference_C
		GSA_Member_Reference_F
		GSA_Member_Reference_C
		GSA_Member_Reference_W
		GSA_Member_Reference_S
		GSA_Section_Name_F
		GSA_Section_Name_C
		GSA_Section_Name_W
		GSA_Section_Name_S
		GSA_Section_Desc_F
		GSA_Section_Desc_C
		GSA_Section_Ref_C
		GSA_Section_Ref_F
		GSA_Section_Ref_W
		GSA_Section_Ref_S
		GSA_Section_UniqueID_F
		GSA_Section_UniqueID_C
		GSA_Section_UniqueID_W
		GSA_Section_UniqueID_S
		GSA_Grid_Line
		GSA_Grid_Plane
	End Enum

	Public Enum MaterialType
		Generic
		Concrete
		Steel
	End Enum


	''' <summary>
	''' The parameter is read from the analytical model, not the element itself, and is Nothing when
	''' no analytical model exists.
	''' </summary>
	Public Shared Function GetAnalyticalParameter(element As Element, parameterId As BuiltInParameter) As Parameter

		Dim parameter As Parameter = Nothing

		If element IsNot Nothing Then

			Dim analyticalModel As [Structure].AnalyticalModel = element.GetAnalyticalModel()

			If analyticalModel IsNot Nothing Then

				parameter = analyticalModel.Parameter(parameterId)

			End If

		End If

		Return parameter

	End Function

	Public Shared Function AnalyticalElementExist(element As FamilyInstance) As Boolean
		Dim bResult As Boolean
		If element IsNot Nothing Then
			Dim analyticalmodel As [Structure].AnalyticalModel = element.GetAnalyticalModel()
			If analyticalmodel Is Nothing Then
				bResult = False
			Else
				bResult = True
			End If

		Else
			bResult = False
		End If
		Return bResult
	End Function

	''' <summary>
	''' e must not be Nothing. If the element has no Mark parameter the name is silently not set.
	''' </summary>
	Public Shared Sub SetElementName(e As Element, sName As String)
		Dim ap As Parameter = e.Parameter(BuiltInParameter.ALL_MODEL_MARK)
		If ap IsNot Nothing Then
			ap.[Set](sName)
		End If
	End Sub

End Class

''' <summary>
''' Manual transaction mode means the command must open its own Transaction, as Execute does below.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)>
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.NoCommandData)>
Public Class UpdateFromGsa
	Implements IExternalCommand

	Private Const CommandName As String = "Update from Pellenex GSA"
	Public m_bDo As Boolean = False
	Public m_strV As String
	Public m_strI As String
	Public m_strH As String
	Public m_bMemberType As Boolean
	Public m_sGsaFileName As String = ""
	Public m_sLogFileName As String = ""
	Public m_MapUsingSharedParam As Boolean = True
	Public m_bDelete As Boolean = True
	Public m_bSharedID As Boolean = True
	Public m_revitObj As UIApplication = Nothing

	Public m_bNoOffset As Boolean = True    ' If import system lines same as Revit analytical lines and not offset use the analytical line
	Public m_bAlign As Boolean = False      ' User option - align offset lines to Revit analytical line direction
	Public m_blevel As Boolean = True
	Public m_bframe As Boolean = True
	Public m_bwall As Boolean = True
	Public m_bslab As Boolean = True
	Public m_bgrid As Boolean = True

	Public m_bProp As Boolean = True


	Public Function Execute(
	ByVal commandData As ExternalCommandData,
	ByRef message As String,
	ByVal elements As ElementSet) As Result _
	Implements IExternalCommand.Execute

		m_revitObj = commandData.Application
		' The Using block disposes the transaction on every exit, so the cancel returns leave
		' nothing committed.
		Using t As New Transaction(m_revitObj.ActiveUIDocument.Document, "Update From GSA")
			t.Start()

			' The user confirms before any path is derived or any dialog opens, so answering No
			' changes nothing.
			Dim answer As DialogResult = MessageBox.Show("This operation will modify the GSA file to write synchronisation data. Do you wish to continue?", "Warning", MessageBoxButtons.YesNo)
			If (DialogResult.No = answer) Then
				Return Result.Cancelled
			End If

			m_sGsaFileName = Utils.ChangeFileExt(m_revitObj.ActiveUIDocument.Document.PathName, "gwb")
			' The log name is taken from the GSA name rather than the document, so both files
			' always share one base path.
			m_sLogFileName = Utils.ChangeFileExt(m_sGsaFileName, "rtf")

			Dim frm As New ImportFromGsaForm(True)
			frm.m_revitObj = m_revitObj
			frm.ShowDialog()

			If (frm.DialogResult <> Windows.Forms.DialogResult.OK) Then
				Return Result.Cancelled
			End If

			Dim formImportFromGsaLog As New ImportFromGsaLogForm(m_revitObj, frm)

			formImportFromGsaLog.ShowDialog()

			' Commit runs only after the log dialog closes, so any document change made while it
			' was open goes into this single transaction.
			t.Commit()
		End Using

		Return Result.Succeeded

	End Function

End Class


Public Class SecInfoToUpdate
	Public revitSectionName As String
	Public gsaSectionName As String
	Public record As String
End Class

Public Enum FramingType
	BeamOnly
	BraceOnly
	HorizontalBeam_NonHorizontalBrace
End Enum

Public Class SymbolSection
	''' <summary>
	''' Starts at -1 rather than the enum default, so an unassigned material is distinguishable from
	''' the first member.
	''' </summary>
	Public SecMat As Pellenex.Gsa.DotNetHelpers.GsaComUtil.MembMat = CType(-1, Pellenex.Gsa.DotNetHelpers.GsaComUtil.MembMat)
	Public SymbolName As String = "<Unmapped>"
	Public FamilyName As String = ""
	Public uid As String = ""
	Public RvtMatID As String = ""
	Public GsaSecName As String = ""
	Public GsaDesc As String = ""
	Public Usage As Pellenex.Gsa.DotNetHelpers.GsaComUtil.SectionUsage
	Public GsaSecNum As Integer = 0
	Public b2D As Boolean = False
	Public thick As Double
	Public sync As Boolean
	Public action As String = ""
	Public justification As String = "CENTROID"
	Public newlyImported As Boolean = False

	Public Sub New()
		sync = False
	End Sub

	Public Sub New(ByVal secName As String, Optional ByVal secDesc As String = "")
		GsaSecName = secName
		GsaDesc = secDesc
		sync = False
	End Sub

	Public Sub New(ByVal InParam As SymbolSection)
		GsaSecName = InParam.GsaSecName
		GsaDesc = InParam.GsaDesc
		sync = InParam.sync
		SymbolName = InParam.SymbolName
		FamilyName = InParam.FamilyName
		uid = InParam.uid
		RvtMatID = InParam.RvtMatID
		Usage = InParam.Usage
		GsaSecNum = InParam.GsaSecNum
		b2D = InParam.b2D
		thick = InParam.thick
		action = InParam.action
		thick = InParam.thick
		SecMat = InParam.SecMat
		justification = InParam.justification
	End Sub

End Class


''' <summary>
''' Pairs a rotation angle beta with the element number it applies to.
''' </summary>
Public Class RotationParameter
	' new class to handle rotations of elements having offsets in GSA (clashing local axes)
	Public beta As Double = 0.0
	Public elementNo As Integer = 0

	Public Sub New()
		Me.beta = 0.0
		Me.elementNo = 0
	End Sub

	Public Sub New(ByVal betaIn As Double, ByVal elementNoIn As Integer)
		beta = betaIn
		elementNo = elementNoIn
	End Sub

End Class

''' <summary>
''' lineRefs is an untyped ArrayList, so callers must cast each entry when reading it.
''' </summary>
Public Class NodeLines
	' New class containing an array of line references of a node
	Public lineRefs As New ArrayList()
End Class
