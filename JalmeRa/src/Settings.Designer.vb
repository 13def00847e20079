<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabInternetSet = New System.Windows.Forms.TabPage()
        Me.RadDirectConn = New System.Windows.Forms.RadioButton()
        Me.RadProxy = New System.Windows.Forms.RadioButton()
        Me.TxtPwd = New System.Windows.Forms.TextBox()
        Me.ChkAuth = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupLine8 = New HyDrawControls.GroupLine()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtHost = New System.Windows.Forms.TextBox()
        Me.TxtPort = New System.Windows.Forms.TextBox()
        Me.tabLibraryPath = New System.Windows.Forms.TabPage()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextCompDataPath = New System.Windows.Forms.TextBox()
        Me.CommandCompDataPathBrowse = New System.Windows.Forms.Button()
        Me.TextLibraryDataPath = New System.Windows.Forms.TextBox()
        Me.CommandLibraryDataPathBrowse = New System.Windows.Forms.Button()
        Me.TextStackDataPath = New System.Windows.Forms.TextBox()
        Me.CommandStackDataPathBrowse = New System.Windows.Forms.Button()
        Me.tabUnits = New System.Windows.Forms.TabPage()
        Me.GroupLine4 = New HyDrawControls.GroupLine()
        Me.butEditUnits = New System.Windows.Forms.Button()
        Me.DGVUnitCategories = New System.Windows.Forms.DataGridView()
        Me.UnitCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbMetric = New System.Windows.Forms.RadioButton()
        Me.rbImperial = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tabSettings = New System.Windows.Forms.TabControl()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabInternetSet.SuspendLayout()
        Me.tabLibraryPath.SuspendLayout()
        Me.tabUnits.SuspendLayout()
        CType(Me.DGVUnitCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInternetSet
        '
        Me.tabInternetSet.Controls.Add(Me.RadDirectConn)
        Me.tabInternetSet.Controls.Add(Me.RadProxy)
        Me.tabInternetSet.Controls.Add(Me.TxtPwd)
        Me.tabInternetSet.Controls.Add(Me.ChkAuth)
        Me.tabInternetSet.Controls.Add(Me.Label14)
        Me.tabInternetSet.Controls.Add(Me.GroupLine8)
        Me.tabInternetSet.Controls.Add(Me.TxtUserName)
        Me.tabInternetSet.Controls.Add(Me.Label15)
        Me.tabInternetSet.Controls.Add(Me.Label18)
        Me.tabInternetSet.Controls.Add(Me.Label17)
        Me.tabInternetSet.Controls.Add(Me.TxtHost)
        Me.tabInternetSet.Controls.Add(Me.TxtPort)
        Me.tabInternetSet.Location = New System.Drawing.Point(4, 22)
        Me.tabInternetSet.Name = "tabInternetSet"
        Me.tabInternetSet.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInternetSet.Size = New System.Drawing.Size(442, 424)
        Me.tabInternetSet.TabIndex = 2
        Me.tabInternetSet.Text = "Internet Settings"
        Me.tabInternetSet.UseVisualStyleBackColor = True
        '
        'RadDirectConn
        '
        Me.RadDirectConn.AutoSize = True
        Me.RadDirectConn.Checked = True
        Me.RadDirectConn.Location = New System.Drawing.Point(17, 33)
        Me.RadDirectConn.Name = "RadDirectConn"
        Me.RadDirectConn.Size = New System.Drawing.Size(159, 17)
        Me.RadDirectConn.TabIndex = 113
        Me.RadDirectConn.TabStop = True
        Me.RadDirectConn.Text = "Automatically detect settings"
        Me.RadDirectConn.UseVisualStyleBackColor = True
        '
        'RadProxy
        '
        Me.RadProxy.AutoSize = True
        Me.RadProxy.Location = New System.Drawing.Point(17, 58)
        Me.RadProxy.Name = "RadProxy"
        Me.RadProxy.Size = New System.Drawing.Size(104, 17)
        Me.RadProxy.TabIndex = 114
        Me.RadProxy.Text = "Use proxy server"
        Me.RadProxy.UseVisualStyleBackColor = True
        '
        'TxtPwd
        '
        Me.TxtPwd.Enabled = False
        Me.TxtPwd.Location = New System.Drawing.Point(290, 180)
        Me.TxtPwd.Name = "TxtPwd"
        Me.TxtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPwd.Size = New System.Drawing.Size(139, 20)
        Me.TxtPwd.TabIndex = 119
        '
        'ChkAuth
        '
        Me.ChkAuth.AutoSize = True
        Me.ChkAuth.Location = New System.Drawing.Point(17, 138)
        Me.ChkAuth.Name = "ChkAuth"
        Me.ChkAuth.Size = New System.Drawing.Size(129, 17)
        Me.ChkAuth.TabIndex = 117
        Me.ChkAuth.Text = "Enable authentication"
        Me.ChkAuth.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(287, 164)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 125
        Me.Label14.Text = "Password"
        '
        'GroupLine8
        '
        Me.GroupLine8.Caption = "Configuration"
        Me.GroupLine8.LineColor = System.Drawing.Color.DarkGray
        Me.GroupLine8.Location = New System.Drawing.Point(10, 11)
        Me.GroupLine8.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupLine8.Name = "GroupLine8"
        Me.GroupLine8.Size = New System.Drawing.Size(419, 19)
        Me.GroupLine8.TabIndex = 126
        Me.GroupLine8.TabStop = False
        Me.GroupLine8.TextColor = System.Drawing.SystemColors.ActiveCaption
        '
        'TxtUserName
        '
        Me.TxtUserName.Enabled = False
        Me.TxtUserName.Location = New System.Drawing.Point(43, 180)
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Size = New System.Drawing.Size(172, 20)
        Me.TxtUserName.TabIndex = 118
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(39, 164)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "User name"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 13)
        Me.Label18.TabIndex = 122
        Me.Label18.Text = "Address"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(363, 88)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(26, 13)
        Me.Label17.TabIndex = 123
        Me.Label17.Text = "Port"
        '
        'TxtHost
        '
        Me.TxtHost.Location = New System.Drawing.Point(43, 106)
        Me.TxtHost.Name = "TxtHost"
        Me.TxtHost.Size = New System.Drawing.Size(284, 20)
        Me.TxtHost.TabIndex = 115
        '
        'TxtPort
        '
        Me.TxtPort.Location = New System.Drawing.Point(366, 106)
        Me.TxtPort.MaxLength = 5
        Me.TxtPort.Name = "TxtPort"
        Me.TxtPort.Size = New System.Drawing.Size(63, 20)
        Me.TxtPort.TabIndex = 116
        '
        'tabLibraryPath
        '
        Me.tabLibraryPath.Controls.Add(Me.Label25)
        Me.tabLibraryPath.Controls.Add(Me.Label16)
        Me.tabLibraryPath.Controls.Add(Me.Label11)
        Me.tabLibraryPath.Controls.Add(Me.TextCompDataPath)
        Me.tabLibraryPath.Controls.Add(Me.CommandCompDataPathBrowse)
        Me.tabLibraryPath.Controls.Add(Me.TextLibraryDataPath)
        Me.tabLibraryPath.Controls.Add(Me.CommandLibraryDataPathBrowse)
        Me.tabLibraryPath.Controls.Add(Me.TextStackDataPath)
        Me.tabLibraryPath.Controls.Add(Me.CommandStackDataPathBrowse)
        Me.tabLibraryPath.Location = New System.Drawing.Point(4, 22)
        Me.tabLibraryPath.Name = "tabLibraryPath"
        Me.tabLibraryPath.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLibraryPath.Size = New System.Drawing.Size(442, 424)
        Me.tabLibraryPath.TabIndex = 1
        Me.tabLibraryPath.Text = "Library Path"
        Me.tabLibraryPath.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(13, 73)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 102
        Me.Label25.Text = "Symbols"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 13)
        Me.Label16.TabIndex = 103
        Me.Label16.Text = "Data"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(13, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Sub-systems"
        '
        'TextCompDataPath
        '
        Me.TextCompDataPath.AcceptsReturn = True
        Me.TextCompDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextCompDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextCompDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCompDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextCompDataPath.Location = New System.Drawing.Point(15, 32)
        Me.TextCompDataPath.MaxLength = 0
        Me.TextCompDataPath.Name = "TextCompDataPath"
        Me.TextCompDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextCompDataPath.Size = New System.Drawing.Size(328, 20)
        Me.TextCompDataPath.TabIndex = 96
        '
        'CommandCompDataPathBrowse
        '
        Me.CommandCompDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCompDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCompDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandCompDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCompDataPathBrowse.Location = New System.Drawing.Point(355, 29)
        Me.CommandCompDataPathBrowse.Name = "CommandCompDataPathBrowse"
        Me.CommandCompDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCompDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandCompDataPathBrowse.TabIndex = 97
        Me.CommandCompDataPathBrowse.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.CommandCompDataPathBrowse, "Select data library path E.g.  …\HyDraw Library\Data")
        Me.CommandCompDataPathBrowse.UseVisualStyleBackColor = True
        '
        'TextLibraryDataPath
        '
        Me.TextLibraryDataPath.AcceptsReturn = True
        Me.TextLibraryDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextLibraryDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextLibraryDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLibraryDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextLibraryDataPath.Location = New System.Drawing.Point(15, 90)
        Me.TextLibraryDataPath.MaxLength = 0
        Me.TextLibraryDataPath.Name = "TextLibraryDataPath"
        Me.TextLibraryDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextLibraryDataPath.Size = New System.Drawing.Size(328, 20)
        Me.TextLibraryDataPath.TabIndex = 98
        '
        'CommandLibraryDataPathBrowse
        '
        Me.CommandLibraryDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandLibraryDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandLibraryDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLibraryDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandLibraryDataPathBrowse.Location = New System.Drawing.Point(355, 85)
        Me.CommandLibraryDataPathBrowse.Name = "CommandLibraryDataPathBrowse"
        Me.CommandLibraryDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandLibraryDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandLibraryDataPathBrowse.TabIndex = 99
        Me.CommandLibraryDataPathBrowse.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.CommandLibraryDataPathBrowse, "Select Symbol library path E.g.  …\HyDraw Library\Symbol Library")
        Me.CommandLibraryDataPathBrowse.UseVisualStyleBackColor = True
        '
        'TextStackDataPath
        '
        Me.TextStackDataPath.AcceptsReturn = True
        Me.TextStackDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextStackDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextStackDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextStackDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextStackDataPath.Location = New System.Drawing.Point(15, 148)
        Me.TextStackDataPath.MaxLength = 0
        Me.TextStackDataPath.Name = "TextStackDataPath"
        Me.TextStackDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextStackDataPath.Size = New System.Drawing.Size(328, 20)
        Me.TextStackDataPath.TabIndex = 100
        '
        'CommandStackDataPathBrowse
        '
        Me.CommandStackDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandStackDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandStackDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandStackDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandStackDataPathBrowse.Location = New System.Drawing.Point(355, 145)
        Me.CommandStackDataPathBrowse.Name = "CommandStackDataPathBrowse"
        Me.CommandStackDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandStackDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandStackDataPathBrowse.TabIndex = 101
        Me.CommandStackDataPathBrowse.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.CommandStackDataPathBrowse, "Select Subsystem library path E.g. …\HyDraw Library\Sub-system")
        Me.CommandStackDataPathBrowse.UseVisualStyleBackColor = True
        '
        'tabUnits
        '
        Me.tabUnits.Controls.Add(Me.GroupLine4)
        Me.tabUnits.Controls.Add(Me.butEditUnits)
        Me.tabUnits.Controls.Add(Me.DGVUnitCategories)
        Me.tabUnits.Controls.Add(Me.Label1)
        Me.tabUnits.Controls.Add(Me.GroupBox1)
        Me.tabUnits.Controls.Add(Me.Label2)
        Me.tabUnits.Location = New System.Drawing.Point(4, 22)
        Me.tabUnits.Name = "tabUnits"
        Me.tabUnits.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUnits.Size = New System.Drawing.Size(442, 424)
        Me.tabUnits.TabIndex = 0
        Me.tabUnits.Text = "Units"
        Me.tabUnits.UseVisualStyleBackColor = True
        '
        'GroupLine4
        '
        Me.GroupLine4.Caption = "Advanced units"
        Me.GroupLine4.LineColor = System.Drawing.Color.DarkGray
        Me.GroupLine4.Location = New System.Drawing.Point(3, 87)
        Me.GroupLine4.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupLine4.Name = "GroupLine4"
        Me.GroupLine4.Size = New System.Drawing.Size(433, 18)
        Me.GroupLine4.TabIndex = 10
        Me.GroupLine4.TabStop = False
        Me.GroupLine4.TextColor = System.Drawing.SystemColors.ActiveCaption
        '
        'butEditUnits
        '
        Me.butEditUnits.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butEditUnits.Location = New System.Drawing.Point(317, 393)
        Me.butEditUnits.Name = "butEditUnits"
        Me.butEditUnits.Size = New System.Drawing.Size(119, 25)
        Me.butEditUnits.TabIndex = 1
        Me.butEditUnits.Text = "Edit Units"
        Me.butEditUnits.UseVisualStyleBackColor = True
        '
        'DGVUnitCategories
        '
        Me.DGVUnitCategories.AllowUserToAddRows = False
        Me.DGVUnitCategories.AllowUserToDeleteRows = False
        Me.DGVUnitCategories.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.DGVUnitCategories.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGVUnitCategories.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGVUnitCategories.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DGVUnitCategories.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVUnitCategories.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGVUnitCategories.ColumnHeadersHeight = 25
        Me.DGVUnitCategories.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UnitCategory, Me.Unit})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVUnitCategories.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGVUnitCategories.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DGVUnitCategories.Location = New System.Drawing.Point(5, 108)
        Me.DGVUnitCategories.MultiSelect = False
        Me.DGVUnitCategories.Name = "DGVUnitCategories"
        Me.DGVUnitCategories.ReadOnly = True
        Me.DGVUnitCategories.RowHeadersVisible = False
        Me.DGVUnitCategories.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGVUnitCategories.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVUnitCategories.ShowCellErrors = False
        Me.DGVUnitCategories.ShowEditingIcon = False
        Me.DGVUnitCategories.ShowRowErrors = False
        Me.DGVUnitCategories.Size = New System.Drawing.Size(431, 280)
        Me.DGVUnitCategories.TabIndex = 0
        '
        'UnitCategory
        '
        Me.UnitCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.UnitCategory.HeaderText = "Unit Category"
        Me.UnitCategory.MinimumWidth = 125
        Me.UnitCategory.Name = "UnitCategory"
        Me.UnitCategory.ReadOnly = True
        '
        'Unit
        '
        Me.Unit.HeaderText = "Units"
        Me.Unit.MinimumWidth = 100
        Me.Unit.Name = "Unit"
        Me.Unit.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(150, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Caution:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbMetric)
        Me.GroupBox1.Controls.Add(Me.rbImperial)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(141, 77)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Current units"
        '
        'rbMetric
        '
        Me.rbMetric.AutoSize = True
        Me.rbMetric.Location = New System.Drawing.Point(28, 48)
        Me.rbMetric.Name = "rbMetric"
        Me.rbMetric.Size = New System.Drawing.Size(54, 17)
        Me.rbMetric.TabIndex = 1
        Me.rbMetric.TabStop = True
        Me.rbMetric.Text = "Metric"
        Me.rbMetric.UseVisualStyleBackColor = True
        '
        'rbImperial
        '
        Me.rbImperial.AutoSize = True
        Me.rbImperial.Location = New System.Drawing.Point(28, 20)
        Me.rbImperial.Name = "rbImperial"
        Me.rbImperial.Size = New System.Drawing.Size(61, 17)
        Me.rbImperial.TabIndex = 0
        Me.rbImperial.TabStop = True
        Me.rbImperial.Text = "Imperial"
        Me.rbImperial.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(152, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(282, 48)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Data already entered in the library will not be automatically converted on changin" & _
    "g the units."
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.tabUnits)
        Me.tabSettings.Controls.Add(Me.tabLibraryPath)
        Me.tabSettings.Controls.Add(Me.tabInternetSet)
        Me.tabSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.SelectedIndex = 0
        Me.tabSettings.Size = New System.Drawing.Size(450, 450)
        Me.tabSettings.TabIndex = 0
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(286, 8)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 25)
        Me.butOK.TabIndex = 13
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(365, 8)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 25)
        Me.butCancel.TabIndex = 12
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.butCancel)
        Me.BottomPanel.Controls.Add(Me.butOK)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 450)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(450, 43)
        Me.BottomPanel.TabIndex = 14
        '
        'Settings
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(450, 493)
        Me.Controls.Add(Me.tabSettings)
        Me.Controls.Add(Me.BottomPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tabInternetSet.ResumeLayout(False)
        Me.tabInternetSet.PerformLayout()
        Me.tabLibraryPath.ResumeLayout(False)
        Me.tabLibraryPath.PerformLayout()
        Me.tabUnits.ResumeLayout(False)
        CType(Me.DGVUnitCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabInternetSet As System.Windows.Forms.TabPage
    Friend WithEvents tabLibraryPath As System.Windows.Forms.TabPage
    Friend WithEvents tabUnits As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMetric As System.Windows.Forms.RadioButton
    Friend WithEvents rbImperial As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tabSettings As System.Windows.Forms.TabControl
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TextCompDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandCompDataPathBrowse As System.Windows.Forms.Button
    Public WithEvents TextLibraryDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandLibraryDataPathBrowse As System.Windows.Forms.Button
    Public WithEvents TextStackDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandStackDataPathBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RadDirectConn As System.Windows.Forms.RadioButton
    Friend WithEvents RadProxy As System.Windows.Forms.RadioButton
    Friend WithEvents TxtPwd As System.Windows.Forms.TextBox
    Friend WithEvents ChkAuth As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupLine8 As HyDrawControls.GroupLine
    Friend WithEvents TxtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtHost As System.Windows.Forms.TextBox
    Friend WithEvents TxtPort As System.Windows.Forms.TextBox
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butEditUnits As System.Windows.Forms.Button
    Friend WithEvents DGVUnitCategories As System.Windows.Forms.DataGridView
    Friend WithEvents UnitCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupLine4 As HyDrawControls.GroupLine
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
