Imports VestLocalization
Imports HyDrawLibraryManager_Utility
''' <summary>
''' Shows the product's build and version, adding "(64 Bit)" or "(32 Bit)" to the version by
''' checking pointer size: the marshaled size of IntPtr times 8 equals 64 only in a 64-bit process.
''' Each instance creates its own resource manager, localizes its controls at construction, and
''' prefixes the labels with localized captions on load. It releases the manager when closed, and OK
''' simply closes the form.
''' </summary>
Public Class FAbout
    Dim resManager As New ResManager



    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)

    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Close()
    End Sub
    Private Sub FAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oUtility As New CUtility
        LblBuild.Text = resManager.GetString("Build") + " " + oUtility.ProductBuildVersion
        If System.Runtime.InteropServices.Marshal.SizeOf(GetType(System.IntPtr)) * 8 = 64 Then


            LblVersion.Text = resManager.GetString("Version") + " " + oUtility.ProductVersion + " (64 Bit)"

        Else
            LblVersion.Text = resManager.GetString("Version") + " " + oUtility.ProductVersion + " (32 Bit)"
        End If
        oUtility = Nothing
    End Sub
    Private Sub FAbout_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        resManager = Nothing


    End Sub

End Class
