<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FEditLibrary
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
        Me.OpenFileDialogMDB = New System.Windows.Forms.OpenFileDialog()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.FolderBrowserDialogLibrary = New System.Windows.Forms.FolderBrowserDialog()
        Me.LabelLibraryName = New System.Windows.Forms.Label()
        Me.ComboBoxLibraryName = New System.Windows.Forms.ComboBox()
        Me.TextBoxLibraryName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OpenFileDialogMDB
        '
        Me.OpenFileDialogMDB.DefaultExt = "*.mdb"
        Me.OpenFileDialogMDB.DereferenceLinks = False
        Me.OpenFileDialogMDB.ReadOnlyChecked = True
        Me.OpenFileDialogMDB.RestoreDirectory = True
        Me.OpenFileDialogMDB.ShowHelp = True
        Me.OpenFileDialogMDB.ShowReadOnly = True
        Me.OpenFileDialogMDB.Title = "Select library database"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(72, 105)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 25)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(150, 105)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 25)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Cancel"
        '
        'LabelLibraryName
        '
        Me.LabelLibraryName.AutoSize = True
        Me.LabelLibraryName.Location = New System.Drawing.Point(8, 9)
        Me.LabelLibraryName.Name = "LabelLibraryName"
        Me.LabelLibraryName.Size = New System.Drawing.Size(38, 13)
        Me.LabelLibraryName.TabIndex = 17
        Me.LabelLibraryName.Text = "Library"
        Me.LabelLibraryName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxLibraryName
        '
        Me.ComboBoxLibraryName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLibraryName.Location = New System.Drawing.Point(12, 30)
        Me.ComboBoxLibraryName.Name = "ComboBoxLibraryName"
        Me.ComboBoxLibraryName.Size = New System.Drawing.Size(213, 21)
        Me.ComboBoxLibraryName.TabIndex = 1
        '
        'TextBoxLibraryName
        '
        Me.TextBoxLibraryName.Location = New System.Drawing.Point(12, 75)
        Me.TextBoxLibraryName.Name = "TextBoxLibraryName"
        Me.TextBoxLibraryName.Size = New System.Drawing.Size(213, 20)
        Me.TextBoxLibraryName.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FEditLibrary
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(237, 142)
        Me.Controls.Add(Me.TextBoxLibraryName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxLibraryName)
        Me.Controls.Add(Me.LabelLibraryName)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FEditLibrary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rename Library"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialogMDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialogLibrary As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LabelLibraryName As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLibraryName As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxLibraryName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
