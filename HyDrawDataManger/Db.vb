Imports Mono.Data.Sqlite
Imports HyDrawLibraryManager_Utility

''' <summary>
''' One SQLite database file. Every call opens its own connection, with pooling off, and closes it,
''' so no file stays open while windows move, rename or delete library folders. Values are passed
''' as parameters @p0, @p1, ... Tables come back with Int32 for whole numbers, Boolean for BIT,
''' DateTime for DATETIME, so callers can compare and convert them as they do.
''' </summary>
Friend Class Db
    Public ReadOnly FileName As String

    Public Sub New(ByVal fileName As String)
        If Path.DirectorySeparatorChar = "/"c Then fileName = fileName.Replace("\"c, "/"c)
        Me.FileName = fileName
    End Sub

    ''' <summary>The general database HyDrawData.mdb in the data folder; "" = the folder configured in CUtility.</summary>
    Public Shared Function General(ByVal dataFolder As String) As Db
        If dataFolder Is Nothing OrElse dataFolder.Trim = "" Then dataFolder = New CUtility().DataPath
        Return New Db(Path.Combine(dataFolder.Trim, "HyDrawData.mdb"))
    End Function

    Public Function Open() As SqliteConnection
        If Not File.Exists(FileName) Then Throw New FileNotFoundException("Database not found", FileName)
        Dim cn As New SqliteConnection("Data Source=" & FileName & ";Pooling=False")
        cn.Open()
        Return cn
    End Function

    Private Function Command(ByVal cn As SqliteConnection, ByVal sql As String, ByVal args() As Object) As SqliteCommand
        Dim cmd As SqliteCommand = cn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Function Table(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Using cn As SqliteConnection = Open(), cmd As SqliteCommand = Command(cn, sql, args), r As SqliteDataReader = cmd.ExecuteReader()
            Dim dt As New DataTable("Table")
            For i As Integer = 0 To r.FieldCount - 1
                Dim t As Type = r.GetFieldType(i)
                If t Is GetType(Long) Then t = GetType(Integer)
                If t Is GetType(Single) Then t = GetType(Double)
                dt.Columns.Add(r.GetName(i), t)
            Next
            While r.Read()
                Dim row As DataRow = dt.NewRow()
                For i As Integer = 0 To r.FieldCount - 1
                    Dim v As Object = If(dt.Columns(i).DataType Is GetType(Double) AndAlso Not r.IsDBNull(i), r.GetDouble(i), r.GetValue(i))
                    If v IsNot DBNull.Value AndAlso v.GetType() IsNot dt.Columns(i).DataType Then v = Convert.ChangeType(v, dt.Columns(i).DataType)
                    row(i) = v
                Next
                dt.Rows.Add(row)
            End While
            Return dt
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using cn As SqliteConnection = Open(), cmd As SqliteCommand = Command(cn, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using cn As SqliteConnection = Open(), cmd As SqliteCommand = Command(cn, sql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' The parameters "@pN, @pN+1, ..." of an IN list, their values added to args; "NULL" when there
    ''' are none, so the list matches nothing.
    ''' </summary>
    Public Shared Function InList(ByVal values As IEnumerable(Of Object), ByVal args As List(Of Object)) As String
        Dim slots As New List(Of String)
        For Each value As Object In values
            slots.Add("@p" & args.Count)
            args.Add(value)
        Next
        Return If(slots.Count = 0, "NULL", String.Join(", ", slots))
    End Function
End Class
