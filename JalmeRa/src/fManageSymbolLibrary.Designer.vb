<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fManageSymbolLibrary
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
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ListLibraries = New System.Windows.Forms.ListBox()
        Me.TextBoxLibraryName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonAddNew = New System.Windows.Forms.Button()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.comboParentLibrary = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.comboManufacturers = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblImportStatus = New System.Windows.Forms.Label()
        Me.ButtonRename = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonCancel.Location = New System.Drawing.Point(301, 230)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 25)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "Close"
        '
        'ListLibraries
        '
        Me.ListLibraries.FormattingEnabled = True
        Me.ListLibraries.Location = New System.Drawing.Point(9, 22)
        Me.ListLibraries.Name = "ListLibraries"
        Me.ListLibraries.Size = New System.Drawing.Size(178, 199)
        Me.ListLibraries.TabIndex = 6
        '
        'TextBoxLibraryName
        '
        Me.TextBoxLibraryName.Location = New System.Drawing.Point(198, 22)
        Me.TextBoxLibraryName.Name = "TextBoxLibraryName"
        Me.TextBoxLibraryName.Size = New System.Drawing.Size(178, 20)
        Me.TextBoxLibraryName.TabIndex = 22
        Me.TextBoxLibraryName.Tag = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(195, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Library name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonAddNew
        '
        Me.ButtonAddNew.Enabled = False
        Me.ButtonAddNew.Location = New System.Drawing.Point(301, 96)
        Me.ButtonAddNew.Name = "ButtonAddNew"
        Me.ButtonAddNew.Size = New System.Drawing.Size(75, 25)
        Me.ButtonAddNew.TabIndex = 5
        Me.ButtonAddNew.Text = "Add New"
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Enabled = False
        Me.ButtonDelete.Location = New System.Drawing.Point(9, 230)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 25)
        Me.ButtonDelete.TabIndex = 5
        Me.ButtonDelete.Text = "Delete"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Libraries"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboParentLibrary
        '
        Me.comboParentLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboParentLibrary.FormattingEnabled = True
        Me.comboParentLibrary.Location = New System.Drawing.Point(198, 69)
        Me.comboParentLibrary.Name = "comboParentLibrary"
        Me.comboParentLibrary.Size = New System.Drawing.Size(178, 21)
        Me.comboParentLibrary.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(195, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Parent library"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboManufacturers
        '
        Me.comboManufacturers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboManufacturers.FormattingEnabled = True
        Me.comboManufacturers.Location = New System.Drawing.Point(198, 153)
        Me.comboManufacturers.Name = "comboManufacturers"
        Me.comboManufacturers.Size = New System.Drawing.Size(178, 21)
        Me.comboManufacturers.TabIndex = 114
        Me.comboManufacturers.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(195, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Import symbol linked to"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Visible = False
        '
        'lblImportStatus
        '
        Me.lblImportStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportStatus.ForeColor = System.Drawing.Color.Navy
        Me.lblImportStatus.Location = New System.Drawing.Point(195, 189)
        Me.lblImportStatus.Name = "lblImportStatus"
        Me.lblImportStatus.Size = New System.Drawing.Size(181, 32)
        Me.lblImportStatus.TabIndex = 23
        Me.lblImportStatus.Text = "Importing symbols ..."
        Me.lblImportStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblImportStatus.Visible = False
        '
        'ButtonRename
        '
        Me.ButtonRename.Enabled = False
        Me.ButtonRename.Location = New System.Drawing.Point(222, 96)
        Me.ButtonRename.Name = "ButtonRename"
        Me.ButtonRename.Size = New System.Drawing.Size(75, 25)
        Me.ButtonRename.TabIndex = 5
        Me.ButtonRename.Text = "Rename"
        '
        'fManageSymbolLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(388, 267)
        Me.Controls.Add(Me.comboManufacturers)
        Me.Controls.Add(Me.comboParentLibrary)
        Me.Controls.Add(Me.TextBoxLibraryName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblImportStatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListLibraries)
        Me.Controls.Add(Me.ButtonRename)
        Me.Controls.Add(Me.ButtonAddNew)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fManageSymbolLibrary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Symbol Library"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ListLibraries As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxLibraryName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonAddNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents comboParentLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents comboManufacturers As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblImportStatus As System.Windows.Forms.Label
    Friend WithEvents ButtonRename As System.Windows.Forms.Button

End Class
