Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The dialog's images.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Hydraw_UpdateLibrary.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>The badge drawn on symbols the user modified.</summary>
        Friend ReadOnly Property edit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
