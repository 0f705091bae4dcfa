<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabControl1 = New System.Windows.Forms.TabControl()
        Me.tabUsers = New System.Windows.Forms.TabPage()
        Me.lstGroups = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkDeselectAll = New System.Windows.Forms.LinkLabel()
        Me.lnkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.userList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnUsersNext = New System.Windows.Forms.Button()
        Me.tabPasscode = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lnkUniquePasscodes = New System.Windows.Forms.LinkLabel()
        Me.btnPasscodeNext = New System.Windows.Forms.Button()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmbPasscode = New System.Windows.Forms.ToolStripSplitButton()
        Me.lnkGeneratePasscode = New System.Windows.Forms.LinkLabel()
        Me.lblPassCode = New System.Windows.Forms.Label()
        Me.tabReset = New System.Windows.Forms.TabPage()
        Me.exportIcon = New System.Windows.Forms.PictureBox()
        Me.lnkResetPasscode = New System.Windows.Forms.LinkLabel()
        Me.resetList = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusStrip1.SuspendLayout()
        Me.tabControl1.SuspendLayout()
        Me.tabUsers.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tabPasscode.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.tabReset.SuspendLayout()
        CType(Me.exportIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 539)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'status
        '
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(0, 17)
        '
        'tabControl1
        '
        Me.tabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabControl1.Controls.Add(Me.tabUsers)
        Me.tabControl1.Controls.Add(Me.tabPasscode)
        Me.tabControl1.Controls.Add(Me.tabReset)
        Me.tabControl1.Location = New System.Drawing.Point(0, 1)
        Me.tabControl1.Name = "tabControl1"
        Me.tabControl1.SelectedIndex = 0
        Me.tabControl1.Size = New System.Drawing.Size(785, 537)
        Me.tabControl1.TabIndex = 33
        '
        'tabUsers
        '
        Me.tabUsers.Controls.Add(Me.lstGroups)
        Me.tabUsers.Controls.Add(Me.GroupBox2)
        Me.tabUsers.Location = New System.Drawing.Point(4, 22)
        Me.tabUsers.Name = "tabUsers"
        Me.tabUsers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabUsers.Size = New System.Drawing.Size(777, 511)
        Me.tabUsers.TabIndex = 0
        Me.tabUsers.Text = "Users"
        Me.tabUsers.UseVisualStyleBackColor = True
        '
        'lstGroups
        '
        Me.lstGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstGroups.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGroups.FormattingEnabled = True
        Me.lstGroups.Location = New System.Drawing.Point(3, 5)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(184, 498)
        Me.lstGroups.TabIndex = 33
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lnkDeselectAll)
        Me.GroupBox2.Controls.Add(Me.lnkSelectAll)
        Me.GroupBox2.Controls.Add(Me.userList)
        Me.GroupBox2.Controls.Add(Me.btnUsersNext)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(193, 3)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(578, 501)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select Users"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(57, 473)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(11, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "/"
        '
        'lnkDeselectAll
        '
        Me.lnkDeselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkDeselectAll.AutoSize = True
        Me.lnkDeselectAll.Location = New System.Drawing.Point(66, 473)
        Me.lnkDeselectAll.Name = "lnkDeselectAll"
        Me.lnkDeselectAll.Size = New System.Drawing.Size(66, 13)
        Me.lnkDeselectAll.TabIndex = 37
        Me.lnkDeselectAll.TabStop = True
        Me.lnkDeselectAll.Text = "Deselect All"
        '
        'lnkSelectAll
        '
        Me.lnkSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkSelectAll.AutoSize = True
        Me.lnkSelectAll.Location = New System.Drawing.Point(7, 473)
        Me.lnkSelectAll.Name = "lnkSelectAll"
        Me.lnkSelectAll.Size = New System.Drawing.Size(53, 13)
        Me.lnkSelectAll.TabIndex = 36
        Me.lnkSelectAll.TabStop = True
        Me.lnkSelectAll.Text = "Select All"
        '
        'userList
        '
        Me.userList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.userList.CheckBoxes = True
        Me.userList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.userList.FullRowSelect = True
        Me.userList.GridLines = True
        Me.userList.Location = New System.Drawing.Point(7, 16)
        Me.userList.Margin = New System.Windows.Forms.Padding(4)
        Me.userList.Name = "userList"
        Me.userList.Size = New System.Drawing.Size(566, 443)
        Me.userList.TabIndex = 0
        Me.userList.UseCompatibleStateImageBehavior = False
        Me.userList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "User ID"
        Me.ColumnHeader1.Width = 170
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Last Name"
        Me.ColumnHeader2.Width = 139
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "First Name"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Number"
        Me.ColumnHeader4.Width = 120
        '
        'btnUsersNext
        '
        Me.btnUsersNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUsersNext.Location = New System.Drawing.Point(444, 466)
        Me.btnUsersNext.Name = "btnUsersNext"
        Me.btnUsersNext.Size = New System.Drawing.Size(130, 28)
        Me.btnUsersNext.TabIndex = 35
        Me.btnUsersNext.Text = "Next"
        Me.btnUsersNext.UseVisualStyleBackColor = True
        '
        'tabPasscode
        '
        Me.tabPasscode.Controls.Add(Me.Label2)
        Me.tabPasscode.Controls.Add(Me.lnkUniquePasscodes)
        Me.tabPasscode.Controls.Add(Me.btnPasscodeNext)
        Me.tabPasscode.Controls.Add(Me.StatusStrip2)
        Me.tabPasscode.Controls.Add(Me.lnkGeneratePasscode)
        Me.tabPasscode.Controls.Add(Me.lblPassCode)
        Me.tabPasscode.Location = New System.Drawing.Point(4, 22)
        Me.tabPasscode.Name = "tabPasscode"
        Me.tabPasscode.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPasscode.Size = New System.Drawing.Size(777, 511)
        Me.tabPasscode.TabIndex = 1
        Me.tabPasscode.Text = "Passcode"
        Me.tabPasscode.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 178)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(775, 69)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "or"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkUniquePasscodes
        '
        Me.lnkUniquePasscodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkUniquePasscodes.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkUniquePasscodes.Location = New System.Drawing.Point(2, 238)
        Me.lnkUniquePasscodes.Name = "lnkUniquePasscodes"
        Me.lnkUniquePasscodes.Size = New System.Drawing.Size(775, 45)
        Me.lnkUniquePasscodes.TabIndex = 37
        Me.lnkUniquePasscodes.TabStop = True
        Me.lnkUniquePasscodes.Text = "Generate a Unique Passcode for Each User"
        Me.lnkUniquePasscodes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPasscodeNext
        '
        Me.btnPasscodeNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPasscodeNext.Location = New System.Drawing.Point(644, 455)
        Me.btnPasscodeNext.Name = "btnPasscodeNext"
        Me.btnPasscodeNext.Size = New System.Drawing.Size(130, 28)
        Me.btnPasscodeNext.TabIndex = 36
        Me.btnPasscodeNext.Text = "Next"
        Me.btnPasscodeNext.UseVisualStyleBackColor = True
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.cmbPasscode})
        Me.StatusStrip2.Location = New System.Drawing.Point(3, 486)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(771, 22)
        Me.StatusStrip2.TabIndex = 5
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(150, 17)
        Me.ToolStripStatusLabel1.Text = "Current Passcode Length is"
        '
        'cmbPasscode
        '
        Me.cmbPasscode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmbPasscode.Image = CType(resources.GetObject("cmbPasscode.Image"), System.Drawing.Image)
        Me.cmbPasscode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmbPasscode.Name = "cmbPasscode"
        Me.cmbPasscode.Size = New System.Drawing.Size(16, 20)
        '
        'lnkGeneratePasscode
        '
        Me.lnkGeneratePasscode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkGeneratePasscode.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGeneratePasscode.Location = New System.Drawing.Point(2, 52)
        Me.lnkGeneratePasscode.Name = "lnkGeneratePasscode"
        Me.lnkGeneratePasscode.Size = New System.Drawing.Size(775, 45)
        Me.lnkGeneratePasscode.TabIndex = 4
        Me.lnkGeneratePasscode.TabStop = True
        Me.lnkGeneratePasscode.Text = "Click to Generate a New Passcode"
        Me.lnkGeneratePasscode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPassCode
        '
        Me.lblPassCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPassCode.Font = New System.Drawing.Font("Segoe UI", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassCode.Location = New System.Drawing.Point(2, 81)
        Me.lblPassCode.Name = "lblPassCode"
        Me.lblPassCode.Size = New System.Drawing.Size(775, 129)
        Me.lblPassCode.TabIndex = 3
        Me.lblPassCode.Text = "****"
        Me.lblPassCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabReset
        '
        Me.tabReset.Controls.Add(Me.exportIcon)
        Me.tabReset.Controls.Add(Me.lnkResetPasscode)
        Me.tabReset.Controls.Add(Me.resetList)
        Me.tabReset.Location = New System.Drawing.Point(4, 22)
        Me.tabReset.Name = "tabReset"
        Me.tabReset.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReset.Size = New System.Drawing.Size(777, 511)
        Me.tabReset.TabIndex = 2
        Me.tabReset.Text = "Reset"
        Me.tabReset.UseVisualStyleBackColor = True
        '
        'exportIcon
        '
        Me.exportIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.exportIcon.Image = My.Resources.Resources.exportIcon
        Me.exportIcon.Location = New System.Drawing.Point(750, 463)
        Me.exportIcon.Name = "exportIcon"
        Me.exportIcon.Size = New System.Drawing.Size(22, 23)
        Me.exportIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.exportIcon.TabIndex = 6
        Me.exportIcon.TabStop = False
        '
        'lnkResetPasscode
        '
        Me.lnkResetPasscode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkResetPasscode.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkResetPasscode.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkResetPasscode.Location = New System.Drawing.Point(1, 466)
        Me.lnkResetPasscode.Name = "lnkResetPasscode"
        Me.lnkResetPasscode.Size = New System.Drawing.Size(775, 44)
        Me.lnkResetPasscode.TabIndex = 5
        Me.lnkResetPasscode.TabStop = True
        Me.lnkResetPasscode.Text = "Reset Passcode"
        Me.lnkResetPasscode.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'resetList
        '
        Me.resetList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.resetList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.resetList.Location = New System.Drawing.Point(4, 6)
        Me.resetList.Name = "resetList"
        Me.resetList.Size = New System.Drawing.Size(768, 457)
        Me.resetList.TabIndex = 0
        Me.resetList.UseCompatibleStateImageBehavior = False
        Me.resetList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "User ID"
        Me.ColumnHeader5.Width = 200
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Passcode"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Result"
        Me.ColumnHeader7.Width = 400
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.tabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VELMELIX Tools - Passcode Reset"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tabControl1.ResumeLayout(False)
        Me.tabUsers.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tabPasscode.ResumeLayout(False)
        Me.tabPasscode.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.tabReset.ResumeLayout(False)
        CType(Me.exportIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabUsers As System.Windows.Forms.TabPage
    Friend WithEvents lnkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents btnUsersNext As System.Windows.Forms.Button
    Friend WithEvents lstGroups As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents userList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabPasscode As System.Windows.Forms.TabPage
    Friend WithEvents lnkGeneratePasscode As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPassCode As System.Windows.Forms.Label
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmbPasscode As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btnPasscodeNext As System.Windows.Forms.Button
    Friend WithEvents tabReset As System.Windows.Forms.TabPage
    Friend WithEvents resetList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lnkResetPasscode As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkDeselectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents exportIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lnkUniquePasscodes As System.Windows.Forms.LinkLabel
End Class
