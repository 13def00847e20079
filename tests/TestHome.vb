' HOME is one for the whole process: tests that point it elsewhere must not run side by side.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Points HOME (and so CUtility's settings folder) at a new temporary folder for one test.</summary>
Public Class TestHome
    Implements IDisposable
    Private ReadOnly oldHome As String = Environment.GetEnvironmentVariable("HOME")
    Private ReadOnly oldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "hydraw-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("HOME", Folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Folder, ".config"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("HOME", oldHome)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub
End Class
