<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModifyMapping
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
        Me.dgupdateSectionInfo = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFraming = New System.Windows.Forms.TextBox()
        Me.txtColumn = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt2dstarting = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.dgupdateSectionInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgupdateSectionInfo
        '
        Me.dgupdateSectionInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgupdateSectionInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgupdateSectionInfo.Location = New System.Drawing.Point(12, 51)
        Me.dgupdateSectionInfo.Name = "dgupdateSectionInfo"
        Me.dgupdateSectionInfo.RowTemplate.Height = 24
        Me.dgupdateSectionInfo.Size = New System.Drawing.Size(1050, 367)
        Me.dgupdateSectionInfo.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(963, 424)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(99, 25)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(389, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(204, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Framing starting property index"
        '
        'txtFraming
        '
        Me.txtFraming.Location = New System.Drawing.Point(633, 18)
        Me.txtFraming.Name = "txtFraming"
        Me.txtFraming.Size = New System.Drawing.Size(88, 22)
        Me.txtFraming.TabIndex = 3
        '
        'txtColumn
        '
        Me.txtColumn.Location = New System.Drawing.Point(256, 18)
        Me.txtColumn.Name = "txtColumn"
        Me.txtColumn.Size = New System.Drawing.Size(93, 22)
        Me.txtColumn.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Column starting property index"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 426)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(409, 34)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "**auto - Property index marked auto will be appended in last" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "              Property inde" &
    "x can be edited only for the new sections "
        '
        'txt2dstarting
        '
        Me.txt2dstarting.Location = New System.Drawing.Point(970, 18)
        Me.txt2dstarting.Name = "txt2dstarting"
        Me.txt2dstarting.Size = New System.Drawing.Size(88, 22)
        Me.txt2dstarting.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(761, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(169, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "2D starting property index"
        '
        'ModifyMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1074, 461)
        Me.Controls.Add(Me.txt2dstarting)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtColumn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFraming)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dgupdateSectionInfo)
        Me.Name = "ModifyMapping"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Revit->GSA mapping"
        CType(Me.dgupdateSectionInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgupdateSectionInfo As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFraming As TextBox
    Friend WithEvents txtColumn As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txt2dstarting As TextBox
    Friend WithEvents Label4 As Label
End Class
