<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits FenbeNix.Net.frmMasterDialog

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.gbDistribution = New System.Windows.Forms.GroupBox()
        Me.txtSendFromEmail = New System.Windows.Forms.TextBox()
        Me.lblSendFromEmail = New System.Windows.Forms.Label()
        Me.gbReportOptions = New System.Windows.Forms.GroupBox()
        Me.chkOverwriteReports = New System.Windows.Forms.CheckBox()
        Me.chkSaveReports = New System.Windows.Forms.CheckBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtDefSaveLoc = New System.Windows.Forms.TextBox()
        Me.lblDefSaveLoc = New System.Windows.Forms.Label()
        Me.chkNewWB = New System.Windows.Forms.CheckBox()
        Me.txtReportSaveLoc = New System.Windows.Forms.TextBox()
        Me.gbStyle = New System.Windows.Forms.GroupBox()
        Me.nudDPsOnQty = New System.Windows.Forms.NumericUpDown()
        Me.lblDPsOnQty = New System.Windows.Forms.Label()
        Me.txtZoomLand = New System.Windows.Forms.TextBox()
        Me.txtZoomPort = New System.Windows.Forms.TextBox()
        Me.lblZoomLand = New System.Windows.Forms.Label()
        Me.lblZoomPort = New System.Windows.Forms.Label()
        Me.lblMSSS = New System.Windows.Forms.Label()
        Me.nudFontSize = New System.Windows.Forms.NumericUpDown()
        Me.cboFontFace = New System.Windows.Forms.ComboBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblFontFace = New System.Windows.Forms.Label()
        Me.chkWeekendHumour = New System.Windows.Forms.CheckBox()
        Me.lblFinanceNicknameHint = New System.Windows.Forms.Label()
        Me.lblProgramNicknameHint = New System.Windows.Forms.Label()
        Me.lblFinanceNickname = New System.Windows.Forms.Label()
        Me.lblProgramNickname = New System.Windows.Forms.Label()
        Me.txtFinanceNickname = New System.Windows.Forms.TextBox()
        Me.txtProgramNickname = New System.Windows.Forms.TextBox()
        Me.gbUtilities = New System.Windows.Forms.GroupBox()
        Me.chkBankStatement = New System.Windows.Forms.CheckBox()
        Me.gbNicknames = New System.Windows.Forms.GroupBox()
        Me.btnStandardNames = New System.Windows.Forms.Button()
        Me.lblNicknamesHint = New System.Windows.Forms.Label()
        Me.gbDistribution.SuspendLayout()
        Me.gbReportOptions.SuspendLayout()
        Me.gbStyle.SuspendLayout()
        CType(Me.nudDPsOnQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbUtilities.SuspendLayout()
        Me.gbNicknames.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDistribution
        '
        Me.gbDistribution.Controls.Add(Me.txtSendFromEmail)
        Me.gbDistribution.Controls.Add(Me.lblSendFromEmail)
        Me.gbDistribution.Location = New System.Drawing.Point(12, 50)
        Me.gbDistribution.Name = "gbDistribution"
        Me.gbDistribution.Size = New System.Drawing.Size(446, 51)
        Me.gbDistribution.TabIndex = 0
        Me.gbDistribution.TabStop = False
        Me.gbDistribution.Text = "Distribution options"
        '
        'txtSendFromEmail
        '
        Me.txtSendFromEmail.Location = New System.Drawing.Point(100, 17)
        Me.txtSendFromEmail.Name = "txtSendFromEmail"
        Me.txtSendFromEmail.Size = New System.Drawing.Size(339, 20)
        Me.txtSendFromEmail.TabIndex = 0
        '
        'lblSendFromEmail
        '
        Me.lblSendFromEmail.AutoSize = True
        Me.lblSendFromEmail.Location = New System.Drawing.Point(12, 20)
        Me.lblSendFromEmail.Name = "lblSendFromEmail"
        Me.lblSendFromEmail.Size = New System.Drawing.Size(82, 13)
        Me.lblSendFromEmail.TabIndex = 0
        Me.lblSendFromEmail.Text = "Send from email"
        '
        'gbReportOptions
        '
        Me.gbReportOptions.Controls.Add(Me.chkOverwriteReports)
        Me.gbReportOptions.Controls.Add(Me.chkSaveReports)
        Me.gbReportOptions.Controls.Add(Me.btnBrowse)
        Me.gbReportOptions.Controls.Add(Me.txtDefSaveLoc)
        Me.gbReportOptions.Controls.Add(Me.lblDefSaveLoc)
        Me.gbReportOptions.Controls.Add(Me.chkNewWB)
        Me.gbReportOptions.Location = New System.Drawing.Point(12, 107)
        Me.gbReportOptions.Name = "gbReportOptions"
        Me.gbReportOptions.Size = New System.Drawing.Size(446, 112)
        Me.gbReportOptions.TabIndex = 1
        Me.gbReportOptions.TabStop = False
        Me.gbReportOptions.Text = "Report options"
        '
        'chkOverwriteReports
        '
        Me.chkOverwriteReports.AutoSize = True
        Me.chkOverwriteReports.Location = New System.Drawing.Point(112, 43)
        Me.chkOverwriteReports.Name = "chkOverwriteReports"
        Me.chkOverwriteReports.Size = New System.Drawing.Size(242, 17)
        Me.chkOverwriteReports.TabIndex = 2
        Me.chkOverwriteReports.Text = "Overwrite report tabs (i.e. don't add date/time)"
        Me.chkOverwriteReports.UseVisualStyleBackColor = True
        '
        'chkSaveReports
        '
        Me.chkSaveReports.AutoSize = True
        Me.chkSaveReports.Location = New System.Drawing.Point(12, 43)
        Me.chkSaveReports.Name = "chkSaveReports"
        Me.chkSaveReports.Size = New System.Drawing.Size(86, 17)
        Me.chkSaveReports.TabIndex = 1
        Me.chkSaveReports.Text = "Save reports"
        Me.chkSaveReports.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(388, 81)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(51, 23)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtDefSaveLoc
        '
        Me.txtDefSaveLoc.Location = New System.Drawing.Point(12, 83)
        Me.txtDefSaveLoc.Name = "txtDefSaveLoc"
        Me.txtDefSaveLoc.Size = New System.Drawing.Size(370, 20)
        Me.txtDefSaveLoc.TabIndex = 3
        '
        'lblDefSaveLoc
        '
        Me.lblDefSaveLoc.AutoSize = True
        Me.lblDefSaveLoc.Location = New System.Drawing.Point(9, 67)
        Me.lblDefSaveLoc.Name = "lblDefSaveLoc"
        Me.lblDefSaveLoc.Size = New System.Drawing.Size(335, 13)
        Me.lblDefSaveLoc.TabIndex = 0
        Me.lblDefSaveLoc.Text = "If saving reports, use this folder (or leave blank to use My Documents)"
        '
        'chkNewWB
        '
        Me.chkNewWB.AutoSize = True
        Me.chkNewWB.Location = New System.Drawing.Point(12, 20)
        Me.chkNewWB.Name = "chkNewWB"
        Me.chkNewWB.Size = New System.Drawing.Size(152, 17)
        Me.chkNewWB.TabIndex = 0
        Me.chkNewWB.Text = "Always use new workbook"
        Me.chkNewWB.UseVisualStyleBackColor = True
        '
        'txtReportSaveLoc
        '
        Me.txtReportSaveLoc.Location = New System.Drawing.Point(15, 36)
        Me.txtReportSaveLoc.Name = "txtReportSaveLoc"
        Me.txtReportSaveLoc.Size = New System.Drawing.Size(363, 20)
        Me.txtReportSaveLoc.TabIndex = 0
        '
        'gbStyle
        '
        Me.gbStyle.Controls.Add(Me.nudDPsOnQty)
        Me.gbStyle.Controls.Add(Me.lblDPsOnQty)
        Me.gbStyle.Controls.Add(Me.txtZoomLand)
        Me.gbStyle.Controls.Add(Me.txtZoomPort)
        Me.gbStyle.Controls.Add(Me.lblZoomLand)
        Me.gbStyle.Controls.Add(Me.lblZoomPort)
        Me.gbStyle.Controls.Add(Me.lblMSSS)
        Me.gbStyle.Controls.Add(Me.nudFontSize)
        Me.gbStyle.Controls.Add(Me.cboFontFace)
        Me.gbStyle.Controls.Add(Me.lblFontSize)
        Me.gbStyle.Controls.Add(Me.lblFontFace)
        Me.gbStyle.Location = New System.Drawing.Point(12, 225)
        Me.gbStyle.Name = "gbStyle"
        Me.gbStyle.Size = New System.Drawing.Size(446, 129)
        Me.gbStyle.TabIndex = 2
        Me.gbStyle.TabStop = False
        Me.gbStyle.Text = "Style"
        '
        'nudDPsOnQty
        '
        Me.nudDPsOnQty.Location = New System.Drawing.Point(160, 99)
        Me.nudDPsOnQty.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudDPsOnQty.Name = "nudDPsOnQty"
        Me.nudDPsOnQty.Size = New System.Drawing.Size(41, 20)
        Me.nudDPsOnQty.TabIndex = 4
        '
        'lblDPsOnQty
        '
        Me.lblDPsOnQty.AutoSize = True
        Me.lblDPsOnQty.Location = New System.Drawing.Point(12, 101)
        Me.lblDPsOnQty.Name = "lblDPsOnQty"
        Me.lblDPsOnQty.Size = New System.Drawing.Size(142, 13)
        Me.lblDPsOnQty.TabIndex = 6
        Me.lblDPsOnQty.Text = "Decimal places on quantities"
        '
        'txtZoomLand
        '
        Me.txtZoomLand.Location = New System.Drawing.Point(248, 70)
        Me.txtZoomLand.Name = "txtZoomLand"
        Me.txtZoomLand.Size = New System.Drawing.Size(44, 20)
        Me.txtZoomLand.TabIndex = 3
        '
        'txtZoomPort
        '
        Me.txtZoomPort.Location = New System.Drawing.Point(100, 70)
        Me.txtZoomPort.Name = "txtZoomPort"
        Me.txtZoomPort.Size = New System.Drawing.Size(44, 20)
        Me.txtZoomPort.TabIndex = 2
        '
        'lblZoomLand
        '
        Me.lblZoomLand.AutoSize = True
        Me.lblZoomLand.Location = New System.Drawing.Point(150, 73)
        Me.lblZoomLand.Name = "lblZoomLand"
        Me.lblZoomLand.Size = New System.Drawing.Size(92, 13)
        Me.lblZoomLand.TabIndex = 5
        Me.lblZoomLand.Text = "Zoom (landscape)"
        '
        'lblZoomPort
        '
        Me.lblZoomPort.AutoSize = True
        Me.lblZoomPort.Location = New System.Drawing.Point(12, 73)
        Me.lblZoomPort.Name = "lblZoomPort"
        Me.lblZoomPort.Size = New System.Drawing.Size(75, 13)
        Me.lblZoomPort.TabIndex = 5
        Me.lblZoomPort.Text = "Zoom (portrait)"
        '
        'lblMSSS
        '
        Me.lblMSSS.AutoSize = True
        Me.lblMSSS.Location = New System.Drawing.Point(150, 46)
        Me.lblMSSS.Name = "lblMSSS"
        Me.lblMSSS.Size = New System.Drawing.Size(263, 13)
        Me.lblMSSS.TabIndex = 3
        Me.lblMSSS.Text = "Selecting 8 or 13 will use 8.5 or 13.5 for MS Sans Serif"
        '
        'nudFontSize
        '
        Me.nudFontSize.Location = New System.Drawing.Point(100, 44)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Size = New System.Drawing.Size(44, 20)
        Me.nudFontSize.TabIndex = 1
        Me.nudFontSize.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'cboFontFace
        '
        Me.cboFontFace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontFace.FormattingEnabled = True
        Me.cboFontFace.Location = New System.Drawing.Point(100, 17)
        Me.cboFontFace.Name = "cboFontFace"
        Me.cboFontFace.Size = New System.Drawing.Size(121, 21)
        Me.cboFontFace.TabIndex = 0
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(12, 46)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(51, 13)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Font Size"
        '
        'lblFontFace
        '
        Me.lblFontFace.AutoSize = True
        Me.lblFontFace.Location = New System.Drawing.Point(12, 20)
        Me.lblFontFace.Name = "lblFontFace"
        Me.lblFontFace.Size = New System.Drawing.Size(74, 13)
        Me.lblFontFace.TabIndex = 0
        Me.lblFontFace.Text = "Standard Font"
        '
        'chkWeekendHumour
        '
        Me.chkWeekendHumour.AutoSize = True
        Me.chkWeekendHumour.Location = New System.Drawing.Point(128, 94)
        Me.chkWeekendHumour.Name = "chkWeekendHumour"
        Me.chkWeekendHumour.Size = New System.Drawing.Size(216, 17)
        Me.chkWeekendHumour.TabIndex = 3
        Me.chkWeekendHumour.Text = "Add a touch of humour at the weekends"
        Me.chkWeekendHumour.UseVisualStyleBackColor = True
        '
        'lblFinanceNicknameHint
        '
        Me.lblFinanceNicknameHint.AutoSize = True
        Me.lblFinanceNicknameHint.Location = New System.Drawing.Point(313, 71)
        Me.lblFinanceNicknameHint.Name = "lblFinanceNicknameHint"
        Me.lblFinanceNicknameHint.Size = New System.Drawing.Size(100, 13)
        Me.lblFinanceNicknameHint.TabIndex = 9
        Me.lblFinanceNicknameHint.Text = "(max 20 characters)"
        '
        'lblProgramNicknameHint
        '
        Me.lblProgramNicknameHint.AutoSize = True
        Me.lblProgramNicknameHint.Location = New System.Drawing.Point(313, 45)
        Me.lblProgramNicknameHint.Name = "lblProgramNicknameHint"
        Me.lblProgramNicknameHint.Size = New System.Drawing.Size(100, 13)
        Me.lblProgramNicknameHint.TabIndex = 9
        Me.lblProgramNicknameHint.Text = "(max 20 characters)"
        '
        'lblFinanceNickname
        '
        Me.lblFinanceNickname.AutoSize = True
        Me.lblFinanceNickname.Location = New System.Drawing.Point(12, 71)
        Me.lblFinanceNickname.Name = "lblFinanceNickname"
        Me.lblFinanceNickname.Size = New System.Drawing.Size(94, 13)
        Me.lblFinanceNickname.TabIndex = 8
        Me.lblFinanceNickname.Text = "Finance nickname"
        '
        'lblProgramNickname
        '
        Me.lblProgramNickname.AutoSize = True
        Me.lblProgramNickname.Location = New System.Drawing.Point(12, 45)
        Me.lblProgramNickname.Name = "lblProgramNickname"
        Me.lblProgramNickname.Size = New System.Drawing.Size(95, 13)
        Me.lblProgramNickname.TabIndex = 8
        Me.lblProgramNickname.Text = "Program nickname"
        '
        'txtFinanceNickname
        '
        Me.txtFinanceNickname.Location = New System.Drawing.Point(128, 68)
        Me.txtFinanceNickname.MaxLength = 20
        Me.txtFinanceNickname.Name = "txtFinanceNickname"
        Me.txtFinanceNickname.Size = New System.Drawing.Size(179, 20)
        Me.txtFinanceNickname.TabIndex = 1
        '
        'txtProgramNickname
        '
        Me.txtProgramNickname.Location = New System.Drawing.Point(128, 42)
        Me.txtProgramNickname.MaxLength = 20
        Me.txtProgramNickname.Name = "txtProgramNickname"
        Me.txtProgramNickname.Size = New System.Drawing.Size(179, 20)
        Me.txtProgramNickname.TabIndex = 0
        '
        'gbUtilities
        '
        Me.gbUtilities.Controls.Add(Me.chkBankStatement)
        Me.gbUtilities.Location = New System.Drawing.Point(12, 487)
        Me.gbUtilities.Name = "gbUtilities"
        Me.gbUtilities.Size = New System.Drawing.Size(446, 48)
        Me.gbUtilities.TabIndex = 4
        Me.gbUtilities.TabStop = False
        Me.gbUtilities.Text = "Non-database utilities"
        '
        'chkBankStatement
        '
        Me.chkBankStatement.AutoSize = True
        Me.chkBankStatement.Location = New System.Drawing.Point(12, 20)
        Me.chkBankStatement.Name = "chkBankStatement"
        Me.chkBankStatement.Size = New System.Drawing.Size(192, 17)
        Me.chkBankStatement.TabIndex = 0
        Me.chkBankStatement.Text = "Bank import (text) file from Excel file"
        Me.chkBankStatement.UseVisualStyleBackColor = True
        '
        'gbNicknames
        '
        Me.gbNicknames.Controls.Add(Me.btnStandardNames)
        Me.gbNicknames.Controls.Add(Me.lblNicknamesHint)
        Me.gbNicknames.Controls.Add(Me.chkWeekendHumour)
        Me.gbNicknames.Controls.Add(Me.lblProgramNickname)
        Me.gbNicknames.Controls.Add(Me.lblFinanceNicknameHint)
        Me.gbNicknames.Controls.Add(Me.txtProgramNickname)
        Me.gbNicknames.Controls.Add(Me.lblProgramNicknameHint)
        Me.gbNicknames.Controls.Add(Me.txtFinanceNickname)
        Me.gbNicknames.Controls.Add(Me.lblFinanceNickname)
        Me.gbNicknames.Location = New System.Drawing.Point(12, 360)
        Me.gbNicknames.Name = "gbNicknames"
        Me.gbNicknames.Size = New System.Drawing.Size(446, 121)
        Me.gbNicknames.TabIndex = 3
        Me.gbNicknames.TabStop = False
        Me.gbNicknames.Text = "Tab nicknames"
        '
        'btnStandardNames
        '
        Me.btnStandardNames.Location = New System.Drawing.Point(12, 90)
        Me.btnStandardNames.Name = "btnStandardNames"
        Me.btnStandardNames.Size = New System.Drawing.Size(107, 23)
        Me.btnStandardNames.TabIndex = 2
        Me.btnStandardNames.Text = "Use proper names"
        Me.btnStandardNames.UseVisualStyleBackColor = True
        '
        'lblNicknamesHint
        '
        Me.lblNicknamesHint.AutoSize = True
        Me.lblNicknamesHint.Location = New System.Drawing.Point(12, 20)
        Me.lblNicknamesHint.Name = "lblNicknamesHint"
        Me.lblNicknamesHint.Size = New System.Drawing.Size(247, 13)
        Me.lblNicknamesHint.TabIndex = 10
        Me.lblNicknamesHint.Text = "These settings take effect next time you start Excel"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(469, 592)
        Me.Controls.Add(Me.gbNicknames)
        Me.Controls.Add(Me.gbUtilities)
        Me.Controls.Add(Me.gbReportOptions)
        Me.Controls.Add(Me.gbDistribution)
        Me.Controls.Add(Me.gbStyle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOptions"
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.gbStyle, 0)
        Me.Controls.SetChildIndex(Me.gbDistribution, 0)
        Me.Controls.SetChildIndex(Me.gbReportOptions, 0)
        Me.Controls.SetChildIndex(Me.gbUtilities, 0)
        Me.Controls.SetChildIndex(Me.gbNicknames, 0)
        Me.gbDistribution.ResumeLayout(False)
        Me.gbDistribution.PerformLayout()
        Me.gbReportOptions.ResumeLayout(False)
        Me.gbReportOptions.PerformLayout()
        Me.gbStyle.ResumeLayout(False)
        Me.gbStyle.PerformLayout()
        CType(Me.nudDPsOnQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbUtilities.ResumeLayout(False)
        Me.gbUtilities.PerformLayout()
        Me.gbNicknames.ResumeLayout(False)
        Me.gbNicknames.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbDistribution As System.Windows.Forms.GroupBox
    Friend WithEvents txtSendFromEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblSendFromEmail As System.Windows.Forms.Label
    Friend WithEvents gbReportOptions As System.Windows.Forms.GroupBox
    Friend WithEvents txtDefSaveLoc As System.Windows.Forms.TextBox
    Friend WithEvents lblDefSaveLoc As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtReportSaveLoc As System.Windows.Forms.TextBox
    Friend WithEvents gbStyle As System.Windows.Forms.GroupBox
    Friend WithEvents nudFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboFontFace As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFontFace As System.Windows.Forms.Label
    Friend WithEvents lblMSSS As System.Windows.Forms.Label
    Friend WithEvents gbUtilities As System.Windows.Forms.GroupBox
    Friend WithEvents chkBankStatement As System.Windows.Forms.CheckBox
    Friend WithEvents txtZoomPort As System.Windows.Forms.TextBox
    Friend WithEvents lblZoomPort As System.Windows.Forms.Label
    Friend WithEvents chkNewWB As System.Windows.Forms.CheckBox
    Friend WithEvents txtZoomLand As System.Windows.Forms.TextBox
    Friend WithEvents lblZoomLand As System.Windows.Forms.Label
    Friend WithEvents nudDPsOnQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDPsOnQty As System.Windows.Forms.Label
    Friend WithEvents lblProgramNicknameHint As System.Windows.Forms.Label
    Friend WithEvents lblProgramNickname As System.Windows.Forms.Label
    Friend WithEvents txtProgramNickname As System.Windows.Forms.TextBox
    Friend WithEvents lblFinanceNicknameHint As System.Windows.Forms.Label
    Friend WithEvents lblFinanceNickname As System.Windows.Forms.Label
    Friend WithEvents txtFinanceNickname As System.Windows.Forms.TextBox
    Friend WithEvents chkWeekendHumour As System.Windows.Forms.CheckBox
    Friend WithEvents gbNicknames As System.Windows.Forms.GroupBox
    Friend WithEvents btnStandardNames As System.Windows.Forms.Button
    Friend WithEvents lblNicknamesHint As System.Windows.Forms.Label
    Friend WithEvents chkSaveReports As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteReports As System.Windows.Forms.CheckBox
End Class
