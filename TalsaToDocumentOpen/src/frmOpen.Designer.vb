<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpen))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dgvSearch = New System.Windows.Forms.DataGridView
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.btnReset = New System.Windows.Forms.Button
        Me.btnFind = New System.Windows.Forms.Button
        Me.cboFilter04 = New System.Windows.Forms.ComboBox
        Me.cboFilter03 = New System.Windows.Forms.ComboBox
        Me.cboFilter02 = New System.Windows.Forms.ComboBox
        Me.cboFilter01 = New System.Windows.Forms.ComboBox
        Me.cboFilter09 = New System.Windows.Forms.ComboBox
        Me.cboFilter08 = New System.Windows.Forms.ComboBox
        Me.cboFilter07 = New System.Windows.Forms.ComboBox
        Me.cboFilter06 = New System.Windows.Forms.ComboBox
        Me.cboFilter05 = New System.Windows.Forms.ComboBox
        Me.cboFilter00 = New System.Windows.Forms.ComboBox
        Me.txtField00 = New System.Windows.Forms.TextBox
        Me.lblField00 = New System.Windows.Forms.Label
        Me.txtField09 = New System.Windows.Forms.TextBox
        Me.lblField09 = New System.Windows.Forms.Label
        Me.txtField08 = New System.Windows.Forms.TextBox
        Me.lblField08 = New System.Windows.Forms.Label
        Me.txtField07 = New System.Windows.Forms.TextBox
        Me.lblField07 = New System.Windows.Forms.Label
        Me.txtField06 = New System.Windows.Forms.TextBox
        Me.lblField06 = New System.Windows.Forms.Label
        Me.txtField05 = New System.Windows.Forms.TextBox
        Me.lblField05 = New System.Windows.Forms.Label
        Me.txtField04 = New System.Windows.Forms.TextBox
        Me.lblField04 = New System.Windows.Forms.Label
        Me.txtField03 = New System.Windows.Forms.TextBox
        Me.lblField03 = New System.Windows.Forms.Label
        Me.txtField02 = New System.Windows.Forms.TextBox
        Me.lblField02 = New System.Windows.Forms.Label
        Me.txtField01 = New System.Windows.Forms.TextBox
        Me.lblField01 = New System.Windows.Forms.Label
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 480)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(685, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssStatus
        '
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(38, 17)
        Me.tssStatus.Text = "Status"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(515, 450)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 12
        Me.btnOpen.Text = "&Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(596, 450)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dgvSearch
        '
        Me.dgvSearch.AllowUserToAddRows = False
        Me.dgvSearch.AllowUserToDeleteRows = False
        Me.dgvSearch.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSearch.Location = New System.Drawing.Point(6, 193)
        Me.dgvSearch.Name = "dgvSearch"
        Me.dgvSearch.ReadOnly = True
        Me.dgvSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSearch.Size = New System.Drawing.Size(674, 251)
        Me.dgvSearch.TabIndex = 11
        '
        'grpSearch
        '
        Me.grpSearch.Controls.Add(Me.btnReset)
        Me.grpSearch.Controls.Add(Me.btnFind)
        Me.grpSearch.Controls.Add(Me.cboFilter04)
        Me.grpSearch.Controls.Add(Me.cboFilter03)
        Me.grpSearch.Controls.Add(Me.cboFilter02)
        Me.grpSearch.Controls.Add(Me.cboFilter01)
        Me.grpSearch.Controls.Add(Me.cboFilter09)
        Me.grpSearch.Controls.Add(Me.cboFilter08)
        Me.grpSearch.Controls.Add(Me.cboFilter07)
        Me.grpSearch.Controls.Add(Me.cboFilter06)
        Me.grpSearch.Controls.Add(Me.cboFilter05)
        Me.grpSearch.Controls.Add(Me.cboFilter00)
        Me.grpSearch.Controls.Add(Me.txtField00)
        Me.grpSearch.Controls.Add(Me.lblField00)
        Me.grpSearch.Controls.Add(Me.txtField09)
        Me.grpSearch.Controls.Add(Me.lblField09)
        Me.grpSearch.Controls.Add(Me.txtField08)
        Me.grpSearch.Controls.Add(Me.lblField08)
        Me.grpSearch.Controls.Add(Me.txtField07)
        Me.grpSearch.Controls.Add(Me.lblField07)
        Me.grpSearch.Controls.Add(Me.txtField06)
        Me.grpSearch.Controls.Add(Me.lblField06)
        Me.grpSearch.Controls.Add(Me.txtField05)
        Me.grpSearch.Controls.Add(Me.lblField05)
        Me.grpSearch.Controls.Add(Me.txtField04)
        Me.grpSearch.Controls.Add(Me.lblField04)
        Me.grpSearch.Controls.Add(Me.txtField03)
        Me.grpSearch.Controls.Add(Me.lblField03)
        Me.grpSearch.Controls.Add(Me.txtField02)
        Me.grpSearch.Controls.Add(Me.lblField02)
        Me.grpSearch.Controls.Add(Me.txtField01)
        Me.grpSearch.Controls.Add(Me.lblField01)
        Me.grpSearch.Location = New System.Drawing.Point(6, 3)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(674, 184)
        Me.grpSearch.TabIndex = 10
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "Search Criteria"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(584, 152)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(75, 23)
        Me.btnReset.TabIndex = 28
        Me.btnReset.Text = "&Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(504, 152)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 23)
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "&Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'cboFilter04
        '
        Me.cboFilter04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter04.FormattingEnabled = True
        Me.cboFilter04.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter04.Location = New System.Drawing.Point(251, 126)
        Me.cboFilter04.Name = "cboFilter04"
        Me.cboFilter04.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter04.TabIndex = 13
        '
        'cboFilter03
        '
        Me.cboFilter03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter03.FormattingEnabled = True
        Me.cboFilter03.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter03.Location = New System.Drawing.Point(251, 100)
        Me.cboFilter03.Name = "cboFilter03"
        Me.cboFilter03.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter03.TabIndex = 11
        '
        'cboFilter02
        '
        Me.cboFilter02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter02.FormattingEnabled = True
        Me.cboFilter02.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter02.Location = New System.Drawing.Point(251, 74)
        Me.cboFilter02.Name = "cboFilter02"
        Me.cboFilter02.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter02.TabIndex = 9
        '
        'cboFilter01
        '
        Me.cboFilter01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter01.FormattingEnabled = True
        Me.cboFilter01.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter01.Location = New System.Drawing.Point(251, 48)
        Me.cboFilter01.Name = "cboFilter01"
        Me.cboFilter01.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter01.TabIndex = 7
        '
        'cboFilter09
        '
        Me.cboFilter09.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter09.FormattingEnabled = True
        Me.cboFilter09.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter09.Location = New System.Drawing.Point(585, 126)
        Me.cboFilter09.Name = "cboFilter09"
        Me.cboFilter09.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter09.TabIndex = 23
        '
        'cboFilter08
        '
        Me.cboFilter08.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter08.FormattingEnabled = True
        Me.cboFilter08.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter08.Location = New System.Drawing.Point(585, 100)
        Me.cboFilter08.Name = "cboFilter08"
        Me.cboFilter08.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter08.TabIndex = 21
        '
        'cboFilter07
        '
        Me.cboFilter07.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter07.FormattingEnabled = True
        Me.cboFilter07.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter07.Location = New System.Drawing.Point(585, 74)
        Me.cboFilter07.Name = "cboFilter07"
        Me.cboFilter07.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter07.TabIndex = 19
        '
        'cboFilter06
        '
        Me.cboFilter06.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter06.FormattingEnabled = True
        Me.cboFilter06.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter06.Location = New System.Drawing.Point(584, 48)
        Me.cboFilter06.Name = "cboFilter06"
        Me.cboFilter06.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter06.TabIndex = 17
        '
        'cboFilter05
        '
        Me.cboFilter05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter05.FormattingEnabled = True
        Me.cboFilter05.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter05.Location = New System.Drawing.Point(585, 21)
        Me.cboFilter05.Name = "cboFilter05"
        Me.cboFilter05.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter05.TabIndex = 15
        '
        'cboFilter00
        '
        Me.cboFilter00.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilter00.FormattingEnabled = True
        Me.cboFilter00.Items.AddRange(New Object() {"Contains", "Begins With", "Ends With", "Equal To"})
        Me.cboFilter00.Location = New System.Drawing.Point(251, 21)
        Me.cboFilter00.Name = "cboFilter00"
        Me.cboFilter00.Size = New System.Drawing.Size(83, 21)
        Me.cboFilter00.TabIndex = 5
        '
        'txtField00
        '
        Me.txtField00.Location = New System.Drawing.Point(115, 22)
        Me.txtField00.Name = "txtField00"
        Me.txtField00.Size = New System.Drawing.Size(130, 20)
        Me.txtField00.TabIndex = 4
        Me.txtField00.Tag = "FieldName"
        '
        'lblField00
        '
        Me.lblField00.AutoSize = True
        Me.lblField00.Location = New System.Drawing.Point(6, 25)
        Me.lblField00.Name = "lblField00"
        Me.lblField00.Size = New System.Drawing.Size(44, 13)
        Me.lblField00.TabIndex = 27
        Me.lblField00.Text = "Field 00"
        '
        'txtField09
        '
        Me.txtField09.Location = New System.Drawing.Point(449, 126)
        Me.txtField09.Name = "txtField09"
        Me.txtField09.Size = New System.Drawing.Size(130, 20)
        Me.txtField09.TabIndex = 22
        Me.txtField09.Tag = "FieldName"
        '
        'lblField09
        '
        Me.lblField09.AutoSize = True
        Me.lblField09.Location = New System.Drawing.Point(346, 129)
        Me.lblField09.Name = "lblField09"
        Me.lblField09.Size = New System.Drawing.Size(44, 13)
        Me.lblField09.TabIndex = 24
        Me.lblField09.Text = "Field 09"
        '
        'txtField08
        '
        Me.txtField08.Location = New System.Drawing.Point(449, 100)
        Me.txtField08.Name = "txtField08"
        Me.txtField08.Size = New System.Drawing.Size(130, 20)
        Me.txtField08.TabIndex = 20
        Me.txtField08.Tag = "FieldName"
        '
        'lblField08
        '
        Me.lblField08.AutoSize = True
        Me.lblField08.Location = New System.Drawing.Point(346, 103)
        Me.lblField08.Name = "lblField08"
        Me.lblField08.Size = New System.Drawing.Size(44, 13)
        Me.lblField08.TabIndex = 21
        Me.lblField08.Text = "Field 08"
        '
        'txtField07
        '
        Me.txtField07.Location = New System.Drawing.Point(449, 74)
        Me.txtField07.Name = "txtField07"
        Me.txtField07.Size = New System.Drawing.Size(130, 20)
        Me.txtField07.TabIndex = 18
        Me.txtField07.Tag = "FieldName"
        '
        'lblField07
        '
        Me.lblField07.AutoSize = True
        Me.lblField07.Location = New System.Drawing.Point(346, 77)
        Me.lblField07.Name = "lblField07"
        Me.lblField07.Size = New System.Drawing.Size(44, 13)
        Me.lblField07.TabIndex = 18
        Me.lblField07.Text = "Field 07"
        '
        'txtField06
        '
        Me.txtField06.Location = New System.Drawing.Point(449, 48)
        Me.txtField06.Name = "txtField06"
        Me.txtField06.Size = New System.Drawing.Size(130, 20)
        Me.txtField06.TabIndex = 16
        Me.txtField06.Tag = "FieldName"
        '
        'lblField06
        '
        Me.lblField06.AutoSize = True
        Me.lblField06.Location = New System.Drawing.Point(346, 51)
        Me.lblField06.Name = "lblField06"
        Me.lblField06.Size = New System.Drawing.Size(44, 13)
        Me.lblField06.TabIndex = 15
        Me.lblField06.Text = "Field 06"
        '
        'txtField05
        '
        Me.txtField05.Location = New System.Drawing.Point(449, 21)
        Me.txtField05.Name = "txtField05"
        Me.txtField05.Size = New System.Drawing.Size(130, 20)
        Me.txtField05.TabIndex = 14
        Me.txtField05.Tag = "FieldName"
        '
        'lblField05
        '
        Me.lblField05.AutoSize = True
        Me.lblField05.Location = New System.Drawing.Point(346, 25)
        Me.lblField05.Name = "lblField05"
        Me.lblField05.Size = New System.Drawing.Size(44, 13)
        Me.lblField05.TabIndex = 12
        Me.lblField05.Text = "Field 05"
        '
        'txtField04
        '
        Me.txtField04.Location = New System.Drawing.Point(115, 126)
        Me.txtField04.Name = "txtField04"
        Me.txtField04.Size = New System.Drawing.Size(130, 20)
        Me.txtField04.TabIndex = 12
        Me.txtField04.Tag = "FieldName"
        '
        'lblField04
        '
        Me.lblField04.AutoSize = True
        Me.lblField04.Location = New System.Drawing.Point(6, 129)
        Me.lblField04.Name = "lblField04"
        Me.lblField04.Size = New System.Drawing.Size(44, 13)
        Me.lblField04.TabIndex = 9
        Me.lblField04.Text = "Field 04"
        '
        'txtField03
        '
        Me.txtField03.Location = New System.Drawing.Point(115, 100)
        Me.txtField03.Name = "txtField03"
        Me.txtField03.Size = New System.Drawing.Size(130, 20)
        Me.txtField03.TabIndex = 10
        Me.txtField03.Tag = "FieldName"
        '
        'lblField03
        '
        Me.lblField03.AutoSize = True
        Me.lblField03.Location = New System.Drawing.Point(6, 103)
        Me.lblField03.Name = "lblField03"
        Me.lblField03.Size = New System.Drawing.Size(44, 13)
        Me.lblField03.TabIndex = 6
        Me.lblField03.Text = "Field 03"
        '
        'txtField02
        '
        Me.txtField02.Location = New System.Drawing.Point(115, 74)
        Me.txtField02.Name = "txtField02"
        Me.txtField02.Size = New System.Drawing.Size(130, 20)
        Me.txtField02.TabIndex = 8
        Me.txtField02.Tag = "FieldName"
        '
        'lblField02
        '
        Me.lblField02.AutoSize = True
        Me.lblField02.Location = New System.Drawing.Point(6, 77)
        Me.lblField02.Name = "lblField02"
        Me.lblField02.Size = New System.Drawing.Size(44, 13)
        Me.lblField02.TabIndex = 3
        Me.lblField02.Text = "Field 02"
        '
        'txtField01
        '
        Me.txtField01.Location = New System.Drawing.Point(115, 48)
        Me.txtField01.Name = "txtField01"
        Me.txtField01.Size = New System.Drawing.Size(130, 20)
        Me.txtField01.TabIndex = 6
        Me.txtField01.Tag = "FieldName"
        '
        'lblField01
        '
        Me.lblField01.AutoSize = True
        Me.lblField01.Location = New System.Drawing.Point(6, 51)
        Me.lblField01.Name = "lblField01"
        Me.lblField01.Size = New System.Drawing.Size(44, 13)
        Me.lblField01.TabIndex = 0
        Me.lblField01.Text = "Field 01"
        '
        'frmOpen
        '
        Me.AcceptButton = Me.btnFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(685, 502)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgvSearch)
        Me.Controls.Add(Me.grpSearch)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOpen"
        Me.Text = "TalsaTo-Workflow Document Open v{0}.{1:0}.{2:0}"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearch.ResumeLayout(False)
        Me.grpSearch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgvSearch As System.Windows.Forms.DataGridView
    Friend WithEvents grpSearch As System.Windows.Forms.GroupBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents cboFilter04 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter03 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter02 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter01 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter09 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter08 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter07 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter06 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter05 As System.Windows.Forms.ComboBox
    Friend WithEvents cboFilter00 As System.Windows.Forms.ComboBox
    Friend WithEvents txtField00 As System.Windows.Forms.TextBox
    Friend WithEvents lblField00 As System.Windows.Forms.Label
    Friend WithEvents txtField09 As System.Windows.Forms.TextBox
    Friend WithEvents lblField09 As System.Windows.Forms.Label
    Friend WithEvents txtField08 As System.Windows.Forms.TextBox
    Friend WithEvents lblField08 As System.Windows.Forms.Label
    Friend WithEvents txtField07 As System.Windows.Forms.TextBox
    Friend WithEvents lblField07 As System.Windows.Forms.Label
    Friend WithEvents txtField06 As System.Windows.Forms.TextBox
    Friend WithEvents lblField06 As System.Windows.Forms.Label
    Friend WithEvents txtField05 As System.Windows.Forms.TextBox
    Friend WithEvents lblField05 As System.Windows.Forms.Label
    Friend WithEvents txtField04 As System.Windows.Forms.TextBox
    Friend WithEvents lblField04 As System.Windows.Forms.Label
    Friend WithEvents txtField03 As System.Windows.Forms.TextBox
    Friend WithEvents lblField03 As System.Windows.Forms.Label
    Friend WithEvents txtField02 As System.Windows.Forms.TextBox
    Friend WithEvents lblField02 As System.Windows.Forms.Label
    Friend WithEvents txtField01 As System.Windows.Forms.TextBox
    Friend WithEvents lblField01 As System.Windows.Forms.Label

End Class
