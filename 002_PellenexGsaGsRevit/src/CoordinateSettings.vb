Imports Autodesk.Revit.DB

Public Class CoordinateSettings
    Public _pt1GSA As XYZ
    Public _pt1Revit As XYZ
    Public _pt2GSA As XYZ
    Public _pt2Revit As XYZ
    Public _Tolerance As Double = 0.01
    Public _RotationAngle As Double = 0
    Public Sub New(ByRef pt1GSA As XYZ, ByRef pt2GSA As XYZ, ByRef pt1Revit As XYZ, ByRef pt2Revit As XYZ, ByRef tol As Double, ByRef dRotangle As Double)
        InitializeComponent()
        txtX1.Text = pt1GSA.X.ToString
        txtY1.Text = pt1GSA.Y.ToString
        txtZ1.Text = pt1GSA.Z.ToString
        txtX2.Text = pt2GSA.X.ToString
        txtY2.Text = pt2GSA.Y.ToString
        txtZ2.Text = pt2GSA.Z.ToString
        txtX1R.Text = pt1Revit.X.ToString
        txtY1R.Text = pt1Revit.Y.ToString
        txtZ1R.Text = pt1Revit.Z.ToString
        txtX2R.Text = pt2Revit.X.ToString
        txtY2R.Text = pt2Revit.Y.ToString
        txtZ2R.Text = pt2Revit.Z.ToString

        ' tol is passed ByRef, so the caller's value is rounded too, e.g. 0.01234 becomes 0.012.
        tol = Math.Round(tol, 3)
        txtTolerance.Text = tol.ToString

        txtRotationangle.Text = ""
        ' A zero or negative angle leaves the box empty.
        If dRotangle > 0 Then
            txtRotationangle.Text = dRotangle.ToString()
        End If

        _pt1GSA = pt1GSA
        _pt2GSA = pt2GSA
        _pt1Revit = pt1Revit
        _pt2Revit = pt2Revit
        _RotationAngle = dRotangle

    End Sub

    ''' <summary>
    ''' Stops at the first box that fails to parse. Fields already set before that point keep their
    ''' new values.
    ''' </summary>
    Private Function RetriveValue() As Boolean
        Dim xVal As Double = 0
        Dim yVal As Double = 0
        Dim zVal As Double = 0

        If rbAngle.Checked Then
            If Not ParseDouble(txtRotationangle.Text, _RotationAngle) Then
                Return False
            End If
        End If

        If Not ParseDouble(txtX1.Text, xVal) Then Return False
        If Not ParseDouble(txtY1.Text, yVal) Then Return False
        If Not ParseDouble(txtZ1.Text, zVal) Then Return False

        _pt1GSA = New XYZ(xVal, yVal, zVal)
        ' With a given angle the second points are not read and are set to the origin.
        If rbAngle.Checked Then
            _pt2GSA = New XYZ(0, 0, 0)
        Else
            If Not ParseDouble(txtX2.Text, xVal) Then Return False
            If Not ParseDouble(txtY2.Text, yVal) Then Return False
            If Not ParseDouble(txtZ2.Text, zVal) Then Return False
            _pt2GSA = New XYZ(xVal, yVal, zVal)
        End If

        If Not ParseDouble(txtX1R.Text, xVal) Then Return False
        If Not ParseDouble(txtY1R.Text, yVal) Then Return False
        If Not ParseDouble(txtZ1R.Text, zVal) Then Return False

        _pt1Revit = New XYZ(xVal, yVal, zVal)
        If rbAngle.Checked Then
            _pt2Revit = New XYZ(0, 0, 0)
        Else
            If Not ParseDouble(txtX2R.Text, xVal) Then Return False
            If Not ParseDouble(txtY2R.Text, yVal) Then Return False
            If Not ParseDouble(txtZ2R.Text, zVal) Then Return False
            _pt2Revit = New XYZ(xVal, yVal, zVal)
        End If

        ' zVal is reused here for the tolerance.
        If Not ParseDouble(txtTolerance.Text, zVal) Then Return False
        _Tolerance = zVal
        Return True
    End Function
    Public Function ParseDouble(ByVal str As String, ByRef Val As Double) As Boolean
        Return RevitUtil.ParseDouble(str, Val)
    End Function


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not RetriveValue() Then
            ' Button1 closes the dialog with OK by default, so this keeps the dialog open while
            ' any entry fails to parse.
            DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            ' Switching back to a given angle starts from an empty box.
            _RotationAngle = 0.0
            txtRotationangle.Text = ""
        End If
    End Sub

End Class
