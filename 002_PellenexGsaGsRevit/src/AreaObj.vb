''' <summary>
''' Holds an area's outline curves, node coordinate arrays, area type and 2D property number.
''' Setters store values unchecked, and the integers default to 0.
''' </summary>
Public Class AreaObj
    Public Property CurveArr() As Autodesk.Revit.DB.CurveArray
        Get
            Return _curvearr
        End Get
        Set(value As Autodesk.Revit.DB.CurveArray)
            _curvearr = value
        End Set
    End Property
    Public Property ListNode() As List(Of Double())
        Get
            Return _ListNode
        End Get
        Set(value As List(Of Double()))
            _ListNode = value
        End Set
    End Property
    Public Property AreaType() As Integer
        Get
            Return _Aretype
        End Get
        Set(value As Integer)
            _Aretype = value
        End Set
    End Property
    Public Property Prop2D() As Integer
        Get
            Return _2dprop
        End Get
        Set(value As Integer)
            _2dprop = value
        End Set
    End Property
    Dim _curvearr As Autodesk.Revit.DB.CurveArray
    Dim _ListNode As List(Of Double())
    Dim _Aretype As Integer
    Dim _2dprop As Integer

End Class
