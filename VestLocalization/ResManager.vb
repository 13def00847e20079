''' <summary>
''' Gives the text of a key from the English string table, Localization\English.txt beside the program,
''' and applies the table to a form: a control's entry is "FormName.ControlName", a tool tip's
''' "FormName.ControlName.ToolTip", a context menu item's "MenuName.ItemName", and the form's caption
''' is under the form's own name. Controls without an entry keep their designer text.
''' </summary>
Public Class ResManager
    Private Shared mTable As Dictionary(Of String, String)

    Public Shared ReadOnly Property TableFile As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            If Not File.Exists(Path.Combine(dir, "Localization", "English.txt")) Then dir = Path.GetDirectoryName(GetType(ResManager).Assembly.Location)
            Return Path.Combine(dir, "Localization", "English.txt")
        End Get
    End Property

    Friend Shared Function Table() As Dictionary(Of String, String)
        If mTable Is Nothing Then mTable = ReadTable(TableFile)
        Return mTable
    End Function

    Friend Shared Sub Reload()
        mTable = Nothing
    End Sub

    Friend Shared Function ReadTable(fileName As String) As Dictionary(Of String, String)
        Dim t As New Dictionary(Of String, String)
        If File.Exists(fileName) Then
            For Each line As String In File.ReadAllLines(fileName)
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 AndAlso Not line.StartsWith("#") Then t(line.Substring(0, i)) = line.Substring(i + 1)
            Next
        End If
        Return t
    End Function

    ''' <summary>The text of a key; the key itself when the table lacks it.</summary>
    Public Function GetString(ByVal key As String) As String
        Dim value As String = Nothing
        If key IsNot Nothing AndAlso Table().TryGetValue(key, value) Then Return value
        Return key
    End Function

    Public Sub UpdateFromResourceFile(ByVal controls As Control.ControlCollection, ByRef text As String)
        Dim value As String = Nothing
        If controls.Owner IsNot Nothing AndAlso Table().TryGetValue(controls.Owner.Name, value) Then text = value
        Dim prefix As String = ResWriter.PrefixOf(controls)
        For Each c As Control In ResWriter.AllControls(controls)
            If Table().TryGetValue(prefix & c.Name, value) Then c.Text = value
            If TypeOf c Is ToolStrip Then
                For Each item As ToolStripItem In ResWriter.AllItems(CType(c, ToolStrip).Items)
                    If Table().TryGetValue(prefix & item.Name, value) Then item.Text = value
                Next
            End If
        Next
    End Sub

    Public Sub UpdateToolTipFromResourseFile(ByVal controls As Control.ControlCollection, ByVal toolTip As ToolTip)
        Dim value As String = Nothing
        Dim prefix As String = ResWriter.PrefixOf(controls)
        For Each c As Control In ResWriter.AllControls(controls)
            If Table().TryGetValue(prefix & c.Name & ".ToolTip", value) Then toolTip.SetToolTip(c, value)
        Next
    End Sub

    Public Sub UpdateContexControls(ByVal contextMenu As ContextMenuStrip)
        Dim value As String = Nothing
        For Each item As ToolStripItem In ResWriter.AllItems(contextMenu.Items)
            If Table().TryGetValue(contextMenu.Name & "." & item.Name, value) Then item.Text = value
        Next
    End Sub
End Class
