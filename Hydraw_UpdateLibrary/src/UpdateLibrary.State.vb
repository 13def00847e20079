Imports System.ComponentModel

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

#Region "Library and update state"
    ''' <summary>Loads the FileSystemObject stand-in's assembly, so CreateObject("Scripting.FileSystemObject") finds it.</summary>
    Private Shared ReadOnly fileSystemObjectAssembly As Reflection.Assembly = GetType(Scripting.FileSystemObject).Assembly
    Private oUtility As New HyDrawLibraryManager_Utility.CUtility
    ''' <summary>The chosen library's menu database and its Symbols folder, whole paths as CLibraryList gives them.</summary>
    Private oLibraryPath As String = String.Empty
    Private oLibraryData As HyDrawDataManger.LibrariesData
    Private strSymbolLibraryPath As String = String.Empty
    ''' <summary>The library the last check was made for.</summary>
    Private LibraryName As String = String.Empty
    Private DialogCaption As String = String.Empty
    ''' <summary>The local symbol rows the last check compared with the server's.</summary>
    Private LocalPAGEDATA As DataTable
    Private ModifiedSymbolDT As New DataTable("ModifiedSymbols")
    ''' <summary>The server library's folders, from the last check.</summary>
    Private tempMenuDataTable As DataTable
    ''' <summary>The server's page rows of the symbols being saved.</summary>
    Private PageDataTableWithUpdates As DataTable
    Private ImageDataCollection As BindingList(Of HyDrawDataService.ImageData)
    Private VisioDataCollection As New BindingList(Of HyDrawDataService.VisioFilesData)
#End Region

    ''' <summary>Remembers the symbols a replace took care of, for the list to drop them.</summary>
    Private Sub GetReplaceDrName(ByVal replacedNames As List(Of String))
        RepDrNameColl = New List(Of String)(replacedNames)
    End Sub

    ''' <summary>
    ''' Saves the downloaded files and rows of the given symbols, as SaveFilesAndUpdateDatabase does
    ''' for the selected ones; the selection itself is kept.
    ''' </summary>
    Private Sub SaveFilesAndUpdateDatabaseModule(ByVal drawingNames As List(Of String))
        Dim selected As Collection = CollDrgNames
        CollDrgNames = New Collection
        For Each name As String In drawingNames
            If Not CollDrgNames.Contains(name) Then CollDrgNames.Add(name, name)
        Next
        Try
            SaveFilesAndUpdateDatabase()
        Finally
            CollDrgNames = selected
        End Try
    End Sub
End Class
