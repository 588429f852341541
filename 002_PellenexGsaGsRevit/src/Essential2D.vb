''' <summary>
''' Carries a model element with its topology text, id and GSA member type.
''' </summary>
Public Class Essential2D
    Public symbol As Autodesk.Revit.DB.Element
    Public topo As String
    Public id As Integer
    Public mtype As DotNetHelpers.GsaComUtil.MembType
    Public Sub New(ByVal _symbol As Autodesk.Revit.DB.Element, _topo As String, _id As Integer, _mtype As DotNetHelpers.GsaComUtil.MembType)
        symbol = _symbol
        topo = _topo
        id = _id
        mtype = _mtype
    End Sub
End Class
