<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CoordinateSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtTolerance = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtZ2R = New System.Windows.Forms.TextBox()
        Me.txtZ1R = New System.Windows.Forms.TextBox()
        Me.txtY2R = New System.Windows.Forms.TextBox()
        Me.txtY1R = New System.Windows.Forms.TextBox()
        Me.txtX2R = New System.Windows.Forms.TextBox()
        Me.txtX1R = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtZ2 = New System.Windows.Forms.TextBox()
        Me.txtZ1 = New System.Windows.Forms.TextBox()
        Me.txtY2 = New System.Windows.Forms.TextBox()
        Me.txtY1 = New System.Windows.Forms.TextBox()
        Me.txtX2 = New System.Windows.Forms.TextBox()
        Me.txtX1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpTranslation = New System.Windows.Forms.GroupBox()
        Me.grpRotation = New System.Windows.Forms.GroupBox()
        Me.rbAngle = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtRotationangle = New System.Windows.Forms.TextBox()
        Me.lblRotationangle = New System.Windows.Forms.Label()
        Me.grpTranslation.SuspendLayout()
        Me.grpRotation.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(452, 536)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 32)
        Me.Button2.TabIndex = 53
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(362, 536)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 32)
        Me.Button1.TabIndex = 52
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtTolerance
        '
        Me.txtTolerance.Location = New System.Drawing.Point(383, 6)
        Me.txtTolerance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTolerance.Name = "txtTolerance"
        Me.txtTolerance.Size = New System.Drawing.Size(96, 26)
        Me.txtTolerance.TabIndex = 51
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(288, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 20)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Tolerance"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(36, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(175, 20)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "[Input in SI unit (meter)]"
        '
        'txtZ2R
        '
        Me.txtZ2R.Location = New System.Drawing.Point(343, 166)
        Me.txtZ2R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtZ2R.Name = "txtZ2R"
        Me.txtZ2R.Size = New System.Drawing.Size(96, 26)
        Me.txtZ2R.TabIndex = 48
        '
        'txtZ1R
        '
        Me.txtZ1R.Location = New System.Drawing.Point(344, 151)
        Me.txtZ1R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtZ1R.Name = "txtZ1R"
        Me.txtZ1R.Size = New System.Drawing.Size(96, 26)
        Me.txtZ1R.TabIndex = 47
        '
        'txtY2R
        '
        Me.txtY2R.Location = New System.Drawing.Point(343, 118)
        Me.txtY2R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtY2R.Name = "txtY2R"
        Me.txtY2R.Size = New System.Drawing.Size(96, 26)
        Me.txtY2R.TabIndex = 46
        '
        'txtY1R
        '
        Me.txtY1R.Location = New System.Drawing.Point(344, 103)
        Me.txtY1R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtY1R.Name = "txtY1R"
        Me.txtY1R.Size = New System.Drawing.Size(96, 26)
        Me.txtY1R.TabIndex = 45
        '
        'txtX2R
        '
        Me.txtX2R.Location = New System.Drawing.Point(343, 72)
        Me.txtX2R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtX2R.Name = "txtX2R"
        Me.txtX2R.Size = New System.Drawing.Size(96, 26)
        Me.txtX2R.TabIndex = 44
        '
        'txtX1R
        '
        Me.txtX1R.Location = New System.Drawing.Point(344, 57)
        Me.txtX1R.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtX1R.Name = "txtX1R"
        Me.txtX1R.Size = New System.Drawing.Size(96, 26)
        Me.txtX1R.TabIndex = 43
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(55, 169)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 20)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Z"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(55, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 20)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Y"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(55, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 20)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "X"
        '
        'txtZ2
        '
        Me.txtZ2.Location = New System.Drawing.Point(126, 163)
        Me.txtZ2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtZ2.Name = "txtZ2"
        Me.txtZ2.Size = New System.Drawing.Size(96, 26)
        Me.txtZ2.TabIndex = 39
        '
        'txtZ1
        '
        Me.txtZ1.Location = New System.Drawing.Point(127, 153)
        Me.txtZ1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtZ1.Name = "txtZ1"
        Me.txtZ1.Size = New System.Drawing.Size(96, 26)
        Me.txtZ1.TabIndex = 38
        '
        'txtY2
        '
        Me.txtY2.Location = New System.Drawing.Point(126, 116)
        Me.txtY2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtY2.Name = "txtY2"
        Me.txtY2.Size = New System.Drawing.Size(96, 26)
        Me.txtY2.TabIndex = 37
        '
        'txtY1
        '
        Me.txtY1.Location = New System.Drawing.Point(127, 106)
        Me.txtY1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtY1.Name = "txtY1"
        Me.txtY1.Size = New System.Drawing.Size(96, 26)
        Me.txtY1.TabIndex = 36
        '
        'txtX2
        '
        Me.txtX2.Location = New System.Drawing.Point(126, 69)
        Me.txtX2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtX2.Name = "txtX2"
        Me.txtX2.Size = New System.Drawing.Size(96, 26)
        Me.txtX2.TabIndex = 35
        '
        'txtX1
        '
        Me.txtX1.Location = New System.Drawing.Point(127, 59)
        Me.txtX1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtX1.Name = "txtX1"
        Me.txtX1.Size = New System.Drawing.Size(96, 26)
        Me.txtX1.TabIndex = 34
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(56, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 20)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Z"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(56, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 20)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Y"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(56, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 20)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(123, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(362, 20)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "GSA point(2) <----------------> Equivalent Revit Point"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(124, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(347, 20)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "GSA point  <----------------> Equivalent Revit Point"
        '
        'grpTranslation
        '
        Me.grpTranslation.Controls.Add(Me.Label1)
        Me.grpTranslation.Controls.Add(Me.Label5)
        Me.grpTranslation.Controls.Add(Me.Label6)
        Me.grpTranslation.Controls.Add(Me.Label7)
        Me.grpTranslation.Controls.Add(Me.txtX1)
        Me.grpTranslation.Controls.Add(Me.txtY1)
        Me.grpTranslation.Controls.Add(Me.txtZ1R)
        Me.grpTranslation.Controls.Add(Me.txtZ1)
        Me.grpTranslation.Controls.Add(Me.txtX1R)
        Me.grpTranslation.Controls.Add(Me.txtY1R)
        Me.grpTranslation.Location = New System.Drawing.Point(40, 41)
        Me.grpTranslation.Name = "grpTranslation"
        Me.grpTranslation.Size = New System.Drawing.Size(496, 194)
        Me.grpTranslation.TabIndex = 54
        Me.grpTranslation.TabStop = False
        Me.grpTranslation.Text = "Translation"
        '
        'grpRotation
        '
        Me.grpRotation.Controls.Add(Me.Label2)
        Me.grpRotation.Controls.Add(Me.txtX2)
        Me.grpRotation.Controls.Add(Me.txtY2)
        Me.grpRotation.Controls.Add(Me.txtZ2)
        Me.grpRotation.Controls.Add(Me.Label10)
        Me.grpRotation.Controls.Add(Me.Label9)
        Me.grpRotation.Controls.Add(Me.Label8)
        Me.grpRotation.Controls.Add(Me.txtZ2R)
        Me.grpRotation.Controls.Add(Me.txtX2R)
        Me.grpRotation.Controls.Add(Me.txtY2R)
        Me.grpRotation.Enabled = False
        Me.grpRotation.Location = New System.Drawing.Point(40, 306)
        Me.grpRotation.Name = "grpRotation"
        Me.grpRotation.Size = New System.Drawing.Size(496, 211)
        Me.grpRotation.TabIndex = 55
        Me.grpRotation.TabStop = False
        Me.grpRotation.Text = "Rotation"
        '
        'rbAngle
        '
        Me.rbAngle.AutoSize = True
        Me.rbAngle.Checked = True
        Me.rbAngle.Location = New System.Drawing.Point(40, 243)
        Me.rbAngle.Name = "rbAngle"
        Me.rbAngle.Size = New System.Drawing.Size(187, 24)
        Me.rbAngle.TabIndex = 56
        Me.rbAngle.TabStop = True
        Me.rbAngle.Text = "Specify rotation angle"
        Me.rbAngle.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(40, 274)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(166, 24)
        Me.RadioButton1.TabIndex = 57
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Find rotation angle"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'txtRotationangle
        '
        Me.txtRotationangle.Location = New System.Drawing.Point(384, 242)
        Me.txtRotationangle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRotationangle.Name = "txtRotationangle"
        Me.txtRotationangle.Size = New System.Drawing.Size(96, 26)
        Me.txtRotationangle.TabIndex = 58
        '
        'lblRotationangle
        '
        Me.lblRotationangle.AutoSize = True
        Me.lblRotationangle.Location = New System.Drawing.Point(288, 245)
        Me.lblRotationangle.Name = "lblRotationangle"
        Me.lblRotationangle.Size = New System.Drawing.Size(50, 20)
        Me.lblRotationangle.TabIndex = 59
        Me.lblRotationangle.Text = "Angle"
        '
        'CoordinateSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 580)
        Me.Controls.Add(Me.lblRotationangle)
        Me.Controls.Add(Me.txtRotationangle)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.rbAngle)
        Me.Controls.Add(Me.grpRotation)
        Me.Controls.Add(Me.grpTranslation)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtTolerance)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "CoordinateSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Coordinate Settings"
        Me.TopMost = True
        Me.grpTranslation.ResumeLayout(False)
        Me.grpTranslation.PerformLayout()
        Me.grpRotation.ResumeLayout(False)
        Me.grpRotation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtTolerance As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtZ2R As System.Windows.Forms.TextBox
    Friend WithEvents txtZ1R As System.Windows.Forms.TextBox
    Friend WithEvents txtY2R As System.Windows.Forms.TextBox
    Friend WithEvents txtY1R As System.Windows.Forms.TextBox
    Friend WithEvents txtX2R As System.Windows.Forms.TextBox
    Friend WithEvents txtX1R As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtZ2 As System.Windows.Forms.TextBox
    Friend WithEvents txtZ1 As System.Windows.Forms.TextBox
    Friend WithEvents txtY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtY1 As System.Windows.Forms.TextBox
    Friend WithEvents txtX2 As System.Windows.Forms.TextBox
    Friend WithEvents txtX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpTranslation As System.Windows.Forms.GroupBox
    Friend WithEvents grpRotation As System.Windows.Forms.GroupBox
    Friend WithEvents rbAngle As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtRotationangle As System.Windows.Forms.TextBox
    Friend WithEvents lblRotationangle As System.Windows.Forms.Label
End Class
