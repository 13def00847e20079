Partial Class SymbolLibraryUI
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SplitContnrMain As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelLibrary As System.Windows.Forms.Panel
    Friend WithEvents SplitContnrLibSearch As System.Windows.Forms.SplitContainer

    Friend WithEvents TreeViewHyDwExplorer As System.Windows.Forms.TreeView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel

    Public Sub New(ByVal IsSubSystem As Boolean)
        mvarEditSymbolOnly = False
        mvarIsSubSystem = False
        mvarCurrentLibraryName = String.Empty
        mvarCurrentLibraryID = 0
        mvarParentLibraryID = 0
        mvarParentLibraryName = String.Empty
        mvarUpdatingLinkedModelList = False
        DIALOGUEMESSAGE = "HyDraw Library Manager"
        NodeSelectedProgrammatically = False
        SearchedSymbolsViews = False
        oIsDeleted = False
        oResManager = New VestLocalization.ResManager()
        IsVISIOVersion = False
        mvarIsSubSystem = IsSubSystem
        InitializeComponent()
        ListViewHyDwExplorer.ListViewItemSorter = New ListViewIndexComparer()
        oResManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        oResManager.UpdateContexControls(ContextMenuSymbols)
        oResManager.UpdateContexControls(ContextMenuFolder)
        oResManager.UpdateContexControls(ContextMenuLinkedModels)
        oResManager.UpdateToolTipFromResourseFile(Me.Controls, ToolTip1)
        ToolTip1.SetToolTip(butManageLibrary, oResManager.GetString("ManageSymbolLibrary"))
        ToolTip1.SetToolTip(btnSelectDate, oResManager.GetString("SelectModifiedDate"))
        DIALOGUEMESSAGE = oResManager.GetString("HydrawLibraryManager")
    End Sub

    Friend WithEvents SplitContainerListView As System.Windows.Forms.SplitContainer

    Friend WithEvents PanelListView As System.Windows.Forms.Panel
    Friend WithEvents ListViewHyDwExplorer As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainerLinkedModels As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelCompWHeader As System.Windows.Forms.Panel
    Friend WithEvents LabelInsertTo As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents dgvLinkedModels As System.Windows.Forms.DataGridView
    Friend WithEvents tbFolders As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbCreateNewFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRenameFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbSymols As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbEditSymbolProp As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents EditPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSymbolDrpDwn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDeleteSymbol As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAddNewSymbol As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AddNewSymbolDrpDwn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbBuildNewSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbConfigureDCValve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbLinkedModels As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDeleteLink As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLinkModel As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents LinkAnExistingModeldropdwn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbCreateNewModelAndLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmboLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents EditModelProperties1 As HyDrawDataManger.EditModelProperties
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
