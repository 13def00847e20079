Imports Visio = Microsoft.Office.Interop.Visio

Partial Public Class CUtility

    ''' <summary>Reads back the settings that SaveDocSetting stored in the page cell User.HyDrawSettings; Nothing when absent.</summary>
    Public Shared Function GetDocSetting(ByVal Doc As Visio.Document) As Settings
        Try
            Dim PageSheet As Visio.Shape = Doc.Pages.Item(1).PageSheet
            If PageSheet.CellExistsU("User.HyDrawSettings", 0) = 0 Then Return Nothing
            Dim formula As String = PageSheet.Cells("User.HyDrawSettings").Formula
            If formula.Length < 2 Then Return Nothing
            formula = formula.Substring(1, formula.Length - 2).Replace("""""", """")
            Return CType(New XmlSerializer(GetType(Settings)).Deserialize(New StringReader(formula)), Settings)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>An external-port symbol carries the property Prop.HyDraw_PortType.</summary>
    Public Function IsPortSymbol(ByVal VisShape As Visio.Shape) As Boolean
        Return VisShape.CellExistsU("Prop.HyDraw_PortType", 0) = -1
    End Function

    ''' <summary>A valve envelope carries the property Prop.HyDraw_Envelope.</summary>
    Public Function IsEnvelope(ByVal VisShape As Visio.Shape) As Boolean
        Return VisShape.CellExistsU("Prop.HyDraw_Envelope", 0) = -1
    End Function
End Class
