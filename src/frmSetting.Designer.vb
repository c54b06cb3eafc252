<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me.tbSetting = New System.Windows.Forms.TabControl()
        Me.tbSettingDatabase = New System.Windows.Forms.TabPage()
        Me.chkTblCreate = New System.Windows.Forms.CheckBox()
        Me.chkDBCreate = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTblCol = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDBtable = New System.Windows.Forms.TextBox()
        Me.cmdDBBrowser = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDBpath = New System.Windows.Forms.TextBox()
        Me.tbSettingOperate = New System.Windows.Forms.TabPage()
        Me.cmdBackupBrowser = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBackupFolder = New System.Windows.Forms.TextBox()
        Me.cmdCSVBrowser = New System.Windows.Forms.Button()
        Me.rdMove = New System.Windows.Forms.RadioButton()
        Me.rdDelete = New System.Windows.Forms.RadioButton()
        Me.rdCopy = New System.Windows.Forms.RadioButton()
        Me.rdNothing = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCSVpath = New System.Windows.Forms.TextBox()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.dial_DB = New System.Windows.Forms.OpenFileDialog()
        Me.fldBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.tbSetting.SuspendLayout()
        Me.tbSettingDatabase.SuspendLayout()
        Me.tbSettingOperate.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbSetting
        '
        Me.tbSetting.Controls.Add(Me.tbSettingDatabase)
        Me.tbSetting.Controls.Add(Me.tbSettingOperate)
        Me.tbSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSetting.Location = New System.Drawing.Point(4, 7)
        Me.tbSetting.Name = "tbSetting"
        Me.tbSetting.SelectedIndex = 0
        Me.tbSetting.Size = New System.Drawing.Size(447, 277)
        Me.tbSetting.TabIndex = 0
        '
        'tbSettingDatabase
        '
        Me.tbSettingDatabase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbSettingDatabase.Controls.Add(Me.chkTblCreate)
        Me.tbSettingDatabase.Controls.Add(Me.chkDBCreate)
        Me.tbSettingDatabase.Controls.Add(Me.Label4)
        Me.tbSettingDatabase.Controls.Add(Me.txtTblCol)
        Me.tbSettingDatabase.Controls.Add(Me.Label3)
        Me.tbSettingDatabase.Controls.Add(Me.txtDBtable)
        Me.tbSettingDatabase.Controls.Add(Me.cmdDBBrowser)
        Me.tbSettingDatabase.Controls.Add(Me.Label1)
        Me.tbSettingDatabase.Controls.Add(Me.txtDBpath)
        Me.tbSettingDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSettingDatabase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSettingDatabase.Location = New System.Drawing.Point(4, 25)
        Me.tbSettingDatabase.Name = "tbSettingDatabase"
        Me.tbSettingDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettingDatabase.Size = New System.Drawing.Size(439, 248)
        Me.tbSettingDatabase.TabIndex = 0
        Me.tbSettingDatabase.Text = "Database  - Access"
        Me.tbSettingDatabase.UseVisualStyleBackColor = True
        '
        'chkTblCreate
        '
        Me.chkTblCreate.AutoSize = True
        Me.chkTblCreate.Location = New System.Drawing.Point(7, 207)
        Me.chkTblCreate.Name = "chkTblCreate"
        Me.chkTblCreate.Size = New System.Drawing.Size(141, 20)
        Me.chkTblCreate.TabIndex = 9
        Me.chkTblCreate.Text = "Use table columns."
        Me.chkTblCreate.UseVisualStyleBackColor = True
        '
        'chkDBCreate
        '
        Me.chkDBCreate.AutoSize = True
        Me.chkDBCreate.Location = New System.Drawing.Point(7, 181)
        Me.chkDBCreate.Name = "chkDBCreate"
        Me.chkDBCreate.Size = New System.Drawing.Size(279, 20)
        Me.chkDBCreate.TabIndex = 8
        Me.chkDBCreate.Text = "Create database and table if not available." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkDBCreate.UseVisualStyleBackColor = True
        Me.chkDBCreate.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Table columns :"
        '
        'txtTblCol
        '
        Me.txtTblCol.Location = New System.Drawing.Point(113, 87)
        Me.txtTblCol.Name = "txtTblCol"
        Me.txtTblCol.Size = New System.Drawing.Size(275, 22)
        Me.txtTblCol.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Table name :"
        '
        'txtDBtable
        '
        Me.txtDBtable.Location = New System.Drawing.Point(113, 50)
        Me.txtDBtable.Name = "txtDBtable"
        Me.txtDBtable.Size = New System.Drawing.Size(207, 22)
        Me.txtDBtable.TabIndex = 4
        '
        'cmdDBBrowser
        '
        Me.cmdDBBrowser.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDBBrowser.Location = New System.Drawing.Point(398, 11)
        Me.cmdDBBrowser.Name = "cmdDBBrowser"
        Me.cmdDBBrowser.Size = New System.Drawing.Size(29, 25)
        Me.cmdDBBrowser.TabIndex = 3
        Me.cmdDBBrowser.Text = "..."
        Me.cmdDBBrowser.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Database path :"
        '
        'txtDBpath
        '
        Me.txtDBpath.Location = New System.Drawing.Point(113, 13)
        Me.txtDBpath.Name = "txtDBpath"
        Me.txtDBpath.Size = New System.Drawing.Size(275, 22)
        Me.txtDBpath.TabIndex = 0
        '
        'tbSettingOperate
        '
        Me.tbSettingOperate.Controls.Add(Me.cmdBackupBrowser)
        Me.tbSettingOperate.Controls.Add(Me.Label7)
        Me.tbSettingOperate.Controls.Add(Me.txtBackupFolder)
        Me.tbSettingOperate.Controls.Add(Me.cmdCSVBrowser)
        Me.tbSettingOperate.Controls.Add(Me.rdMove)
        Me.tbSettingOperate.Controls.Add(Me.rdDelete)
        Me.tbSettingOperate.Controls.Add(Me.rdCopy)
        Me.tbSettingOperate.Controls.Add(Me.rdNothing)
        Me.tbSettingOperate.Controls.Add(Me.Label6)
        Me.tbSettingOperate.Controls.Add(Me.Label5)
        Me.tbSettingOperate.Controls.Add(Me.txtCSVpath)
        Me.tbSettingOperate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSettingOperate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSettingOperate.Location = New System.Drawing.Point(4, 25)
        Me.tbSettingOperate.Name = "tbSettingOperate"
        Me.tbSettingOperate.Padding = New System.Windows.Forms.Padding(3)
        Me.tbSettingOperate.Size = New System.Drawing.Size(439, 248)
        Me.tbSettingOperate.TabIndex = 1
        Me.tbSettingOperate.Text = "CSV setting"
        Me.tbSettingOperate.UseVisualStyleBackColor = True
        '
        'cmdBackupBrowser
        '
        Me.cmdBackupBrowser.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBackupBrowser.Location = New System.Drawing.Point(396, 185)
        Me.cmdBackupBrowser.Name = "cmdBackupBrowser"
        Me.cmdBackupBrowser.Size = New System.Drawing.Size(29, 25)
        Me.cmdBackupBrowser.TabIndex = 12
        Me.cmdBackupBrowser.Text = "..."
        Me.cmdBackupBrowser.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Backup folder :"
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBackupFolder.Location = New System.Drawing.Point(112, 187)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.Size = New System.Drawing.Size(275, 22)
        Me.txtBackupFolder.TabIndex = 10
        '
        'cmdCSVBrowser
        '
        Me.cmdCSVBrowser.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCSVBrowser.Location = New System.Drawing.Point(396, 148)
        Me.cmdCSVBrowser.Name = "cmdCSVBrowser"
        Me.cmdCSVBrowser.Size = New System.Drawing.Size(29, 25)
        Me.cmdCSVBrowser.TabIndex = 9
        Me.cmdCSVBrowser.Text = "..."
        Me.cmdCSVBrowser.UseVisualStyleBackColor = True
        '
        'rdMove
        '
        Me.rdMove.AutoSize = True
        Me.rdMove.Checked = True
        Me.rdMove.Location = New System.Drawing.Point(54, 45)
        Me.rdMove.Name = "rdMove"
        Me.rdMove.Size = New System.Drawing.Size(212, 20)
        Me.rdMove.TabIndex = 8
        Me.rdMove.TabStop = True
        Me.rdMove.Text = "Move CSV file to backup folder."
        Me.rdMove.UseVisualStyleBackColor = True
        '
        'rdDelete
        '
        Me.rdDelete.AutoSize = True
        Me.rdDelete.Location = New System.Drawing.Point(54, 67)
        Me.rdDelete.Name = "rdDelete"
        Me.rdDelete.Size = New System.Drawing.Size(119, 20)
        Me.rdDelete.TabIndex = 7
        Me.rdDelete.Text = "Delete CSV file."
        Me.rdDelete.UseVisualStyleBackColor = True
        '
        'rdCopy
        '
        Me.rdCopy.AutoSize = True
        Me.rdCopy.Location = New System.Drawing.Point(54, 111)
        Me.rdCopy.Name = "rdCopy"
        Me.rdCopy.Size = New System.Drawing.Size(210, 20)
        Me.rdCopy.TabIndex = 6
        Me.rdCopy.Text = "Copy CSV file to backup folder."
        Me.rdCopy.UseVisualStyleBackColor = True
        Me.rdCopy.Visible = False
        '
        'rdNothing
        '
        Me.rdNothing.AutoSize = True
        Me.rdNothing.Location = New System.Drawing.Point(54, 90)
        Me.rdNothing.Name = "rdNothing"
        Me.rdNothing.Size = New System.Drawing.Size(160, 20)
        Me.rdNothing.TabIndex = 5
        Me.rdNothing.Text = "Do nothing  to CSV file."
        Me.rdNothing.UseVisualStyleBackColor = True
        Me.rdNothing.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(18, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(224, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "After exporting CSV file to database :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "CSV file path :"
        '
        'txtCSVpath
        '
        Me.txtCSVpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCSVpath.Location = New System.Drawing.Point(112, 150)
        Me.txtCSVpath.Name = "txtCSVpath"
        Me.txtCSVpath.Size = New System.Drawing.Size(275, 22)
        Me.txtCSVpath.TabIndex = 2
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(123, 299)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(88, 25)
        Me.cmdApply.TabIndex = 1
        Me.cmdApply.Text = "&Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(240, 299)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 339)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.tbSetting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSetting"
        Me.Text = "Flatdata - Configuration"
        Me.tbSetting.ResumeLayout(False)
        Me.tbSettingDatabase.ResumeLayout(False)
        Me.tbSettingDatabase.PerformLayout()
        Me.tbSettingOperate.ResumeLayout(False)
        Me.tbSettingOperate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbSetting As System.Windows.Forms.TabControl
    Friend WithEvents tbSettingDatabase As System.Windows.Forms.TabPage
    Friend WithEvents tbSettingOperate As System.Windows.Forms.TabPage
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBpath As System.Windows.Forms.TextBox
    Friend WithEvents cmdDBBrowser As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTblCol As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDBtable As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCSVpath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdNothing As System.Windows.Forms.RadioButton
    Friend WithEvents rdDelete As System.Windows.Forms.RadioButton
    Friend WithEvents rdCopy As System.Windows.Forms.RadioButton
    Friend WithEvents rdMove As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCSVBrowser As System.Windows.Forms.Button
    Friend WithEvents cmdBackupBrowser As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBackupFolder As System.Windows.Forms.TextBox
    Friend WithEvents chkTblCreate As System.Windows.Forms.CheckBox
    Friend WithEvents chkDBCreate As System.Windows.Forms.CheckBox
    Friend WithEvents dial_DB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fldBrowser As System.Windows.Forms.FolderBrowserDialog
End Class
