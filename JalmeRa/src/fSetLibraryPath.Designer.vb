<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fSetLibraryPath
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextCompDataPath = New System.Windows.Forms.TextBox()
        Me.CommandCompDataPathBrowse = New System.Windows.Forms.Button()
        Me.TextLibraryDataPath = New System.Windows.Forms.TextBox()
        Me.CommandLibraryDataPathBrowse = New System.Windows.Forms.Button()
        Me.TextStackDataPath = New System.Windows.Forms.TextBox()
        Me.CommandStackDataPathBrowse = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(153, 179)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(169, 32)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 25)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(89, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 67)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 92
        Me.Label25.Text = "Symbols"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 9)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 13)
        Me.Label16.TabIndex = 93
        Me.Label16.Text = "Data"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 124)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Sub-systems"
        '
        'TextCompDataPath
        '
        Me.TextCompDataPath.AcceptsReturn = True
        Me.TextCompDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextCompDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextCompDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextCompDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextCompDataPath.Location = New System.Drawing.Point(8, 26)
        Me.TextCompDataPath.MaxLength = 0
        Me.TextCompDataPath.Name = "TextCompDataPath"
        Me.TextCompDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextCompDataPath.Size = New System.Drawing.Size(359, 20)
        Me.TextCompDataPath.TabIndex = 86
        Me.ToolTip1.SetToolTip(Me.TextCompDataPath, "…\HyDraw Library\Data")
        '
        'CommandCompDataPathBrowse
        '
        Me.CommandCompDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCompDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCompDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandCompDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCompDataPathBrowse.Location = New System.Drawing.Point(373, 24)
        Me.CommandCompDataPathBrowse.Name = "CommandCompDataPathBrowse"
        Me.CommandCompDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCompDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandCompDataPathBrowse.TabIndex = 87
        Me.CommandCompDataPathBrowse.Text = "Browse..."
        Me.CommandCompDataPathBrowse.UseVisualStyleBackColor = True
        '
        'TextLibraryDataPath
        '
        Me.TextLibraryDataPath.AcceptsReturn = True
        Me.TextLibraryDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextLibraryDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextLibraryDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLibraryDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextLibraryDataPath.Location = New System.Drawing.Point(8, 84)
        Me.TextLibraryDataPath.MaxLength = 0
        Me.TextLibraryDataPath.Name = "TextLibraryDataPath"
        Me.TextLibraryDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextLibraryDataPath.Size = New System.Drawing.Size(359, 20)
        Me.TextLibraryDataPath.TabIndex = 88
        Me.ToolTip1.SetToolTip(Me.TextLibraryDataPath, "…\HyDraw Library\Symbol Library")
        '
        'CommandLibraryDataPathBrowse
        '
        Me.CommandLibraryDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandLibraryDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandLibraryDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandLibraryDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandLibraryDataPathBrowse.Location = New System.Drawing.Point(373, 82)
        Me.CommandLibraryDataPathBrowse.Name = "CommandLibraryDataPathBrowse"
        Me.CommandLibraryDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandLibraryDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandLibraryDataPathBrowse.TabIndex = 89
        Me.CommandLibraryDataPathBrowse.Text = "Browse..."
        Me.CommandLibraryDataPathBrowse.UseVisualStyleBackColor = True
        '
        'TextStackDataPath
        '
        Me.TextStackDataPath.AcceptsReturn = True
        Me.TextStackDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.TextStackDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextStackDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextStackDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextStackDataPath.Location = New System.Drawing.Point(8, 142)
        Me.TextStackDataPath.MaxLength = 0
        Me.TextStackDataPath.Name = "TextStackDataPath"
        Me.TextStackDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextStackDataPath.Size = New System.Drawing.Size(359, 20)
        Me.TextStackDataPath.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.TextStackDataPath, "…\HyDraw Library\Sub-system")
        '
        'CommandStackDataPathBrowse
        '
        Me.CommandStackDataPathBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.CommandStackDataPathBrowse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandStackDataPathBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandStackDataPathBrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandStackDataPathBrowse.Location = New System.Drawing.Point(373, 140)
        Me.CommandStackDataPathBrowse.Name = "CommandStackDataPathBrowse"
        Me.CommandStackDataPathBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandStackDataPathBrowse.Size = New System.Drawing.Size(75, 25)
        Me.CommandStackDataPathBrowse.TabIndex = 91
        Me.CommandStackDataPathBrowse.Text = "Browse..."
        Me.CommandStackDataPathBrowse.UseVisualStyleBackColor = True
        '
        'fSetLibraryPath
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(452, 223)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextCompDataPath)
        Me.Controls.Add(Me.CommandCompDataPathBrowse)
        Me.Controls.Add(Me.TextLibraryDataPath)
        Me.Controls.Add(Me.CommandLibraryDataPathBrowse)
        Me.Controls.Add(Me.TextStackDataPath)
        Me.Controls.Add(Me.CommandStackDataPathBrowse)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fSetLibraryPath"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Library Path"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TextCompDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandCompDataPathBrowse As System.Windows.Forms.Button
    Public WithEvents TextLibraryDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandLibraryDataPathBrowse As System.Windows.Forms.Button
    Public WithEvents TextStackDataPath As System.Windows.Forms.TextBox
    Public WithEvents CommandStackDataPathBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
