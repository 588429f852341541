Partial Class ExportToGsaForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportToGsaForm))
        Me.gsaFileGroupBox = New System.Windows.Forms.GroupBox
        Me.gsaFilenameLabel = New System.Windows.Forms.Label
        Me.gsaFilenameTextBox = New System.Windows.Forms.TextBox
        Me.gsaFileDlgButton = New System.Windows.Forms.Button
        Me.chkSyncGsa = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnImportCol = New System.Windows.Forms.Button
        Me.btnExportCol = New System.Windows.Forms.Button
        Me.btnImportFram = New System.Windows.Forms.Button
        Me.btnExportFram = New System.Windows.Forms.Button
        Me.btnImportHL = New System.Windows.Forms.Button
        Me.btnExportHL = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.grdHighLevelMapping = New System.Windows.Forms.DataGridView
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblMapping = New System.Windows.Forms.Label
        Me.grdColumn = New System.Windows.Forms.DataGridView
        Me.GSASectionDescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RevitFamilyTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RevitFamilyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GsRvtColumnsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.MappingsDataSet = New Pellenex.Gsa.GsRevit.mappingsDataSet
        Me.grdFraming = New System.Windows.Forms.DataGridView
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RevitFamilyDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GsRvtFramingBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.layerGroupBox = New System.Windows.Forms.GroupBox
        Me.elementsLayerRadioButton = New System.Windows.Forms.RadioButton
        Me.membersLayerRadioButton = New System.Windows.Forms.RadioButton
        Me.grpmapentity = New System.Windows.Forms.GroupBox
        Me.rbCoordinateSID = New System.Windows.Forms.RadioButton
        Me.rbCoordinate = New System.Windows.Forms.RadioButton
        Me.rbUseSID = New System.Windows.Forms.RadioButton
        Me.btnCompareCoordinate = New System.Windows.Forms.Button
        Me.sectionsGroupBox = New System.Windows.Forms.GroupBox
        Me.refedSectionsRadioButton = New System.Windows.Forms.RadioButton
        Me.allSectionsRadioButton = New System.Windows.Forms.RadioButton
        Me.entitiesGroupBox = New System.Windows.Forms.GroupBox
        Me.selectedEntitiesRadioButton = New System.Windows.Forms.RadioButton
        Me.allEntitiesRadioButton = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkstructurl = New System.Windows.Forms.CheckBox
        Me.chkLoads = New System.Windows.Forms.CheckBox
        Me.chkexportGrid = New System.Windows.Forms.CheckBox
        Me.chkexportLevel = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Button_Help = New System.Windows.Forms.Button
        Me.quitButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.ChkShared = New System.Windows.Forms.CheckBox
        Me.chkEditMappingBeforeExport = New System.Windows.Forms.CheckBox
        Me.clearLogCheckBox = New System.Windows.Forms.CheckBox
        Me.openGsaSessionCheckBox = New System.Windows.Forms.CheckBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.GsRvt_ColumnsTableAdapter = New Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_ColumnsTableAdapter
        Me.GsRvt_FramingTableAdapter = New Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_FramingTableAdapter
        Me.gsaFileGroupBox.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdHighLevelMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GsRvtColumnsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MappingsDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFraming, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GsRvtFramingBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layerGroupBox.SuspendLayout()
        Me.grpmapentity.SuspendLayout()
        Me.sectionsGroupBox.SuspendLayout()
        Me.entitiesGroupBox.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gsaFileGroupBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.gsaFileGroupBox, 6)
        Me.gsaFileGroupBox.Controls.Add(Me.gsaFilenameLabel)
        Me.gsaFileGroupBox.Controls.Add(Me.gsaFilenameTextBox)
        Me.gsaFileGroupBox.Controls.Add(Me.gsaFileDlgButton)
        Me.gsaFileGroupBox.Controls.Add(Me.chkSyncGsa)
        Me.gsaFileGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gsaFileGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.gsaFileGroupBox.Name = "gsaFileGroupBox"
        Me.gsaFileGroupBox.Size = New System.Drawing.Size(1082, 77)
        Me.gsaFileGroupBox.TabIndex = 2
        Me.gsaFileGroupBox.TabStop = False
        Me.gsaFileGroupBox.Text = "GSA file"
        '
        'gsaFilenameLabel
        '
        Me.gsaFilenameLabel.Location = New System.Drawing.Point(19, 24)
        Me.gsaFilenameLabel.Name = "gsaFilenameLabel"
        Me.gsaFilenameLabel.Size = New System.Drawing.Size(89, 22)
        Me.gsaFilenameLabel.TabIndex = 0
        Me.gsaFilenameLabel.Text = "Filename"
        '
        'gsaFilenameTextBox
        '
        Me.gsaFilenameTextBox.Location = New System.Drawing.Point(108, 22)
        Me.gsaFilenameTextBox.Name = "gsaFilenameTextBox"
        Me.gsaFilenameTextBox.Size = New System.Drawing.Size(922, 26)
        Me.gsaFilenameTextBox.TabIndex = 1
        Me.gsaFilenameTextBox.Text = "*"
        '
        'gsaFileDlgButton
        '
        Me.gsaFileDlgButton.Location = New System.Drawing.Point(1036, 18)
        Me.gsaFileDlgButton.Name = "gsaFileDlgButton"
        Me.gsaFileDlgButton.Size = New System.Drawing.Size(37, 34)
        Me.gsaFileDlgButton.TabIndex = 2
        Me.gsaFileDlgButton.Text = "..."
        '
        'chkSyncGsa
        '
        Me.chkSyncGsa.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSyncGsa.Location = New System.Drawing.Point(108, 51)
        Me.chkSyncGsa.Name = "chkSyncGsa"
        Me.chkSyncGsa.Size = New System.Drawing.Size(460, 26)
        Me.chkSyncGsa.TabIndex = 3
        Me.chkSyncGsa.Text = "Synchronise existing GSA file with Revit model"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.67013!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.43015!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.80882!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.466911!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.50735!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.48529!))
        Me.TableLayoutPanel1.Controls.Add(Me.gsaFileGroupBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.layerGroupBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpmapentity, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.sectionsGroupBox, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.entitiesGroupBox, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 4, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.ChkShared, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkEditMappingBeforeExport, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.clearLogCheckBox, 5, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.openGsaSessionCheckBox, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMessage, 0, 6)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.898305!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 11.01695!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.77516!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.3833!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 43.64407!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 3.813559!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.34322!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1088, 942)
        Me.TableLayoutPanel1.TabIndex = 33
        '
        'GroupBox3
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox3, 6)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.btnImportCol)
        Me.GroupBox3.Controls.Add(Me.btnExportCol)
        Me.GroupBox3.Controls.Add(Me.btnImportFram)
        Me.GroupBox3.Controls.Add(Me.btnExportFram)
        Me.GroupBox3.Controls.Add(Me.btnImportHL)
        Me.GroupBox3.Controls.Add(Me.btnExportHL)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.grdHighLevelMapping)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lblMapping)
        Me.GroupBox3.Controls.Add(Me.grdColumn)
        Me.GroupBox3.Controls.Add(Me.grdFraming)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 328)
        Me.GroupBox3.Name = "GroupBox3"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox3, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(1082, 531)
        Me.GroupBox3.TabIndex = 28
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mappings database"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 487)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(553, 40)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Example mapping :- CAT EN-CHS CHS[b]x[d] -> Cyredor_Column_SteelCHS[b][d]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  " & _
            "                                    STD R [b] [d] -> Cyredor_Beam_InsituRect" & _
            "angularNwt[b][d]"
        '
        'btnImportCol
        '
        Me.btnImportCol.Location = New System.Drawing.Point(988, 177)
        Me.btnImportCol.Name = "btnImportCol"
        Me.btnImportCol.Size = New System.Drawing.Size(75, 28)
        Me.btnImportCol.TabIndex = 38
        Me.btnImportCol.Text = "Import"
        Me.btnImportCol.UseVisualStyleBackColor = True
        '
        'btnExportCol
        '
        Me.btnExportCol.Location = New System.Drawing.Point(907, 177)
        Me.btnExportCol.Name = "btnExportCol"
        Me.btnExportCol.Size = New System.Drawing.Size(75, 28)
        Me.btnExportCol.TabIndex = 37
        Me.btnExportCol.Text = "Export"
        Me.btnExportCol.UseVisualStyleBackColor = True
        '
        'btnImportFram
        '
        Me.btnImportFram.Location = New System.Drawing.Point(988, 335)
        Me.btnImportFram.Name = "btnImportFram"
        Me.btnImportFram.Size = New System.Drawing.Size(75, 28)
        Me.btnImportFram.TabIndex = 36
        Me.btnImportFram.Text = "Import"
        Me.btnImportFram.UseVisualStyleBackColor = True
        '
        'btnExportFram
        '
        Me.btnExportFram.Location = New System.Drawing.Point(907, 335)
        Me.btnExportFram.Name = "btnExportFram"
        Me.btnExportFram.Size = New System.Drawing.Size(75, 28)
        Me.btnExportFram.TabIndex = 35
        Me.btnExportFram.Text = "Export"
        Me.btnExportFram.UseVisualStyleBackColor = True
        '
        'btnImportHL
        '
        Me.btnImportHL.Location = New System.Drawing.Point(988, 493)
        Me.btnImportHL.Name = "btnImportHL"
        Me.btnImportHL.Size = New System.Drawing.Size(75, 28)
        Me.btnImportHL.TabIndex = 34
        Me.btnImportHL.Text = "Import"
        Me.btnImportHL.UseVisualStyleBackColor = True
        '
        'btnExportHL
        '
        Me.btnExportHL.Location = New System.Drawing.Point(907, 493)
        Me.btnExportHL.Name = "btnExportHL"
        Me.btnExportHL.Size = New System.Drawing.Size(75, 28)
        Me.btnExportHL.TabIndex = 33
        Me.btnExportHL.Text = "Export"
        Me.btnExportHL.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 343)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 20)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "High level mappings table"
        '
        'grdHighLevelMapping
        '
        Me.grdHighLevelMapping.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdHighLevelMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdHighLevelMapping.Location = New System.Drawing.Point(19, 368)
        Me.grdHighLevelMapping.Name = "grdHighLevelMapping"
        Me.grdHighLevelMapping.RowTemplate.Height = 28
        Me.grdHighLevelMapping.Size = New System.Drawing.Size(1044, 111)
        Me.grdHighLevelMapping.TabIndex = 31
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(175, 20)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Column mappings table"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 186)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(179, 20)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Framing mappings table"
        '
        'lblMapping
        '
        Me.lblMapping.AutoSize = True
        Me.lblMapping.Location = New System.Drawing.Point(376, 13)
        Me.lblMapping.Name = "lblMapping"
        Me.lblMapping.Size = New System.Drawing.Size(161, 20)
        Me.lblMapping.TabIndex = 28
        Me.lblMapping.Text = "Mappings file location"
        '
        'grdColumn
        '
        Me.grdColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdColumn.AutoGenerateColumns = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdColumn.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.grdColumn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdColumn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GSASectionDescriptionDataGridViewTextBoxColumn, Me.RevitFamilyTypeDataGridViewTextBoxColumn, Me.RevitFamilyDataGridViewTextBoxColumn})
        Me.grdColumn.DataSource = Me.GsRvtColumnsBindingSource
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdColumn.DefaultCellStyle = DataGridViewCellStyle16
        Me.grdColumn.Location = New System.Drawing.Point(19, 52)
        Me.grdColumn.Name = "grdColumn"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdColumn.RowHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.grdColumn.Size = New System.Drawing.Size(1044, 116)
        Me.grdColumn.TabIndex = 3
        '
        'GSASectionDescriptionDataGridViewTextBoxColumn
        '
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.DataPropertyName = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.HeaderText = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn.Name = "GSASectionDescriptionDataGridViewTextBoxColumn"
        '
        'RevitFamilyTypeDataGridViewTextBoxColumn
        '
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.DataPropertyName = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.HeaderText = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn.Name = "RevitFamilyTypeDataGridViewTextBoxColumn"
        '
        'RevitFamilyDataGridViewTextBoxColumn
        '
        Me.RevitFamilyDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyDataGridViewTextBoxColumn.DataPropertyName = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn.HeaderText = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn.Name = "RevitFamilyDataGridViewTextBoxColumn"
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
        'grdFraming
        '
        Me.grdFraming.AutoGenerateColumns = False
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFraming.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.grdFraming.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFraming.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GSASectionDescriptionDataGridViewTextBoxColumn1, Me.RevitFamilyTypeDataGridViewTextBoxColumn1, Me.RevitFamilyDataGridViewTextBoxColumn1})
        Me.grdFraming.DataSource = Me.GsRvtFramingBindingSource
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFraming.DefaultCellStyle = DataGridViewCellStyle19
        Me.grdFraming.Location = New System.Drawing.Point(19, 211)
        Me.grdFraming.Name = "grdFraming"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFraming.RowHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.grdFraming.Size = New System.Drawing.Size(1044, 119)
        Me.grdFraming.TabIndex = 1
        '
        'GSASectionDescriptionDataGridViewTextBoxColumn1
        '
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.DataPropertyName = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.HeaderText = "GSA_Section_Description"
        Me.GSASectionDescriptionDataGridViewTextBoxColumn1.Name = "GSASectionDescriptionDataGridViewTextBoxColumn1"
        '
        'RevitFamilyTypeDataGridViewTextBoxColumn1
        '
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.DataPropertyName = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.HeaderText = "Revit_Family_Type"
        Me.RevitFamilyTypeDataGridViewTextBoxColumn1.Name = "RevitFamilyTypeDataGridViewTextBoxColumn1"
        '
        'RevitFamilyDataGridViewTextBoxColumn1
        '
        Me.RevitFamilyDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.RevitFamilyDataGridViewTextBoxColumn1.DataPropertyName = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn1.HeaderText = "Revit_Family"
        Me.RevitFamilyDataGridViewTextBoxColumn1.Name = "RevitFamilyDataGridViewTextBoxColumn1"
        '
        'GsRvtFramingBindingSource
        '
        Me.GsRvtFramingBindingSource.DataMember = "GsRvt_Framing"
        Me.GsRvtFramingBindingSource.DataSource = Me.MappingsDataSet
        '
        'layerGroupBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.layerGroupBox, 2)
        Me.layerGroupBox.Controls.Add(Me.elementsLayerRadioButton)
        Me.layerGroupBox.Controls.Add(Me.membersLayerRadioButton)
        Me.layerGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layerGroupBox.Location = New System.Drawing.Point(3, 86)
        Me.layerGroupBox.Name = "layerGroupBox"
        Me.layerGroupBox.Size = New System.Drawing.Size(363, 97)
        Me.layerGroupBox.TabIndex = 3
        Me.layerGroupBox.TabStop = False
        Me.layerGroupBox.Text = "GSA layer"
        '
        'elementsLayerRadioButton
        '
        Me.elementsLayerRadioButton.AutoSize = True
        Me.elementsLayerRadioButton.Location = New System.Drawing.Point(19, 56)
        Me.elementsLayerRadioButton.Name = "elementsLayerRadioButton"
        Me.elementsLayerRadioButton.Size = New System.Drawing.Size(345, 24)
        Me.elementsLayerRadioButton.TabIndex = 1
        Me.elementsLayerRadioButton.Text = "Export to GSA analysis layer (elements only)"
        '
        'membersLayerRadioButton
        '
        Me.membersLayerRadioButton.AutoSize = True
        Me.membersLayerRadioButton.Checked = True
        Me.membersLayerRadioButton.Location = New System.Drawing.Point(19, 22)
        Me.membersLayerRadioButton.Name = "membersLayerRadioButton"
        Me.membersLayerRadioButton.Size = New System.Drawing.Size(341, 24)
        Me.membersLayerRadioButton.TabIndex = 0
        Me.membersLayerRadioButton.TabStop = True
        Me.membersLayerRadioButton.Text = "Export to GSA design layer (recommended)"
        '
        'grpmapentity
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.grpmapentity, 4)
        Me.grpmapentity.Controls.Add(Me.rbCoordinateSID)
        Me.grpmapentity.Controls.Add(Me.rbCoordinate)
        Me.grpmapentity.Controls.Add(Me.rbUseSID)
        Me.grpmapentity.Controls.Add(Me.btnCompareCoordinate)
        Me.grpmapentity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpmapentity.Location = New System.Drawing.Point(3, 189)
        Me.grpmapentity.Name = "grpmapentity"
        Me.grpmapentity.Size = New System.Drawing.Size(636, 133)
        Me.grpmapentity.TabIndex = 31
        Me.grpmapentity.TabStop = False
        Me.grpmapentity.Text = "Coordination of structural entities "
        '
        'rbCoordinateSID
        '
        Me.rbCoordinateSID.AutoSize = True
        Me.rbCoordinateSID.Location = New System.Drawing.Point(23, 87)
        Me.rbCoordinateSID.Name = "rbCoordinateSID"
        Me.rbCoordinateSID.Size = New System.Drawing.Size(359, 24)
        Me.rbCoordinateSID.TabIndex = 9
        Me.rbCoordinateSID.Text = "Map comparing both SID/Guid and coordinate"
        '
        'rbCoordinate
        '
        Me.rbCoordinate.AutoSize = True
        Me.rbCoordinate.Location = New System.Drawing.Point(23, 57)
        Me.rbCoordinate.Name = "rbCoordinate"
        Me.rbCoordinate.Size = New System.Drawing.Size(222, 24)
        Me.rbCoordinate.TabIndex = 8
        Me.rbCoordinate.Text = "Map comparing coordinate"
        '
        'rbUseSID
        '
        Me.rbUseSID.AutoSize = True
        Me.rbUseSID.Checked = True
        Me.rbUseSID.Location = New System.Drawing.Point(23, 27)
        Me.rbUseSID.Name = "rbUseSID"
        Me.rbUseSID.Size = New System.Drawing.Size(213, 24)
        Me.rbUseSID.TabIndex = 7
        Me.rbUseSID.TabStop = True
        Me.rbUseSID.Text = "Map comparing SID/Guid"
        '
        'btnCompareCoordinate
        '
        Me.btnCompareCoordinate.Location = New System.Drawing.Point(420, 82)
        Me.btnCompareCoordinate.Name = "btnCompareCoordinate"
        Me.btnCompareCoordinate.Size = New System.Drawing.Size(210, 36)
        Me.btnCompareCoordinate.TabIndex = 6
        Me.btnCompareCoordinate.Text = "Coordinate settings"
        Me.btnCompareCoordinate.UseVisualStyleBackColor = True
        '
        'sectionsGroupBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.sectionsGroupBox, 2)
        Me.sectionsGroupBox.Controls.Add(Me.refedSectionsRadioButton)
        Me.sectionsGroupBox.Controls.Add(Me.allSectionsRadioButton)
        Me.sectionsGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sectionsGroupBox.Location = New System.Drawing.Point(645, 86)
        Me.sectionsGroupBox.Name = "sectionsGroupBox"
        Me.sectionsGroupBox.Size = New System.Drawing.Size(440, 97)
        Me.sectionsGroupBox.TabIndex = 5
        Me.sectionsGroupBox.TabStop = False
        Me.sectionsGroupBox.Text = "Properties and materials"
        '
        'refedSectionsRadioButton
        '
        Me.refedSectionsRadioButton.AutoSize = True
        Me.refedSectionsRadioButton.Location = New System.Drawing.Point(19, 56)
        Me.refedSectionsRadioButton.Name = "refedSectionsRadioButton"
        Me.refedSectionsRadioButton.Size = New System.Drawing.Size(197, 24)
        Me.refedSectionsRadioButton.TabIndex = 1
        Me.refedSectionsRadioButton.Text = "Export only referenced "
        '
        'allSectionsRadioButton
        '
        Me.allSectionsRadioButton.AutoSize = True
        Me.allSectionsRadioButton.Checked = True
        Me.allSectionsRadioButton.Location = New System.Drawing.Point(19, 22)
        Me.allSectionsRadioButton.Name = "allSectionsRadioButton"
        Me.allSectionsRadioButton.Size = New System.Drawing.Size(273, 24)
        Me.allSectionsRadioButton.TabIndex = 0
        Me.allSectionsRadioButton.TabStop = True
        Me.allSectionsRadioButton.Text = "Export all properties and materials"
        '
        'entitiesGroupBox
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.entitiesGroupBox, 2)
        Me.entitiesGroupBox.Controls.Add(Me.selectedEntitiesRadioButton)
        Me.entitiesGroupBox.Controls.Add(Me.allEntitiesRadioButton)
        Me.entitiesGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.entitiesGroupBox.Location = New System.Drawing.Point(372, 86)
        Me.entitiesGroupBox.Name = "entitiesGroupBox"
        Me.entitiesGroupBox.Size = New System.Drawing.Size(267, 97)
        Me.entitiesGroupBox.TabIndex = 4
        Me.entitiesGroupBox.TabStop = False
        Me.entitiesGroupBox.Text = "Entities"
        '
        'selectedEntitiesRadioButton
        '
        Me.selectedEntitiesRadioButton.AutoSize = True
        Me.selectedEntitiesRadioButton.Location = New System.Drawing.Point(19, 56)
        Me.selectedEntitiesRadioButton.Name = "selectedEntitiesRadioButton"
        Me.selectedEntitiesRadioButton.Size = New System.Drawing.Size(179, 24)
        Me.selectedEntitiesRadioButton.TabIndex = 1
        Me.selectedEntitiesRadioButton.Text = "Export selection only"
        '
        'allEntitiesRadioButton
        '
        Me.allEntitiesRadioButton.AutoSize = True
        Me.allEntitiesRadioButton.Checked = True
        Me.allEntitiesRadioButton.Location = New System.Drawing.Point(20, 22)
        Me.allEntitiesRadioButton.Name = "allEntitiesRadioButton"
        Me.allEntitiesRadioButton.Size = New System.Drawing.Size(154, 24)
        Me.allEntitiesRadioButton.TabIndex = 0
        Me.allEntitiesRadioButton.TabStop = True
        Me.allEntitiesRadioButton.Text = "Export all entities"
        '
        'GroupBox4
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Controls.Add(Me.chkstructurl)
        Me.GroupBox4.Controls.Add(Me.chkLoads)
        Me.GroupBox4.Controls.Add(Me.chkexportGrid)
        Me.GroupBox4.Controls.Add(Me.chkexportLevel)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(645, 189)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(440, 133)
        Me.GroupBox4.TabIndex = 32
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Export"
        '
        'chkstructurl
        '
        Me.chkstructurl.AutoSize = True
        Me.chkstructurl.Checked = True
        Me.chkstructurl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkstructurl.Location = New System.Drawing.Point(19, 106)
        Me.chkstructurl.Name = "chkstructurl"
        Me.chkstructurl.Size = New System.Drawing.Size(264, 24)
        Me.chkstructurl.TabIndex = 2
        Me.chkstructurl.Text = "Revit structural member to GSA "
        Me.chkstructurl.UseVisualStyleBackColor = True
        '
        'chkLoads
        '
        Me.chkLoads.AutoSize = True
        Me.chkLoads.Checked = True
        Me.chkLoads.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoads.Location = New System.Drawing.Point(19, 80)
        Me.chkLoads.Name = "chkLoads"
        Me.chkLoads.Size = New System.Drawing.Size(226, 24)
        Me.chkLoads.TabIndex = 0
        Me.chkLoads.Text = "Revit load to GSA grid load"
        Me.chkLoads.UseVisualStyleBackColor = True
        '
        'chkexportGrid
        '
        Me.chkexportGrid.AutoSize = True
        Me.chkexportGrid.Checked = True
        Me.chkexportGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkexportGrid.Location = New System.Drawing.Point(19, 53)
        Me.chkexportGrid.Name = "chkexportGrid"
        Me.chkexportGrid.Size = New System.Drawing.Size(216, 24)
        Me.chkexportGrid.TabIndex = 1
        Me.chkexportGrid.Text = "Revit grid to GSA grid line"
        Me.chkexportGrid.UseVisualStyleBackColor = True
        '
        'chkexportLevel
        '
        Me.chkexportLevel.AutoSize = True
        Me.chkexportLevel.Checked = True
        Me.chkexportLevel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkexportLevel.Location = New System.Drawing.Point(19, 27)
        Me.chkexportLevel.Name = "chkexportLevel"
        Me.chkexportLevel.Size = New System.Drawing.Size(193, 24)
        Me.chkexportLevel.TabIndex = 0
        Me.chkexportLevel.Text = "Revit level to GSA grid"
        Me.chkexportLevel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.Button_Help, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.quitButton, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.okButton, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(645, 900)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(440, 39)
        Me.TableLayoutPanel2.TabIndex = 33
        '
        'Button_Help
        '
        Me.Button_Help.Location = New System.Drawing.Point(295, 3)
        Me.Button_Help.Name = "Button_Help"
        Me.Button_Help.Size = New System.Drawing.Size(114, 28)
        Me.Button_Help.TabIndex = 9
        Me.Button_Help.Text = "Help"
        Me.Button_Help.UseVisualStyleBackColor = True
        '
        'quitButton
        '
        Me.quitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.quitButton.Location = New System.Drawing.Point(149, 3)
        Me.quitButton.Name = "quitButton"
        Me.quitButton.Size = New System.Drawing.Size(113, 28)
        Me.quitButton.TabIndex = 1
        Me.quitButton.Text = "Cancel"
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(3, 3)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(113, 28)
        Me.okButton.TabIndex = 0
        Me.okButton.Text = "OK"
        '
        'ChkShared
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ChkShared, 2)
        Me.ChkShared.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkShared.Location = New System.Drawing.Point(3, 865)
        Me.ChkShared.Name = "ChkShared"
        Me.ChkShared.Size = New System.Drawing.Size(363, 29)
        Me.ChkShared.TabIndex = 16
        Me.ChkShared.Text = "Create shared parameter in Revit"
        '
        'chkEditMappingBeforeExport
        '
        Me.chkEditMappingBeforeExport.Checked = True
        Me.chkEditMappingBeforeExport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkEditMappingBeforeExport, 2)
        Me.chkEditMappingBeforeExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkEditMappingBeforeExport.Location = New System.Drawing.Point(372, 865)
        Me.chkEditMappingBeforeExport.Name = "chkEditMappingBeforeExport"
        Me.chkEditMappingBeforeExport.Size = New System.Drawing.Size(267, 29)
        Me.chkEditMappingBeforeExport.TabIndex = 30
        Me.chkEditMappingBeforeExport.Text = "Edit section before export "
        '
        'clearLogCheckBox
        '
        Me.clearLogCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clearLogCheckBox.Location = New System.Drawing.Point(878, 865)
        Me.clearLogCheckBox.Name = "clearLogCheckBox"
        Me.clearLogCheckBox.Size = New System.Drawing.Size(207, 29)
        Me.clearLogCheckBox.TabIndex = 8
        Me.clearLogCheckBox.Text = "Clear log before starting"
        '
        'openGsaSessionCheckBox
        '
        Me.openGsaSessionCheckBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.openGsaSessionCheckBox.Location = New System.Drawing.Point(645, 865)
        Me.openGsaSessionCheckBox.Name = "openGsaSessionCheckBox"
        Me.openGsaSessionCheckBox.Size = New System.Drawing.Size(227, 29)
        Me.openGsaSessionCheckBox.TabIndex = 7
        Me.openGsaSessionCheckBox.Text = "Open GSA session"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(3, 909)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(207, 20)
        Me.lblMessage.TabIndex = 34
        Me.lblMessage.Text = "Label2"
        '
        'GsRvt_ColumnsTableAdapter
        '
        Me.GsRvt_ColumnsTableAdapter.ClearBeforeFill = True
        '
        'GsRvt_FramingTableAdapter
        '
        Me.GsRvt_FramingTableAdapter.ClearBeforeFill = True
        '
        'ExportToGsaForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1088, 942)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportToGsaForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export to Pellenex GSA"
        Me.TopMost = True
        Me.gsaFileGroupBox.ResumeLayout(False)
        Me.gsaFileGroupBox.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.grdHighLevelMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GsRvtColumnsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MappingsDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFraming, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GsRvtFramingBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layerGroupBox.ResumeLayout(False)
        Me.layerGroupBox.PerformLayout()
        Me.grpmapentity.ResumeLayout(False)
        Me.grpmapentity.PerformLayout()
        Me.sectionsGroupBox.ResumeLayout(False)
        Me.sectionsGroupBox.PerformLayout()
        Me.entitiesGroupBox.ResumeLayout(False)
        Me.entitiesGroupBox.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkEditMappingBeforeExport As System.Windows.Forms.CheckBox
    Friend WithEvents grpmapentity As System.Windows.Forms.GroupBox
    Friend WithEvents btnCompareCoordinate As System.Windows.Forms.Button
    Friend WithEvents rbCoordinateSID As System.Windows.Forms.RadioButton
    Friend WithEvents rbCoordinate As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkexportLevel As System.Windows.Forms.CheckBox
    Friend WithEvents chkexportGrid As System.Windows.Forms.CheckBox
    Friend WithEvents chkstructurl As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grdHighLevelMapping As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnImportCol As System.Windows.Forms.Button
    Friend WithEvents btnExportCol As System.Windows.Forms.Button
    Friend WithEvents btnImportFram As System.Windows.Forms.Button
    Friend WithEvents btnExportFram As System.Windows.Forms.Button
    Friend WithEvents btnImportHL As System.Windows.Forms.Button
    Friend WithEvents btnExportHL As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbUseSID As System.Windows.Forms.RadioButton
    Friend WithEvents quitButton As System.Windows.Forms.Button
    Friend WithEvents openGsaSessionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents gsaFilenameLabel As System.Windows.Forms.Label
    Friend WithEvents gsaFilenameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents gsaFileDlgButton As System.Windows.Forms.Button
    Friend WithEvents chkSyncGsa As System.Windows.Forms.CheckBox
    Friend WithEvents gsaFileGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents layerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents entitiesGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents sectionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents allSectionsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents refedSectionsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents selectedEntitiesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents allEntitiesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents elementsLayerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents membersLayerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Button_Help As System.Windows.Forms.Button
    Friend WithEvents ChkShared As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMapping As System.Windows.Forms.Label
    Friend WithEvents grdColumn As System.Windows.Forms.DataGridView
    Friend WithEvents grdFraming As System.Windows.Forms.DataGridView
    Friend WithEvents MappingsDataSet As Pellenex.Gsa.GsRevit.mappingsDataSet
    Friend WithEvents GsRvtColumnsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GsRvt_ColumnsTableAdapter As Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_ColumnsTableAdapter
    Friend WithEvents GsRvtFramingBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GsRvt_FramingTableAdapter As Pellenex.Gsa.GsRevit.mappingsDataSetTableAdapters.GsRvt_FramingTableAdapter
    Friend WithEvents GSASectionDescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RevitFamilyTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RevitFamilyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GSASectionDescriptionDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RevitFamilyTypeDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RevitFamilyDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkLoads As System.Windows.Forms.CheckBox
    Friend WithEvents clearLogCheckBox As System.Windows.Forms.CheckBox
End Class
