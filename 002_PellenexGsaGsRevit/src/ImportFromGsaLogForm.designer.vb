Partial Class ImportFromGsaLogForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CtrlLogExport As WizardBase.CtrlLogForm
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportFromGsaLogForm))
        Me.CtrlLogExport = New WizardBase.CtrlLogForm()
        Me.SuspendLayout()
        '
        'CtrlLogExport
        '
        Me.CtrlLogExport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrlLogExport.Location = New System.Drawing.Point(13, 13)
        Me.CtrlLogExport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CtrlLogExport.Name = "CtrlLogExport"
        Me.CtrlLogExport.Size = New System.Drawing.Size(1082, 512)
        Me.CtrlLogExport.TabIndex = 0
        '
        'ImportFromGsaLogForm
        '
        Me.ClientSize = New System.Drawing.Size(1080, 509)
        Me.Controls.Add(Me.CtrlLogExport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ImportFromGsaLogForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
