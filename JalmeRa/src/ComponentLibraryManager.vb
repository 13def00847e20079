Imports VestLocalization
''' <summary>
''' Hosts the symbol library browser control, which fills the window, and passes the edit-mode,
''' sub-system and selected-library settings on to it. The constructor stores these settings before
''' building the controls, because the browser is created with the sub-system flag, and then
''' localizes the form through the shared resource manager. On load the settings are pushed to the
''' browser and its tree is shown; closing is cancelled whenever the browser reports that saving
''' changes did not succeed. CSymbolList keeps symbol details in parallel lists addressed by one
''' index and can reorder them by image size.
''' </summary>
Public Class ComponentLibraryManager
    Dim SymbolEditMode As Boolean = False
    Private mvarSelectedLibrary As String
    Private mvarIsSubSystem As String
    Private Shared resManager As ResManager
    Dim oVisible As Boolean = False
    ''' <summary>
    ''' Must be called before any instance is constructed, because the constructor uses this shared
    ''' manager to localize its controls.
    ''' </summary>
    Public Shared Sub SetResourceManager(oResourceManager As ResManager)
        resManager = oResourceManager

    End Sub

    Sub New(ByVal EditSymbols As Boolean, ByVal SelectedLibrary As String, ByVal IsSubSystem As Boolean)


        ' Assigned before InitializeComponent, which converts this value to Boolean when it
        ' creates the browser control.
        mvarIsSubSystem = IsSubSystem
        SymbolEditMode = EditSymbols
        mvarSelectedLibrary = SelectedLibrary
        InitializeComponent()
        SymbolLibraryUI1.IsSubSystem = mvarIsSubSystem
        ' Relies on the manager set through SetResourceManager and updates the controls' text and
        ' the form caption.
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)

    End Sub
    ''' <summary>
    ''' All settings are applied before ShowTreview, so the tree it displays already reflects edit
    ''' mode, sub-system and the selected library.
    ''' </summary>
    Private Sub LibraryManager_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        oUtility = New HyDrawLibraryManager_Utility.CUtility
        myLibrary = New CLibraryList

        SymbolLibraryUI1.EditSymbolsOnly = SymbolEditMode
        SymbolLibraryUI1.IsSubSystem = mvarIsSubSystem
        SymbolLibraryUI1.SelectedLibrary = mvarSelectedLibrary
        SymbolLibraryUI1.ShowTreview()

    End Sub
    Private Sub ComponentLibraryManager_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A False result from the save step sets Cancel, so the window stays open and the user
        ' remains in the manager.
        If SymbolLibraryUI1.SaveModelDataChanges = False Then
            e.Cancel = True

        End If
    End Sub
End Class
''' <summary>
''' Each symbol is stored across seven lists at the same index, so every list must be filled in step
''' with the others.
''' </summary>
Public Class CSymbolList
    Private mvarDrawingName As System.Collections.ArrayList
    Private mvarDrawingPath As System.Collections.ArrayList
    Private mvarDescription As System.Collections.ArrayList
    Private mvarLibraryName As System.Collections.ArrayList
    Private mvarImageHeight As System.Collections.ArrayList
    Private mvarImageWidth As System.Collections.ArrayList
    Private mvarImageDispOrder As System.Collections.ArrayList
    Sub New()
        mvarDrawingName = New System.Collections.ArrayList
        mvarDrawingPath = New System.Collections.ArrayList
        mvarDescription = New System.Collections.ArrayList
        mvarLibraryName = New System.Collections.ArrayList
        mvarImageHeight = New System.Collections.ArrayList
        mvarImageWidth = New System.Collections.ArrayList
        mvarImageDispOrder = New System.Collections.ArrayList

    End Sub
    ''' <summary>
    ''' Default property, so list(i) reads the library name. Like every setter here, assigning
    ''' inserts at the index and shifts later entries up rather than replacing the value. For
    ''' example, setting index 0 twice on an empty list leaves two entries.
    ''' </summary>
    Default Public Property LibraryName(ByVal index As Integer) As String
        Get
            LibraryName = mvarLibraryName(index)
        End Get
        Set(ByVal Value As String)
            mvarLibraryName.Insert(index, Value)
        End Set

    End Property
    Property DrawingName(ByVal index As Integer) As String
        Get
            DrawingName = mvarDrawingName(index)
        End Get
        Set(ByVal Value As String)
            mvarDrawingName.Insert(index, Value)
        End Set

    End Property
    Property DisplayOrder(ByVal index As Integer) As Integer
        Get
            DisplayOrder = mvarImageDispOrder(index)
        End Get
        Set(ByVal Value As Integer)
            mvarImageDispOrder.Insert(index, Value)
        End Set

    End Property
    Property DrawingPath(ByVal index As Integer) As String
        Get
            DrawingPath = mvarDrawingPath(index)
        End Get
        Set(ByVal Value As String)
            mvarDrawingPath.Insert(index, Value)
        End Set

    End Property
    Property ImageHeight(ByVal index As Integer) As Double
        Get
            ImageHeight = mvarImageHeight(index)
        End Get
        Set(ByVal Value As Double)
            mvarImageHeight.Insert(index, Value)
        End Set

    End Property
    Property ImageWidth(ByVal index As Integer) As Double
        Get
            ImageWidth = mvarImageWidth(index)
        End Get
        Set(ByVal Value As Double)
            mvarImageWidth.Insert(index, Value)
        End Set

    End Property
    Property Description(ByVal index As Integer) As String
        Get
            Description = mvarDescription(index)
        End Get
        Set(ByVal Value As String)
            mvarDescription.Insert(index, Value)
        End Set

    End Property
    ''' <summary>
    ''' Counts drawing names only; the description and library-name lists may be shorter or empty.
    ''' </summary>
    ReadOnly Property Count() As Integer
        Get
            Count = mvarDrawingName.Count()

        End Get
    End Property
    ''' <summary>
    ''' Exchange sort: for each position ia, every later entry ib is compared with it and swapped in
    ''' when smaller, so after each outer pass position ia holds the smallest remaining symbol. The
    ''' order is ascending height, then ascending width where heights are equal. For heights 3,1,2:
    ''' ia=0 swaps in 1, giving 1,3,2; ia=1 swaps in 2, giving 1,2,3.
    ''' </summary>
    Sub SortBySize()
        Dim ia As Short
        Dim ib As Short
        Dim ic As Integer
        Dim sa As String
        Dim sb As String
        Dim da As Double
        Dim db As Double
        Dim isa As String
        Dim isb As String
        Dim idispo As Integer
        Dim sa1 As String
        Dim sb1 As String
        Dim da1 As Double
        Dim db1 As Double
        Dim isa1 As String
        Dim isb1 As String

        If mvarDrawingName.Count = 0 Then Exit Sub
        ' A description or library-name list filled for the first symbols only is padded with
        ' empty entries, so that every symbol has one to move with it; an empty list stays empty.
        Do While mvarDescription.Count > 0 And mvarDescription.Count < mvarDrawingName.Count
            mvarDescription.Add("")
        Loop
        Do While mvarLibraryName.Count > 0 And mvarLibraryName.Count < mvarDrawingName.Count
            mvarLibraryName.Add("")
        Loop
        ' The counters are Short, so a list of more than 32768 entries overflows when the loop
        ' bound is converted.
        For ia = 0 To mvarDrawingName.Count - 1
            For ib = ia + 1 To mvarDrawingName.Count - 1

                If mvarImageHeight(ib) < mvarImageHeight(ia) Then
                    sa = mvarDrawingName(ia)
                    sb = mvarDrawingPath(ia)
                    ' Display order moves with its symbol, so each entry keeps its own order value
                    ' after the swap.
                    idispo = mvarImageDispOrder(ia)
                    da = mvarImageHeight(ia)
                    db = mvarImageWidth(ia)
                    mvarDrawingName(ia) = mvarDrawingName(ib)
                    mvarDrawingPath(ia) = mvarDrawingPath(ib)
                    mvarImageWidth(ia) = mvarImageWidth(ib)
                    mvarImageDispOrder(ia) = mvarImageDispOrder(ib)
                    mvarImageHeight(ia) = mvarImageHeight(ib)
                    mvarDrawingName(ib) = sa
                    mvarDrawingPath(ib) = sb
                    mvarImageHeight(ib) = da
                    mvarImageWidth(ib) = db
                    mvarImageDispOrder(ib) = idispo

                    ' Descriptions and library names are swapped only when their lists are
                    ' non-empty, because callers may leave them unfilled.
                    If mvarDescription.Count > 0 Then
                        isa = mvarDescription(ia)
                        mvarDescription(ia) = mvarDescription(ib)
                        mvarDescription(ib) = isa

                    End If
                    If mvarLibraryName.Count > 0 Then
                        isa = mvarLibraryName(ia)
                        mvarLibraryName(ia) = mvarLibraryName(ib)
                        mvarLibraryName(ib) = isa

                    End If

                ElseIf mvarImageHeight(ib) = mvarImageHeight(ia) And mvarImageWidth(ib) < mvarImageWidth(ia) Then
                    ' Reached only when heights are equal and the later width is smaller. For
                    ' example, sizes 2x5 then 2x4 are swapped so that 2x4 comes first, using the
                    ' same full swap as the height branch.
                    sa1 = mvarDrawingName(ia)
                    sb1 = mvarDrawingPath(ia)
                    idispo = mvarImageDispOrder(ia)
                    da1 = mvarImageHeight(ia)
                    db1 = mvarImageWidth(ia)
                    mvarDrawingName(ia) = mvarDrawingName(ib)
                    mvarDrawingPath(ia) = mvarDrawingPath(ib)
                    mvarImageWidth(ia) = mvarImageWidth(ib)
                    mvarImageDispOrder(ia) = mvarImageDispOrder(ib)
                    mvarImageHeight(ia) = mvarImageHeight(ib)
                    mvarDrawingName(ib) = sa1
                    mvarDrawingPath(ib) = sb1
                    mvarImageHeight(ib) = da1
                    mvarImageWidth(ib) = db1
                    mvarImageDispOrder(ib) = idispo

                    If mvarDescription.Count > 0 Then
                        isa1 = mvarDescription(ia)
                        mvarDescription(ia) = mvarDescription(ib)
                        mvarDescription(ib) = isa1

                    End If
                    If mvarLibraryName.Count > 0 Then
                        isa1 = mvarLibraryName(ia)
                        mvarLibraryName(ia) = mvarLibraryName(ib)
                        mvarLibraryName(ib) = isa1

                    End If

                End If

            Next
        Next


    End Sub

End Class
