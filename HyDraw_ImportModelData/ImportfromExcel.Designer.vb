<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportfromExcel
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
        Me.LabelComponentType = New System.Windows.Forms.Label()
        Me.LabelFile = New System.Windows.Forms.Label()
        Me.TextBoxFile = New System.Windows.Forms.TextBox()
        Me.ButtonBrowse = New System.Windows.Forms.Button()
        Me.LabelColumns = New System.Windows.Forms.Label()
        Me.ButtonImport = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelComponentType
        '
        Me.LabelComponentType.AutoSize = True
        Me.LabelComponentType.Location = New System.Drawing.Point(9, 9)
        Me.LabelComponentType.Name = "LabelComponentType"
        Me.LabelComponentType.Size = New System.Drawing.Size(90, 13)
        Me.LabelComponentType.TabIndex = 0
        Me.LabelComponentType.Text = "Component type:"
        '
        'LabelFile
        '
        Me.LabelFile.AutoSize = True
        Me.LabelFile.Location = New System.Drawing.Point(9, 34)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.Size = New System.Drawing.Size(90, 13)
        Me.LabelFile.TabIndex = 1
        Me.LabelFile.Text = "Spreadsheet file"
        '
        'TextBoxFile
        '
        Me.TextBoxFile.Location = New System.Drawing.Point(12, 52)
        Me.TextBoxFile.Name = "TextBoxFile"
        Me.TextBoxFile.Size = New System.Drawing.Size(330, 20)
        Me.TextBoxFile.TabIndex = 2
        '
        'ButtonBrowse
        '
        Me.ButtonBrowse.Location = New System.Drawing.Point(348, 50)
        Me.ButtonBrowse.Name = "ButtonBrowse"
        Me.ButtonBrowse.Size = New System.Drawing.Size(75, 25)
        Me.ButtonBrowse.TabIndex = 3
        Me.ButtonBrowse.Text = "Browse..."
        '
        'LabelColumns
        '
        Me.LabelColumns.Location = New System.Drawing.Point(9, 82)
        Me.LabelColumns.Name = "LabelColumns"
        Me.LabelColumns.Size = New System.Drawing.Size(414, 30)
        Me.LabelColumns.TabIndex = 4
        Me.LabelColumns.Text = "The first row of the first sheet names the columns: Model Code, Description, Manufacturer and the properties."
        '
        'ButtonImport
        '
        Me.ButtonImport.Location = New System.Drawing.Point(267, 120)
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Size = New System.Drawing.Size(75, 25)
        Me.ButtonImport.TabIndex = 5
        Me.ButtonImport.Text = "Import"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(348, 120)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 25)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancel"
        '
        'ImportfromExcel
        '
        Me.AcceptButton = Me.ButtonImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(435, 157)
        Me.Controls.Add(Me.LabelComponentType)
        Me.Controls.Add(Me.LabelFile)
        Me.Controls.Add(Me.TextBoxFile)
        Me.Controls.Add(Me.ButtonBrowse)
        Me.Controls.Add(Me.LabelColumns)
        Me.Controls.Add(Me.ButtonImport)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportfromExcel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Model Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelComponentType As System.Windows.Forms.Label
    Friend WithEvents LabelFile As System.Windows.Forms.Label
    Friend WithEvents TextBoxFile As System.Windows.Forms.TextBox
    Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
    Friend WithEvents LabelColumns As System.Windows.Forms.Label
    Friend WithEvents ButtonImport As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
