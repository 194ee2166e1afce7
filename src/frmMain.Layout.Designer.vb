Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpMachine = New System.Windows.Forms.GroupBox()
        Me.cklMachine = New System.Windows.Forms.CheckedListBox()
        Me.grpButton = New System.Windows.Forms.GroupBox()
        Me.chkCheckAll = New System.Windows.Forms.CheckBox()
        Me.rdbPDMachine = New System.Windows.Forms.RadioButton()
        Me.rdbQCMachine = New System.Windows.Forms.RadioButton()
        Me.grpParameter = New System.Windows.Forms.GroupBox()
        Me.ck_param_QA = New System.Windows.Forms.CheckBox()
        Me.cklParameter = New System.Windows.Forms.CheckedListBox()
        Me.grpDetail = New System.Windows.Forms.GroupBox()
        Me.rd_NG = New System.Windows.Forms.RadioButton()
        Me.rd_OK = New System.Windows.Forms.RadioButton()
        Me.rd_ng_OK = New System.Windows.Forms.RadioButton()
        Me.optDisplay = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.cboShift = New System.Windows.Forms.ComboBox()
        Me.cboSearchBy = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtTodate = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkSlipRelated = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.grpCommon = New System.Windows.Forms.GroupBox()
        Me.ck_all_operation = New System.Windows.Forms.CheckBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.rd_4 = New System.Windows.Forms.RadioButton()
        Me.rd_3 = New System.Windows.Forms.RadioButton()
        Me.cboGroupItem = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboFactory = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboShipping = New System.Windows.Forms.ComboBox()
        Me.cboOperation = New System.Windows.Forms.ComboBox()
        Me.cboChecksheet = New System.Windows.Forms.ComboBox()
        Me.grpSlip = New System.Windows.Forms.GroupBox()
        Me.chkFromFile = New System.Windows.Forms.CheckBox()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.txtSlipNo = New System.Windows.Forms.TextBox()
        Me.btnSample = New Infragistics.Win.Misc.UltraButton()
        Me.btnOpenfile = New Infragistics.Win.Misc.UltraButton()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.imglButton = New System.Windows.Forms.ImageList(Me.components)
        Me.btnQC = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnQA = New System.Windows.Forms.Button()
        Me.grdExportExcel = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.ultGridData = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.OFDExcelFile = New System.Windows.Forms.OpenFileDialog()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ck_2p_fcl = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.grpMachine.SuspendLayout()
        Me.grpButton.SuspendLayout()
        Me.grpParameter.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        CType(Me.optDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSlipRelated, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCommon.SuspendLayout()
        Me.grpSlip.SuspendLayout()
        CType(Me.ultGridData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.grpMachine)
        Me.Panel1.Controls.Add(Me.grpButton)
        Me.Panel1.Controls.Add(Me.grpParameter)
        Me.Panel1.Controls.Add(Me.grpDetail)
        Me.Panel1.Controls.Add(Me.grpCommon)
        Me.Panel1.Controls.Add(Me.grpSlip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(260, 753)
        Me.Panel1.TabIndex = 0
        '
        'grpMachine
        '
        Me.grpMachine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMachine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpMachine.Controls.Add(Me.cklMachine)
        Me.grpMachine.ForeColor = System.Drawing.Color.Black
        Me.grpMachine.Location = New System.Drawing.Point(0, 604)
        Me.grpMachine.Name = "grpMachine"
        Me.grpMachine.Size = New System.Drawing.Size(260, 125)
        Me.grpMachine.TabIndex = 5
        Me.grpMachine.TabStop = False
        Me.grpMachine.Text = "Machine"
        '
        'cklMachine
        '
        Me.cklMachine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cklMachine.Location = New System.Drawing.Point(3, 16)
        Me.cklMachine.Name = "cklMachine"
        Me.cklMachine.Size = New System.Drawing.Size(254, 106)
        Me.cklMachine.TabIndex = 1
        '
        'grpButton
        '
        Me.grpButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpButton.Controls.Add(Me.chkCheckAll)
        Me.grpButton.Controls.Add(Me.rdbPDMachine)
        Me.grpButton.Controls.Add(Me.rdbQCMachine)
        Me.grpButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpButton.ForeColor = System.Drawing.Color.Black
        Me.grpButton.Location = New System.Drawing.Point(0, 723)
        Me.grpButton.Name = "grpButton"
        Me.grpButton.Size = New System.Drawing.Size(260, 30)
        Me.grpButton.TabIndex = 4
        Me.grpButton.TabStop = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkCheckAll.Location = New System.Drawing.Point(5, 7)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Size = New System.Drawing.Size(74, 18)
        Me.chkCheckAll.TabIndex = 1
        Me.chkCheckAll.Text = "Check all"
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'rdbPDMachine
        '
        Me.rdbPDMachine.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rdbPDMachine.Checked = True
        Me.rdbPDMachine.ForeColor = System.Drawing.Color.DarkRed
        Me.rdbPDMachine.Location = New System.Drawing.Point(80, 8)
        Me.rdbPDMachine.Name = "rdbPDMachine"
        Me.rdbPDMachine.Size = New System.Drawing.Size(60, 18)
        Me.rdbPDMachine.TabIndex = 0
        Me.rdbPDMachine.TabStop = True
        Me.rdbPDMachine.Text = "PD MC"
        '
        'rdbQCMachine
        '
        Me.rdbQCMachine.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.rdbQCMachine.ForeColor = System.Drawing.Color.DarkRed
        Me.rdbQCMachine.Location = New System.Drawing.Point(142, 8)
        Me.rdbQCMachine.Name = "rdbQCMachine"
        Me.rdbQCMachine.Size = New System.Drawing.Size(60, 18)
        Me.rdbQCMachine.TabIndex = 0
        Me.rdbQCMachine.Text = "QC MC"
        '
        'grpParameter
        '
        Me.grpParameter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpParameter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpParameter.Controls.Add(Me.ck_param_QA)
        Me.grpParameter.Controls.Add(Me.cklParameter)
        Me.grpParameter.ForeColor = System.Drawing.Color.Black
        Me.grpParameter.Location = New System.Drawing.Point(0, 437)
        Me.grpParameter.Name = "grpParameter"
        Me.grpParameter.Size = New System.Drawing.Size(262, 164)
        Me.grpParameter.TabIndex = 3
        Me.grpParameter.TabStop = False
        Me.grpParameter.Text = "Parameter"
        '
        'ck_param_QA
        '
        Me.ck_param_QA.AutoSize = True
        Me.ck_param_QA.Enabled = False
        Me.ck_param_QA.Location = New System.Drawing.Point(102, -2)
        Me.ck_param_QA.Name = "ck_param_QA"
        Me.ck_param_QA.Size = New System.Drawing.Size(116, 17)
        Me.ck_param_QA.TabIndex = 9
        Me.ck_param_QA.Text = "View param QA jud"
        Me.ck_param_QA.UseVisualStyleBackColor = True
        '
        'cklParameter
        '
        Me.cklParameter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cklParameter.Location = New System.Drawing.Point(3, 16)
        Me.cklParameter.Name = "cklParameter"
        Me.cklParameter.Size = New System.Drawing.Size(256, 145)
        Me.cklParameter.TabIndex = 0
        '
        'grpDetail
        '
        Me.grpDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpDetail.Controls.Add(Me.ck_2p_fcl)
        Me.grpDetail.Controls.Add(Me.rd_NG)
        Me.grpDetail.Controls.Add(Me.rd_OK)
        Me.grpDetail.Controls.Add(Me.rd_ng_OK)
        Me.grpDetail.Controls.Add(Me.optDisplay)
        Me.grpDetail.Controls.Add(Me.cboShift)
        Me.grpDetail.Controls.Add(Me.cboSearchBy)
        Me.grpDetail.Controls.Add(Me.Label9)
        Me.grpDetail.Controls.Add(Me.Label7)
        Me.grpDetail.Controls.Add(Me.Label5)
        Me.grpDetail.Controls.Add(Me.dtFromDate)
        Me.grpDetail.Controls.Add(Me.Label6)
        Me.grpDetail.Controls.Add(Me.dtTodate)
        Me.grpDetail.Controls.Add(Me.Label8)
        Me.grpDetail.Controls.Add(Me.chkSlipRelated)
        Me.grpDetail.ForeColor = System.Drawing.Color.Black
        Me.grpDetail.Location = New System.Drawing.Point(1, 170)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(262, 159)
        Me.grpDetail.TabIndex = 1
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "Detail Information"
        '
        'rd_NG
        '
        Me.rd_NG.AutoSize = True
        Me.rd_NG.Location = New System.Drawing.Point(150, 136)
        Me.rd_NG.Name = "rd_NG"
        Me.rd_NG.Size = New System.Drawing.Size(41, 17)
        Me.rd_NG.TabIndex = 0
        Me.rd_NG.Text = "NG"
        Me.rd_NG.UseVisualStyleBackColor = True
        '
        'rd_OK
        '
        Me.rd_OK.AutoSize = True
        Me.rd_OK.Location = New System.Drawing.Point(150, 113)
        Me.rd_OK.Name = "rd_OK"
        Me.rd_OK.Size = New System.Drawing.Size(40, 17)
        Me.rd_OK.TabIndex = 0
        Me.rd_OK.Text = "OK"
        Me.rd_OK.UseVisualStyleBackColor = True
        '
        'rd_ng_OK
        '
        Me.rd_ng_OK.AutoSize = True
        Me.rd_ng_OK.Checked = True
        Me.rd_ng_OK.Location = New System.Drawing.Point(151, 94)
        Me.rd_ng_OK.Name = "rd_ng_OK"
        Me.rd_ng_OK.Size = New System.Drawing.Size(90, 17)
        Me.rd_ng_OK.TabIndex = 0
        Me.rd_ng_OK.TabStop = True
        Me.rd_ng_OK.Text = "ALL ( NG,OK)"
        Me.rd_ng_OK.UseVisualStyleBackColor = True
        '
        'optDisplay
        '
        Appearance2.ForeColor = System.Drawing.Color.OrangeRed
        Me.optDisplay.Appearance = Appearance2
        Me.optDisplay.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDisplay.CheckedIndex = 0
        ValueListItem12.DataValue = "3"
        ValueListItem12.DisplayText = "Correlation & Raw"
        ValueListItem13.DataValue = "2"
        ValueListItem13.DisplayText = "Raw data"
        ValueListItem14.DataValue = "1"
        ValueListItem14.DisplayText = "Correlation value"
        Me.optDisplay.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem14})
        Me.optDisplay.ItemSpacingVertical = 5
        Me.optDisplay.Location = New System.Drawing.Point(8, 95)
        Me.optDisplay.Name = "optDisplay"
        Me.optDisplay.Size = New System.Drawing.Size(122, 56)
        Me.optDisplay.TabIndex = 7
        Me.optDisplay.Text = "Correlation & Raw"
        '
        'cboShift
        '
        Me.cboShift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShift.Items.AddRange(New Object() {"ALL", "DAY", "NIGHT"})
        Me.cboShift.Location = New System.Drawing.Point(184, 68)
        Me.cboShift.Name = "cboShift"
        Me.cboShift.Size = New System.Drawing.Size(72, 21)
        Me.cboShift.TabIndex = 3
        '
        'cboSearchBy
        '
        Me.cboSearchBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSearchBy.Items.AddRange(New Object() {"PD DATE", "QC DATE"})
        Me.cboSearchBy.Location = New System.Drawing.Point(80, 68)
        Me.cboSearchBy.Name = "cboSearchBy"
        Me.cboSearchBy.Size = New System.Drawing.Size(94, 21)
        Me.cboSearchBy.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(8, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Search by"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(184, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "(dd/mm/yyyy)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "From date"
        '
        'dtFromDate
        '
        Me.dtFromDate.CustomFormat = "dd/MM/yyyy"
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(80, 20)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(94, 20)
        Me.dtFromDate.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.Location = New System.Drawing.Point(8, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "To date"
        '
        'dtTodate
        '
        Me.dtTodate.CustomFormat = "dd/MM/yyyy"
        Me.dtTodate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTodate.Location = New System.Drawing.Point(80, 44)
        Me.dtTodate.Name = "dtTodate"
        Me.dtTodate.Size = New System.Drawing.Size(94, 20)
        Me.dtTodate.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(184, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "(dd/mm/yyyy)"
        '
        'chkSlipRelated
        '
        Me.chkSlipRelated.Location = New System.Drawing.Point(138, 222)
        Me.chkSlipRelated.Name = "chkSlipRelated"
        Me.chkSlipRelated.Size = New System.Drawing.Size(136, 16)
        Me.chkSlipRelated.TabIndex = 5
        Me.chkSlipRelated.Text = "Display all related slips"
        Me.chkSlipRelated.Visible = False
        '
        'grpCommon
        '
        Me.grpCommon.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpCommon.Controls.Add(Me.ck_all_operation)
        Me.grpCommon.Controls.Add(Me.RadioButton4)
        Me.grpCommon.Controls.Add(Me.RadioButton3)
        Me.grpCommon.Controls.Add(Me.rd_4)
        Me.grpCommon.Controls.Add(Me.rd_3)
        Me.grpCommon.Controls.Add(Me.cboGroupItem)
        Me.grpCommon.Controls.Add(Me.Label12)
        Me.grpCommon.Controls.Add(Me.cboFactory)
        Me.grpCommon.Controls.Add(Me.Label1)
        Me.grpCommon.Controls.Add(Me.Label2)
        Me.grpCommon.Controls.Add(Me.Label3)
        Me.grpCommon.Controls.Add(Me.Label4)
        Me.grpCommon.Controls.Add(Me.cboShipping)
        Me.grpCommon.Controls.Add(Me.cboOperation)
        Me.grpCommon.Controls.Add(Me.cboChecksheet)
        Me.grpCommon.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpCommon.ForeColor = System.Drawing.Color.Black
        Me.grpCommon.Location = New System.Drawing.Point(0, 0)
        Me.grpCommon.Name = "grpCommon"
        Me.grpCommon.Size = New System.Drawing.Size(260, 174)
        Me.grpCommon.TabIndex = 0
        Me.grpCommon.TabStop = False
        Me.grpCommon.Text = "Common Information"
        '
        'ck_all_operation
        '
        Me.ck_all_operation.AutoSize = True
        Me.ck_all_operation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ck_all_operation.Location = New System.Drawing.Point(12, 51)
        Me.ck_all_operation.Name = "ck_all_operation"
        Me.ck_all_operation.Size = New System.Drawing.Size(69, 17)
        Me.ck_all_operation.TabIndex = 8
        Me.ck_all_operation.Text = "ALL oper"
        Me.ck_all_operation.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(217, 93)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(37, 17)
        Me.RadioButton4.TabIndex = 7
        Me.RadioButton4.Text = ">6"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(159, 93)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(52, 17)
        Me.RadioButton3.TabIndex = 7
        Me.RadioButton3.Text = "5 or 6"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'rd_4
        '
        Me.rd_4.AutoSize = True
        Me.rd_4.Location = New System.Drawing.Point(80, 93)
        Me.rd_4.Name = "rd_4"
        Me.rd_4.Size = New System.Drawing.Size(52, 17)
        Me.rd_4.TabIndex = 7
        Me.rd_4.Text = "3 or 4"
        Me.rd_4.UseVisualStyleBackColor = True
        '
        'rd_3
        '
        Me.rd_3.AutoSize = True
        Me.rd_3.Checked = True
        Me.rd_3.Location = New System.Drawing.Point(20, 93)
        Me.rd_3.Name = "rd_3"
        Me.rd_3.Size = New System.Drawing.Size(44, 17)
        Me.rd_3.TabIndex = 7
        Me.rd_3.TabStop = True
        Me.rd_3.Text = "ALL"
        Me.rd_3.UseVisualStyleBackColor = True
        '
        'cboGroupItem
        '
        Me.cboGroupItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupItem.Location = New System.Drawing.Point(80, 68)
        Me.cboGroupItem.Name = "cboGroupItem"
        Me.cboGroupItem.Size = New System.Drawing.Size(176, 21)
        Me.cboGroupItem.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(5, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Group Item"
        '
        'cboFactory
        '
        Me.cboFactory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFactory.Location = New System.Drawing.Point(80, 18)
        Me.cboFactory.Name = "cboFactory"
        Me.cboFactory.Size = New System.Drawing.Size(176, 21)
        Me.cboFactory.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Factory"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(3, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Shipping Item"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label3.Location = New System.Drawing.Point(6, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Operation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(4, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Checksheet"
        '
        'cboShipping
        '
        Me.cboShipping.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboShipping.Location = New System.Drawing.Point(80, 118)
        Me.cboShipping.Name = "cboShipping"
        Me.cboShipping.Size = New System.Drawing.Size(176, 21)
        Me.cboShipping.TabIndex = 1
        '
        'cboOperation
        '
        Me.cboOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperation.Location = New System.Drawing.Point(80, 43)
        Me.cboOperation.Name = "cboOperation"
        Me.cboOperation.Size = New System.Drawing.Size(176, 21)
        Me.cboOperation.TabIndex = 2
        '
        'cboChecksheet
        '
        Me.cboChecksheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChecksheet.DropDownWidth = 350
        Me.cboChecksheet.Location = New System.Drawing.Point(80, 143)
        Me.cboChecksheet.Name = "cboChecksheet"
        Me.cboChecksheet.Size = New System.Drawing.Size(176, 21)
        Me.cboChecksheet.TabIndex = 4
        '
        'grpSlip
        '
        Me.grpSlip.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.grpSlip.Controls.Add(Me.chkFromFile)
        Me.grpSlip.Controls.Add(Me.txtFile)
        Me.grpSlip.Controls.Add(Me.txtSlipNo)
        Me.grpSlip.Controls.Add(Me.btnSample)
        Me.grpSlip.Controls.Add(Me.btnOpenfile)
        Me.grpSlip.ForeColor = System.Drawing.Color.Black
        Me.grpSlip.Location = New System.Drawing.Point(0, 327)
        Me.grpSlip.Name = "grpSlip"
        Me.grpSlip.Size = New System.Drawing.Size(262, 113)
        Me.grpSlip.TabIndex = 2
        Me.grpSlip.TabStop = False
        Me.grpSlip.Text = "SlipNo"
        '
        'chkFromFile
        '
        Me.chkFromFile.Checked = True
        Me.chkFromFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFromFile.Location = New System.Drawing.Point(3, 80)
        Me.chkFromFile.Name = "chkFromFile"
        Me.chkFromFile.Size = New System.Drawing.Size(104, 24)
        Me.chkFromFile.TabIndex = 10
        Me.chkFromFile.Text = "From Excel file"
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(1, 55)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(256, 20)
        Me.txtFile.TabIndex = 9
        '
        'txtSlipNo
        '
        Me.txtSlipNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSlipNo.Enabled = False
        Me.txtSlipNo.Location = New System.Drawing.Point(3, 19)
        Me.txtSlipNo.Multiline = True
        Me.txtSlipNo.Name = "txtSlipNo"
        Me.txtSlipNo.Size = New System.Drawing.Size(250, 30)
        Me.txtSlipNo.TabIndex = 0
        '
        'btnSample
        '
        Me.btnSample.Location = New System.Drawing.Point(183, 81)
        Me.btnSample.Name = "btnSample"
        Me.btnSample.Size = New System.Drawing.Size(70, 23)
        Me.btnSample.TabIndex = 8
        Me.btnSample.Text = "Sample ..."
        '
        'btnOpenfile
        '
        Me.btnOpenfile.Location = New System.Drawing.Point(110, 81)
        Me.btnOpenfile.Name = "btnOpenfile"
        Me.btnOpenfile.Size = New System.Drawing.Size(68, 23)
        Me.btnOpenfile.TabIndex = 7
        Me.btnOpenfile.Text = "Browse ..."
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExit.ImageIndex = 1
        Me.btnExit.ImageList = Me.imglButton
        Me.btnExit.Location = New System.Drawing.Point(1006, 719)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(78, 30)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "E&xit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'imglButton
        '
        Me.imglButton.ImageStream = CType(resources.GetObject("imglButton.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglButton.TransparentColor = System.Drawing.Color.Transparent
        Me.imglButton.Images.SetKeyName(0, "")
        Me.imglButton.Images.SetKeyName(1, "")
        Me.imglButton.Images.SetKeyName(2, "")
        '
        'btnQC
        '
        Me.btnQC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQC.BackColor = System.Drawing.Color.White
        Me.btnQC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQC.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnQC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQC.ImageIndex = 2
        Me.btnQC.ImageList = Me.imglButton
        Me.btnQC.Location = New System.Drawing.Point(590, 719)
        Me.btnQC.Name = "btnQC"
        Me.btnQC.Size = New System.Drawing.Size(92, 30)
        Me.btnQC.TabIndex = 4
        Me.btnQC.Text = "Q&C Display"
        Me.btnQC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQC.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.BackColor = System.Drawing.Color.White
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.ImageIndex = 0
        Me.btnExport.ImageList = Me.imglButton
        Me.btnExport.Location = New System.Drawing.Point(894, 719)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(108, 30)
        Me.btnExport.TabIndex = 6
        Me.btnExport.Text = "Export .xls"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'btnQA
        '
        Me.btnQA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnQA.BackColor = System.Drawing.Color.White
        Me.btnQA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnQA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQA.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnQA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQA.ImageIndex = 2
        Me.btnQA.ImageList = Me.imglButton
        Me.btnQA.Location = New System.Drawing.Point(686, 719)
        Me.btnQA.Name = "btnQA"
        Me.btnQA.Size = New System.Drawing.Size(92, 30)
        Me.btnQA.TabIndex = 5
        Me.btnQA.Text = "Q&A Display"
        Me.btnQA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnQA.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.Color.White
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.Location = New System.Drawing.Point(266, 719)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(142, 30)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "Print ID Checksheet"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'ultGridData
        '
        Me.ultGridData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.Silver
        Appearance4.BackColorDisabled2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ultGridData.DisplayLayout.Appearance = Appearance4
        Me.ultGridData.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.ultGridData.DisplayLayout.DefaultSelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ultGridData.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance5.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ultGridData.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.ultGridData.DisplayLayout.MaxColScrollRegions = 1
        Me.ultGridData.DisplayLayout.MaxRowScrollRegions = 1
        Me.ultGridData.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.ultGridData.DisplayLayout.Override.BorderStyleHeader = Infragistics.Win.UIElementBorderStyle.Raised
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.ultGridData.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Me.ultGridData.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ultGridData.DisplayLayout.Override.ColumnAutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.None
        Me.ultGridData.DisplayLayout.Override.ColumnSizingArea = Infragistics.Win.UltraWinGrid.ColumnSizingArea.EntireColumn
        Me.ultGridData.DisplayLayout.Override.FilterOperandStyle = Infragistics.Win.UltraWinGrid.FilterOperandStyle.Edit
        Me.ultGridData.DisplayLayout.Override.FilterOperatorLocation = Infragistics.Win.UltraWinGrid.FilterOperatorLocation.WithOperand
        Me.ultGridData.DisplayLayout.Override.FilterRowPrompt = "C"
        Me.ultGridData.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.HeaderIcons
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ultGridData.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.ultGridData.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Appearance13.BackColor = System.Drawing.Color.Silver
        Me.ultGridData.DisplayLayout.Override.HotTrackRowAppearance = Appearance13
        Appearance8.BackColor = System.Drawing.SystemColors.Info
        Me.ultGridData.DisplayLayout.Override.RowAlternateAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.LightGray
        Me.ultGridData.DisplayLayout.Override.RowAppearance = Appearance9
        Me.ultGridData.DisplayLayout.Override.RowFilterAction = Infragistics.Win.UltraWinGrid.RowFilterAction.AppearancesOnly
        Me.ultGridData.DisplayLayout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        Me.ultGridData.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.White
        Me.ultGridData.DisplayLayout.Override.SelectedRowAppearance = Appearance10
        Me.ultGridData.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Me.ultGridData.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ultGridData.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ultGridData.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ultGridData.Location = New System.Drawing.Point(260, 0)
        Me.ultGridData.Name = "ultGridData"
        Me.ultGridData.Size = New System.Drawing.Size(839, 713)
        Me.ultGridData.TabIndex = 8
        Me.ultGridData.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageIndex = 0
        Me.Button1.ImageList = Me.imglButton
        Me.Button1.Location = New System.Drawing.Point(782, 719)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 30)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Export .xlsx"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ck_2p_fcl
        '
        Me.ck_2p_fcl.AutoSize = True
        Me.ck_2p_fcl.Location = New System.Drawing.Point(101, 0)
        Me.ck_2p_fcl.Name = "ck_2p_fcl"
        Me.ck_2p_fcl.Size = New System.Drawing.Size(102, 17)
        Me.ck_2p_fcl.TabIndex = 8
        Me.ck_2p_fcl.Text = "Get 2P and FCL"
        Me.ck_2p_fcl.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1099, 753)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ultGridData)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnQC)
        Me.Controls.Add(Me.btnQA)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnPrint)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "[Desktop QC output version 3] - Total record : 0 5/4/2013"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.grpMachine.ResumeLayout(False)
        Me.grpButton.ResumeLayout(False)
        Me.grpParameter.ResumeLayout(False)
        Me.grpParameter.PerformLayout()
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        CType(Me.optDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSlipRelated, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCommon.ResumeLayout(False)
        Me.grpCommon.PerformLayout()
        Me.grpSlip.ResumeLayout(False)
        Me.grpSlip.PerformLayout()
        CType(Me.ultGridData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
