Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpCommon As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboFactory As System.Windows.Forms.ComboBox
    Friend WithEvents cboShipping As System.Windows.Forms.ComboBox
    Friend WithEvents cboOperation As System.Windows.Forms.ComboBox
    Friend WithEvents cboChecksheet As System.Windows.Forms.ComboBox
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpDetail As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboSearchBy As System.Windows.Forms.ComboBox
    Friend WithEvents cboShift As System.Windows.Forms.ComboBox
    Friend WithEvents grpSlip As System.Windows.Forms.GroupBox
    Friend WithEvents txtSlipNo As System.Windows.Forms.TextBox
    Friend WithEvents cklParameter As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpParameter As System.Windows.Forms.GroupBox
    Friend WithEvents dtTodate As System.Windows.Forms.DateTimePicker
    Friend WithEvents imglButton As System.Windows.Forms.ImageList
    Friend WithEvents grdExportExcel As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents grpButton As System.Windows.Forms.GroupBox
    Friend WithEvents grpMachine As System.Windows.Forms.GroupBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnQC As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnQA As System.Windows.Forms.Button
    Friend WithEvents cklMachine As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents rdbPDMachine As System.Windows.Forms.RadioButton
    Friend WithEvents rdbQCMachine As System.Windows.Forms.RadioButton
    Friend WithEvents chkCheckAll As System.Windows.Forms.CheckBox
    Friend WithEvents ultGridData As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents OFDExcelFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOpenfile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSample As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents chkFromFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkSlipRelated As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optDisplay As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rd_NG As System.Windows.Forms.RadioButton
    Friend WithEvents rd_OK As System.Windows.Forms.RadioButton
    Friend WithEvents rd_ng_OK As System.Windows.Forms.RadioButton
    Friend WithEvents ck_param_QA As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents rd_4 As System.Windows.Forms.RadioButton
    Friend WithEvents rd_3 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ck_all_operation As System.Windows.Forms.CheckBox
    Friend WithEvents ck_2p_fcl As System.Windows.Forms.CheckBox
    Friend WithEvents cboGroupItem As System.Windows.Forms.ComboBox
End Class
