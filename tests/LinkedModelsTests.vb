' Tests that drive the real Library Manager form and its link, new-model and import dialogs
' against a seeded starter library, then check both the linked models grid and the databases.
' StarterWithModels seeds the libraries and Manager opens the form on a chosen symbol. PickSymbol
' and PickModel stand in for clicks, and Linked and ModelProperty read results back from the grid
' and from the general database. Each test answers message boxes through ModalAnswers in the order
' the questions arise. Then_ queues work for the next dialog of a given type, and Messages records
' the text shown, which the tests compare at the end.
Imports HyDrawLibraryManager_Utility
Imports HyDrawDataManger
Imports VestLocalization
Imports JalmeRa

''' <summary>
''' Component models linked to symbols, through the Library Manager as the program opens it, with the
''' real link, new-model and import dialogs, on a starter library with the sample models (valves
''' DV-16-A and CV-10, pumps GP-12 and AP-45): folder Valves of Miscellaneous Symbols holds Valve01
''' (linked to CV-10) and Pump01, and its child library My Symbols holds the same symbols.
''' </summary>
Public Class LinkedModelsTests
    ''' <summary>
    ''' Name of library 1. The child library My Symbols is seeded with ParentLibraryID 1 and refers
    ''' back to it.
    ''' </summary>
    Private Const Misc As String = "Miscellaneous Symbols"

    ''' <summary>
    ''' Later tests depend on these ids: DV-16-A has ModelCodeID 1, CV-10 has ModelCodeID 2, and
    ''' library 1 is the parent.
    ''' </summary>
    Private Shared Function StarterWithModels(ByVal home As TestHome) As StarterLibrary
        Dim s As New StarterLibrary(home)
        ' The link row ties ModelCodeID 2 (CV-10) to Valve01 in library 1 only, so any CV-10 shown
        ' for My Symbols comes through its parent.
        StarterLibrary.Exec(s.GeneralDatabase, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ModelData", "SampleModels.sql")) &
            "INSERT INTO BasLibrary (ID, LibraryName, DatabaseName, SymbolLibraryPath, IsUserData, ParentLibraryID) VALUES (3, 'My Symbols', 'My Symbols.mdb', @p0, 1, 1);" &
            "INSERT INTO SymbolModelLinks VALUES (2, 'Valve01', 1)", Misc)
        ' Builds the child database schema before the loop below inserts menu and page rows into
        ' it.
        StarterLibrary.Run(s.LibraryDatabase("My Symbols"), "Library.sql")
        ' Both libraries get folder Valves (NodeID 1 under root 0) with Valve01 as ComponentTypeID
        ' 1 and Pump01 as 2. The import test expects imported models to take type 1 from Valve01.
        For Each name As String In {Misc, "My Symbols"}
            StarterLibrary.Exec(s.LibraryDatabase(name), "INSERT INTO MenuData (NodeID, NodeName, ParentID, SortOrder) VALUES (1, 'Valves', 0, 1);" &
                "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, ComponentTypeID, DateCreated, DateModified) VALUES ('Valve01', 1, 'Valves', 1, '2020-01-01', '2020-01-01'), ('Pump01', 1, 'Valves', 2, '2020-01-01', '2020-01-01')")
        Next
        Return s
    End Function

    ''' <summary>Opens the Library Manager on the library, as Library > Library Manager does, and selects the symbol in folder Valves.</summary>
    Private Shared Function Manager(ByVal libraryName As String, ByVal symbol As String) As ComponentLibraryManager
        ' Shared objects the form reads are replaced on every call, so no state carries over from
        ' an earlier test.
        MExplorer.oUtility = New CUtility
        MExplorer.myLibrary = New CLibraryList
        ComponentLibraryManager.SetResourceManager(New ResManager)
        Dim f As New ComponentLibraryManager(False, "", False)
        ' The form is shown before its controls are set, so its load work has run when the library
        ' and folder change.
        f.Show()
        f.SymbolLibraryUI1.cmboLibrary.Text = libraryName
        ' Nodes(0) is the folder Valves; selecting it fills the symbol list that PickSymbol
        ' searches.
        f.SymbolLibraryUI1.TreeViewHyDwExplorer.SelectedNode = f.SymbolLibraryUI1.TreeViewHyDwExplorer.Nodes(0)
        PickSymbol(f.SymbolLibraryUI1, symbol)
        Return f
    End Function

    Private Shared Sub PickSymbol(ByVal ui As SymbolLibraryUI, ByVal symbol As String)
        ui.ListViewHyDwExplorer.SelectedItems.Clear()
        ' The item's Tag is a path; backslashes become slashes so the file name is cut off
        ' whichever separator it uses. First throws if no symbol matches, which fails the test
        ' immediately.
        ui.ListViewHyDwExplorer.Items.Cast(Of ListViewItem).First(Function(i) Path.GetFileNameWithoutExtension(i.Tag.ToString().Replace("\"c, "/"c)) = symbol).Selected = True
    End Sub

    ''' <summary>Selects the row of the linked models list, as a click does.</summary>
    Private Shared Sub PickModel(ByVal ui As SymbolLibraryUI, ByVal row As Integer)
        ui.dgvLinkedModels.CurrentCell = ui.dgvLinkedModels.Rows(row).Cells(0)
    End Sub

    ''' <summary>The model codes in the linked models list: "CV-10,DV-16-A".</summary>
    Private Shared Function Linked(ByVal ui As SymbolLibraryUI) As String
        ' Joins the first column in grid order, so an empty grid gives "". The tests expect codes
        ' in sorted order, such as "CV-06,CV-10,DV-16-A".
        Return String.Join(",", ui.dgvLinkedModels.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value))
    End Function

    Private Shared Function ModelProperty(ByVal data As ComponentData, ByVal modelCode As String, ByVal name As String) As String
        Dim id As Integer = data.getModelCodeIDbyModelCode(modelCode)
        ' Indexing (0) throws when the model has no row for the property, which ends the test with
        ' an error instead of a failed assertion.
        Return data.GetModelProperties(id, 0).Select("PropertyName = '" & name & "'")(0)("Value").ToString()
    End Function

    <Fact>
    Public Sub SelectingASymbolListsItsLinkedModelsOrTheNoResultLabel()
        Using home As New TestHome()
            StarterWithModels(home)
            Using f As ComponentLibraryManager = Manager(Misc, "Valve01")
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                ' The first row shows code, description and manufacturer of CV-10, and the
                ' no-result label stays hidden.
                Assert.Equal({"CV-10", "Check valve NG10", "Fluidco"}, ui.dgvLinkedModels.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
                Assert.False(ui.lblResultStatus.Visible)
                PickSymbol(ui, "Pump01")
                Assert.Equal("", Linked(ui))
                Assert.True(ui.lblResultStatus.Visible)
                ' In My Symbols, Valve01 still lists CV-10, although the link row belongs to
                ' library 1.
                ui.cmboLibrary.Text = "My Symbols"
                ui.TreeViewHyDwExplorer.SelectedNode = ui.TreeViewHyDwExplorer.Nodes(0)
                PickSymbol(ui, "Valve01")
                Assert.Equal("CV-10", Linked(ui))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LinkingAnExistingOrNewModelAndDeletingALinkAfterTheQuestion()
        ' Answers in order: OK to "Select the models to link.", OK to the required-data message,
        ' Cancel to the first delete question and OK to the second.
        Using home As New TestHome(), m As New ModalAnswers(DialogResult.OK, DialogResult.OK, DialogResult.Cancel, DialogResult.OK)
            StarterWithModels(home)
            Using f As ComponentLibraryManager = Manager(Misc, "Valve01")
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                Dim listed As String = Nothing
                m.Then_(Of AddSymbolDataLink)(Sub(d)
                                                  ' Only DV-16-A is offered; CV-10 is already linked
                                                  ' and the pumps are not listed.
                                                  listed = String.Join(",", d.dgvModels.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ModelCode").Value))
                                                  d.ButtonOK.PerformClick()      ' nothing chosen: a message, the dialog stays
                                                  d.dgvModels.Rows(0).Selected = True
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
                ui.tsbLinkModel.PerformButtonClick()
                Assert.Equal("DV-16-A", listed)
                m.Then_(Of fAddNewModelProperties)(Sub(d)
                                                       Dim grid As DataGridView = d.EditModelProperties1.dgvProperties
                                                       ' Rows 0, 3 and 4 are Model Code, Nominal Size and
                                                       ' Max Pressure, following the editor layout checked
                                                       ' in the next test.
                                                       grid.Rows(0).Cells(1).Value = "CV-06"
                                                       grid.Rows(3).Cells(1).Value = "6"
                                                       ' Without Max Pressure the click shows the
                                                       ' required-data message and the dialog stays open
                                                       ' for the next edit.
                                                       d.ButtonOK.PerformClick()  ' Max Pressure is required
                                                       grid.Rows(4).Cells(1).Value = "400"
                                                       d.ButtonOK.PerformClick()
                                                   End Sub)
                ui.tsbCreateNewModelAndLink.PerformClick()
                Assert.Equal("CV-06,CV-10,DV-16-A", Linked(ui))
                ' Row 1 is CV-10. The first delete is cancelled and the link stays; the second is
                ' confirmed and removes it.
                PickModel(ui, 1)
                ui.tsbDeleteLink.PerformClick()
                ui.tsbDeleteLink.PerformClick()
                Assert.Equal("CV-06,DV-16-A", Linked(ui))
            End Using
            Assert.Equal({"Select the models to link.", "Enter the required data: Max Pressure", "The model link will be deleted permanently. Click OK to continue.",
                          "The model link will be deleted permanently. Click OK to continue."}, m.Messages.ToArray())
            ' A new ComponentData reads from the database, which shows the new model was stored
            ' with its Max Pressure.
            Assert.Equal("400", ModelProperty(New ComponentData(""), "CV-06", "Max Pressure"))
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAModelShowsItInTheEditorWhereItIsSavedOrSavedAsANewLinkedModel()
        ' Yes answers the question raised when switching rows; No answers the one raised on close.
        Using home As New TestHome(), m As New ModalAnswers(DialogResult.Yes, DialogResult.No)
            StarterWithModels(home)
            Dim data As New ComponentData("")
            Using f As ComponentLibraryManager = Manager(Misc, "Valve01")
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                Dim grid As DataGridView = ui.EditModelProperties1.dgvProperties
                PickModel(ui, 0)
                Assert.Equal({"Model Code *=CV-10", "Description=Check valve NG10", "Manufacturer=Fluidco", "Nominal Size *=10", "Max Pressure *=350", "Max Flow="},
                             grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value))
                grid.Rows(4).Cells(1).Value = "360"
                ' Save writes the edited Max Pressure to CV-10; row 4 is Max Pressure and row 5 is
                ' Max Flow.
                ui.tbsSaveData.PerformButtonClick()
                Assert.Equal("360", ModelProperty(data, "CV-10", "Max Pressure"))
                PickModel(ui, 0)
                grid.Rows(0).Cells(1).Value = "CV-12"
                ' Saving under the new code CV-12 copies the other values, so CV-12 also has Max
                ' Pressure 360, and links it to Valve01.
                ui.tbsSaveAsNewModel.PerformClick()
                Assert.Equal("CV-10,CV-12", Linked(ui))
                Assert.Equal("360", ModelProperty(data, "CV-12", "Max Pressure"))

                PickModel(ui, 0)
                grid.Rows(5).Cells(1).Value = "90"
                ' Leaving CV-10 with an unsaved Max Flow asks to save. Yes stores 90 before row 1
                ' is shown.
                PickModel(ui, 1)                ' asks; Yes saves
                Assert.Equal("90", ModelProperty(data, "CV-10", "Max Flow"))
                PickModel(ui, 0)
                grid.Rows(5).Cells(1).Value = "95"
                f.Close()                       ' asks; No leaves the model as it was
            End Using
            ' Declining on close kept the stored value at 90, not the 95 typed afterwards.
            Assert.Equal("90", ModelProperty(data, "CV-10", "Max Flow"))
            Assert.Equal(Enumerable.Repeat("Do you want to save changes of Library Manager?", 2), m.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ImportLinksTheNewModelsOfTheSpreadsheetToTheSymbol()
        ' No answers are given, but the one message is still recorded.
        Using home As New TestHome(), m As New ModalAnswers()
            StarterWithModels(home)
            Dim xlsx As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ModelData", "ModelData.xlsx")
            Using f As ComponentLibraryManager = Manager(Misc, "Valve01")
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                For i As Integer = 1 To 2                           ' the second time no row is new
                    m.Then_(Of HyDraw_ImportModelData.ImportfromExcel)(Sub(d)
                                                                           d.TextBoxFile.Text = xlsx
                                                                           d.ButtonImport.PerformClick()
                                                                       End Sub)
                    ui.ImportModelDataLinkToolStripMenuItem1.PerformClick()
                    ' Both passes give the same list, because the second import finds no new rows
                    ' and links nothing more.
                    Assert.Equal("CV-10,DV-06-B,DV-10-A,PV-25", Linked(ui))
                Next
            End Using
            Assert.Equal({"The file has no new models."}, m.Messages.ToArray())
            Dim data As New ComponentData("")
            ' PV-25 takes ComponentTypeID 1, the type of Valve01 it was linked to.
            Assert.Equal(1, data.GetModelData("PV-25").Rows(0)("ComponentTypeID"))
            Assert.Equal("250", ModelProperty(data, "PV-25", "Max Pressure"))
        End Using
    End Sub

    <Fact>
    Public Sub LinksMadeOrDeletedInAChildLibraryAreThoseOfItsParent()
        Using home As New TestHome(), m As New ModalAnswers(DialogResult.OK)
            Dim s As StarterLibrary = StarterWithModels(home)
            Using f As ComponentLibraryManager = Manager("My Symbols", "Valve01")
                Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                m.Then_(Of AddSymbolDataLink)(Sub(d)
                                                  d.dgvModels.Rows(0).Selected = True
                                                  d.ButtonOK.PerformClick()
                                              End Sub)
                ' Links DV-16-A (ModelCodeID 1). Deleting row 0 afterwards removes CV-10
                ' (ModelCodeID 2).
                ui.tsbLinkModel.PerformButtonClick()
                PickModel(ui, 0)
                ui.tsbDeleteLink.PerformClick()
            End Using
            ' Only "1:Valve01:1" remains: the new link was stored under parent library 1, not 3,
            ' and the delete removed the parent's CV-10 row.
            Assert.Equal("1:Valve01:1", CStr(StarterLibrary.Exec(s.GeneralDatabase, "SELECT group_concat(ModelCodeID || ':' || DrawingName || ':' || LibraryID) FROM SymbolModelLinks")))
        End Using
    End Sub

    <Fact>
    Public Sub LinksMadeInTheSubSystemsLibraryAreListedAndDeleted()
        ' The OK answers the delete question asked inside the subsystem manager.
        Using home As New TestHome(), main As New HyDrawLibraryManager(), m As New ModalAnswers(DialogResult.OK)
            Dim s As StarterLibrary = StarterWithModels(home)
            StarterLibrary.Exec(Path.Combine(s.SubSystemDataPath, "MenuData", "SubsystemData.mdb"), "INSERT INTO MenuData (NodeID, NodeName) VALUES (1, 'Units');" &
                                "INSERT INTO GN_PAGEDATA (DrawingName, NodeID, Path, DateCreated, DateModified) VALUES ('HPU 1', 1, 'Units', '2020-01-01', '2020-01-01')")
            ' HPU-10 is flagged as a subsystem model; it is the only one the link dialog is
            ' expected to offer here.
            StarterLibrary.Exec(s.GeneralDatabase, "INSERT INTO ModelCodes (ModelCode, IsSubSystem) VALUES ('HPU-10', 1)")
            Dim seen As String = Nothing
            ' Queued before the link dialog because the manager opens first, from mnuSubSystems,
            ' and opens the link dialog from inside itself.
            m.Then_(Of ComponentLibraryManager)(Sub(f)
                                                    Dim ui As SymbolLibraryUI = f.SymbolLibraryUI1
                                                    ui.TreeViewHyDwExplorer.SelectedNode = ui.TreeViewHyDwExplorer.Nodes(0)
                                                    PickSymbol(ui, "HPU 1")
                                                    ui.tsbLinkModel.PerformButtonClick()
                                                    seen = Linked(ui)
                                                    PickModel(ui, 0)
                                                    ui.tsbDeleteLink.PerformClick()
                                                    seen &= ";" & Linked(ui)
                                                    f.Close()
                                                End Sub)
            m.Then_(Of AddSymbolDataLink)(Sub(d)
                                              d.dgvModels.Rows(0).Selected = True
                                              d.ButtonOK.PerformClick()
                                          End Sub)
            main.Show()
            main.mnuSubSystems.PerformClick()
            ' One link was listed after linking, and none after the delete.
            Assert.Equal("HPU-10;", seen)
        End Using
    End Sub

    <Fact>
    Public Sub EditorTellsOfUnsavedChangesUntilTheyAreSaved()
        Using home As New TestHome()
            StarterWithModels(home)
            Using editor As New EditModelProperties()
                ' A new editor and one just loaded both report no change.
                Assert.False(editor.IsAnyChange())
                editor.ShowModelProperties("GP-12")
                Assert.False(editor.IsAnyChange())
                ' Adding an accessory row is enough to count as a change.
                editor.dgvAccessories.Rows.Add("Seal Kit", "SK-12")
                Assert.True(editor.IsAnyChange())
                ' A successful save clears the change flag, and reloading shows that the Seal Kit
                ' value was stored.
                Assert.True(editor.SaveModel(New ComponentData("").getModelCodeIDbyModelCode("GP-12"), True))
                Assert.False(editor.IsAnyChange())
                editor.ShowModelProperties("GP-12")
                Assert.Equal("SK-12", editor.oReturnModelData("Seal Kit").Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsksForRequiredDataOnlyWhenToldToPromptAndAlwaysForTheModelCode()
        Using home As New TestHome()
            StarterWithModels(home)
            Dim data As New ComponentData("")
            Dim id As Integer = data.getModelCodeIDbyModelCode("AP-45")
            Using editor As New EditModelProperties(), m As New ModalAnswers()
                editor.ShowModelProperties("AP-45")
                ' Row 3 of AP-45 is Displacement, marked required.
                editor.dgvProperties.Rows(3).Cells(1).Value = ""        ' Displacement, required
                ' With prompting on, the save is refused, one message is shown and the stored
                ' Displacement stays 45.
                Assert.False(editor.SaveModel(id, True))
                Assert.Equal({"Enter the required data: Displacement"}, m.Messages.ToArray())
                Assert.Equal("45", ModelProperty(data, "AP-45", "Displacement"))
                ' With prompting off, the save succeeds with no message and stores no Displacement
                ' row at all.
                Assert.True(editor.SaveModel(id, False))
                Assert.Equal(1, m.Messages.Count)
                Assert.Equal(0, data.GetModelProperties(id, 0).Select("PropertyName = 'Displacement'").Length)
                editor.dgvProperties.Rows(0).Cells(1).Value = "GP-12"      ' a code another model has
                ' A duplicate model code is refused even with prompting off.
                Assert.False(editor.SaveModel(id, False))
                Assert.Equal("The model code already exists. Enter a different model code.", m.Messages.Last())
            End Using
        End Using
    End Sub
End Class
