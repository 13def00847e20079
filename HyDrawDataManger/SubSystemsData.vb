Imports HyDrawSystem

''' <summary>The sub-systems database, SubsystemData.mdb in the MenuData folder of the sub-systems path.</summary>
Public Class SubSystemsData
    Implements IDisposable

    Private ReadOnly db As Db

    ''' <param name="subSystemPath">Sub-systems folder; "" = the folder configured in CUtility.</param>
    ''' <param name="password">Not used.</param>
    Public Sub New(ByVal subSystemPath As String, ByVal password As String)
        If subSystemPath Is Nothing OrElse subSystemPath.Trim = "" Then subSystemPath = New HyDrawLibraryManager_Utility.CUtility().SubSystemDataPath
        db = New Db(subSystemPath.Trim & "\MenuData\SubsystemData.mdb")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Public Sub SetCurrentUnit(ByVal unitType As Utilities.EnumUnitType)
        db.Execute("INSERT OR REPLACE INTO Settings (Name, Value) VALUES ('CurrentUnitType', @p0)", CInt(unitType).ToString())
    End Sub
End Class
