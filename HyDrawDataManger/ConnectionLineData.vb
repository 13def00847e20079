Imports HyDrawSystem

''' <summary>
''' The connection line types in the general database HyDrawData.mdb. Their line weights are kept in
''' the data's current unit system (mm for Metric, inches for English).
''' </summary>
Public Class ConnectionLineData
    Implements IDisposable

    Private ReadOnly db As Db

    ''' <param name="dataFolder">Folder of HyDrawData.mdb; "" = the folder configured in CUtility.</param>
    Public Sub New(ByVal dataFolder As String)
        db = Db.General(dataFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' InternalName, ConnectionType, Color, LinePattern, LineWeight, ApplicationID of every connection
    ''' line, the line weight converted from the data's current unit system to the one given.
    ''' </summary>
    Public Function GetConnectionTypes(ByVal unitType As Utilities.EnumUnitType) As DataTable
        Dim current As Integer = CInt(If(db.Scalar("SELECT Value FROM Settings WHERE Name = 'CurrentUnitType'"), 0))
        Dim factor As Double = 1
        If current = Utilities.EnumUnitType.Metric AndAlso unitType = Utilities.EnumUnitType.English Then factor = 1 / 25.4
        If current = Utilities.EnumUnitType.English AndAlso unitType = Utilities.EnumUnitType.Metric Then factor = 25.4
        Dim dt As DataTable = db.Table("SELECT InternalName, ConnectionType, Color, LinePattern, LineWeight, ApplicationID FROM ConnectionLines ORDER BY ApplicationID, InternalName")
        For Each row As DataRow In dt.Rows
            row("LineWeight") = CDbl(row("LineWeight")) * factor
        Next
        Return dt
    End Function

    ''' <param name="flag">Not used.</param>
    Public Sub UpdateConnectionLine(ByVal internalName As String, ByVal connectionType As String, ByVal color As String, ByVal linePattern As String, ByVal lineWeight As Double, ByVal applicationID As String, ByVal flag As Integer)
        db.Execute("UPDATE ConnectionLines SET ConnectionType = @p1, Color = @p2, LinePattern = @p3, LineWeight = @p4, ApplicationID = @p5 WHERE InternalName = @p0",
                   internalName, connectionType, color, linePattern, lineWeight, CInt(applicationID))
    End Sub
End Class
