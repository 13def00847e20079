' Stand-in for the COM class Scripting.FileSystemObject of the Windows Script Runtime (no COM here).
' CreateObject("Scripting.FileSystemObject") finds this class by its ProgId once its assembly is loaded.
' It holds the calls the update dialog makes, on real folders.
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    Private Shared Function Local(ByVal folderSpec As String) As String
        Return folderSpec.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    Public Function FolderExists(ByVal folderSpec As String) As Boolean
        Return Directory.Exists(Local(folderSpec))
    End Function

    ''' <summary>Creates one folder; as with the Windows Script Runtime's, its parent must exist and the folder must not.</summary>
    Public Function CreateFolder(ByVal path As String) As Object
        Dim folder As String = Local(path)
        If Directory.Exists(folder) Then Throw New IOException("File already exists: " & path)
        If Not Directory.Exists(IO.Path.GetDirectoryName(folder)) Then Throw New DirectoryNotFoundException("Path not found: " & path)
        Return Directory.CreateDirectory(folder)
    End Function
End Class
