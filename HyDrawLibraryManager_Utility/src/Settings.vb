''' <summary>
''' The user's document and application settings, kept in Settings.xml and in a document's page
''' cell User.HyDrawSettings through XmlSerializer.
''' </summary>
Public Class Settings

    Public Enum EnumBalloonType
        kNone
        kCircle
        kOval
        kRectangle
        kRoundedRectangle
        kHexagon
    End Enum

    Public Property PropertyManagerLoadAtStartup As Boolean = True
    Public Property ExplorerLoadAtStartup As Boolean = True

    Public Sub New()
    End Sub
End Class
