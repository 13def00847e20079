''' <summary>
''' Writes a form's designer texts into the string table in the format ResManager reads:
''' one "key=text" line an entry, an existing key replaced.
''' </summary>
Public Class ResWriter

    ''' <summary>
    ''' Reads the current table, overlays this form's texts and rewrites the whole file, so the keys
    ''' of other forms stay. For a form Form1 holding Button1 with text OK, the entry becomes
    ''' Form1.Button1=OK. Reload then drops ResManager's cached table so the next lookup rereads the
    ''' file.
    ''' </summary>
    Public Sub SaveToResourceFile(ByVal controls As Control.ControlCollection, ByVal text As String)
        Dim fileName As String = ResManager.TableFile
        Dim t As Dictionary(Of String, String) = ResManager.ReadTable(fileName)
        If controls.Owner IsNot Nothing AndAlso controls.Owner.Name <> "" Then t(controls.Owner.Name) = text
        For Each c As Control In AllControls(controls)
            ' Text containing a line feed is left out because ReadTable reads the file back line
            ' by line, so such text would split its key=text entry in two.
            If c.Name <> "" AndAlso c.Text <> "" AndAlso Not c.Text.Contains(vbLf) Then t(PrefixOf(controls) & c.Name) = c.Text
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        File.WriteAllLines(fileName, t.Select(Function(p) p.Key & "=" & p.Value).ToArray())
        ResManager.Reload()
    End Sub

    Friend Shared Function PrefixOf(ByVal controls As Control.ControlCollection) As String
        Return If(controls.Owner Is Nothing, "", controls.Owner.Name & ".")
    End Function

    Friend Shared Function AllControls(ByVal controls As Control.ControlCollection) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In controls
            all.Add(c)
            all.AddRange(AllControls(c.Controls))
        Next
        Return all
    End Function

    Friend Shared Function AllItems(ByVal items As ToolStripItemCollection) As List(Of ToolStripItem)
        Dim all As New List(Of ToolStripItem)
        For Each item As ToolStripItem In items
            all.Add(item)
            If TypeOf item Is ToolStripDropDownItem Then all.AddRange(AllItems(CType(item, ToolStripDropDownItem).DropDownItems))
        Next
        Return all
    End Function
End Class
