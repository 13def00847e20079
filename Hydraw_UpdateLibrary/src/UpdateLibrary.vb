Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports HyDrawDataManger
Imports Hydraw_HyDLibraryServerManger.CLibraryServerManger
Imports Hydraw_HyDLibraryClientManger.CLibraryClientAccess
Imports Hydraw_HyDLibraryManager.Utility
Imports Hydraw_HyDException.CHyDException
Imports Hydraw_UpdateLibrary.CompareSymbol
Imports Hydraw_SymLib_PDM.PDMLibraryManagerInterface
Imports Hydraw_HyDLibraryClientManger
Imports Hydraw_HyDLibraryServerManger
Imports System.ServiceModel
Imports System.ServiceModel.Description

Imports VestLocalization.ResManager
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a true disposing call touches components; when the runtime finalizes the form,
        ' disposing is False and managed objects are left alone. components stays Nothing if the
        ' designer created no container, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, after the container is released, so the base Form always frees its
        ' window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TStripStsLbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateSymbolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabMod As System.Windows.Forms.TabPage
    Friend WithEvents TVModify As System.Windows.Forms.TreeView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnUpSelectedSymbols As System.Windows.Forms.ToolStripButton
    Friend WithEvents butSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents CompareButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents statuslbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLasteUpdated As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PanelUpdates As System.Windows.Forms.Panel
    Friend WithEvents TabAdd As System.Windows.Forms.TabPage
    Friend WithEvents TVAdd As System.Windows.Forms.TreeView
    ''' <summary>
    ''' RadDwg and RadVisio clear each other automatically only while they share the same parent
    ''' container, since Windows Forms groups radio buttons by parent.
    ''' </summary>
    Friend WithEvents RadDwg As System.Windows.Forms.RadioButton
    Friend WithEvents RadVisio As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkExclude As System.Windows.Forms.CheckBox
    Friend WithEvents CompareSelectedSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsOfSelectedSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LstViewImages As System.Windows.Forms.ListView
    Friend WithEvents LblNoModifySymbols As System.Windows.Forms.Label
    Friend WithEvents butCheckUpdates As System.Windows.Forms.Button
    Friend WithEvents PanelNoModifySymbol As System.Windows.Forms.Panel
    Friend WithEvents LblNoNewSymbols As System.Windows.Forms.Label
    Friend WithEvents PanelNoNewSymbol As System.Windows.Forms.Panel

    ''' <summary>
    ''' Class-level Dim declares private fields; until assigned, DateTime fields hold
    ''' DateTime.MinValue, Integer counters 0, Booleans False, and strings and object references
    ''' Nothing.
    ''' </summary>
    Dim LastUpdateDateStored As DateTime
    Dim oLibList As CLibraryList
    Dim symbolLibPath As String
    Dim oCNodeData As CNodeData
    Dim IsNewSymbol As Boolean
    ''' <summary>
    ''' Shared, so a single reference is held across all UpdateLibrary instances in the application
    ''' domain, and it stays Nothing until assigned.
    ''' </summary>
    Private Shared myInstance As UpdateLibrary
    Dim DrName1 As String
    Dim ExistSymbol As Boolean
    ''' <summary>
    ''' All three names share the one type Collection, and each is Nothing until a collection is
    ''' assigned.
    ''' </summary>
    Dim AssignedComponentTypesHyd, AssignedComponentTypesPneum, AssignedComponentTypesElect As Collection
    Dim HydComponentTypes, PneumComponentTypes, ElectComponentTypes As DataTable
    Dim LastModifiedServerDate As DateTime
    ''' <summary>
    ''' Nothing until a DataTable is assigned, so reading its rows first throws
    ''' NullReferenceException.
    ''' </summary>
    Dim ServerDataTable As DataTable
End Class
