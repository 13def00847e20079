Imports System.IO
Imports Xunit
Imports HyDrawDataManger
Imports VestLocalization

''' <summary>Component models linked to symbols: the link and new-model dialogs, the model editor and the spreadsheet import.</summary>
Public Class LinkedModelsTests

    ''' <summary>A starter library with the sample models: valves DV-16-A and CV-10, pumps GP-12 and AP-45.</summary>
    Private Shared Function StarterWithModels(ByVal home As TestHome) As StarterLibrary
        Dim starter As New StarterLibrary(home)
        StarterLibrary.Exec(starter.GeneralDatabase, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ModelData", "SampleModels.sql")))
        Return starter
    End Function

    ''' <summary>Until disposed, hands each form of type T that the code under test shows to the handler, once.</summary>
    Private Class OnShown(Of T As Form)
        Implements IDisposable
        Private ReadOnly idle As EventHandler

        Public Sub New(ByVal handler As Action(Of T))
            Dim seen As New List(Of Form)
            idle = Sub()
                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                           If TypeOf f Is T AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                               seen.Add(f)
                               handler(CType(f, T))
                           End If
                       Next
                   End Sub
            AddHandler Application.Idle, idle
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler Application.Idle, idle
        End Sub
    End Class

    ''' <summary>Until disposed, closes every message box that shows, counting them.</summary>
    Private Class MessageBoxes
        Implements IDisposable
        Public Count As Integer
        Private ReadOnly closer As OnShown(Of Form)

        Public Sub New()
            closer = New OnShown(Of Form)(Sub(f)
                                              If f.GetType().Name = "MessageBoxForm" Then
                                                  Count += 1
                                                  f.Close()
                                              End If
                                          End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            closer.Dispose()
        End Sub
    End Class

    Private Shared Function ModelProperty(ByVal data As ComponentData, ByVal modelCode As String, ByVal name As String) As String
        Dim id As Integer = data.getModelCodeIDbyModelCode(modelCode)
        Return data.GetModelProperties(id, 0).Select("PropertyName = '" & name & "'")(0)("Value").ToString()
    End Function

    <Fact>
    Public Sub LinkExistingModelListsUnlinkedModelsOfTheTypeAndLinksTheChosenOne()
        Using home As New TestHome()
            StarterWithModels(home)
            Dim data As New ComponentData("")
            data.LinkComponentToSymbol("Valve01", data.getModelCodeIDbyModelCode("CV-10"), 1)
            JalmeRa.AddSymbolDataLink.SetResourceManager(New ResManager())
            Dim listed As New List(Of String)
            Dim result As DialogResult
            Using messages As New MessageBoxes(), dialogs As New OnShown(Of JalmeRa.AddSymbolDataLink)(
                    Sub(f)
                        For Each row As DataGridViewRow In f.dgvModels.Rows
                            listed.Add(row.Cells("ModelCode").Value.ToString())
                        Next
                        f.ButtonOK.PerformClick()      ' nothing chosen: a message, the dialog stays
                        f.dgvModels.Rows(0).Selected = True
                        f.ButtonOK.PerformClick()
                    End Sub)
                result = New JalmeRa.AddSymbolDataLink("Hydraulic", "Miscellaneous Symbols", "Valve", "Valve01", False).ShowDialog()
                Assert.Equal(1, messages.Count)
            End Using
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal({"DV-16-A"}, listed.ToArray())
            Assert.Equal({"CV-10", "DV-16-A"}, data.GetModelDataLinkedToSymbol("Valve01", 1).Rows.Cast(Of DataRow)().Select(Function(r) r("ModelCode").ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub NewModelIsSavedOnlyOnceItsRequiredDataIsEntered()
        Using home As New TestHome()
            StarterWithModels(home)
            JalmeRa.fAddNewModelProperties.SetResourceManager(New ResManager())
            Dim dialog As New JalmeRa.fAddNewModelProperties(1, "Pump", False)
            Dim grid As DataGridView = dialog.EditModelProperties1.dgvProperties
            Dim messagesBeforeRequiredData As Integer
            Using messages As New MessageBoxes(), dialogs As New OnShown(Of JalmeRa.fAddNewModelProperties)(
                    Sub(f)
                        grid.Rows(0).Cells(1).Value = "GP-20"
                        grid.Rows(2).Cells(1).Value = "Hydrex"
                        f.ButtonOK.PerformClick()      ' Displacement and Max Pressure are required
                        messagesBeforeRequiredData = messages.Count
                        grid.Rows(3).Cells(1).Value = "20"
                        grid.Rows(4).Cells(1).Value = "250"
                        f.ButtonOK.PerformClick()
                    End Sub)
                Assert.Equal(DialogResult.OK, dialog.ShowDialog())
                Assert.Equal(1, messagesBeforeRequiredData)
                Assert.Equal(1, messages.Count)
            End Using
            Dim data As New ComponentData("")
            Assert.Equal(data.getModelCodeIDbyModelCode("GP-20"), dialog.NewModelID)
            Assert.Equal({"Displacement *", "Max Pressure *", "Speed"}, grid.Rows.Cast(Of DataGridViewRow)().Skip(3).Select(Function(r) r.Cells(0).Value.ToString()))
            Dim model As DataRow = data.GetModelData("GP-20").Rows(0)
            Assert.Equal("Hydrex", model("Manufacturer"))
            Assert.Equal(2, model("ComponentTypeID"))
            Assert.Equal("20", ModelProperty(data, "GP-20", "Displacement"))
        End Using
    End Sub

    <Fact>
    Public Sub EditorShowsAModelAndSavesItsChangesOrSavesThemAsANewModel()
        Using home As New TestHome()
            StarterWithModels(home)
            Dim data As New ComponentData("")
            Using editor As New EditModelProperties()
                editor.ShowModelProperties("DV-16-A")
                Dim grid As DataGridView = editor.dgvProperties
                Assert.Equal({"Model Code *", "Description", "Manufacturer", "Nominal Size *", "Max Pressure *", "Max Flow"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value.ToString()))
                Assert.Equal("315", grid.Rows(4).Cells(1).Value)
                grid.Rows(4).Cells(1).Value = "350"
                Assert.True(editor.SaveModel(data.getModelCodeIDbyModelCode("DV-16-A"), True))
                Assert.Equal("350", ModelProperty(data, "DV-16-A", "Max Pressure"))

                grid.Rows(0).Cells(1).Value = "DV-16-B"
                grid.Rows(5).Cells(1).Value = "400"
                Dim newID As Integer
                Assert.True(editor.SaveAsNewModel(newID))
                Assert.Equal(data.getModelCodeIDbyModelCode("DV-16-B"), newID)
                Assert.Equal("400", ModelProperty(data, "DV-16-B", "Max Flow"))
                Assert.Equal("300", ModelProperty(data, "DV-16-A", "Max Flow"))
                Assert.Equal("DV-16-B", editor.oReturnModelData("ModelCode").Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EditorTellsOfUnsavedChangesUntilTheyAreSaved()
        Using home As New TestHome()
            StarterWithModels(home)
            Using editor As New EditModelProperties()
                Assert.False(editor.IsAnyChange())
                editor.ShowModelProperties("GP-12")
                Assert.False(editor.IsAnyChange())
                editor.dgvAccessories.Rows.Add("Seal Kit", "SK-12")
                Assert.True(editor.IsAnyChange())
                Assert.True(editor.SaveModel(New ComponentData("").getModelCodeIDbyModelCode("GP-12"), True))
                Assert.False(editor.IsAnyChange())
                editor.ShowModelProperties("GP-12")
                Assert.Equal("SK-12", editor.oReturnModelData("Seal Kit").Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsksForRequiredDataOnlyWhenToldToPrompt()
        Using home As New TestHome()
            StarterWithModels(home)
            Dim data As New ComponentData("")
            Dim id As Integer = data.getModelCodeIDbyModelCode("AP-45")
            Using editor As New EditModelProperties(), messages As New MessageBoxes()
                editor.ShowModelProperties("AP-45")
                editor.dgvProperties.Rows(3).Cells(1).Value = ""        ' Displacement, required
                Assert.False(editor.SaveModel(id, True))
                Application.DoEvents()
                Assert.Equal(1, messages.Count)
                Assert.Equal("45", ModelProperty(data, "AP-45", "Displacement"))
                Assert.True(editor.SaveModel(id, False))
                Assert.Equal(1, messages.Count)
                Assert.Equal(0, data.GetModelProperties(id, 0).Select("PropertyName = 'Displacement'").Length)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ImportMakesModelsFromTheSpreadsheetRowsNotYetKnown()
        Using home As New TestHome()
            StarterWithModels(home)
            HyDraw_ImportModelData.ImportfromExcel.SetResourceManager(New ResManager())
            Dim xlsx As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ModelData", "ModelData.xlsx")
            Dim importer As New HyDraw_ImportModelData.ImportfromExcel(1, "Valve", True, True)
            Using dialogs As New OnShown(Of HyDraw_ImportModelData.ImportfromExcel)(Sub(f)
                                                                             f.TextBoxFile.Text = xlsx
                                                                             f.ButtonImport.PerformClick()
                                                                         End Sub)
                Assert.Equal(DialogResult.OK, importer.ShowDialog())
            End Using
            Dim data As New ComponentData("")
            Assert.Equal({"DV-10-A", "DV-06-B", "PV-25"}.Select(Function(code) data.getModelCodeIDbyModelCode(code)), importer.NewModelCodeIDArray)
            Dim model As DataRow = data.GetModelData("PV-25").Rows(0)
            Assert.Equal("Fluidco", model("Manufacturer"))
            Assert.Equal(1, model("ComponentTypeID"))
            Assert.Equal("250", ModelProperty(data, "PV-25", "Max Pressure"))

            Dim again As New HyDraw_ImportModelData.ImportfromExcel(1, "Valve", True, True)
            Using messages As New MessageBoxes(), dialogs As New OnShown(Of HyDraw_ImportModelData.ImportfromExcel)(Sub(f)
                                                                                                                f.TextBoxFile.Text = xlsx
                                                                                                                f.ButtonImport.PerformClick()
                                                                                                                f.Close()
                                                                                                            End Sub)
                again.ShowDialog()
                Assert.Equal(1, messages.Count)
            End Using
            Assert.Null(again.NewModelCodeIDArray)
        End Using
    End Sub
End Class
