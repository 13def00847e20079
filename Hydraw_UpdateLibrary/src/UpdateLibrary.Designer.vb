Partial Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    'À REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateLibrary))
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComLibrary = New System.Windows.Forms.ComboBox()
        Me.PanelBtm = New System.Windows.Forms.Panel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.TStripStsLbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statuslbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.BtnWholeLib = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelUpdates = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabAdd = New System.Windows.Forms.TabPage()
        Me.PanelNoNewSymbol = New System.Windows.Forms.Panel()
        Me.LblNoNewSymbols = New System.Windows.Forms.Label()
        Me.TVAdd = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabMod = New System.Windows.Forms.TabPage()
        Me.PanelNoModifySymbol = New System.Windows.Forms.Panel()
        Me.LblNoModifySymbols = New System.Windows.Forms.Label()
        Me.TVModify = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadVisio = New System.Windows.Forms.RadioButton()
        Me.RadDwg = New System.Windows.Forms.RadioButton()
        Me.butCheckUpdates = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblLasteUpdated = New System.Windows.Forms.Label()
        Me.ChkExclude = New System.Windows.Forms.CheckBox()
        Me.LstViewImages = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.butSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnUpSelectedSymbols = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompareButton = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareSelectedSymbol = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfSelectedSymbol = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelBtm.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelUpdates.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabAdd.SuspendLayout()
        Me.PanelNoNewSymbol.SuspendLayout()
        Me.TabMod.SuspendLayout()
        Me.PanelNoModifySymbol.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Library"
        '
        'ComLibrary
        '
        Me.ComLibrary.AccessibleName = ""
        Me.ComLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComLibrary.FormattingEnabled = True
        Me.ComLibrary.Location = New System.Drawing.Point(4, 28)
        Me.ComLibrary.Name = "ComLibrary"
        Me.ComLibrary.Size = New System.Drawing.Size(149, 21)
        Me.ComLibrary.TabIndex = 1
        '
        'PanelBtm
        '
        Me.PanelBtm.Controls.Add(Me.StatusStrip)
        Me.PanelBtm.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBtm.Location = New System.Drawing.Point(0, 521)
        Me.PanelBtm.Name = "PanelBtm"
        Me.PanelBtm.Size = New System.Drawing.Size(947, 28)
        Me.PanelBtm.TabIndex = 3
        '
        'StatusStrip
        '
        Me.StatusStrip.AutoSize = False
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TStripStsLbl, Me.statuslbl, Me.ProgressBar1})
        Me.StatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(947, 28)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'TStripStsLbl
        '
        Me.TStripStsLbl.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.TStripStsLbl.Name = "TStripStsLbl"
        Me.TStripStsLbl.Size = New System.Drawing.Size(0, 23)
        '
        'statuslbl
        '
        Me.statuslbl.Name = "statuslbl"
        Me.statuslbl.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.statuslbl.Size = New System.Drawing.Size(49, 23)
        Me.statuslbl.Text = "Ready"
        Me.statuslbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(5, 3, 1, 3)
        Me.ProgressBar1.Maximum = 1000
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 22)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.Visible = False
        '
        'BtnWholeLib
        '
        Me.BtnWholeLib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnWholeLib.Enabled = False
        Me.BtnWholeLib.Location = New System.Drawing.Point(285, 2)
        Me.BtnWholeLib.Name = "BtnWholeLib"
        Me.BtnWholeLib.Size = New System.Drawing.Size(128, 25)
        Me.BtnWholeLib.TabIndex = 1
        Me.BtnWholeLib.Text = "Replaced All Symbols" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.BtnWholeLib.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelUpdates)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Panel1MinSize = 300
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.LstViewImages)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(947, 521)
        Me.SplitContainer1.SplitterDistance = 422
        Me.SplitContainer1.TabIndex = 5
        '
        'PanelUpdates
        '
        Me.PanelUpdates.Controls.Add(Me.TabControl1)
        Me.PanelUpdates.Controls.Add(Me.Panel1)
        Me.PanelUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpdates.Enabled = False
        Me.PanelUpdates.Location = New System.Drawing.Point(0, 100)
        Me.PanelUpdates.Name = "PanelUpdates"
        Me.PanelUpdates.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.PanelUpdates.Size = New System.Drawing.Size(420, 419)
        Me.PanelUpdates.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabAdd)
        Me.TabControl1.Controls.Add(Me.TabMod)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(25, 4)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(420, 383)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 6
        '
        'TabAdd
        '
        Me.TabAdd.Controls.Add(Me.PanelNoNewSymbol)
        Me.TabAdd.Controls.Add(Me.TVAdd)
        Me.TabAdd.Location = New System.Drawing.Point(4, 24)
        Me.TabAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAdd.Name = "TabAdd"
        Me.TabAdd.Size = New System.Drawing.Size(412, 355)
        Me.TabAdd.TabIndex = 1
        Me.TabAdd.Text = "New Symbols"
        Me.TabAdd.UseVisualStyleBackColor = True
        '
        'PanelNoNewSymbol
        '
        Me.PanelNoNewSymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNoNewSymbol.Controls.Add(Me.LblNoNewSymbols)
        Me.PanelNoNewSymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNoNewSymbol.Location = New System.Drawing.Point(0, 0)
        Me.PanelNoNewSymbol.Name = "PanelNoNewSymbol"
        Me.PanelNoNewSymbol.Size = New System.Drawing.Size(412, 355)
        Me.PanelNoNewSymbol.TabIndex = 2
        Me.PanelNoNewSymbol.Visible = False
        '
        'LblNoNewSymbols
        '
        Me.LblNoNewSymbols.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LblNoNewSymbols.AutoSize = True
        Me.LblNoNewSymbols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LblNoNewSymbols.ForeColor = System.Drawing.Color.Blue
        Me.LblNoNewSymbols.Location = New System.Drawing.Point(132, 152)
        Me.LblNoNewSymbols.Name = "LblNoNewSymbols"
        Me.LblNoNewSymbols.Size = New System.Drawing.Size(110, 17)
        Me.LblNoNewSymbols.TabIndex = 1
        Me.LblNoNewSymbols.Text = "No new symbols"
        Me.LblNoNewSymbols.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblNoNewSymbols.Visible = False
        '
        'TVAdd
        '
        Me.TVAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVAdd.HideSelection = False
        Me.TVAdd.ImageIndex = 0
        Me.TVAdd.ImageList = Me.ImageList1
        Me.TVAdd.Location = New System.Drawing.Point(0, 0)
        Me.TVAdd.Name = "TVAdd"
        Me.TVAdd.SelectedImageIndex = 1
        Me.TVAdd.Size = New System.Drawing.Size(412, 355)
        Me.TVAdd.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Folder.gif")
        Me.ImageList1.Images.SetKeyName(1, "openfolder.gif")
        '
        'TabMod
        '
        Me.TabMod.Controls.Add(Me.PanelNoModifySymbol)
        Me.TabMod.Controls.Add(Me.TVModify)
        Me.TabMod.Location = New System.Drawing.Point(4, 24)
        Me.TabMod.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMod.Name = "TabMod"
        Me.TabMod.Size = New System.Drawing.Size(370, 355)
        Me.TabMod.TabIndex = 0
        Me.TabMod.Text = "Modified Symbols"
        Me.TabMod.UseVisualStyleBackColor = True
        '
        'PanelNoModifySymbol
        '
        Me.PanelNoModifySymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNoModifySymbol.Controls.Add(Me.LblNoModifySymbols)
        Me.PanelNoModifySymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNoModifySymbol.Location = New System.Drawing.Point(0, 0)
        Me.PanelNoModifySymbol.Name = "PanelNoModifySymbol"
        Me.PanelNoModifySymbol.Size = New System.Drawing.Size(370, 355)
        Me.PanelNoModifySymbol.TabIndex = 2
        '
        'LblNoModifySymbols
        '
        Me.LblNoModifySymbols.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNoModifySymbols.AutoSize = True
        Me.LblNoModifySymbols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LblNoModifySymbols.ForeColor = System.Drawing.Color.Blue
        Me.LblNoModifySymbols.Location = New System.Drawing.Point(95, 176)
        Me.LblNoModifySymbols.Name = "LblNoModifySymbols"
        Me.LblNoModifySymbols.Size = New System.Drawing.Size(138, 17)
        Me.LblNoModifySymbols.TabIndex = 1
        Me.LblNoModifySymbols.Text = "No modified symbols"
        Me.LblNoModifySymbols.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblNoModifySymbols.Visible = False
        '
        'TVModify
        '
        Me.TVModify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVModify.HideSelection = False
        Me.TVModify.ImageIndex = 0
        Me.TVModify.ImageList = Me.ImageList1
        Me.TVModify.Location = New System.Drawing.Point(0, 0)
        Me.TVModify.Margin = New System.Windows.Forms.Padding(0)
        Me.TVModify.Name = "TVModify"
        Me.TVModify.SelectedImageIndex = 1
        Me.TVModify.Size = New System.Drawing.Size(370, 355)
        Me.TVModify.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnWholeLib)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 387)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(420, 32)
        Me.Panel1.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.butCheckUpdates)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.lblLasteUpdated)
        Me.Panel3.Controls.Add(Me.ComLibrary)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.ChkExclude)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(420, 100)
        Me.Panel3.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox1)
        Me.Panel5.Controls.Add(Me.RadVisio)
        Me.Panel5.Controls.Add(Me.RadDwg)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(420, 12)
        Me.Panel5.TabIndex = 21
        Me.Panel5.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 1)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        '
        'RadVisio
        '
        Me.RadVisio.AutoSize = True
        Me.RadVisio.Location = New System.Drawing.Point(49, 5)
        Me.RadVisio.Name = "RadVisio"
        Me.RadVisio.Size = New System.Drawing.Size(47, 17)
        Me.RadVisio.TabIndex = 20
        Me.RadVisio.Text = "Visio"
        Me.RadVisio.UseVisualStyleBackColor = True
        '
        'RadDwg
        '
        Me.RadDwg.AutoSize = True
        Me.RadDwg.Location = New System.Drawing.Point(191, 5)
        Me.RadDwg.Name = "RadDwg"
        Me.RadDwg.Size = New System.Drawing.Size(47, 17)
        Me.RadDwg.TabIndex = 20
        Me.RadDwg.Text = "Dwg"
        Me.RadDwg.UseVisualStyleBackColor = True
        '
        'butCheckUpdates
        '
        Me.butCheckUpdates.BackColor = System.Drawing.Color.White
        Me.butCheckUpdates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.butCheckUpdates.Location = New System.Drawing.Point(243, 63)
        Me.butCheckUpdates.Name = "butCheckUpdates"
        Me.butCheckUpdates.Size = New System.Drawing.Size(164, 25)
        Me.butCheckUpdates.TabIndex = 17
        Me.butCheckUpdates.Text = "Check for Updates"
        Me.butCheckUpdates.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 99)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(420, 1)
        Me.Panel4.TabIndex = 16
        '
        'lblLasteUpdated
        '
        Me.lblLasteUpdated.AutoSize = True
        Me.lblLasteUpdated.ForeColor = System.Drawing.Color.Blue
        Me.lblLasteUpdated.Location = New System.Drawing.Point(5, 69)
        Me.lblLasteUpdated.Name = "lblLasteUpdated"
        Me.lblLasteUpdated.Size = New System.Drawing.Size(72, 13)
        Me.lblLasteUpdated.TabIndex = 2
        Me.lblLasteUpdated.Text = "Last updated:"
        Me.lblLasteUpdated.Visible = False
        '
        'ChkExclude
        '
        Me.ChkExclude.AutoSize = True
        Me.ChkExclude.Enabled = False
        Me.ChkExclude.Location = New System.Drawing.Point(244, 28)
        Me.ChkExclude.Name = "ChkExclude"
        Me.ChkExclude.Size = New System.Drawing.Size(155, 17)
        Me.ChkExclude.TabIndex = 22
        Me.ChkExclude.Text = "Exclude Symbols I Modified"
        Me.ChkExclude.UseVisualStyleBackColor = True
        '
        'LstViewImages
        '
        Me.LstViewImages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LstViewImages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstViewImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstViewImages.HideSelection = False
        Me.LstViewImages.Location = New System.Drawing.Point(0, 30)
        Me.LstViewImages.Name = "LstViewImages"
        Me.LstViewImages.OwnerDraw = True
        Me.LstViewImages.ShowGroups = False
        Me.LstViewImages.ShowItemToolTips = True
        Me.LstViewImages.Size = New System.Drawing.Size(519, 489)
        Me.LstViewImages.TabIndex = 2
        Me.LstViewImages.UseCompatibleStateImageBehavior = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ToolStrip1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(519, 30)
        Me.Panel2.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 29)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(519, 1)
        Me.Panel6.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Symbols"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butSelectAll, Me.ToolStripSeparator1, Me.BtnUpSelectedSymbols, Me.ToolStripSeparator2, Me.CompareButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(250, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(271, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'butSelectAll
        '
        Me.butSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butSelectAll.Enabled = False
        Me.butSelectAll.Image = CType(resources.GetObject("butSelectAll.Image"), System.Drawing.Image)
        Me.butSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butSelectAll.Name = "butSelectAll"
        Me.butSelectAll.Size = New System.Drawing.Size(59, 22)
        Me.butSelectAll.Text = "Select All"
        Me.butSelectAll.ToolTipText = "Select All Symbols"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtnUpSelectedSymbols
        '
        Me.BtnUpSelectedSymbols.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnUpSelectedSymbols.Enabled = False
        Me.BtnUpSelectedSymbols.Image = CType(resources.GetObject("BtnUpSelectedSymbols.Image"), System.Drawing.Image)
        Me.BtnUpSelectedSymbols.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnUpSelectedSymbols.Name = "BtnUpSelectedSymbols"
        Me.BtnUpSelectedSymbols.Size = New System.Drawing.Size(128, 22)
        Me.BtnUpSelectedSymbols.Text = "Add Selected Symbols"
        Me.BtnUpSelectedSymbols.ToolTipText = "Add All Selected Symbols"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'CompareButton
        '
        Me.CompareButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CompareButton.Enabled = False
        Me.CompareButton.Image = CType(resources.GetObject("CompareButton.Image"), System.Drawing.Image)
        Me.CompareButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CompareButton.Name = "CompareButton"
        Me.CompareButton.Size = New System.Drawing.Size(60, 22)
        Me.CompareButton.Text = "Compare"
        Me.CompareButton.ToolTipText = "Compare Selected Symbols with Symbols In The Library"
        '
        'ContextMenuSelect
        '
        Me.ContextMenuSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.UpdateSymbolsToolStripMenuItem, Me.CompareSelectedSymbol, Me.DetailsOfSelectedSymbol})
        Me.ContextMenuSelect.Name = "ContextMenuSelect"
        Me.ContextMenuSelect.Size = New System.Drawing.Size(208, 92)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'UpdateSymbolsToolStripMenuItem
        '
        Me.UpdateSymbolsToolStripMenuItem.Enabled = False
        Me.UpdateSymbolsToolStripMenuItem.Name = "UpdateSymbolsToolStripMenuItem"
        Me.UpdateSymbolsToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.UpdateSymbolsToolStripMenuItem.Text = "Update Selected Symbols"
        '
        'CompareSelectedSymbol
        '
        Me.CompareSelectedSymbol.Enabled = False
        Me.CompareSelectedSymbol.Name = "CompareSelectedSymbol"
        Me.CompareSelectedSymbol.Size = New System.Drawing.Size(207, 22)
        Me.CompareSelectedSymbol.Text = "Compare"
        '
        'DetailsOfSelectedSymbol
        '
        Me.DetailsOfSelectedSymbol.Name = "DetailsOfSelectedSymbol"
        Me.DetailsOfSelectedSymbol.Size = New System.Drawing.Size(207, 22)
        Me.DetailsOfSelectedSymbol.Text = "Details"
        '
        'UpdateLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(947, 549)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelBtm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(909, 588)
        Me.Name = "UpdateLibrary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HyDraw Update Symbol Library"
        Me.PanelBtm.ResumeLayout(False)
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelUpdates.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabAdd.ResumeLayout(False)
        Me.PanelNoNewSymbol.ResumeLayout(False)
        Me.PanelNoNewSymbol.PerformLayout()
        Me.TabMod.ResumeLayout(False)
        Me.PanelNoModifySymbol.ResumeLayout(False)
        Me.PanelNoModifySymbol.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label6 As Label
    Friend WithEvents ComLibrary As ComboBox
    Friend WithEvents PanelBtm As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents BtnWholeLib As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents StatusStrip As StatusStrip
End Class
