<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataManagement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataManagement))
        Me.box = New System.Windows.Forms.RichTextBox()
        Me.txtFileFrom = New System.Windows.Forms.TextBox()
        Me.btnFileFrom = New System.Windows.Forms.Button()
        Me.btnFileTo = New System.Windows.Forms.Button()
        Me.txtFileTo = New System.Windows.Forms.TextBox()
        Me.btnFileConversion = New System.Windows.Forms.Button()
        Me.lblFileSelect = New System.Windows.Forms.Label()
        Me.lblFileSave = New System.Windows.Forms.Label()
        Me.lblDateRange = New System.Windows.Forms.Label()
        Me.datFrom = New System.Windows.Forms.DateTimePicker()
        Me.datTo = New System.Windows.Forms.DateTimePicker()
        Me.rdoDateAll = New System.Windows.Forms.RadioButton()
        Me.rdoDateCustom = New System.Windows.Forms.RadioButton()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'box
        '
        Me.box.Location = New System.Drawing.Point(415, 74)
        Me.box.Name = "box"
        Me.box.Size = New System.Drawing.Size(99, 108)
        Me.box.TabIndex = 0
        Me.box.Text = ""
        Me.box.Visible = False
        '
        'txtFileFrom
        '
        Me.txtFileFrom.BackColor = System.Drawing.Color.White
        Me.txtFileFrom.Location = New System.Drawing.Point(110, 22)
        Me.txtFileFrom.Name = "txtFileFrom"
        Me.txtFileFrom.ReadOnly = True
        Me.txtFileFrom.Size = New System.Drawing.Size(300, 20)
        Me.txtFileFrom.TabIndex = 1
        '
        'btnFileFrom
        '
        Me.btnFileFrom.Location = New System.Drawing.Point(415, 22)
        Me.btnFileFrom.Name = "btnFileFrom"
        Me.btnFileFrom.Size = New System.Drawing.Size(99, 21)
        Me.btnFileFrom.TabIndex = 2
        Me.btnFileFrom.Text = "Browse"
        Me.btnFileFrom.UseVisualStyleBackColor = True
        '
        'btnFileTo
        '
        Me.btnFileTo.Location = New System.Drawing.Point(415, 47)
        Me.btnFileTo.Name = "btnFileTo"
        Me.btnFileTo.Size = New System.Drawing.Size(99, 21)
        Me.btnFileTo.TabIndex = 4
        Me.btnFileTo.Text = "Browse"
        Me.btnFileTo.UseVisualStyleBackColor = True
        '
        'txtFileTo
        '
        Me.txtFileTo.BackColor = System.Drawing.Color.White
        Me.txtFileTo.Location = New System.Drawing.Point(110, 47)
        Me.txtFileTo.Name = "txtFileTo"
        Me.txtFileTo.ReadOnly = True
        Me.txtFileTo.Size = New System.Drawing.Size(300, 20)
        Me.txtFileTo.TabIndex = 3
        '
        'btnFileConversion
        '
        Me.btnFileConversion.Location = New System.Drawing.Point(110, 155)
        Me.btnFileConversion.Name = "btnFileConversion"
        Me.btnFileConversion.Size = New System.Drawing.Size(300, 27)
        Me.btnFileConversion.TabIndex = 5
        Me.btnFileConversion.Text = "Run Data Conversion"
        Me.btnFileConversion.UseVisualStyleBackColor = True
        '
        'lblFileSelect
        '
        Me.lblFileSelect.Location = New System.Drawing.Point(10, 25)
        Me.lblFileSelect.Name = "lblFileSelect"
        Me.lblFileSelect.Size = New System.Drawing.Size(100, 13)
        Me.lblFileSelect.TabIndex = 6
        Me.lblFileSelect.Text = "Import data from"
        '
        'lblFileSave
        '
        Me.lblFileSave.Location = New System.Drawing.Point(10, 50)
        Me.lblFileSave.Name = "lblFileSave"
        Me.lblFileSave.Size = New System.Drawing.Size(100, 13)
        Me.lblFileSave.TabIndex = 7
        Me.lblFileSave.Text = "Export data to"
        '
        'lblDateRange
        '
        Me.lblDateRange.Location = New System.Drawing.Point(10, 75)
        Me.lblDateRange.Name = "lblDateRange"
        Me.lblDateRange.Size = New System.Drawing.Size(100, 13)
        Me.lblDateRange.TabIndex = 8
        Me.lblDateRange.Text = "Date range"
        '
        'datFrom
        '
        Me.datFrom.CustomFormat = "M/d/yyy"
        Me.datFrom.Enabled = False
        Me.datFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datFrom.Location = New System.Drawing.Point(237, 97)
        Me.datFrom.Name = "datFrom"
        Me.datFrom.Size = New System.Drawing.Size(110, 20)
        Me.datFrom.TabIndex = 9
        '
        'datTo
        '
        Me.datTo.CustomFormat = "M/d/yyy"
        Me.datTo.Enabled = False
        Me.datTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datTo.Location = New System.Drawing.Point(237, 123)
        Me.datTo.Name = "datTo"
        Me.datTo.Size = New System.Drawing.Size(110, 20)
        Me.datTo.TabIndex = 12
        '
        'rdoDateAll
        '
        Me.rdoDateAll.AutoSize = True
        Me.rdoDateAll.Checked = True
        Me.rdoDateAll.Location = New System.Drawing.Point(110, 74)
        Me.rdoDateAll.Name = "rdoDateAll"
        Me.rdoDateAll.Size = New System.Drawing.Size(36, 17)
        Me.rdoDateAll.TabIndex = 13
        Me.rdoDateAll.TabStop = True
        Me.rdoDateAll.Text = "All"
        Me.rdoDateAll.UseVisualStyleBackColor = True
        '
        'rdoDateCustom
        '
        Me.rdoDateCustom.AutoSize = True
        Me.rdoDateCustom.Location = New System.Drawing.Point(175, 74)
        Me.rdoDateCustom.Name = "rdoDateCustom"
        Me.rdoDateCustom.Size = New System.Drawing.Size(60, 17)
        Me.rdoDateCustom.TabIndex = 14
        Me.rdoDateCustom.Text = "Custom"
        Me.rdoDateCustom.UseVisualStyleBackColor = True
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(192, 100)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(30, 13)
        Me.lblFrom.TabIndex = 15
        Me.lblFrom.Text = "From"
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(192, 125)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(30, 13)
        Me.lblTo.TabIndex = 16
        Me.lblTo.Text = "To"
        '
        'frmDataManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(527, 196)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.rdoDateCustom)
        Me.Controls.Add(Me.rdoDateAll)
        Me.Controls.Add(Me.datTo)
        Me.Controls.Add(Me.datFrom)
        Me.Controls.Add(Me.lblDateRange)
        Me.Controls.Add(Me.lblFileSave)
        Me.Controls.Add(Me.lblFileSelect)
        Me.Controls.Add(Me.btnFileConversion)
        Me.Controls.Add(Me.btnFileTo)
        Me.Controls.Add(Me.txtFileTo)
        Me.Controls.Add(Me.btnFileFrom)
        Me.Controls.Add(Me.txtFileFrom)
        Me.Controls.Add(Me.box)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Management 2.1  ( Build: 15.10.22.12 )"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents box As System.Windows.Forms.RichTextBox
    Friend WithEvents txtFileFrom As System.Windows.Forms.TextBox
    Friend WithEvents btnFileFrom As System.Windows.Forms.Button
    Friend WithEvents btnFileTo As System.Windows.Forms.Button
    Friend WithEvents txtFileTo As System.Windows.Forms.TextBox
    Friend WithEvents btnFileConversion As System.Windows.Forms.Button
    Friend WithEvents lblFileSelect As System.Windows.Forms.Label
    Friend WithEvents lblFileSave As System.Windows.Forms.Label
    Friend WithEvents lblDateRange As System.Windows.Forms.Label
    Friend WithEvents datFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents datTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents rdoDateAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDateCustom As System.Windows.Forms.RadioButton
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label

End Class
