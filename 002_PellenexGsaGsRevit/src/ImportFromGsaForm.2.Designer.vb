Partial Class ImportFromGsaForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportFromGsaForm))
        Me.Label_Legend = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.GsRvtColumnsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MappingsDataSet = New Pellenex.Gsa.GsRevit.mappingsDataSet()
        Me.GsRvtFramingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GsRvt_ColumnsTableAdapter = New Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_ColumnsTableAdapter()
        Me.GsRvt_FramingTableAdapter = New Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_FramingTableAdapter()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.WizardControl1 = New WizardBase.WizardControl()
        Me.StartStep1 = New WizardBase.StartStep()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox_ImportFrom = New System.Windows.Forms.GroupBox()
        Me.Label_WarningAnalysisLayer = New System.Windows.Forms.Label()
        Me.RadioButton_AnalLayer = New System.Windows.Forms.RadioButton()
        Me.RadioButton_DesLayer = New System.Windows.Forms.RadioButton()
        Me.GroupBox_VerticalMembers = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbCoordinateSID = New System.Windows.Forms.RadioButton()
        Me.rbCoordinate = New System.Windows.Forms.RadioButton()
        Me.rbUseSID = New System.Windows.Forms.RadioButton()
        Me.btnCoordinate = New System.Windows.Forms.Button()
        Me.chkdelete = New System.Windows.Forms.CheckBox()
        Me.chkMismatchID = New System.Windows.Forms.CheckBox()
        Me.cbHoz = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbInc = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbVer = New System.Windows.Forms.ComboBox()
        Me.lblVert = New System.Windows.Forms.Label()
        Me.lblwarning = New System.Windows.Forms.Label()
        Me.chkMemberType = New System.Windows.Forms.CheckBox()
        Me.GroupBox_lists = New System.Windows.Forms.GroupBox()
        Me.chkImportOrientation = New System.Windows.Forms.CheckBox()
        Me.lblUnit3 = New System.Windows.Forms.Label()
        Me.lblUnit2 = New System.Windows.Forms.Label()
        Me.lblUnit1 = New System.Windows.Forms.Label()
        Me.txtZ = New System.Windows.Forms.TextBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkGridUpdate = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkGridImport = New System.Windows.Forms.CheckBox()
        Me.chkForceUpdate = New System.Windows.Forms.CheckBox()
        Me.lblElementList = New System.Windows.Forms.Label()
        Me.lblFraming = New System.Windows.Forms.Label()
        Me.chkdummy = New System.Windows.Forms.CheckBox()
        Me.cmbGSALists = New System.Windows.Forms.ComboBox()
        Me.chkOrientation = New System.Windows.Forms.CheckBox()
        Me.chkSections = New System.Windows.Forms.CheckBox()
        Me.lblSections = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkSlabsUpdate = New System.Windows.Forms.CheckBox()
        Me.chkWallsUpdate = New System.Windows.Forms.CheckBox()
        Me.chkFramesUpdate = New System.Windows.Forms.CheckBox()
        Me.chkLevelsUpdate = New System.Windows.Forms.CheckBox()
        Me.lblFrame = New System.Windows.Forms.Label()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.lblWall = New System.Windows.Forms.Label()
        Me.lblSlabs = New System.Windows.Forms.Label()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.Import = New System.Windows.Forms.Label()
        Me.chkSlabImport = New System.Windows.Forms.CheckBox()
        Me.chkWallImport = New System.Windows.Forms.CheckBox()
        Me.chkFrameImport = New System.Windows.Forms.CheckBox()
        Me.chkLevelImport = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.gsaFilenameTextBox = New System.Windows.Forms.TextBox()
        Me.gsaFilenameLabel = New System.Windows.Forms.Label()
        Me.gsaFileDlgButton = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblLookingUnmapped = New System.Windows.Forms.Label()
        Me.IntermediateStep1 = New WizardBase.IntermediateStep()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnImportColumn = New System.Windows.Forms.Button()
        Me.btnExportColumn = New System.Windows.Forms.Button()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnImportFraming = New System.Windows.Forms.Button()
        Me.btnExportFraming = New System.Windows.Forms.Button()
        Me.grdColumn = New System.Windows.Forms.DataGridView()
        Me.GSASectionDescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RevitFamilyTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RevitFamilyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grdFraming = New System.Windows.Forms.DataGridView()
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RevitFamilyDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblMapping = New System.Windows.Forms.Label()
        Me.ProgressBar_SectionMapping = New System.Windows.Forms.ProgressBar()
        Me.Label_ProgressMessage = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rbOverRide = New System.Windows.Forms.RadioButton()
        Me.rbPreLoaded = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnImportHighLevel = New System.Windows.Forms.Button()
        Me.btnExportHighLevel = New System.Windows.Forms.Button()
        Me.grdHighLevelMapping = New System.Windows.Forms.DataGridView()
        Me.FinishStep1 = New WizardBase.FinishStep()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabsectionGrid2d = New System.Windows.Forms.TabControl()
        Me.tab1D = New System.Windows.Forms.TabPage()
        Me.sectionGrid = New System.Windows.Forms.DataGridView()
        Me.sectionNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sectionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sectionDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.typeName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Usage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.sectionGrid2d = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelLegend = New System.Windows.Forms.Label()
        CType(Me.GsRvtColumnsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MappingsDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GsRvtFramingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.StartStep1.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.GroupBox_ImportFrom.SuspendLayout()
        Me.GroupBox_VerticalMembers.SuspendLayout()
        Me.GroupBox_lists.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.IntermediateStep1.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.grdColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFraming, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grdHighLevelMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FinishStep1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabsectionGrid2d.SuspendLayout()
        Me.tab1D.SuspendLayout()
        CType(Me.sectionGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        CType(Me.sectionGrid2d, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_Legend
        '
        Me.Label_Legend.Location = New System.Drawing.Point(1, 0)
        Me.Label_Legend.Name = "Label_Legend"
        Me.Label_Legend.Size = New System.Drawing.Size(100, 23)
        Me.Label_Legend.TabIndex = 0
        '
        'GsRvtColumnsBindingSource
        '
        Me.GsRvtColumnsBindingSource.DataMember = "GsRvt_Columns"
        Me.GsRvtColumnsBindingSource.DataSource = Me.MappingsDataSet
        '
        'MappingsDataSet
        '
        Me.MappingsDataSet.DataSetName = "mappingsDataSet"
        Me.MappingsDataSet.EnforceConstraints = False
        Me.MappingsDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'GsRvtFramingBindingSource
        '
        Me.GsRvtFramingBindingSource.DataMember = "GsRvt_Framing"
        Me.GsRvtFramingBindingSource.DataSource = Me.MappingsDataSet
        '
        'GsRvt_ColumnsTableAdapter
        '
        Me.GsRvt_ColumnsTableAdapter.ClearBeforeFill = True
        '
        'GsRvt_FramingTableAdapter
        '
        Me.GsRvt_FramingTableAdapter.ClearBeforeFill = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.WizardControl1, 0, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 844.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(1378, 844)
        Me.TableLayoutPanel6.TabIndex = 1
        '
        'WizardControl1
        '
        Me.WizardControl1.BackButtonEnabled = True
        Me.WizardControl1.BackButtonVisible = True
        Me.WizardControl1.CancelButtonEnabled = True
        Me.WizardControl1.CancelButtonVisible = True
        Me.WizardControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl1.EulaButtonEnabled = False
        Me.WizardControl1.EulaButtonText = "eula"
        Me.WizardControl1.EulaButtonVisible = False
        Me.WizardControl1.HelpButtonEnabled = True
        Me.WizardControl1.HelpButtonVisible = True
        Me.WizardControl1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WizardControl1.Location = New System.Drawing.Point(3, 3)
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.NextButtonEnabled = True
        Me.WizardControl1.NextButtonVisible = True
        Me.WizardControl1.Size = New System.Drawing.Size(1372, 838)
        Me.WizardControl1.WizardSteps.AddRange(New WizardBase.WizardStep() {Me.StartStep1, Me.IntermediateStep1, Me.FinishStep1})
        '
        'StartStep1
        '
        Me.StartStep1.BackColor = System.Drawing.SystemColors.Control
        Me.StartStep1.Controls.Add(Me.TableLayoutPanel7)
        Me.StartStep1.Icon = Nothing
        Me.StartStep1.Name = "StartStep1"
        Me.StartStep1.Subtitle = ""
        Me.StartStep1.Title = ""
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 2
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.GroupBox_ImportFrom, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.GroupBox_VerticalMembers, 0, 3)
        Me.TableLayoutPanel7.Controls.Add(Me.GroupBox_lists, 0, 2)
        Me.TableLayoutPanel7.Controls.Add(Me.TableLayoutPanel8, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.ProgressBar1, 1, 5)
        Me.TableLayoutPanel7.Controls.Add(Me.lblLookingUnmapped, 0, 5)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 6
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 39.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(1372, 798)
        Me.TableLayoutPanel7.TabIndex = 17
        '
        'GroupBox_ImportFrom
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.GroupBox_ImportFrom, 2)
        Me.GroupBox_ImportFrom.Controls.Add(Me.Label_WarningAnalysisLayer)
        Me.GroupBox_ImportFrom.Controls.Add(Me.RadioButton_AnalLayer)
        Me.GroupBox_ImportFrom.Controls.Add(Me.RadioButton_DesLayer)
        Me.GroupBox_ImportFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_ImportFrom.Enabled = False
        Me.GroupBox_ImportFrom.Location = New System.Drawing.Point(3, 42)
        Me.GroupBox_ImportFrom.Name = "GroupBox_ImportFrom"
        Me.GroupBox_ImportFrom.Size = New System.Drawing.Size(1366, 89)
        Me.GroupBox_ImportFrom.TabIndex = 5
        Me.GroupBox_ImportFrom.TabStop = False
        Me.GroupBox_ImportFrom.Text = "Import layer"
        '
        'Label_WarningAnalysisLayer
        '
        Me.Label_WarningAnalysisLayer.AutoSize = True
        Me.Label_WarningAnalysisLayer.Location = New System.Drawing.Point(33, 56)
        Me.Label_WarningAnalysisLayer.Name = "Label_WarningAnalysisLayer"
        Me.Label_WarningAnalysisLayer.Size = New System.Drawing.Size(476, 20)
        Me.Label_WarningAnalysisLayer.TabIndex = 2
        Me.Label_WarningAnalysisLayer.Text = "The GSA Design Layer is recommended for coordination with BIM."
        '
        'RadioButton_AnalLayer
        '
        Me.RadioButton_AnalLayer.AutoSize = True
        Me.RadioButton_AnalLayer.Location = New System.Drawing.Point(416, 26)
        Me.RadioButton_AnalLayer.Name = "RadioButton_AnalLayer"
        Me.RadioButton_AnalLayer.Size = New System.Drawing.Size(129, 24)
        Me.RadioButton_AnalLayer.TabIndex = 1
        Me.RadioButton_AnalLayer.Text = "Analysis layer"
        Me.RadioButton_AnalLayer.UseVisualStyleBackColor = True
        '
        'RadioButton_DesLayer
        '
        Me.RadioButton_DesLayer.AutoSize = True
        Me.RadioButton_DesLayer.Checked = True
        Me.RadioButton_DesLayer.Location = New System.Drawing.Point(31, 26)
        Me.RadioButton_DesLayer.Name = "RadioButton_DesLayer"
        Me.RadioButton_DesLayer.Size = New System.Drawing.Size(121, 24)
        Me.RadioButton_DesLayer.TabIndex = 0
        Me.RadioButton_DesLayer.TabStop = True
        Me.RadioButton_DesLayer.Text = "Design layer"
        Me.RadioButton_DesLayer.UseVisualStyleBackColor = True
        '
        'GroupBox_VerticalMembers
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.GroupBox_VerticalMembers, 2)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.Label3)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.rbCoordinateSID)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.rbCoordinate)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.rbUseSID)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.btnCoordinate)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.chkdelete)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.chkMismatchID)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.cbHoz)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.Label2)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.cbInc)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.Label1)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.cbVer)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.lblVert)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.lblwarning)
        Me.GroupBox_VerticalMembers.Controls.Add(Me.chkMemberType)
        Me.GroupBox_VerticalMembers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_VerticalMembers.Enabled = False
        Me.GroupBox_VerticalMembers.Location = New System.Drawing.Point(3, 448)
        Me.GroupBox_VerticalMembers.Name = "GroupBox_VerticalMembers"
        Me.TableLayoutPanel7.SetRowSpan(Me.GroupBox_VerticalMembers, 2)
        Me.GroupBox_VerticalMembers.Size = New System.Drawing.Size(1366, 312)
        Me.GroupBox_VerticalMembers.TabIndex = 9
        Me.GroupBox_VerticalMembers.TabStop = False
        Me.GroupBox_VerticalMembers.Text = "Coordination of structural entities"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(689, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(649, 20)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "[Coordinate mapping is applicable for 1D entity, whereas SID/GUID will be used to" &
    " map 2D]"
        '
        'rbCoordinateSID
        '
        Me.rbCoordinateSID.AutoSize = True
        Me.rbCoordinateSID.Location = New System.Drawing.Point(665, 108)
        Me.rbCoordinateSID.Name = "rbCoordinateSID"
        Me.rbCoordinateSID.Size = New System.Drawing.Size(359, 24)
        Me.rbCoordinateSID.TabIndex = 26
        Me.rbCoordinateSID.Text = "Map comparing both SID/Guid and coordinate"
        '
        'rbCoordinate
        '
        Me.rbCoordinate.AutoSize = True
        Me.rbCoordinate.Location = New System.Drawing.Point(665, 72)
        Me.rbCoordinate.Name = "rbCoordinate"
        Me.rbCoordinate.Size = New System.Drawing.Size(222, 24)
        Me.rbCoordinate.TabIndex = 25
        Me.rbCoordinate.Text = "Map comparing coordinate"
        '
        'rbUseSID
        '
        Me.rbUseSID.AutoSize = True
        Me.rbUseSID.Checked = True
        Me.rbUseSID.Location = New System.Drawing.Point(665, 37)
        Me.rbUseSID.Name = "rbUseSID"
        Me.rbUseSID.Size = New System.Drawing.Size(213, 24)
        Me.rbUseSID.TabIndex = 24
        Me.rbUseSID.TabStop = True
        Me.rbUseSID.Text = "Map comparing SID/Guid"
        '
        'btnCoordinate
        '
        Me.btnCoordinate.Enabled = False
        Me.btnCoordinate.Location = New System.Drawing.Point(1108, 103)
        Me.btnCoordinate.Name = "btnCoordinate"
        Me.btnCoordinate.Size = New System.Drawing.Size(185, 35)
        Me.btnCoordinate.TabIndex = 23
        Me.btnCoordinate.Text = "Coordinate settings"
        Me.btnCoordinate.UseVisualStyleBackColor = True
        '
        'chkdelete
        '
        Me.chkdelete.AutoSize = True
        Me.chkdelete.Location = New System.Drawing.Point(31, 243)
        Me.chkdelete.Name = "chkdelete"
        Me.chkdelete.Size = New System.Drawing.Size(469, 24)
        Me.chkdelete.TabIndex = 14
        Me.chkdelete.Text = "Delete Revit entities where there is no matching GSA entities."
        Me.chkdelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.chkdelete.UseVisualStyleBackColor = True
        '
        'chkMismatchID
        '
        Me.chkMismatchID.AutoSize = True
        Me.chkMismatchID.Location = New System.Drawing.Point(29, 283)
        Me.chkMismatchID.Name = "chkMismatchID"
        Me.chkMismatchID.Size = New System.Drawing.Size(819, 24)
        Me.chkMismatchID.TabIndex = 13
        Me.chkMismatchID.Text = " Map Revit entities using the 'GSA entities id shared parameter' where there is n" &
    "o mapping by 'unique ID' : 'SID'."
        Me.chkMismatchID.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkMismatchID.UseVisualStyleBackColor = True
        '
        'cbHoz
        '
        Me.cbHoz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHoz.FormattingEnabled = True
        Me.cbHoz.Items.AddRange(New Object() {"Revit Beams", "Revit Braces"})
        Me.cbHoz.Location = New System.Drawing.Point(371, 130)
        Me.cbHoz.Name = "cbHoz"
        Me.cbHoz.Size = New System.Drawing.Size(192, 28)
        Me.cbHoz.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Horizontal GSA entity"
        '
        'cbInc
        '
        Me.cbInc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInc.FormattingEnabled = True
        Me.cbInc.Items.AddRange(New Object() {"Revit Beams", "Revit Braces", "Revit Columns"})
        Me.cbInc.Location = New System.Drawing.Point(371, 82)
        Me.cbInc.Name = "cbInc"
        Me.cbInc.Size = New System.Drawing.Size(192, 28)
        Me.cbInc.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Inclined GSA entity"
        '
        'cbVer
        '
        Me.cbVer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVer.FormattingEnabled = True
        Me.cbVer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbVer.Items.AddRange(New Object() {"Revit Columns", "Revit Braces"})
        Me.cbVer.Location = New System.Drawing.Point(371, 35)
        Me.cbVer.Name = "cbVer"
        Me.cbVer.Size = New System.Drawing.Size(192, 28)
        Me.cbVer.TabIndex = 5
        '
        'lblVert
        '
        Me.lblVert.AutoSize = True
        Me.lblVert.Location = New System.Drawing.Point(31, 34)
        Me.lblVert.Name = "lblVert"
        Me.lblVert.Size = New System.Drawing.Size(143, 20)
        Me.lblVert.TabIndex = 4
        Me.lblVert.Text = "Vertical GSA entity"
        '
        'lblwarning
        '
        Me.lblwarning.AutoSize = True
        Me.lblwarning.Location = New System.Drawing.Point(73, 197)
        Me.lblwarning.Name = "lblwarning"
        Me.lblwarning.Size = New System.Drawing.Size(1007, 40)
        Me.lblwarning.TabIndex = 3
        Me.lblwarning.Text = "Note: If checked then the coordination settings above are overridden by the GSA me" &
    "mber type setting for ‘Beam’ and ‘Column’ member types, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but not in the case of hori" &
    "zontal ‘Column’ member types."
        '
        'chkMemberType
        '
        Me.chkMemberType.AutoSize = True
        Me.chkMemberType.Location = New System.Drawing.Point(31, 170)
        Me.chkMemberType.Name = "chkMemberType"
        Me.chkMemberType.Size = New System.Drawing.Size(419, 24)
        Me.chkMemberType.TabIndex = 2
        Me.chkMemberType.Text = "Determine Revit element type from GSA member type."
        Me.chkMemberType.UseVisualStyleBackColor = True
        '
        'GroupBox_lists
        '
        Me.TableLayoutPanel7.SetColumnSpan(Me.GroupBox_lists, 2)
        Me.GroupBox_lists.Controls.Add(Me.chkImportOrientation)
        Me.GroupBox_lists.Controls.Add(Me.lblUnit3)
        Me.GroupBox_lists.Controls.Add(Me.lblUnit2)
        Me.GroupBox_lists.Controls.Add(Me.lblUnit1)
        Me.GroupBox_lists.Controls.Add(Me.txtZ)
        Me.GroupBox_lists.Controls.Add(Me.txtY)
        Me.GroupBox_lists.Controls.Add(Me.txtX)
        Me.GroupBox_lists.Controls.Add(Me.Label12)
        Me.GroupBox_lists.Controls.Add(Me.Label11)
        Me.GroupBox_lists.Controls.Add(Me.Label10)
        Me.GroupBox_lists.Controls.Add(Me.Label9)
        Me.GroupBox_lists.Controls.Add(Me.chkGridUpdate)
        Me.GroupBox_lists.Controls.Add(Me.Label8)
        Me.GroupBox_lists.Controls.Add(Me.chkGridImport)
        Me.GroupBox_lists.Controls.Add(Me.chkForceUpdate)
        Me.GroupBox_lists.Controls.Add(Me.lblElementList)
        Me.GroupBox_lists.Controls.Add(Me.lblFraming)
        Me.GroupBox_lists.Controls.Add(Me.chkdummy)
        Me.GroupBox_lists.Controls.Add(Me.cmbGSALists)
        Me.GroupBox_lists.Controls.Add(Me.chkOrientation)
        Me.GroupBox_lists.Controls.Add(Me.chkSections)
        Me.GroupBox_lists.Controls.Add(Me.lblSections)
        Me.GroupBox_lists.Controls.Add(Me.Label7)
        Me.GroupBox_lists.Controls.Add(Me.chkSlabsUpdate)
        Me.GroupBox_lists.Controls.Add(Me.chkWallsUpdate)
        Me.GroupBox_lists.Controls.Add(Me.chkFramesUpdate)
        Me.GroupBox_lists.Controls.Add(Me.chkLevelsUpdate)
        Me.GroupBox_lists.Controls.Add(Me.lblFrame)
        Me.GroupBox_lists.Controls.Add(Me.lblLabel)
        Me.GroupBox_lists.Controls.Add(Me.lblWall)
        Me.GroupBox_lists.Controls.Add(Me.lblSlabs)
        Me.GroupBox_lists.Controls.Add(Me.lblUpdate)
        Me.GroupBox_lists.Controls.Add(Me.Import)
        Me.GroupBox_lists.Controls.Add(Me.chkSlabImport)
        Me.GroupBox_lists.Controls.Add(Me.chkWallImport)
        Me.GroupBox_lists.Controls.Add(Me.chkFrameImport)
        Me.GroupBox_lists.Controls.Add(Me.chkLevelImport)
        Me.GroupBox_lists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox_lists.Enabled = False
        Me.GroupBox_lists.Location = New System.Drawing.Point(3, 137)
        Me.GroupBox_lists.Name = "GroupBox_lists"
        Me.GroupBox_lists.Size = New System.Drawing.Size(1366, 305)
        Me.GroupBox_lists.TabIndex = 7
        Me.GroupBox_lists.TabStop = False
        Me.GroupBox_lists.Text = "Filter"
        '
        'chkImportOrientation
        '
        Me.chkImportOrientation.AutoSize = True
        Me.chkImportOrientation.Checked = True
        Me.chkImportOrientation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportOrientation.Location = New System.Drawing.Point(240, 219)
        Me.chkImportOrientation.Name = "chkImportOrientation"
        Me.chkImportOrientation.Size = New System.Drawing.Size(22, 21)
        Me.chkImportOrientation.TabIndex = 46
        Me.chkImportOrientation.UseVisualStyleBackColor = True
        '
        'lblUnit3
        '
        Me.lblUnit3.AutoSize = True
        Me.lblUnit3.Location = New System.Drawing.Point(884, 256)
        Me.lblUnit3.Name = "lblUnit3"
        Me.lblUnit3.Size = New System.Drawing.Size(19, 20)
        Me.lblUnit3.TabIndex = 45
        Me.lblUnit3.Text = "ft"
        '
        'lblUnit2
        '
        Me.lblUnit2.AutoSize = True
        Me.lblUnit2.Location = New System.Drawing.Point(884, 224)
        Me.lblUnit2.Name = "lblUnit2"
        Me.lblUnit2.Size = New System.Drawing.Size(19, 20)
        Me.lblUnit2.TabIndex = 44
        Me.lblUnit2.Text = "ft"
        '
        'lblUnit1
        '
        Me.lblUnit1.AutoSize = True
        Me.lblUnit1.Location = New System.Drawing.Point(884, 192)
        Me.lblUnit1.Name = "lblUnit1"
        Me.lblUnit1.Size = New System.Drawing.Size(19, 20)
        Me.lblUnit1.TabIndex = 43
        Me.lblUnit1.Text = "ft"
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(821, 253)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(51, 26)
        Me.txtZ.TabIndex = 42
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(821, 221)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(51, 26)
        Me.txtY.TabIndex = 41
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(821, 189)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(51, 26)
        Me.txtX.TabIndex = 40
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(777, 256)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 20)
        Me.Label12.TabIndex = 39
        Me.Label12.Tag = ""
        Me.Label12.Text = "Z = "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(777, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 20)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Y = "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(777, 192)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 20)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "X = "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(541, 192)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 20)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "Shift Coordinate"
        '
        'chkGridUpdate
        '
        Me.chkGridUpdate.AutoSize = True
        Me.chkGridUpdate.Location = New System.Drawing.Point(355, 85)
        Me.chkGridUpdate.Name = "chkGridUpdate"
        Me.chkGridUpdate.Size = New System.Drawing.Size(22, 21)
        Me.chkGridUpdate.TabIndex = 35
        Me.chkGridUpdate.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 20)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Grid"
        '
        'chkGridImport
        '
        Me.chkGridImport.AutoSize = True
        Me.chkGridImport.Checked = True
        Me.chkGridImport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGridImport.Location = New System.Drawing.Point(240, 85)
        Me.chkGridImport.Name = "chkGridImport"
        Me.chkGridImport.Size = New System.Drawing.Size(22, 21)
        Me.chkGridImport.TabIndex = 33
        Me.chkGridImport.UseVisualStyleBackColor = True
        '
        'chkForceUpdate
        '
        Me.chkForceUpdate.AutoSize = True
        Me.chkForceUpdate.Location = New System.Drawing.Point(35, 264)
        Me.chkForceUpdate.Name = "chkForceUpdate"
        Me.chkForceUpdate.Size = New System.Drawing.Size(427, 24)
        Me.chkForceUpdate.TabIndex = 32
        Me.chkForceUpdate.Text = "Force update wall && slab (will delete and recreate again)"
        Me.chkForceUpdate.UseVisualStyleBackColor = True
        '
        'lblElementList
        '
        Me.lblElementList.AutoSize = True
        Me.lblElementList.Location = New System.Drawing.Point(540, 70)
        Me.lblElementList.Name = "lblElementList"
        Me.lblElementList.Size = New System.Drawing.Size(161, 20)
        Me.lblElementList.TabIndex = 31
        Me.lblElementList.Text = "Element / Member list"
        '
        'lblFraming
        '
        Me.lblFraming.AutoSize = True
        Me.lblFraming.Location = New System.Drawing.Point(480, 23)
        Me.lblFraming.Name = "lblFraming"
        Me.lblFraming.Size = New System.Drawing.Size(67, 20)
        Me.lblFraming.TabIndex = 30
        Me.lblFraming.Text = "Framing"
        '
        'chkdummy
        '
        Me.chkdummy.AutoSize = True
        Me.chkdummy.Location = New System.Drawing.Point(793, 104)
        Me.chkdummy.Name = "chkdummy"
        Me.chkdummy.Size = New System.Drawing.Size(215, 24)
        Me.chkdummy.TabIndex = 3
        Me.chkdummy.Text = "Exclude dummy elements"
        Me.chkdummy.UseVisualStyleBackColor = True
        '
        'cmbGSALists
        '
        Me.cmbGSALists.FormattingEnabled = True
        Me.cmbGSALists.Location = New System.Drawing.Point(781, 65)
        Me.cmbGSALists.Name = "cmbGSALists"
        Me.cmbGSALists.Size = New System.Drawing.Size(507, 28)
        Me.cmbGSALists.TabIndex = 2
        '
        'chkOrientation
        '
        Me.chkOrientation.AutoSize = True
        Me.chkOrientation.Checked = True
        Me.chkOrientation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOrientation.Location = New System.Drawing.Point(355, 220)
        Me.chkOrientation.Name = "chkOrientation"
        Me.chkOrientation.Size = New System.Drawing.Size(22, 21)
        Me.chkOrientation.TabIndex = 21
        Me.chkOrientation.UseVisualStyleBackColor = True
        '
        'chkSections
        '
        Me.chkSections.AutoSize = True
        Me.chkSections.Checked = True
        Me.chkSections.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSections.Location = New System.Drawing.Point(355, 193)
        Me.chkSections.Name = "chkSections"
        Me.chkSections.Size = New System.Drawing.Size(22, 21)
        Me.chkSections.TabIndex = 20
        Me.chkSections.UseVisualStyleBackColor = True
        '
        'lblSections
        '
        Me.lblSections.AutoSize = True
        Me.lblSections.Location = New System.Drawing.Point(25, 193)
        Me.lblSections.Name = "lblSections"
        Me.lblSections.Size = New System.Drawing.Size(71, 20)
        Me.lblSections.TabIndex = 19
        Me.lblSections.Text = "Sections"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(25, 220)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 20)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Orientation"
        '
        'chkSlabsUpdate
        '
        Me.chkSlabsUpdate.AutoSize = True
        Me.chkSlabsUpdate.Checked = True
        Me.chkSlabsUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSlabsUpdate.Location = New System.Drawing.Point(355, 166)
        Me.chkSlabsUpdate.Name = "chkSlabsUpdate"
        Me.chkSlabsUpdate.Size = New System.Drawing.Size(22, 21)
        Me.chkSlabsUpdate.TabIndex = 17
        Me.chkSlabsUpdate.UseVisualStyleBackColor = True
        '
        'chkWallsUpdate
        '
        Me.chkWallsUpdate.AutoSize = True
        Me.chkWallsUpdate.Checked = True
        Me.chkWallsUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWallsUpdate.Location = New System.Drawing.Point(355, 139)
        Me.chkWallsUpdate.Name = "chkWallsUpdate"
        Me.chkWallsUpdate.Size = New System.Drawing.Size(22, 21)
        Me.chkWallsUpdate.TabIndex = 16
        Me.chkWallsUpdate.UseVisualStyleBackColor = True
        '
        'chkFramesUpdate
        '
        Me.chkFramesUpdate.AutoSize = True
        Me.chkFramesUpdate.Checked = True
        Me.chkFramesUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFramesUpdate.Location = New System.Drawing.Point(355, 112)
        Me.chkFramesUpdate.Name = "chkFramesUpdate"
        Me.chkFramesUpdate.Size = New System.Drawing.Size(22, 21)
        Me.chkFramesUpdate.TabIndex = 15
        Me.chkFramesUpdate.UseVisualStyleBackColor = True
        '
        'chkLevelsUpdate
        '
        Me.chkLevelsUpdate.AutoSize = True
        Me.chkLevelsUpdate.Location = New System.Drawing.Point(355, 58)
        Me.chkLevelsUpdate.Name = "chkLevelsUpdate"
        Me.chkLevelsUpdate.Size = New System.Drawing.Size(22, 21)
        Me.chkLevelsUpdate.TabIndex = 14
        Me.chkLevelsUpdate.UseVisualStyleBackColor = True
        '
        'lblFrame
        '
        Me.lblFrame.AutoSize = True
        Me.lblFrame.Location = New System.Drawing.Point(25, 112)
        Me.lblFrame.Name = "lblFrame"
        Me.lblFrame.Size = New System.Drawing.Size(63, 20)
        Me.lblFrame.TabIndex = 13
        Me.lblFrame.Text = "Frames"
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Location = New System.Drawing.Point(25, 58)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(54, 20)
        Me.lblLabel.TabIndex = 12
        Me.lblLabel.Text = "Levels"
        '
        'lblWall
        '
        Me.lblWall.AutoSize = True
        Me.lblWall.Location = New System.Drawing.Point(25, 139)
        Me.lblWall.Name = "lblWall"
        Me.lblWall.Size = New System.Drawing.Size(47, 20)
        Me.lblWall.TabIndex = 11
        Me.lblWall.Text = "Walls"
        '
        'lblSlabs
        '
        Me.lblSlabs.AutoSize = True
        Me.lblSlabs.Location = New System.Drawing.Point(25, 166)
        Me.lblSlabs.Name = "lblSlabs"
        Me.lblSlabs.Size = New System.Drawing.Size(49, 20)
        Me.lblSlabs.TabIndex = 10
        Me.lblSlabs.Text = "Slabs"
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoSize = True
        Me.lblUpdate.Location = New System.Drawing.Point(332, 23)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(62, 20)
        Me.lblUpdate.TabIndex = 9
        Me.lblUpdate.Text = "Update"
        '
        'Import
        '
        Me.Import.AutoSize = True
        Me.Import.Location = New System.Drawing.Point(221, 23)
        Me.Import.Name = "Import"
        Me.Import.Size = New System.Drawing.Size(55, 20)
        Me.Import.TabIndex = 8
        Me.Import.Text = "Import"
        '
        'chkSlabImport
        '
        Me.chkSlabImport.AutoSize = True
        Me.chkSlabImport.Checked = True
        Me.chkSlabImport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSlabImport.Location = New System.Drawing.Point(240, 166)
        Me.chkSlabImport.Name = "chkSlabImport"
        Me.chkSlabImport.Size = New System.Drawing.Size(22, 21)
        Me.chkSlabImport.TabIndex = 7
        Me.chkSlabImport.UseVisualStyleBackColor = True
        '
        'chkWallImport
        '
        Me.chkWallImport.AutoSize = True
        Me.chkWallImport.Checked = True
        Me.chkWallImport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWallImport.Location = New System.Drawing.Point(240, 139)
        Me.chkWallImport.Name = "chkWallImport"
        Me.chkWallImport.Size = New System.Drawing.Size(22, 21)
        Me.chkWallImport.TabIndex = 6
        Me.chkWallImport.UseVisualStyleBackColor = True
        '
        'chkFrameImport
        '
        Me.chkFrameImport.AutoSize = True
        Me.chkFrameImport.Checked = True
        Me.chkFrameImport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFrameImport.Location = New System.Drawing.Point(240, 112)
        Me.chkFrameImport.Name = "chkFrameImport"
        Me.chkFrameImport.Size = New System.Drawing.Size(22, 21)
        Me.chkFrameImport.TabIndex = 5
        Me.chkFrameImport.UseVisualStyleBackColor = True
        '
        'chkLevelImport
        '
        Me.chkLevelImport.AutoSize = True
        Me.chkLevelImport.Checked = True
        Me.chkLevelImport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLevelImport.Location = New System.Drawing.Point(240, 58)
        Me.chkLevelImport.Name = "chkLevelImport"
        Me.chkLevelImport.Size = New System.Drawing.Size(22, 21)
        Me.chkLevelImport.TabIndex = 4
        Me.chkLevelImport.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 3
        Me.TableLayoutPanel7.SetColumnSpan(Me.TableLayoutPanel8, 2)
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.gsaFilenameTextBox, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.gsaFilenameLabel, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.gsaFileDlgButton, 2, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(1366, 33)
        Me.TableLayoutPanel8.TabIndex = 17
        '
        'gsaFilenameTextBox
        '
        Me.gsaFilenameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gsaFilenameTextBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.gsaFilenameTextBox.Location = New System.Drawing.Point(139, 3)
        Me.gsaFilenameTextBox.Name = "gsaFilenameTextBox"
        Me.gsaFilenameTextBox.Size = New System.Drawing.Size(1086, 26)
        Me.gsaFilenameTextBox.TabIndex = 4
        Me.gsaFilenameTextBox.Text = "*"
        '
        'gsaFilenameLabel
        '
        Me.gsaFilenameLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gsaFilenameLabel.AutoSize = True
        Me.gsaFilenameLabel.Location = New System.Drawing.Point(3, 0)
        Me.gsaFilenameLabel.Name = "gsaFilenameLabel"
        Me.gsaFilenameLabel.Size = New System.Drawing.Size(130, 33)
        Me.gsaFilenameLabel.TabIndex = 1
        Me.gsaFilenameLabel.Text = "Filename"
        '
        'gsaFileDlgButton
        '
        Me.gsaFileDlgButton.Location = New System.Drawing.Point(1231, 3)
        Me.gsaFileDlgButton.Name = "gsaFileDlgButton"
        Me.gsaFileDlgButton.Size = New System.Drawing.Size(40, 27)
        Me.gsaFileDlgButton.TabIndex = 5
        Me.gsaFileDlgButton.Text = "..."
        Me.gsaFileDlgButton.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(689, 772)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(680, 17)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 14
        Me.ProgressBar1.Visible = False
        '
        'lblLookingUnmapped
        '
        Me.lblLookingUnmapped.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLookingUnmapped.AutoSize = True
        Me.lblLookingUnmapped.Location = New System.Drawing.Point(3, 770)
        Me.lblLookingUnmapped.Name = "lblLookingUnmapped"
        Me.lblLookingUnmapped.Size = New System.Drawing.Size(680, 20)
        Me.lblLookingUnmapped.TabIndex = 13
        Me.lblLookingUnmapped.Text = "<Message>"
        Me.lblLookingUnmapped.Visible = False
        '
        'IntermediateStep1
        '
        Me.IntermediateStep1.Controls.Add(Me.TableLayoutPanel5)
        Me.IntermediateStep1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IntermediateStep1.Name = "IntermediateStep1"
        Me.IntermediateStep1.Subtitle = ""
        Me.IntermediateStep1.Title = ""
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.ProgressBar_SectionMapping, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.Label_ProgressMessage, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox3, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox1, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 4
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 56.08508!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.35981!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.54904!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.006077!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(1372, 798)
        Me.TableLayoutPanel5.TabIndex = 23
        '
        'GroupBox2
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.GroupBox2, 2)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel9)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1366, 441)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mappings database"
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 5
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.TableLayoutPanel3, 4, 2)
        Me.TableLayoutPanel9.Controls.Add(Me.TableLayoutPanel4, 4, 4)
        Me.TableLayoutPanel9.Controls.Add(Me.grdColumn, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel9.Controls.Add(Me.grdFraming, 0, 3)
        Me.TableLayoutPanel9.Controls.Add(Me.lblMapping, 1, 0)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 22)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 5
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(1360, 416)
        Me.TableLayoutPanel9.TabIndex = 39
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.btnImportColumn, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.btnExportColumn, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(1186, 189)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(171, 35)
        Me.TableLayoutPanel3.TabIndex = 36
        '
        'btnImportColumn
        '
        Me.btnImportColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnImportColumn.Location = New System.Drawing.Point(88, 3)
        Me.btnImportColumn.Name = "btnImportColumn"
        Me.btnImportColumn.Size = New System.Drawing.Size(80, 29)
        Me.btnImportColumn.TabIndex = 1
        Me.btnImportColumn.Text = "Import"
        Me.btnImportColumn.UseVisualStyleBackColor = True
        '
        'btnExportColumn
        '
        Me.btnExportColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExportColumn.Location = New System.Drawing.Point(3, 3)
        Me.btnExportColumn.Name = "btnExportColumn"
        Me.btnExportColumn.Size = New System.Drawing.Size(79, 29)
        Me.btnExportColumn.TabIndex = 0
        Me.btnExportColumn.Text = "Export"
        Me.btnExportColumn.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.btnImportFraming, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnExportFraming, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(1186, 375)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(171, 38)
        Me.TableLayoutPanel4.TabIndex = 37
        '
        'btnImportFraming
        '
        Me.btnImportFraming.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnImportFraming.Location = New System.Drawing.Point(88, 3)
        Me.btnImportFraming.Name = "btnImportFraming"
        Me.btnImportFraming.Size = New System.Drawing.Size(80, 32)
        Me.btnImportFraming.TabIndex = 1
        Me.btnImportFraming.Text = "Import"
        Me.btnImportFraming.UseVisualStyleBackColor = True
        '
        'btnExportFraming
        '
        Me.btnExportFraming.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExportFraming.Location = New System.Drawing.Point(3, 3)
        Me.btnExportFraming.Name = "btnExportFraming"
        Me.btnExportFraming.Size = New System.Drawing.Size(79, 32)
        Me.btnExportFraming.TabIndex = 0
        Me.btnExportFraming.Text = "Export"
        Me.btnExportFraming.UseVisualStyleBackColor = True
        '
        'grdColumn
        '
        Me.grdColumn.AutoGenerateColumns = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdColumn.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdColumn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdColumn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GSASectionDescriptionDataGridViewTextBoxColumn, Me.RevitFamilyTypeDataGridViewTextBoxColumn, Me.RevitFamilyDataGridViewTextBoxColumn})
        Me.TableLayoutPanel9.SetColumnSpan(Me.grdColumn, 5)
        Me.grdColumn.DataSource = Me.GsRvtColumnsBindingSource
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdColumn.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdColumn.Location = New System.Drawing.Point(3, 44)
        Me.grdColumn.Name = "grdColumn"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdColumn.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdColumn.RowHeadersWidth = 62
        Me.grdColumn.Size = New System.Drawing.Size(1354, 139)
        Me.grdColumn.TabIndex = 3
        '
        'GSASectionDescriptionDataGridViewTextBoxColumn
        '
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.DataPropertyName = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.HeaderText = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.MinimumWidth = 8
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.Name = "GSASectionDescriptionDataGridViewTextBoxColumn"
        '
        'RevitFamilyTypeDataGridViewTextBoxColumn
        '
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.DataPropertyName = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.HeaderText = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.MinimumWidth = 8
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.Name = "RevitFamilyTypeDataGridViewTextBoxColumn"
        '
        'RevitFamilyDataGridViewTextBoxColumn
        '
        Me.RevitFamilyDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyDataGridViewTextBoxColumn.DataPropertyName = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn.HeaderText = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn.MinimumWidth = 8
        Me.RevitFamilyDataGridViewTextBoxColumn.Name = "RevitFamilyDataGridViewTextBoxColumn"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 20)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Column mappings table"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 207)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(179, 20)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Framing mappings table"
        '
        'grdFraming
        '
        Me.grdFraming.AutoGenerateColumns = False
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFraming.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.grdFraming.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFraming.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GSASectionDescriptionDataGridViewTextBoxColumn1, Me.RevitFamilyTypeDataGridViewTextBoxColumn1, Me.RevitFamilyDataGridViewTextBoxColumn1})
        Me.TableLayoutPanel9.SetColumnSpan(Me.grdFraming, 5)
        Me.grdFraming.DataSource = Me.GsRvtFramingBindingSource
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFraming.DefaultCellStyle = DataGridViewCellStyle11
        Me.grdFraming.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdFraming.Location = New System.Drawing.Point(3, 230)
        Me.grdFraming.Name = "grdFraming"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFraming.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.grdFraming.RowHeadersWidth = 62
        Me.grdFraming.Size = New System.Drawing.Size(1354, 139)
        Me.grdFraming.TabIndex = 1
        '
        'GSASectionDescriptionDataGridViewTextBoxColumn1
        '
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.DataPropertyName = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.HeaderText = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.Name = "GSASectionDescriptionDataGridViewTextBoxColumn1"
        '
        'RevitFamilyTypeDataGridViewTextBoxColumn1
        '
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.DataPropertyName = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.HeaderText = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.Name = "RevitFamilyTypeDataGridViewTextBoxColumn1"
        '
        'RevitFamilyDataGridViewTextBoxColumn1
        '
        Me.RevitFamilyDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyDataGridViewTextBoxColumn1.DataPropertyName = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn1.HeaderText = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.RevitFamilyDataGridViewTextBoxColumn1.Name = "RevitFamilyDataGridViewTextBoxColumn1"
        '
        'lblMapping
        '
        Me.lblMapping.AutoSize = True
        Me.TableLayoutPanel9.SetColumnSpan(Me.lblMapping, 3)
        Me.lblMapping.Location = New System.Drawing.Point(343, 0)
        Me.lblMapping.Name = "lblMapping"
        Me.lblMapping.Size = New System.Drawing.Size(161, 20)
        Me.lblMapping.TabIndex = 28
        Me.lblMapping.Text = "Mappings file location"
        '
        'ProgressBar_SectionMapping
        '
        Me.ProgressBar_SectionMapping.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar_SectionMapping.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar_SectionMapping.Location = New System.Drawing.Point(689, 772)
        Me.ProgressBar_SectionMapping.Name = "ProgressBar_SectionMapping"
        Me.ProgressBar_SectionMapping.Size = New System.Drawing.Size(680, 18)
        Me.ProgressBar_SectionMapping.Step = 1
        Me.ProgressBar_SectionMapping.TabIndex = 13
        Me.ProgressBar_SectionMapping.UseWaitCursor = True
        Me.ProgressBar_SectionMapping.Visible = False
        '
        'Label_ProgressMessage
        '
        Me.Label_ProgressMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_ProgressMessage.AutoSize = True
        Me.Label_ProgressMessage.Location = New System.Drawing.Point(3, 771)
        Me.Label_ProgressMessage.Name = "Label_ProgressMessage"
        Me.Label_ProgressMessage.Size = New System.Drawing.Size(680, 20)
        Me.Label_ProgressMessage.TabIndex = 14
        Me.Label_ProgressMessage.Text = "<ProgressStatus>"
        Me.Label_ProgressMessage.Visible = False
        '
        'GroupBox3
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.GroupBox3, 2)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.rbOverRide)
        Me.GroupBox3.Controls.Add(Me.rbPreLoaded)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 668)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1366, 94)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mappings option"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1107, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Where there is a conflict between a family type that is loaded in the Revit model" &
    " and a family type in the Family Library as mapped by the mappings database:"
        '
        'rbOverRide
        '
        Me.rbOverRide.AutoSize = True
        Me.rbOverRide.Location = New System.Drawing.Point(619, 56)
        Me.rbOverRide.Name = "rbOverRide"
        Me.rbOverRide.Size = New System.Drawing.Size(481, 24)
        Me.rbOverRide.TabIndex = 1
        Me.rbOverRide.TabStop = True
        Me.rbOverRide.Text = "Update the Revit model with the family type in the Family Library"
        Me.rbOverRide.UseMnemonic = False
        Me.rbOverRide.UseVisualStyleBackColor = True
        '
        'rbPreLoaded
        '
        Me.rbPreLoaded.AutoSize = True
        Me.rbPreLoaded.Location = New System.Drawing.Point(12, 56)
        Me.rbPreLoaded.Name = "rbPreLoaded"
        Me.rbPreLoaded.Size = New System.Drawing.Size(452, 24)
        Me.rbPreLoaded.TabIndex = 0
        Me.rbPreLoaded.TabStop = True
        Me.rbPreLoaded.Text = "Use the family type that is already loaded in the Revit model"
        Me.rbPreLoaded.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.TableLayoutPanel5.SetColumnSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 450)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1366, 212)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "High level mappings"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.grdHighLevelMapping, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 22)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 77.54011!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 22.45989!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1360, 187)
        Me.TableLayoutPanel2.TabIndex = 35
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label13, 2)
        Me.Label13.Location = New System.Drawing.Point(3, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(674, 40)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "Example mapping :- CAT EN-CHS CHS[b][d] -> Cyredor_Column_SteelCHS[b][d]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                " &
    "    STD R [b][d] -> Cyredor_Beam_InsituRectangularNwt[b][d]"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnImportHighLevel, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExportHighLevel, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1186, 148)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(171, 36)
        Me.TableLayoutPanel1.TabIndex = 34
        '
        'btnImportHighLevel
        '
        Me.btnImportHighLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnImportHighLevel.Location = New System.Drawing.Point(88, 3)
        Me.btnImportHighLevel.Name = "btnImportHighLevel"
        Me.btnImportHighLevel.Size = New System.Drawing.Size(80, 30)
        Me.btnImportHighLevel.TabIndex = 1
        Me.btnImportHighLevel.Text = "Import"
        Me.btnImportHighLevel.UseVisualStyleBackColor = True
        '
        'btnExportHighLevel
        '
        Me.btnExportHighLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExportHighLevel.Location = New System.Drawing.Point(3, 3)
        Me.btnExportHighLevel.Name = "btnExportHighLevel"
        Me.btnExportHighLevel.Size = New System.Drawing.Size(79, 30)
        Me.btnExportHighLevel.TabIndex = 0
        Me.btnExportHighLevel.Text = "Export"
        Me.btnExportHighLevel.UseVisualStyleBackColor = True
        '
        'grdHighLevelMapping
        '
        Me.grdHighLevelMapping.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdHighLevelMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel2.SetColumnSpan(Me.grdHighLevelMapping, 5)
        Me.grdHighLevelMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHighLevelMapping.Location = New System.Drawing.Point(3, 3)
        Me.grdHighLevelMapping.Name = "grdHighLevelMapping"
        Me.grdHighLevelMapping.RowHeadersWidth = 62
        Me.grdHighLevelMapping.RowTemplate.Height = 28
        Me.grdHighLevelMapping.Size = New System.Drawing.Size(1354, 139)
        Me.grdHighLevelMapping.TabIndex = 35
        '
        'FinishStep1
        '
        Me.FinishStep1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FinishStep1.Controls.Add(Me.SplitContainer1)
        Me.FinishStep1.Name = "FinishStep1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabsectionGrid2d)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelLegend)
        Me.SplitContainer1.Size = New System.Drawing.Size(1372, 798)
        Me.SplitContainer1.SplitterDistance = 369
        Me.SplitContainer1.TabIndex = 5
        '
        'TabsectionGrid2d
        '
        Me.TabsectionGrid2d.Controls.Add(Me.tab1D)
        Me.TabsectionGrid2d.Controls.Add(Me.TabPage1)
        Me.TabsectionGrid2d.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabsectionGrid2d.Location = New System.Drawing.Point(0, 0)
        Me.TabsectionGrid2d.Name = "TabsectionGrid2d"
        Me.TabsectionGrid2d.SelectedIndex = 0
        Me.TabsectionGrid2d.Size = New System.Drawing.Size(1372, 369)
        Me.TabsectionGrid2d.TabIndex = 4
        '
        'tab1D
        '
        Me.tab1D.Controls.Add(Me.sectionGrid)
        Me.tab1D.Location = New System.Drawing.Point(4, 29)
        Me.tab1D.Name = "tab1D"
        Me.tab1D.Padding = New System.Windows.Forms.Padding(3)
        Me.tab1D.Size = New System.Drawing.Size(1364, 336)
        Me.tab1D.TabIndex = 0
        Me.tab1D.Text = "GSA Section"
        Me.tab1D.UseVisualStyleBackColor = True
        '
        'sectionGrid
        '
        Me.sectionGrid.AllowUserToAddRows = False
        Me.sectionGrid.AllowUserToDeleteRows = False
        Me.sectionGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.sectionGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.sectionGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.sectionGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sectionNumber, Me.sectionName, Me.sectionDesc, Me.typeName, Me.Usage})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sectionGrid.DefaultCellStyle = DataGridViewCellStyle14
        Me.sectionGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sectionGrid.Location = New System.Drawing.Point(3, 3)
        Me.sectionGrid.Name = "sectionGrid"
        Me.sectionGrid.RowHeadersWidth = 62
        Me.sectionGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.sectionGrid.Size = New System.Drawing.Size(1358, 330)
        Me.sectionGrid.TabIndex = 0
        '
        'sectionNumber
        '
        Me.sectionNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.sectionNumber.HeaderText = "Section No."
        Me.sectionNumber.MinimumWidth = 8
        Me.sectionNumber.Name = "sectionNumber"
        Me.sectionNumber.ToolTipText = "Click here to sort based on section number"
        '
        'sectionName
        '
        Me.sectionName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.sectionName.HeaderText = "GSA Section Name"
        Me.sectionName.MinimumWidth = 8
        Me.sectionName.Name = "sectionName"
        Me.sectionName.ToolTipText = "Click here to sort based on section name"
        '
        'sectionDesc
        '
        Me.sectionDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.sectionDesc.HeaderText = "GSA Section Description"
        Me.sectionDesc.MinimumWidth = 50
        Me.sectionDesc.Name = "sectionDesc"
        Me.sectionDesc.ToolTipText = "Click here to sort based on section description"
        '
        'typeName
        '
        Me.typeName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.typeName.HeaderText = "Revit Family Type"
        Me.typeName.MinimumWidth = 250
        Me.typeName.Name = "typeName"
        Me.typeName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.typeName.ToolTipText = "Click here to sort based on Revit family type"
        '
        'Usage
        '
        Me.Usage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Usage.HeaderText = "Structural Type/Usage"
        Me.Usage.MinimumWidth = 50
        Me.Usage.Name = "Usage"
        Me.Usage.ReadOnly = True
        Me.Usage.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Usage.ToolTipText = "Click here to sort based on structural type"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.sectionGrid2d)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1364, 336)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "GSA Section 2D"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'sectionGrid2d
        '
        Me.sectionGrid2d.AllowUserToAddRows = False
        Me.sectionGrid2d.AllowUserToDeleteRows = False
        Me.sectionGrid2d.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.sectionGrid2d.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.sectionGrid2d.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.sectionGrid2d.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.sectionGrid2d.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewComboBoxColumn1, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sectionGrid2d.DefaultCellStyle = DataGridViewCellStyle16
        Me.sectionGrid2d.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sectionGrid2d.Location = New System.Drawing.Point(3, 3)
        Me.sectionGrid2d.Name = "sectionGrid2d"
        Me.sectionGrid2d.RowHeadersWidth = 62
        Me.sectionGrid2d.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.sectionGrid2d.Size = New System.Drawing.Size(1358, 330)
        Me.sectionGrid2d.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn1.HeaderText = "Section No."
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ToolTipText = "Click here to sort based on section number"
        Me.DataGridViewTextBoxColumn1.Width = 121
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "GSA Section Name"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ToolTipText = "Click here to sort based on section name"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "GSA Section Description"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ToolTipText = "Click here to sort based on section description"
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn1.HeaderText = "Revit Family Type"
        Me.DataGridViewComboBoxColumn1.MinimumWidth = 250
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewComboBoxColumn1.ToolTipText = "Click here to sort based on Revit family type"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn4.HeaderText = "Structural Type/Usage"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.ToolTipText = "Click here to sort based on structural type"
        Me.DataGridViewTextBoxColumn4.Width = 194
        '
        'LabelLegend
        '
        Me.LabelLegend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelLegend.Location = New System.Drawing.Point(0, 0)
        Me.LabelLegend.Name = "LabelLegend"
        Me.LabelLegend.Size = New System.Drawing.Size(1372, 425)
        Me.LabelLegend.TabIndex = 2
        Me.LabelLegend.Text = resources.GetString("LabelLegend.Text")
        '
        'ImportFromGsaForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1378, 844)
        Me.Controls.Add(Me.TableLayoutPanel6)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportFromGsaForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pellenex GSA : Settings"
        CType(Me.GsRvtColumnsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MappingsDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GsRvtFramingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.StartStep1.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.GroupBox_ImportFrom.ResumeLayout(False)
        Me.GroupBox_ImportFrom.PerformLayout()
        Me.GroupBox_VerticalMembers.ResumeLayout(False)
        Me.GroupBox_VerticalMembers.PerformLayout()
        Me.GroupBox_lists.ResumeLayout(False)
        Me.GroupBox_lists.PerformLayout()
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.IntermediateStep1.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.grdColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFraming, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.grdHighLevelMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FinishStep1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabsectionGrid2d.ResumeLayout(False)
        Me.tab1D.ResumeLayout(False)
        CType(Me.sectionGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        CType(Me.sectionGrid2d, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
