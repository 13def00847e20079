<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportSymbol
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportSymbol))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SplitContnrMain = New System.Windows.Forms.SplitContainer()
        Me.TreeViewHyDwExplorer = New System.Windows.Forms.TreeView()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelLibrary = New System.Windows.Forms.Panel()
        Me.lblParentLibrary = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ListViewHyDwExplorer = New System.Windows.Forms.ListView()
        Me.ContextMenuSymbols = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddSymbols = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tbSymbols = New System.Windows.Forms.ToolStrip()
        Me.tsbSelect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAddSymbols = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ListViewSelectedSymbols = New System.Windows.Forms.ListView()
        Me.ContextMenuSelected = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbRemove = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContnrMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContnrMain.Panel1.SuspendLayout()
        Me.SplitContnrMain.Panel2.SuspendLayout()
        Me.SplitContnrMain.SuspendLayout()
        Me.PanelLibrary.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContextMenuSymbols.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tbSymbols.SuspendLayout()
        Me.ContextMenuSelected.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 527)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(884, 35)
        Me.Panel1.TabIndex = 0
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(444, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 25)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.Text = "Cancel"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(366, 5)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 25)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "OK"
        '
        'SplitContnrMain
        '
        Me.SplitContnrMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContnrMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContnrMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContnrMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContnrMain.Name = "SplitContnrMain"
        '
        'SplitContnrMain.Panel1
        '
        Me.SplitContnrMain.Panel1.Controls.Add(Me.TreeViewHyDwExplorer)
        Me.SplitContnrMain.Panel1.Controls.Add(Me.PanelLibrary)
        '
        'SplitContnrMain.Panel2
        '
        Me.SplitContnrMain.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContnrMain.Size = New System.Drawing.Size(884, 527)
        Me.SplitContnrMain.SplitterDistance = 261
        Me.SplitContnrMain.TabIndex = 3
        '
        'TreeViewHyDwExplorer
        '
        Me.TreeViewHyDwExplorer.AllowDrop = True
        Me.TreeViewHyDwExplorer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewHyDwExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewHyDwExplorer.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.TreeViewHyDwExplorer.FullRowSelect = True
        Me.TreeViewHyDwExplorer.HideSelection = False
        Me.TreeViewHyDwExplorer.HotTracking = True
        Me.TreeViewHyDwExplorer.ImageIndex = 0
        Me.TreeViewHyDwExplorer.ImageList = Me.ImageList2
        Me.TreeViewHyDwExplorer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TreeViewHyDwExplorer.Indent = 16
        Me.TreeViewHyDwExplorer.Location = New System.Drawing.Point(0, 27)
        Me.TreeViewHyDwExplorer.Name = "TreeViewHyDwExplorer"
        Me.TreeViewHyDwExplorer.SelectedImageIndex = 1
        Me.TreeViewHyDwExplorer.Size = New System.Drawing.Size(259, 498)
        Me.TreeViewHyDwExplorer.TabIndex = 4
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "Folder.gif")
        Me.ImageList2.Images.SetKeyName(1, "openfolder.gif")
        Me.ImageList2.Images.SetKeyName(2, "InsertToFolder.bmp")
        '
        'PanelLibrary
        '
        Me.PanelLibrary.Controls.Add(Me.lblParentLibrary)
        Me.PanelLibrary.Controls.Add(Me.Panel5)
        Me.PanelLibrary.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLibrary.Location = New System.Drawing.Point(0, 0)
        Me.PanelLibrary.Name = "PanelLibrary"
        Me.PanelLibrary.Size = New System.Drawing.Size(259, 27)
        Me.PanelLibrary.TabIndex = 3
        '
        'lblParentLibrary
        '
        Me.lblParentLibrary.AutoSize = True
        Me.lblParentLibrary.ForeColor = System.Drawing.Color.Blue
        Me.lblParentLibrary.Location = New System.Drawing.Point(11, 8)
        Me.lblParentLibrary.Name = "lblParentLibrary"
        Me.lblParentLibrary.Size = New System.Drawing.Size(91, 13)
        Me.lblParentLibrary.TabIndex = 0
        Me.lblParentLibrary.Text = "Hydraulic symbols"
        Me.lblParentLibrary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 26)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(259, 1)
        Me.Panel5.TabIndex = 2
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListViewHyDwExplorer)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ListViewSelectedSymbols)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel4)
        Me.SplitContainer1.Size = New System.Drawing.Size(619, 527)
        Me.SplitContainer1.SplitterDistance = 348
        Me.SplitContainer1.TabIndex = 6
        '
        'ListViewHyDwExplorer
        '
        Me.ListViewHyDwExplorer.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListViewHyDwExplorer.AllowDrop = True
        Me.ListViewHyDwExplorer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewHyDwExplorer.ContextMenuStrip = Me.ContextMenuSymbols
        Me.ListViewHyDwExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewHyDwExplorer.HideSelection = False
        Me.ListViewHyDwExplorer.Location = New System.Drawing.Point(0, 27)
        Me.ListViewHyDwExplorer.Name = "ListViewHyDwExplorer"
        Me.ListViewHyDwExplorer.ShowItemToolTips = True
        Me.ListViewHyDwExplorer.Size = New System.Drawing.Size(346, 498)
        Me.ListViewHyDwExplorer.TabIndex = 5
        Me.ListViewHyDwExplorer.TileSize = New System.Drawing.Size(1, 1)
        Me.ListViewHyDwExplorer.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuSymbols
        '
        Me.ContextMenuSymbols.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelect, Me.ToolStripSeparator2, Me.tsmAddSymbols})
        Me.ContextMenuSymbols.Name = "ContextMenuSymbols"
        Me.ContextMenuSymbols.Size = New System.Drawing.Size(192, 54)
        '
        'tsmSelect
        '
        Me.tsmSelect.Enabled = False
        Me.tsmSelect.Name = "tsmSelect"
        Me.tsmSelect.Size = New System.Drawing.Size(191, 22)
        Me.tsmSelect.Text = "Select All"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'tsmAddSymbols
        '
        Me.tsmAddSymbols.Enabled = False
        Me.tsmAddSymbols.Name = "tsmAddSymbols"
        Me.tsmAddSymbols.Size = New System.Drawing.Size(191, 22)
        Me.tsmAddSymbols.Text = "Add Selected Symbols"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.tbSymbols)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 27)
        Me.Panel2.TabIndex = 4
        '
        'tbSymbols
        '
        Me.tbSymbols.Dock = System.Windows.Forms.DockStyle.Right
        Me.tbSymbols.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelect, Me.ToolStripSeparator1, Me.tsbAddSymbols})
        Me.tbSymbols.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tbSymbols.Location = New System.Drawing.Point(214, 0)
        Me.tbSymbols.Name = "tbSymbols"
        Me.tbSymbols.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tbSymbols.Size = New System.Drawing.Size(132, 26)
        Me.tbSymbols.TabIndex = 4
        Me.tbSymbols.Text = "ToolStrip1"
        '
        'tsbSelect
        '
        Me.tsbSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSelect.Enabled = False
        Me.tsbSelect.Image = CType(resources.GetObject("tsbSelect.Image"), System.Drawing.Image)
        Me.tsbSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelect.Name = "tsbSelect"
        Me.tsbSelect.Size = New System.Drawing.Size(59, 23)
        Me.tsbSelect.Tag = "0"
        Me.tsbSelect.Text = "Select All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'tsbAddSymbols
        '
        Me.tsbAddSymbols.AutoSize = False
        Me.tsbAddSymbols.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAddSymbols.Enabled = False
        Me.tsbAddSymbols.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddSymbols.Name = "tsbAddSymbols"
        Me.tsbAddSymbols.Size = New System.Drawing.Size(55, 23)
        Me.tsbAddSymbols.Text = "Add"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Available symbols"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(346, 1)
        Me.Panel3.TabIndex = 2
        '
        'ListViewSelectedSymbols
        '
        Me.ListViewSelectedSymbols.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListViewSelectedSymbols.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewSelectedSymbols.ContextMenuStrip = Me.ContextMenuSelected
        Me.ListViewSelectedSymbols.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSelectedSymbols.HideSelection = False
        Me.ListViewSelectedSymbols.Location = New System.Drawing.Point(0, 27)
        Me.ListViewSelectedSymbols.Name = "ListViewSelectedSymbols"
        Me.ListViewSelectedSymbols.ShowItemToolTips = True
        Me.ListViewSelectedSymbols.Size = New System.Drawing.Size(265, 498)
        Me.ListViewSelectedSymbols.TabIndex = 6
        Me.ListViewSelectedSymbols.TileSize = New System.Drawing.Size(1, 1)
        Me.ListViewSelectedSymbols.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuSelected
        '
        Me.ContextMenuSelected.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmRemove})
        Me.ContextMenuSelected.Name = "ContextMenuSymbols"
        Me.ContextMenuSelected.Size = New System.Drawing.Size(213, 26)
        '
        'tsmRemove
        '
        Me.tsmRemove.Enabled = False
        Me.tsmRemove.Name = "tsmRemove"
        Me.tsmRemove.Size = New System.Drawing.Size(212, 22)
        Me.tsmRemove.Text = "Remove Selected Symbols"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ToolStrip1)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(265, 27)
        Me.Panel4.TabIndex = 5
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRemove})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(199, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(66, 26)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbRemove
        '
        Me.tsbRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRemove.Enabled = False
        Me.tsbRemove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRemove.Name = "tsbRemove"
        Me.tsbRemove.Size = New System.Drawing.Size(54, 23)
        Me.tsbRemove.Text = "Remove"
        Me.tsbRemove.ToolTipText = "Remove Selected Symbol"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(11, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Selected symbols"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 26)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(265, 1)
        Me.Panel6.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Folder.gif")
        Me.ImageList1.Images.SetKeyName(1, "openfolder.gif")
        Me.ImageList1.Images.SetKeyName(2, "InsertToFolder.bmp")
        '
        'ImportSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.SplitContnrMain)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportSymbol"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Symbol From Parent Library"
        Me.Panel1.ResumeLayout(False)
        Me.SplitContnrMain.Panel1.ResumeLayout(False)
        Me.SplitContnrMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContnrMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContnrMain.ResumeLayout(False)
        Me.PanelLibrary.ResumeLayout(False)
        Me.PanelLibrary.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContextMenuSymbols.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tbSymbols.ResumeLayout(False)
        Me.tbSymbols.PerformLayout()
        Me.ContextMenuSelected.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents SplitContnrMain As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelLibrary As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblParentLibrary As System.Windows.Forms.Label
    Friend WithEvents TreeViewHyDwExplorer As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ListViewHyDwExplorer As System.Windows.Forms.ListView
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents tbSymbols As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAddSymbols As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbRemove As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ListViewSelectedSymbols As System.Windows.Forms.ListView
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuSymbols As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmAddSymbols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuSelected As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
