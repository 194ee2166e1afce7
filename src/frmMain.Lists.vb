' Fills the filter controls of a QC output form from the database: factory, operation, group item,
' shipping item, checksheet, machine and parameter lists. Each loader builds an SQL string, runs
' it through objDAL.fcnExecQuery and binds the first table to a combo box or checked list. Most
' loaders read the current SelectedValue of combos bound before them, so the load sequence in
' frmMain_Load matters: factory, then operation, group item, shipping, checksheet and machine.
' Operations 1500 and 1501 are queried as operation 1000 narrowed by a stdparamname prefix. Errors
' are reported in a message box instead of being thrown, except in Func_GetSpItemByGrpItem.
#Region "Imports"
Imports System.Data
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.VisualBasic
Imports Microsoft
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid.ExcelExport
#End Region
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backed by m_version; frmMain_Load sets it and then copies it into the window title.
    ''' </summary>
    Public Property Version() As String
        Get
            Return m_version
        End Get
        Set(ByVal value As String)
            m_version = value
        End Set
    End Property
    ''' <summary>
    ''' Each loader below queries with the selections of combos bound before it, so this order
    ''' matters. bload is set only after every combo is bound, just before the machine list loads.
    ''' </summary>
    Private Sub frmMain_Load ( sender As Object ,  e As EventArgs ) Handles MyBase.Load
        Version = "11-12-2015"
        ' The {0} record-count slot is filled with an empty string here, so the title starts
        ' without a count.
        Me.Text = String.Format("[Desktop QC Output Version 1.0 lastupdate " & Me.Version & " ] - Total record : {0}", "")
        Cursor.Current = Cursors.WaitCursor
        dtTodate.Value = Today
        ' The default range covers yesterday through today, for example from the 9th to the 10th
        ' when today is the 10th.
        dtFromDate.Value = DateAdd(DateInterval.Day, -1, Today)
        prcLoadFactory()
        prcLoadOperation() ':: set prcLoadMachine  sau prcLoadOperation vi su kien thay doi operaion Combobox
        ' Group items are limited to names of 2 to 30 characters.
        prcLoadGroupItem("2", "30")
        ' Shipping items are filtered by the group item combo bound on the previous line.
        prcLoadShipping(cboGroupItem.SelectedValue())
        prcLoadChecksheet()

        cboSearchBy.SelectedIndex = 0
        cboShift.SelectedIndex = 0

        bload = True
        Call prcLoadMachine(cboFactory.SelectedValue, cboOperation.SelectedValue)
        Cursor.Current = Cursors.Default
    End Sub
#Region "Procedures"
    ' Escapes a value for use inside a quoted SQL literal
    Private Function fcnSqlText(ByVal value As Object) As String
        ' Nothing and DBNull become an empty string; otherwise each single quote is doubled, so
        ' O'Neil becomes O''Neil. The result is meant to sit between single quotes in the SQL
        ' text.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

    ' Loaf Factory 
    Private Sub prcLoadFactory()
        Dim dsTemp As New DataSet
        Dim strSQL As String
        Dim Errors As String
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Only active factories (STATUSFLAG '1'), sorted by name; no ALL row is added, so a
            ' factory is always selected.
            strSQL = "SELECT OID, FACODENAME AS NAME FROM MFACODE@hoyav3 WHERE STATUSFLAG='1' ORDER BY NAME "
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            cboFactory.DataSource = dsTemp.Tables(0)
            cboFactory.DisplayMember = "NAME"
            cboFactory.ValueMember = "OID"
            ' Selects the first factory, which the later loaders use in their facode filters. With
            ' no rows, this index is out of range and the message box below reports it.
            cboFactory.SelectedIndex = 0
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The inner exception's message is shown first, followed by the outer one.
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException.Message + "  " + ex.Message)
            Else
                MsgBox(ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists the distinct shipping items recorded for the selected factory, operation and group
    ''' item.
    ''' </summary>
    Private Sub prcLoadShipping(itemgroup As String)
        Dim dsTemp As New DataSet
        Dim strSQL As String

        Try
            Cursor.Current = Cursors.WaitCursor
            strSQL = " select distinct spitemoid AS OID,spitemname AS NAME From gdis.dpd_qc_info_cal_cpk_new "
            strSQL += " where facode='" & fcnSqlText(cboFactory.SelectedValue) & "' "
            'loc theo operation
            If cboOperation.SelectedValue <> "ALL" Then
                ' Operations 1500 and 1501 are stored under operation 1000 and told apart by
                ' parameter name. Selecting 1501 appends operationoid='1000' and stdparamname like
                ' 'KQC%'; selecting 1500 uses 'SP%' instead.
                If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1501" Then
                    strSQL += " and operationoid='1000' "
                    If cboOperation.SelectedValue = "1501" Then
                        strSQL += " and stdparamname like 'KQC%' "
                    End If
                    If cboOperation.SelectedValue = "1500" Then
                        strSQL += "  and stdparamname like 'SP%' "
                    End If
                Else
                    strSQL += " and operationoid='" & fcnSqlText(cboOperation.SelectedValue) & "' "
                End If
            End If
            'loc theo groupitem
            If cboGroupItem.SelectedValue <> "ALL" Then
                strSQL += " and groupitemoid='" & fcnSqlText(cboGroupItem.SelectedValue) & "' "
            End If
            strSQL += " ORDER BY spitemname"
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            'Thêm dong ALL sau đó bind gia tri cboquery

            Dim row As DataRow = dsTemp.Tables(0).NewRow
            ' The synthetic ALL row is inserted at index 0, so it is listed first. Other loaders
            ' test SelectedValue <> "ALL" to leave out the matching filter.
            row("OID") = "ALL"
            row("NAME") = "ALL"
            dsTemp.Tables(0).Rows.InsertAt(row, 0)
            cboShipping.DataSource = dsTemp.Tables(0)
            cboShipping.DisplayMember = "NAME"
            cboShipping.ValueMember = "OID"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When ck_all_operation is unchecked, only six operation OIDs are listed. ALL is prepended as
    ''' the first entry.
    ''' </summary>
    Private Sub prcLoadOperation()
        Dim dsTemp As New DataSet
        Dim strSQL As String
        Dim Errors As String
        Try
            Cursor.Current = Cursors.WaitCursor

            strSQL = "SELECT OID, ONAME AS NAME FROM MOPERATION@hoyav3 WHERE STATUSFLAG='1'"
            If ck_all_operation.Checked = False Then
                strSQL += " and OID in ('420','500','600','1000','1500','1501') "
            End If
            ' Sorting on TO_NUMBER orders OIDs numerically, so 420 comes before 1000, where a text
            ' sort would put 1000 first.
            strSQL += " ORDER BY TO_NUMBER(OID) "
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            Dim row As DataRow = dsTemp.Tables(0).NewRow
            row("OID") = "ALL"
            row("NAME") = "ALL"
            dsTemp.Tables(0).Rows.InsertAt(row, 0)
            cboOperation.DataSource = dsTemp.Tables(0)
            cboOperation.DisplayMember = "NAME"
            cboOperation.ValueMember = "OID"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' length1 and length2 go into the SQL unquoted as numbers. For example, ("2", "30") gives
    ''' length(groupitemname) between 2 and 30.
    ''' </summary>
    Private Sub prcLoadGroupItem(length1 As String, length2 As String)
        Dim sql1 As String = ""
        Dim dsTemp As New DataSet
        Dim strSQL As String
        Try
            Cursor.Current = Cursors.WaitCursor
            strSQL = " select distinct groupitemoid AS OID,groupitemname AS NAME From gdis.dpd_qc_info_cal_cpk_new "
            strSQL += " where facode='" & fcnSqlText(cboFactory.SelectedValue) & "' "
            If cboOperation.SelectedValue <> "ALL" Then
                sql1 = " and operationoid='" & fcnSqlText(cboOperation.SelectedValue) & "' "
            End If
            ' This check runs after the one above and replaces its filter, so 1500 or 1501 always
            ' queries operation 1000. There is no prefix filter here, unlike prcLoadShipping.
            If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1501" Then
                sql1 = " and operationoid='1000' "
            End If
            strSQL += sql1
            strSQL += " and length(groupitemname) between " & length1 & " and " & length2 & " ORDER BY groupitemname "
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            'Thêm dong ALL sau đó bind gia tri cboquery

            Dim row As DataRow = dsTemp.Tables(0).NewRow
            row("OID") = "ALL"
            row("NAME") = "ALL"
            dsTemp.Tables(0).Rows.InsertAt(row, 0)
            cboGroupItem.DataSource = dsTemp.Tables(0)
            cboGroupItem.DisplayMember = "NAME"
            cboGroupItem.ValueMember = "OID"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds an SQL IN-list fragment. A shipping item other than "0" returns just that value
    ''' quoted, for example A1 gives 'A1'. Group "0" returns the bare text 0. Otherwise it returns
    ''' the quoted OIDs of the group's active shipping items joined by commas, such as '11','12', or
    ''' an empty string when the group has none.
    ''' </summary>
    Private Function Func_GetSpItemByGrpItem(ByVal GroupItem As String, ByVal shippingitem As String) As String
        Dim strSQL As String
        Dim dsTemp As New DataSet
        Dim mStrItems As String
        Dim i, j As Integer
        mStrItems = ""
        Try
            If Not shippingitem = "0" Then
                Return "'" & fcnSqlText(shippingitem) & "'"
            End If
            If GroupItem = "0" Then
                mStrItems = "0"
            Else
                strSQL = "SELECT oid,nickname FROM MSHIPPINGITEM A WHERE A.GRP_OID = '" & fcnSqlText(GroupItem) & "' AND STATUSFLAG = 1"
                dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
                For i = 0 To dsTemp.Tables(0).Rows.Count - 1
                    If mStrItems = "" Then
                        mStrItems = "'" & fcnSqlText(dsTemp.Tables(0).Rows(i).Item("oid")) & "'"
                    Else
                        mStrItems = mStrItems & ",'" & fcnSqlText(dsTemp.Tables(0).Rows(i).Item("oid")) & "'"
                    End If
                Next
            End If
            Return mStrItems
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds its filters from the combos' current selections, without a date range. The result is
    ''' bound to cboChecksheet but not kept in dsCheckSheet.
    ''' </summary>
    Private Sub prcLoadChecksheet(ByVal strFactoryCode As String, ByVal GroupItem As String, ByVal strSippingCode As String, ByVal strOperationCode As String)
        Dim dsTemp As New DataSet
        Dim strSQL As String
        Dim sql1 As String = ""

        strSQL = " select distinct qcchecksheetname AS OID, qcchecksheetname AS NAME From gdis.dpd_qc_info_cal_cpk_new  "
        strSQL += " where facode='" & fcnSqlText(cboFactory.SelectedValue) & "' "
        If cboOperation.SelectedValue <> "ALL" Then
            sql1 = " and operationoid='" & fcnSqlText(cboOperation.SelectedValue) & "' "
        End If
        ' As in prcLoadGroupItem, 1500 and 1501 override the operation filter with 1000.
        If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1501" Then
            sql1 = " and operationoid='1000' "
        End If
        strSQL += sql1
        If cboGroupItem.SelectedValue <> "ALL" Then
            strSQL += " and groupitemoid='" & fcnSqlText(cboGroupItem.SelectedValue) & "' "
        End If
        If cboShipping.SelectedValue <> "ALL" Then
            strSQL += " and spitemoid='" & fcnSqlText(cboShipping.SelectedValue) & "' "
        End If
        strSQL += " ORDER BY qcchecksheetname "
        Try
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            'Thêm dong ALL sau đó bind gia tri cboquery

            Dim row As DataRow = dsTemp.Tables(0).NewRow
            row("OID") = "ALL"
            row("NAME") = "ALL"
            dsTemp.Tables(0).Rows.InsertAt(row, 0)

            cboChecksheet.DataSource = dsTemp.Tables(0)
            cboChecksheet.DisplayMember = "NAME"
            ' Name is used as both value and display text, so SelectedValue is the checksheet name
            ' itself.
            cboChecksheet.ValueMember = "NAME"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Lists the checksheets within the selected date range and filters, and keeps the result in
    ''' dsCheckSheet. Dates are written as unquoted yyyyMMdd numbers, and BETWEEN includes both
    ''' ends.
    ''' </summary>
    Private Sub prcLoadChecksheet()
        Dim dsTemp As New DataSet
        Dim strSQL As String

        Try
            strSQL = " select distinct qcchecksheetname AS OID, qcchecksheetname AS NAME From gdis.dpd_qc_info_cal_cpk_new  "
            If cboSearchBy.SelectedValue = "PD DATE" Then
                strSQL += " where pddate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
            Else
                strSQL += " where qcdate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
            End If
            strSQL += " and facode='" & fcnSqlText(cboFactory.SelectedValue) & "' "
            ' The 1500/1501 test comes first so those values never reach the generic operation
            ' filter.
            If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1501" Then
                strSQL += " and operationoid='1000' "
            ElseIf cboOperation.SelectedValue <> "ALL" Then
                strSQL += " and operationoid='" & fcnSqlText(cboOperation.SelectedValue) & "' "
            End If
            If cboGroupItem.SelectedValue <> "ALL" Then
                strSQL += " and groupitemoid='" & fcnSqlText(cboGroupItem.SelectedValue) & "' "
            End If
            If cboShipping.SelectedValue <> "ALL" Then
                strSQL += " and spitemoid='" & fcnSqlText(cboShipping.SelectedValue) & "' "
            End If
            strSQL += " ORDER BY qcchecksheetname "


            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            'Thêm dong ALL sau đó bind gia tri cboquery

            Dim row As DataRow = dsTemp.Tables(0).NewRow
            row("OID") = "ALL"
            row("NAME") = "ALL"
            dsTemp.Tables(0).Rows.InsertAt(row, 0)
            ' The whole DataSet, including the ALL row, is kept for use outside this method.
            dsCheckSheet = dsTemp
            cboChecksheet.DataSource = dsTemp.Tables(0)
            cboChecksheet.DisplayMember = "NAME"
            cboChecksheet.ValueMember = "NAME"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub
    ' Loaf NGType Code
    Private Sub prcLoadNGType(ByVal strFactoryCode As String, ByVal strOperationCode As String)
        ' Queries the active NG codes of a factory, joined to their NG type names through
        ' QCNGTYPEOID. An operation code of "0" leaves out the operation filter.
        Dim dsTemp As New DataSet
        Dim strSQL As String

        Try
            Cursor.Current = Cursors.WaitCursor
            strSQL = "SELECT A.OID, B.NGNAME AS NAME FROM MQCNG A, MQCNGTYPE B WHERE(A.QCNGTYPEOID = B.OID) AND A.STATUSFLAG = '1'" & "AND A.FACODE = '" & fcnSqlText(strFactoryCode) & "'"

            If Not strOperationCode = "0" Then
                strSQL &= " AND A.OPEROID='" & fcnSqlText(strOperationCode) & "'"
            End If
            strSQL = strSQL & " ORDER BY NAME"
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    'Load tu bang tu thiet bi
    Private Sub prcLoadMachine(ByVal strFactoryCode As String, ByVal strOperationCode As String)
        ' The radio buttons choose the source table. PD machines come from MMACHINE and QC
        ' machines from MQCMACHINE; both are limited to active rows of the given factory.
        Dim dsTemp As DataSet = New DataSet
        Dim strSQL As String
        Try
            Cursor.Current = Cursors.WaitCursor
            If rdbPDMachine.Checked Then
                strSQL = "SELECT A.OID, A.MACHINENO AS NAME FROM MMACHINE@hoyav3 A WHERE STATUSFLAG='1' AND A.FACODE='" & fcnSqlText(strFactoryCode) & "' "
                ' PD machines are filtered by factory and, unless the operation is "ALL" or "0", by
                ' operation. QC machines below are filtered by factory only.
                If strOperationCode <> "ALL" And strOperationCode <> "0" Then
                    strSQL &= " AND A.OPERATIONOID='" & fcnSqlText(strOperationCode) & "' "
                End If
                strSQL &= " ORDER BY NAME"
            ElseIf rdbQCMachine.Checked Then
                strSQL = "SELECT OID, NAME FROM MQCMACHINE@hoyav3 WHERE FACODE='" & fcnSqlText(strFactoryCode) & "' AND STATUSFLAG='1' ORDER BY NAME"
            End If
            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            ' No ALL row is added here; checked items carry the machine OID as their value.
            cklMachine.DataSource = dsTemp.Tables(0)
            cklMachine.DisplayMember = "NAME"
            cklMachine.ValueMember = "OID"
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' Load Parameter Valuse code ???
    Private Sub prcLoadParameter_new()
        ' Lists the distinct parameter names within the selected dates and filters, and binds them
        ' to cklParameter.
        Dim strSQL As String
        Dim sqladd As String = ""
        Dim dsTemp As New DataSet
        Try
            ' Names are upper-cased and each double space is replaced by one, so "ab  cd" and "AB
            ' CD" merge into one entry.
            strSQL = " select distinct upper(replace(stdparamname,'  ',' '))  AS NAME, stdparamnickname AS nickname From gdis.dpd_qc_info_cal_cpk_new  "
            If cboSearchBy.Text = "PD DATE" Then
                ' This branch reads cboSearchBy.Text, while prcLoadChecksheet tests SelectedValue.
                strSQL += " where pddate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
            Else
                strSQL += " where qcdate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
            End If
            strSQL += " and facode='" & fcnSqlText(cboFactory.SelectedValue) & "' "
            If cboOperation.SelectedValue <> "ALL" Then
                sqladd = " and operationoid='" & fcnSqlText(cboOperation.SelectedValue) & "' "
                ' Each later check replaces sqladd. Operation 1000 is narrowed to 'CSCL%' names,
                ' 1501 to 'KQC%' and 1500 to 'SP%', all under operationoid 1000.
                If cboOperation.SelectedValue = "1000" Then
                    sqladd = " and operationoid='1000' and stdparamname like 'CSCL%' "
                End If
                If cboOperation.SelectedValue = "1501" Then
                    sqladd = " and operationoid='1000' and stdparamname like 'KQC%' "
                End If
                If cboOperation.SelectedValue = "1500" Then
                    sqladd = " and operationoid='1000' and stdparamname like 'SP%' "
                End If
                strSQL += sqladd
            End If
            ' Applies only when the ALL operation is chosen; it limits the list to operations 600
            ' and 1000 with CSCL or 2P names.
            If cboOperation.Text = "ALL" And ck_2p_fcl.Checked = True Then
                sqladd = " and operationoid in ('600', '1000') and ( stdparamname like 'CSCL%' or stdparamname like '2P%' )  "
                strSQL += sqladd
            End If
            If cboGroupItem.SelectedValue <> "ALL" Then
                strSQL += " and groupitemoid='" & fcnSqlText(cboGroupItem.SelectedValue) & "' "
            End If
            If cboChecksheet.SelectedValue <> "ALL" Then
                ' The check uses SelectedValue and the filter uses Text; since the checksheet
                ' combo's ValueMember is NAME, both hold the checksheet name.
                strSQL += " and qcchecksheetname='" & fcnSqlText(cboChecksheet.Text) & "' "
            End If
            strSQL += " ORDER BY NAME "

            dsTemp = objDAL.fcnExecQuery(strSQL, "tbl")
            With cklParameter
                ' Value and display are both the normalized name, so checked parameters hold the
                ' text shown in the list.
                .DataSource = dsTemp.Tables(0)
                .DisplayMember = "NAME"
                .ValueMember = "NAME"
            End With
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub


#End Region
End Class
