' Stand-in for System.Management's ManagementObjectSearcher (WMI), whose Get() throws NotImplementedException
' under Mono. It answers the one query the update dialog makes, Win32_PhysicalMedia, from this machine's
' disks in /sys/block: one object per disk, in name order, with its SerialNumber (Nothing when the disk has none).

Public Class ManagementObjectSearcher
    Inherits ComponentModel.Component
    Private ReadOnly query As String

    Public Sub New(ByVal queryString As String)
        query = queryString
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        If Not query.ToUpperInvariant().Contains("WIN32_PHYSICALMEDIA") Then Throw New NotSupportedException(query)
        Dim disks As New List(Of ManagementObject)
        If Directory.Exists("/sys/block") Then
            For Each disk As String In Directory.GetDirectories("/sys/block").OrderBy(Function(d) d, StringComparer.Ordinal)
                Dim name As String = Path.GetFileName(disk)
                If name.StartsWith("loop") OrElse name.StartsWith("ram") OrElse name.StartsWith("zram") OrElse Not Directory.Exists(Path.Combine(disk, "device")) Then Continue For
                Dim serial As String = Nothing
                For Each f As String In New String() {Path.Combine(disk, "serial"), Path.Combine(disk, "device", "serial")}
                    If serial Is Nothing AndAlso File.Exists(f) Then serial = File.ReadAllText(f).Trim()
                Next
                disks.Add(New ManagementObject(If(serial = "", Nothing, serial)))
            Next
        End If
        Return New ManagementObjectCollection(disks)
    End Function
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable, IDisposable
    Private ReadOnly items As List(Of ManagementObject)

    Friend Sub New(ByVal items As List(Of ManagementObject))
        Me.items = items
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return items.GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly serialNumber As String

    Friend Sub New(ByVal serialNumber As String)
        Me.serialNumber = serialNumber
    End Sub

    ''' <summary>A property of the disk; only SerialNumber is known.</summary>
    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            If propertyName = "SerialNumber" Then Return serialNumber
            Return Nothing
        End Get
    End Property
End Class
