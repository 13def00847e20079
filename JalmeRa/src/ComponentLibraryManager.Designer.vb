<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComponentLibraryManager
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComponentLibraryManager))
        Me.SymbolLibraryUI1 = New SymbolLibraryUI(CType(mvarIsSubSystem, Boolean))
        Me.SuspendLayout()
        '
        'SymbolLibraryUI1
        '
        Me.SymbolLibraryUI1.AutoSize = True
        Me.SymbolLibraryUI1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SymbolLibraryUI1.Location = New System.Drawing.Point(0, 0)
        Me.SymbolLibraryUI1.Name = "SymbolLibraryUI1"
        Me.SymbolLibraryUI1.SelectedLibrary = ""
        Me.SymbolLibraryUI1.Size = New System.Drawing.Size(892, 566)
        Me.SymbolLibraryUI1.TabIndex = 4
        '
        'ComponentLibraryManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 566)
        Me.Controls.Add(Me.SymbolLibraryUI1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ComponentLibraryManager"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Library Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents SymbolLibraryUI1 As JalmeRa.SymbolLibraryUI
End Class
