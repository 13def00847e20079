Option Explicit On

#Region "Imports"
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VestLocalization.ResManager
Imports HyDrawControls
Imports HyDrawSystem
Imports HyDrawLibraryManager_Utility
Imports HyDrawDataManger
Imports System.Collections.ObjectModel
Imports HyDrawImportModelData
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SymbolLibraryUI
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectDate As System.Windows.Forms.Button
    Friend WithEvents ExColButtonDisplayProp As System.Windows.Forms.Button
    Friend WithEvents butCloseCalender As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtModelDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tsmImportSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbImportSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMoveUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMoveDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsImportSymbol As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

#Region "Variables"

    ''' <summary>
    ''' As an Integer field this starts at zero until assigned, so the value alone cannot tell zero
    ''' apart from an ID that was never set.
    ''' </summary>
    Private mvarTreeNodeID As Integer
    ''' <summary>
    ''' Boolean fields here start False, which is the state every flag has before any code assigns
    ''' it.
    ''' </summary>
    Private mvarEditSymbolOnly As Boolean
    Private mvarIsSubSystem As Boolean

    ''' <summary>
    ''' Holds a reference to a ListViewItem; if that item is removed or the list is cleared and
    ''' refilled, its ListView property becomes Nothing and it no longer stands for anything shown
    ''' in the view.
    ''' </summary>
    Private mvarLastSelectedItem As ListViewItem
    ''' <summary>
    ''' A String field starts as Nothing rather than holding text, so calling members such as Length
    ''' on it before assignment throws a NullReferenceException.
    ''' </summary>
    Private mvarCurrentLibraryName As String
    ''' <summary>
    ''' Both library ID fields start at zero, the same value an unassigned Integer has, so code
    ''' reading them before assignment sees zero.
    ''' </summary>
    Private mvarCurrentLibraryID As Integer
    Private mvarParentLibraryID As Integer
    Private mvarParentLibraryName As String

    Private mvarUpdatingLinkedModelList As Boolean ' prevents updating the linked models list while updating the DB

    ''' <summary>
    ''' Despite the upper-case name, this is a private instance field and not a constant, so each
    ''' control instance keeps its own value and the value can be reassigned at any time.
    ''' </summary>
    Private DIALOGUEMESSAGE As String

    ''' <summary>
    ''' Stays Nothing until a TreeNode is stored here, so any code that reads it must allow for that
    ''' empty state.
    ''' </summary>
    Private DragSelectedNode As TreeNode

    Private NodeSelectedProgrammatically As Boolean ' is set true when the window is open the first time as a trick for to skip  one if statement initially 

    Private SearchedSymbolsViews As Boolean 'To check wheather search in done and showing ListOf symbols on ListView

    Private ParentLibraryDrawingNames As Collection ' A collection of the ComponentName in the Parent Library of the current visible library 

    ' A collection of the ComponentName in all non parents Libraries below the current Library If empty parent is the lowest library and has no child
    Private ChildLibraryNames As Collection
    'Var for tracking changes in the list of deleted symbols.
    Private oIsDeleted As Boolean
    ''' <summary>
    ''' Starts at zero, which is also a valid first index in zero-based lists, so an unset value is
    ''' indistinguishable from a real first-row selection.
    ''' </summary>
    Private oSelectedRow As Integer
    ''' <summary>
    ''' The VestLocalization.ResManager instance stays Nothing until it is created or assigned, so
    ''' none of its members can be called before then.
    ''' </summary>
    Private oResManager As VestLocalization.ResManager
    ''' <summary>
    ''' Starts as Nothing like the other String fields, so string members called on it before
    ''' assignment throw.
    ''' </summary>
    Private strSelectedmodelCode As String
    ''' <summary>
    ''' Defaults to False until assigned, so any behaviour keyed on this flag stays off until code
    ''' sets it.
    ''' </summary>
    Private IsVISIOVersion As Boolean

#End Region

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, meaning an explicit Dispose
        ' call; on the finalizer path (disposing False) other managed objects may already have
        ' been finalized, so they are not touched. The IsNot Nothing check covers a control whose
        ' components container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, whichever way disposing is set, so the UserControl can
        ' release its window handle and dispose its child controls; skipping it would leave those
        ' resources in place.
        MyBase.Dispose(disposing)
    End Sub

End Class
