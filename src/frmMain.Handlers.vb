Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the WHERE clause for the QC query in btnQA_Click, starting from the current form
    ''' controls. It takes one of two bases: a date range with an optional shift, or a slip list.
    ''' Every later filter is appended with AND and relies on that base. On any error it shows the
    ''' message and then rethrows, so the caller also reports it.
    ''' </summary>
    Private Function fcnFilter() As String
        Dim dt, dt1 As New DataSet
        Dim i As Integer

        Try
            Dim WhereClause As String = "WHERE "
            ' The date range is used only when neither source of slip numbers is active. Slip
            ' numbers are active when the slip box is enabled and has non-blank text, or when the
            ' from-file box is ticked and a file path is filled in.
            If Not ((txtSlipNo.Text.Trim.Length > 0 And txtSlipNo.Enabled = True) Or (txtFile.Text.Trim.Length > 0 And chkFromFile.Checked = True)) Then
                ' The search-by choice picks the date and shift columns together. QC DATE filters
                ' on QCDATE and QCSHIFT. Any other text falls through to PDDATE and PDSHIFT.
                If cboSearchBy.Text = "QC DATE" Then
                    WhereClause += " A.QCDATE BETWEEN " & objDAL.DateToString(dtFromDate) & " AND " & objDAL.DateToString(dtTodate)
                    If cboShift.Text <> "ALL" Then
                        WhereClause += " AND A.QCSHIFT ='" & UCase(cboShift.Text) & "'"
                    End If
                Else
                    WhereClause += " A.PDDATE BETWEEN " & objDAL.DateToString(dtFromDate) & " AND " & objDAL.DateToString(dtTodate)
                    If cboShift.Text <> "ALL" Then
                        WhereClause += " AND A.PDSHIFT ='" & UCase(cboShift.Text) & "'"
                    End If
                End If
            Else

                If txtSlipNo.Text <> "" And txtSlipNo.Enabled = True Then
                    Dim sSlipNo As String = ""
                    ' Commas separate the slip numbers, and each piece gets its quotes doubled and
                    ' is wrapped in single quotes. For example, A1,B'2 becomes 'A1','B''2'. Pieces
                    ' are not trimmed, so "A1, B2" yields ' B2' with its leading space.
                    Dim sA As String() = Split(txtSlipNo.Text, ",")
                    For i = 0 To UBound(sA)
                        If i = 0 Then
                            sSlipNo = sSlipNo & "'" & Replace(sA(i), "'", "''") & "'"
                        Else
                            sSlipNo = sSlipNo & ",'" & Replace(sA(i), "'", "''") & "'"
                        End If
                    Next
                    WhereClause += " A.SLIPNO IN (" & sSlipNo & ") "
                ElseIf txtFile.Text <> "" And chkFromFile.Checked = True Then
                    ' GetListSlipFromSlipFile is expected to return a ready-made quoted list for
                    ' the IN clause.
                    WhereClause += "  A.SLIPNO IN (" & Me.GetListSlipFromSlipFile(txtFile.Text) & ") "
                End If

            End If
            ' The checksheet combo uses the name as its value, and its first row is ALL, which
            ' means no checksheet filter.
            If Me.cboChecksheet.SelectedValue <> "ALL" Then
                WhereClause += " and A.QCCHECKSHEETNAME ='" & Me.cboChecksheet.SelectedValue & "'"
            End If
            If Me.cboOperation.Text <> "ALL" Then
                ' Operation codes 1500, 1301, 1501 and 1000 all query OPERATIONOID 1000. For 1500
                ' and 1301, the checksheet-name test near the end narrows the rows further.
                If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1301" Or Me.cboOperation.SelectedValue = "1501" Then
                    WhereClause += " AND A.OPERATIONOID='1000'"

                ElseIf Me.cboOperation.SelectedValue = "1000" Then
                    WhereClause += " AND A.OPERATIONOID='1000'"
                Else
                    WhereClause += " AND A.OPERATIONOID='" & Me.cboOperation.SelectedValue & "'"
                End If
            End If
            ' With ALL operations selected, ticking the 2P/FCL box limits rows to operations 1000
            ' and 600. This matches the restriction prcLoadParameter_new applies to the parameter
            ' list.
            If Me.cboOperation.Text = "ALL" And ck_2p_fcl.Checked = True Then
                WhereClause += " AND A.OPERATIONOID in ( '1000','600')"
            End If
            If Me.cboGroupItem.SelectedValue <> "ALL" Then
                WhereClause += " AND A.groupitemoid in ('" & Me.cboGroupItem.SelectedValue & "')"
            End If
            If Me.cboShipping.SelectedValue <> "ALL" Then
                WhereClause += " AND A.SPITEMOID in ('" & Me.cboShipping.SelectedValue & "')"
            End If


            Dim strParameter As String

            If Me.cklParameter.CheckedItems.Count > 0 Then
                Dim drvCheckedListItem As DataRowView
                strParameter = ""

                ' In QA mode, the checked names are trimmed and matched against
                ' stdparamreportname. Otherwise they are matched untrimmed against QCSTDPARAMNAME.
                ' Two checked items, SP WIDTH and SP HEIGHT, give AND A.QCSTDPARAMNAME IN ('SP
                ' WIDTH','SP HEIGHT').
                If ck_param_QA.Checked = True Then
                    Dim strParam = ""
                    For i = 0 To Me.cklParameter.CheckedItems.Count - 1
                        drvCheckedListItem = CType(Me.cklParameter.CheckedItems(i), DataRowView)
                        If i > 0 Then
                            strParam = strParam & ","
                        End If

                        strParam = strParam & "'" & drvCheckedListItem.Item("NAME").ToString.Trim & "'"
                    Next
                    strParameter = " AND A.stdparamreportname IN (" & strParam & ") "
                Else
                    For i = 0 To Me.cklParameter.CheckedItems.Count - 1
                        drvCheckedListItem = CType(Me.cklParameter.CheckedItems(i), DataRowView)
                        If i = 0 Then
                            strParameter = strParameter & "'" & drvCheckedListItem.Item("NAME") & "'"
                        Else
                            strParameter = strParameter & ",'" & drvCheckedListItem.Item("NAME") & "'"
                        End If
                    Next
                    strParameter = " AND A.QCSTDPARAMNAME IN (" & strParameter & ") "
                End If
                WhereClause = WhereClause + strParameter
            End If

            Dim strMachine As String

            ' With no machines checked, no machine filter is added. The machine list and the
            ' column chosen here both follow the PD/QC machine radio, so names from the PD list
            ' are matched against PDMACHINENO.
            If Me.cklMachine.CheckedItems.Count > 0 Then
                Dim drvCheckedListItem As DataRowView
                strMachine = ""

                For i = 0 To Me.cklMachine.CheckedItems.Count - 1
                    drvCheckedListItem = CType(Me.cklMachine.CheckedItems(i), DataRowView)

                    If i = 0 Then
                        strMachine = strMachine & "'" & drvCheckedListItem.Item("NAME") & "'"
                    Else
                        strMachine = strMachine & ",'" & drvCheckedListItem.Item("NAME") & "'"
                    End If

                Next

                If Me.rdbPDMachine.Checked Then
                    strMachine = " AND A.PDMACHINENO IN (" & strMachine & ") "
                Else
                    strMachine = " AND A.QCMACHINENO IN (" & strMachine & ") "
                End If

                WhereClause = WhereClause + strMachine
            End If
            ' The factory filter is always added, using the selected factory OID.
            WhereClause += " AND A.FACODE = '" & Me.cboFactory.SelectedValue & "'"
            ' NG and OK each restrict the judgment column. With neither selected, both judgments
            ' are returned.
            If rd_NG.Checked = True Then
                WhereClause &= " AND A.judgment = 'NG'"
            End If
            If rd_OK.Checked = True Then
                WhereClause &= " AND A.judgment = 'OK'"
            End If
            ' Applied after the OPERATIONOID 1000 mapping above. Code 1500 keeps checksheets whose
            ' name contains SHIPPING, and 1301 keeps those containing AOI.
            Dim strSelectedValueOfOperation As String = Me.cboOperation.SelectedValue.ToString()
            If strSelectedValueOfOperation = "1500" Then
                WhereClause = WhereClause & " and instr(a.qcchecksheetname, 'SHIPPING') <> 0"
            ElseIf strSelectedValueOfOperation = "1301" Then
                WhereClause = WhereClause & " and instr(a.qcchecksheetname, 'AOI') <> 0"
            End If

            Return WhereClause
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Exports the grid's current contents to the chosen .xls file through the grdExportExcel
    ''' exporter, then opens that file with the program registered for it. Cancelling the dialog
    ''' does nothing.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Dim proExcel As New Process

        Try
            With Me.grdExportExcel
                Dim SAF As New SaveFileDialog
                SAF.Filter = "Excel (*.xls) | *.xls"
                If SAF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .Export(Me.ultGridData, SAF.FileName)
                    Process.Start(SAF.FileName)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the QC query and binds the result to ultGridData. A loading form stays visible until
    ''' the query finishes or fails. Because the Catch swallows errors, the loading form is always
    ''' closed afterwards.
    ''' </summary>
    Private Sub btnQA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQA.Click

        Dim parameterStr As String

        Dim ds As New DataSet

        Dim frmLoading As New Loading()
        frmLoading.Show()
        Try

            Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' FACODE 1 is labelled with one site name and every other code with the other.
            ' Customer and Customer item are returned as empty columns so the grid and exports
            ' still carry those headings.
            parameterStr = "SELECT CASE FACODE WHEN '1' THEN 'CALVETRO-V2' ELSE 'CALVETRO-V1' END SITE, " & _
                               "NULL AS Customer,NULL AS ""Customer item"", " & _
                               "A.OPERATIONNAME AS Process,A.PDDATE,A.SLIPNO, " & _
                               " A.DISKNO,A.PARAMNAME AS PARAMETERNAME,A.PARAMVALUE as SITEVALUE,A.CORRELATIONVALUE AS CORRVALUE, A.SPITEMNAME as PDItem " & _
                               "FROM dpd_qc_info_new A "
            ' fcnFilter supplies the WHERE keyword itself, so it is appended right after the table
            ' alias. Sorting by parameter, slip and disk keeps each parameter's readings together.
            parameterStr &= fcnFilter() & " ORDER BY A.PARAMNAME, A.SLIPNO, A.DISKNO"

            ds = objDAL.fcnExecQuery(parameterStr, "tbl")

            Me.ultGridData.DataSource = ds.Tables(0)
            Me.ultGridData.DataBind()

            ' The title bar shows the row and column counts of the returned table.
            Me.Text = "[Desktop QC Output Version 3. Release on 5/11/2014] - Total record (QC Query) :" & ds.Tables(0).Rows.Count.ToString & " Total column: " & ds.Tables(0).Columns.Count.ToString()
            Cursor.Current = Windows.Forms.Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        frmLoading.Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closes the whole application only when the user answers Yes.
        Dim Response As Integer = MsgBox("Do you really want to exit program ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Exit program")
        If Response = MsgBoxResult.Yes Then
            Application.Exit()
        End If


    End Sub
    ''' <summary>
    ''' Writes the number of rows still visible after the grid's own column filters into the title.
    ''' blnQC chooses whether the title says QC or QA query.
    ''' </summary>
    Private Sub ultGridData_AfterRowFilterChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs)

        If blnQC Then
            Me.Text = String.Format("[Desktop QC Output Version 3. Release on 21-03-2007] - Total record (QC Query) : {0}", Me.ultGridData.Rows.FilteredInRowCount.ToString)
        Else
            Me.Text = String.Format("[Desktop QC Output Version 3. Release on 21-03-2007] - Total record (QA Query) : {0}", Me.ultGridData.Rows.FilteredInRowCount.ToString)
        End If
    End Sub


    ''' <summary>
    ''' Copies the check-all box's state, including Indeterminate, onto every item in the machine
    ''' list.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        Dim i As Integer
        For i = 0 To Me.cklMachine.Items.Count - 1
            Me.cklMachine.SetItemCheckState(i, Me.chkCheckAll.CheckState)
        Next
    End Sub

    Private Sub rdbPDMachine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbPDMachine.CheckedChanged
        ' prcLoadMachine reads the radio buttons itself to pick the PD or QC machine table,
        ' filtered by the current factory and operation.
        prcLoadMachine(Me.cboFactory.SelectedValue, Me.cboOperation.SelectedValue)
    End Sub

    Private Sub rdbQCMachine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbQCMachine.CheckedChanged
        prcLoadMachine(Me.cboFactory.SelectedValue, Me.cboOperation.SelectedValue)
    End Sub

    ''' <summary>
    ''' Only records the chosen path in FileName and txtFile. The file is read later, when fcnFilter
    ''' calls GetListSlipFromSlipFile.
    ''' </summary>
    Private Sub btnOpenfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenfile.Click
        Dim sr As StreamReader

        Try

            With OFDExcelFile
                'Set Validate names and check file exists to true
                .CheckFileExists = True
                .CheckPathExists = True
                'Set the default extension
                .DefaultExt = "xls"
                .DereferenceLinks = True
                'Add extension filters
                .Filter = "Text files (*.xls)|*.xls|All files|*.*"
                .Multiselect = False
                .RestoreDirectory = True
                .ShowHelp = True
                .ShowReadOnly = False
                .Title = "Select a file to open"
                .ValidateNames = True

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Me.FileName = .FileName
                    Me.txtFile.Text = Me.FileName
                End If

            End With


        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        Finally
            If (Not (sr Is Nothing)) Then
                sr.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Switches between typed slip numbers and a slip file. fcnFilter checks txtSlipNo.Enabled, so
    ''' disabling the box here also makes the query ignore any text left in it.
    ''' </summary>
    Private Sub chkFromFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFromFile.CheckedChanged
        If Me.chkFromFile.Checked Then
            Me.txtSlipNo.Enabled = False
            Me.txtFile.Enabled = True
            Me.btnOpenfile.Enabled = True
            Me.btnSample.Enabled = True
        Else
            Me.txtSlipNo.Enabled = True
            Me.txtFile.Enabled = False
            Me.btnOpenfile.Enabled = False
            Me.btnSample.Enabled = False
        End If
    End Sub

    Private Sub btnSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSample.Click
        Dim proExe As New Process
        Try
            ' Opens Sample.xls from the program's own folder with its default program, as an
            ' example of the file layout.
            Process.Start(Application.StartupPath + "\Sample.xls")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub chkPDProcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cboGroupItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupItem.SelectedIndexChanged
        ' bload is set only at the end of form load, so the cascade does not run while the lists
        ' are first being bound. The order matters because each loader reads the combos filled
        ' before it: shipping, then checksheet, then machines.
        If (bload = True) Then
            prcLoadShipping(cboGroupItem.SelectedValue)
            prcLoadChecksheet(cboFactory.SelectedValue, cboGroupItem.SelectedValue, cboShipping.SelectedValue, cboOperation.SelectedValue)
            prcLoadMachine(cboFactory.SelectedValue, cboOperation.SelectedValue)
        End If
    End Sub

    Private Sub rd_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rd_3.CheckedChanged
        ' The two numbers bound the group item name length in prcLoadGroupItem. Here names of 2 to
        ' 30 characters are listed. The handler also runs when this radio is unchecked, so
        ' switching radios can reload the list twice.
        prcLoadGroupItem("2", "30")
    End Sub

    Private Sub rd_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rd_4.CheckedChanged
        ' Lists group items whose names are 2 to 4 characters long.
        prcLoadGroupItem("2", "4")
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' Lists group items whose names are 5 or 6 characters long.
        prcLoadGroupItem("5", "6")
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Lists group items whose names are 7 to 30 characters long.
        prcLoadGroupItem("7", "30")
    End Sub

    Private Sub ck_param_QA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ck_param_QA.CheckedChanged
        ' Ticked, the parameter list is loaded as QA parameters for the selected group item.
        ' Unticked, it is loaded for the selected checksheet, with flag 0 when the shipping value
        ' is "0" and 1 otherwise. The QA choice also changes which column fcnFilter matches.
        If ck_param_QA.Checked = True Then
            LoadParameter_QA(cboGroupItem.SelectedValue)
        Else
            If cboShipping.SelectedValue = "0" Then
                prcLoadParameter(cboChecksheet.SelectedValue.ToString, 0)
            Else
                prcLoadParameter(cboChecksheet.SelectedValue.ToString, 1)
            End If

        End If

    End Sub

    Private Sub cboFactory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFactory.SelectedIndexChanged
        If (bload = True) Then
            ' A new factory resets the group item list to names of 2 to 30 characters, then
            ' rebuilds shipping, checksheet and machines in the same order as the group item
            ' handler.
            prcLoadGroupItem("2", "30")
            prcLoadShipping(cboGroupItem.SelectedValue)
            prcLoadChecksheet(cboFactory.SelectedValue, cboGroupItem.SelectedValue, cboShipping.SelectedValue, cboOperation.SelectedValue)
            prcLoadMachine(cboFactory.SelectedValue, cboOperation.SelectedValue)
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim proExcel As New Process

        Try
            With Me.grdExportExcel
                Dim SAF As New SaveFileDialog
                ' Same export as btnExport, but it offers an .xlsx file name. The same exporter
                ' writes the file.
                SAF.Filter = "Excel (*.xlsx) | *.xlsx"
                If SAF.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .Export(Me.ultGridData, SAF.FileName)
                    Process.Start(SAF.FileName)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ck_all_operation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ck_all_operation.CheckedChanged
        ' The notice appears only when the box is ticked. The operation list is reloaded either
        ' way: ticked shows all active operations, unticked shows the fixed set of codes in
        ' prcLoadOperation.
        If (ck_all_operation.Checked = True) Then
            MessageBox.Show(" Hien thi tat ca bo phan!!")
        End If
        prcLoadOperation()

    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Opens the grid's own print preview of the rows it currently shows.
        ultGridData.PrintPreview()
    End Sub

    Private Sub ck_2p_fcl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ck_2p_fcl.CheckedChanged
        ' Reloads the parameter list so its choices match the 600/1000 and CSCL/2P restriction
        ' that fcnFilter applies when this box is ticked.
        prcLoadParameter_new()
    End Sub
End Class
