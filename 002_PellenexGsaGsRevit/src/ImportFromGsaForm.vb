Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Pellenex.Gsa.DotNetHelpers
Imports Pellenex.Gsa
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ImportFromGsaForm
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Only the managed container is released here, and only on an explicit Dispose call; on
		' the finalizer path (disposing False) other managed objects may already be finalized and
		' must not be touched. components stays Nothing when no component on the form needed a
		' container, hence the null check.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' The base call runs whether or not components existed, so the form's window handle and
		' controls are always released.
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' WithEvents fields let Handles clauses bind to these controls. Assigning a different instance
	''' to one of these fields moves its Handles-bound handlers to the new object, and assigning
	''' Nothing detaches them.
	''' </summary>
	Friend WithEvents GroupBox_ImportFrom As System.Windows.Forms.GroupBox

	''' <summary>
	''' Boolean fields start as False, so this reads False until some code sets it explicitly.
	''' </summary>
	Public bImportOk As Boolean
	Public bImportFraming As Boolean
	''' <summary>
	''' Unlike BackgroundWorker1 this field is not declared WithEvents, so no Handles clause can
	''' bind to it; any DoWork or RunWorkerCompleted handlers for it have to be attached with
	''' AddHandler.
	''' </summary>
	Private bw As BackgroundWorker

	Public m_gsaObj As GsaComUtil
	Public m_revitObj As UIApplication
	''' <summary>
	''' Each key appears at most once. A second Add with the same string throws instead of
	''' overwriting, so a repeated name needs a ContainsKey check or an indexer assignment.
	''' </summary>
	Public m_listLoadedFramingSymbols As SortedList(Of String, String)
	Public m_listLoadedColumnSymbols As SortedList(Of String, String)
	Public m_listLoadedFloorSymbols As SortedList(Of String, String)
	Public m_listLoadedWallSymbols As SortedList(Of String, String)
	''' <summary>
	''' These integer-keyed maps enumerate in ascending key order whatever the insertion order. Add
	''' throws ArgumentException on a key already present, while assigning through the indexer
	''' replaces the existing entry.
	''' </summary>
	Public m_newSections As SortedList(Of Integer, SymbolSection)
	''' <summary>
	''' These strings are Nothing, not empty, until assigned.
	''' </summary>
	Public m_FloorFamilyGuid As String
	Public m_WallFamilyGuid As String
	Public m_HighLevelDataTable As DataTable
	Public m_listGSALists As SortedList(Of String, Integer)
	''' <summary>
	''' Unlike the sorted maps above, these lists keep insertion order and accept duplicate numbers,
	''' so the same id can be listed twice.
	''' </summary>
	Public m_listEntities As List(Of Integer)
	Public m_listEntities2D As List(Of Integer)
	''' <summary>
	''' The integer counters start at zero.
	''' </summary>
	Public m_iCount As Integer
	Public m_bOverRide As Boolean
	Public m_iColMapCount As Integer
	Public m_iFramingMapCount As Integer

	''' <summary>
	''' Nothing until set. String methods called on it before then throw, whereas
	''' String.IsNullOrEmpty handles both the unset and the empty case.
	''' </summary>
	Public m_sGsaFileName As String
	Public m_sLogFileName As String

	Public m_bUpdate As Boolean


End Class
