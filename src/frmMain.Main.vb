Imports System.Data.OleDb
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Checksheet & UCL/LCL"
    Private Sub prcLoadParameter(ByVal strQCchecksheetOID As String, Optional ByVal Viewtype As Integer = 0)
        Dim ds As New DataSet
        Dim sql As String
        Try
            ' UPPER plus folding double spaces lets names that differ only by case or one doubled
            ' space merge under DISTINCT; a run of three spaces still leaves two.
            sql = " select distinct upper(replace(stdparamname,'  ',' '))  AS NAME, stdparamnickname AS nickname From gdis.dpd_qc_info_cal_cpk_new  "

            ' BETWEEN includes both ends, so the whole To day is covered.
            If cboSearchBy.Text = "PD DATE" Then
                sql += " where pddate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
            Else
                sql += " where qcdate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")

            End If

            ' Doubling quotes keeps a value containing an apostrophe inside its literal. The
            ' factory is always filtered; the other combos add a filter only when not "ALL".
            sql += " and facode='" + Replace(CStr(cboFactory.SelectedValue), "'", "''") + "' "

            If cboOperation.SelectedValue = "1500" Or cboOperation.SelectedValue = "1501" Then
                sql += " and operationoid='1000' "
            ElseIf cboOperation.SelectedValue <> "ALL" Then
                sql += " and operationoid='" + Replace(CStr(cboOperation.SelectedValue), "'", "''") + "' "
            End If

            If cboGroupItem.SelectedValue <> "ALL" Then
                sql += " and groupitemoid='" + Replace(CStr(cboGroupItem.SelectedValue), "'", "''") + "' "
            End If

            If cboShipping.SelectedValue <> "ALL" Then
                sql += " and spitemoid='" + Replace(CStr(cboShipping.SelectedValue), "'", "''") + "' "
            End If
            If cboChecksheet.SelectedValue <> "ALL" Then
                ' Matches by checksheet name, so the displayed text is used rather than the value.
                sql += " and qcchecksheetname='" + Replace(cboChecksheet.Text, "'", "''") + "' "
            End If
            sql += " ORDER BY NAME "

            ds = objDAL.fcnExecQuery(sql, "tbl")
            With cklParameter
                .DataSource = ds.Tables(0)
                .DisplayMember = "NAME"
                .ValueMember = "NAME"
            End With

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    Private Sub LoadParameter_QA(ByVal itemgroup_oid As String)
        Dim ds As New DataSet
        Dim sql As String
        Try
            ' All three columns come from reportparaname so this table has the same NAME and
            ' NICKNAME columns as the non-QA list.
            sql = " select distinct reportparaname as OID, reportparaname as name, reportparaname as nickname From dqajudgmentcondition@hoyav3 "
            ' Both "ALL" and "0" mean no item-group filter.
            If itemgroup_oid <> "ALL" And itemgroup_oid <> "0" Then
                sql += " where itemoid in ( "
                sql += " select oid from mshippingitem b where b.grp_oid='" + Replace(itemgroup_oid, "'", "''") + "' "
                sql += "  ) "
            End If
            sql += " ORDER BY reportparaname"
            ds = objDAL.fcnExecQuery(sql, "tbl")
            With cklParameter
                .DataSource = ds.Tables(0)
                .DisplayMember = "NAME"
                .ValueMember = "NAME"
            End With

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
#End Region

    Private Sub cboOperation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOperation.SelectedIndexChanged
        ' Dependent combos are reloaded only after loading finishes; the checkbox states below are
        ' updated every time.
        If bload = True Then
            prcLoadGroupItem("2", "30")
            prcLoadChecksheet(cboFactory.SelectedValue, cboGroupItem.SelectedValue, cboShipping.SelectedValue, cboOperation.SelectedValue)
            prcLoadMachine(cboFactory.SelectedValue, cboOperation.SelectedValue)
        End If
        Try
            If cboOperation.Text = "ALL" Then
                ck_2p_fcl.Enabled = True
            Else
                ck_2p_fcl.Enabled = False
            End If

            ' The QA parameter list applies only to operation "1000"; unchecking on any other
            ' operation stops cboChecksheet from loading the QA list.
            If cboOperation.SelectedValue = "1000" Then 'QA
                ck_param_QA.Enabled = True
            Else
                ck_param_QA.Enabled = False
                ck_param_QA.Checked = False
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cboShipping_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboShipping.SelectedIndexChanged
        Try
            prcLoadChecksheet(cboFactory.SelectedValue, cboGroupItem.SelectedValue, cboShipping.SelectedValue, cboOperation.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboChecksheet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChecksheet.SelectedIndexChanged
        If bload = True Then
            If ck_param_QA.Checked = True Then
                LoadParameter_QA(cboGroupItem.SelectedValue)
            Else
                prcLoadParameter_new()
            End If

        End If
    End Sub
    Private Sub cboJudgment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Function GetListSlipFromSlipFile(ByVal FilePath As String) As String

        Dim _ConnectionFile As OleDbConnection
        Try
            Dim _conn As String = ""
            Dim _adaGetData As OleDbDataAdapter
            Dim _dsGetData As DataSet
            Dim _FileExtend As String
            ' The text after the last dot decides, in any case: "a.b.xlsx" and "x.XLSX" take the
            ' Excel 12.0 branch; a name without a dot takes the Excel 8.0 branch.
            Dim _FileName() As String = Path.GetFileName(FilePath).Split("."c)

            If _FileName(_FileName.Length - 1).Trim.ToLower = "xlsx" Then
                _FileExtend = "Excel 12.0 Xml;HDR=Yes"
            Else
                _FileExtend = "Excel 8.0;HDR=Yes"
            End If

            ' HDR=Yes treats the first row as headers, so it is never read as a slip number.
            _conn = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & FilePath & ";Extended Properties=""" & _FileExtend & """;"
            _ConnectionFile = New OleDbConnection(_conn)
            If _ConnectionFile.State = ConnectionState.Open Then
                _ConnectionFile.Close()
            End If
            _ConnectionFile.Open()

            ' The sheet must be named Sheet1.
            _adaGetData = New OleDbDataAdapter("select * from [Sheet1$]", _ConnectionFile)
            _dsGetData = New DataSet
            _adaGetData.Fill(_dsGetData, "Sheet1")
            _adaGetData.Dispose()
            _ConnectionFile.Close()

            ' Builds a quoted, comma-separated list from the first column: rows "a1", blank, "b'2"
            ' give 'A1','B''2'. Blanks are skipped, duplicates kept, and an all-blank sheet
            ' returns an empty string.
            Dim _SlipNoList As String = String.Empty
            For Each _rowGetData As DataRow In _dsGetData.Tables("Sheet1").Rows
                If Not _rowGetData(0).ToString.Trim = String.Empty Then
                    If Not _SlipNoList = String.Empty Then
                        _SlipNoList += ",'" + _rowGetData(0).ToString.Replace("'", "''").ToUpper.Trim + "'"
                    Else
                        _SlipNoList = "'" + _rowGetData(0).ToString.Replace("'", "''").ToUpper.Trim + "'"
                    End If
                End If

            Next
            Return _SlipNoList
        Catch ex As Exception
            ' Errors go to the caller instead of being shown here.
            Throw ex
        Finally
            If _ConnectionFile IsNot Nothing Then _ConnectionFile.Close()
        End Try
    End Function

    <STAThread()> _
    Public Shared Sub Main()
        Dim _Dal As New clsDAL("ORACLE")
        Try
            ' Exits before any form is created when the Oracle configuration fails.
            If Not _Dal.IsCorrectConfiguration Then
                MsgBox("Cannot connect to Oracle Database!")
                Application.Exit()
                Exit Sub
            End If

            Dim _fMain As New frmMain
            _fMain.Show()
            Application.Run(_fMain)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Function checkExist(ByVal stdParamNickName As String, ByVal InList As ArrayList, ByRef Pos As Integer) As Boolean
        Dim i As Integer
        Dim r As DataRowView
        Dim j As Integer
        Dim bFound As Boolean = False
        Dim bChk As Boolean = False

        If cklParameter.CheckedItems.Count > 0 Then
            For i = 0 To cklParameter.CheckedItems.Count - 1
                r = cklParameter.CheckedItems(i)
                ' Relies on the bound table having a NICKNAME column, which both parameter loaders
                ' supply.
                If stdParamNickName.ToUpper = r("NICKNAME").ToString.ToUpper Then
                    bChk = True
                    For j = 0 To InList.Count - 1
                        If InList(j).item("STDPARAMNICKNAME").ToString.ToUpper = stdParamNickName.ToUpper Then
                            bFound = True
                            Pos = j
                            Return True
                        End If
                    Next
                End If
            Next
            ' If items are checked but none has this nickname, the result is True and Pos keeps
            ' its incoming value. False means the nickname is checked but absent from InList.
            If bChk Then
                Return False
            Else
                Return True
            End If
        Else
            ' With nothing checked, every nickname counts, matched case-insensitively against
            ' InList; Pos gets the first match.
            For j = 0 To InList.Count - 1
                If InList(j).item("STDPARAMNICKNAME").ToString.ToUpper = stdParamNickName.ToUpper Then
                    bFound = True
                    Pos = j
                    Return True
                End If
            Next
            Return False
        End If
    End Function
    Private Function IsCheckCorrelation() As Integer
    End Function
End Class
