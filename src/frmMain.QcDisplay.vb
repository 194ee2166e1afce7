' Builds and runs a QC report query when the QC button is clicked, then shows the result in a
' grid. The handler first checks the date range and the operation choice. It then reads a CPK
' table to find which parameter nicknames occur in the range, and turns each nickname into pivot
' columns: a CASE expression in a middle select and a SUM or MAX aggregate in the outer select.
' One of five query shapes is picked from the operation and the 2P checkbox, and all of them share
' the fcnFilter clause and the source table chosen at the start. After binding, parameter columns
' that are null on every row are hidden, and export is turned off for very wide results.
Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Collections

Imports System.Linq

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub btnQC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQC.Click

		' Dates become yyyyMMdd integers, so plain numeric comparison follows calendar order
		' (eight digits: year, month, day).
		Dim numfrom As Integer = Convert.ToInt32(dtFromDate.Value.ToString("yyyyMMdd"))
		' The To date moved back ten days; the check below rejects a From date earlier than this.
		' For example, a To date on day 20 gives day 10, so From on day 10 passes and From on day
		' 9 is refused.
		Dim numto As Integer = Convert.ToInt32(dtTodate.Value.AddDays(-10).ToString("yyyyMMdd"))

		' Cut-off thirty days before today; a From date older than this is refused below.
		Dim numfrom30 As Integer = Convert.ToInt32(DateTime.Now.AddDays(-30).ToString("yyyyMMdd"))

		Dim blnExist As Boolean

		Dim strGetColumn, strGetColumnData As String

		' Source table for the raw rows. Operation 1000 reads the fcl table and every other
		' selection, ALL included, reads gdis.dpd_qc_info_new. The padding spaces matter because
		' the name is pasted straight into FROM clauses.
		strGetColumn = " dpd_qc_info_fcl@hoyav3 "
		If cboOperation.SelectedValue <> "1000" Then
			strGetColumn = " gdis.dpd_qc_info_new "
		End If

		If numfrom30 > numfrom Then

			MessageBox.Show(" du lieu chi luu khoang 30 ngay de judgment!!")
			Exit Sub
		End If


		If numto > numfrom Then
			MessageBox.Show("Chi nen xem trong 10 ngay!!")
			Exit Sub
		End If

		' ALL is accepted only with ck_2p_fcl ticked, because that is the only query shape built
		' for ALL.
		If cboOperation.SelectedValue = "ALL" And ck_2p_fcl.Checked = False Then
			MessageBox.Show(" Chon Bo phan!!")
			Exit Sub
		End If

		Dim dsCPK As New DataSet
		Dim ds1 As New DataSet

		Dim dt1 As New DataTable
		Dim strType As String
		Dim strName, strValue As String
		Dim Num_row_pumper As Integer
		Dim strStdParamNickName_cpk As String
		Dim strSearchbyDate As String
		Dim ArrayItemCheckSheet As New ArrayList()
		Dim xx As String

		' The loading form stays open for the whole query; it is closed after the Try block, so it
		' also closes when an exception is caught.
		Dim mywait As New Loading
		mywait.Show()
		Try
			Cursor.Current = Cursors.WaitCursor

			Dim strFilter As String
			' The returned text is appended right after the table alias "A" in every query shape,
			' so it must be empty or a clause valid in that spot.
			strFilter = fcnFilter()

			Dim strGetSTD_cpk As String
			Dim iCountRowDate As Integer
			Dim aColData As DataColumn

			Dim strDateCondition, strColPumperData, strPumperDataPivot, strColData, strColCriteria2, strColCriteriaValue_1k As String
			strGetSTD_cpk = ""
			' The CPK table is used only to learn which parameters exist in the range and how each
			' is displayed; DISTINCT covers three columns, so one nickname can come back more than
			' once.
			strGetSTD_cpk = " SELECT DISTINCT displaytype, stdparamnickname,qcchecksheetname from gdis.dpd_qc_info_cal_cpk_new "
			' PD DATE filters on pddate and any other choice filters on qcdate; the dates are
			' inlined as bare numbers.
			If cboSearchBy.Text = "PD DATE" Then
				strGetSTD_cpk = strGetSTD_cpk & " where pddate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
			Else
				strGetSTD_cpk = strGetSTD_cpk & " where qcdate between " & dtFromDate.Value.ToString("yyyyMMdd") & " and " & dtTodate.Value.ToString("yyyyMMdd")
			End If

			' Single quotes are doubled so a selected value cannot end the SQL string literal
			' early.
			strGetSTD_cpk = strGetSTD_cpk & " and facode='" & Convert.ToString(cboFactory.SelectedValue).Replace("'", "''") & "' "

			If cboOperation.SelectedValue <> "ALL" Then

				' The default filter is the operation id itself. The values 1000, 1501 and 1500
				' all map to operationoid 1000 and differ only by the stdparamname prefix: CSCL,
				' KQC or SP.
				strColCriteriaValue_1k = " and operationoid='" & Convert.ToString(cboOperation.SelectedValue).Replace("'", "''") & "' "
				If cboOperation.SelectedValue = "1000" Then strColCriteriaValue_1k = " and operationoid='1000' and stdparamname like 'CSCL%' "
				If cboOperation.SelectedValue = "1501" Then strColCriteriaValue_1k = " and operationoid='1000' and stdparamname like 'KQC%' "
				If (cboOperation.SelectedValue = "1500") Then strColCriteriaValue_1k = " and operationoid='1000' and stdparamname like 'SP%' "
				strGetSTD_cpk = strGetSTD_cpk & strColCriteriaValue_1k

			End If
			' Uses Text rather than SelectedValue. ALL with the checkbox limits the parameters to
			' operations 600 and 1000 with CSCL or 2P names.
			If (cboOperation.Text = "ALL") = True And ck_2p_fcl.Checked = True Then
				strColCriteriaValue_1k = " and operationoid in ('600', '1000') and ( stdparamname like 'CSCL%' or stdparamname like '2P%'  ) "
				strGetSTD_cpk = strGetSTD_cpk & strColCriteriaValue_1k

			End If
			If (cboGroupItem.SelectedValue <> "ALL") Then strGetSTD_cpk = strGetSTD_cpk & " and groupitemoid='" & Convert.ToString(cboGroupItem.SelectedValue).Replace("'", "''") & "' "
			If (cboShipping.SelectedValue <> "ALL") Then strGetSTD_cpk = strGetSTD_cpk & " and spitemoid='" & Convert.ToString(cboShipping.SelectedValue).Replace("'", "''") & "' "
			If (cboChecksheet.SelectedValue <> "ALL") Then strGetSTD_cpk = strGetSTD_cpk & " and qcchecksheetname='" & cboChecksheet.Text.Replace("'", "''") & "' "
			' This ordering fixes the left-to-right order of the pivot columns, since they are
			' generated in the order rows are kept below.
			strGetSTD_cpk = strGetSTD_cpk & " ORDER BY qcchecksheetname, stdparamnickname "

			dsCPK = objDAL.fcnExecQuery(strGetSTD_cpk, "tbl")

			If ArrayItemCheckSheet.Count > 0 Then ArrayItemCheckSheet.Clear()
			iCountRowDate = 0

			strStdParamNickName_cpk = ""
			' A row is kept only when checkExist returns False for its nickname against the rows
			' kept so far, so later rows with a nickname already seen are skipped.
			For Each dtRow As DataRow In dsCPK.Tables(0).Rows
				If checkExist(dtRow("STDPARAMNICKNAME"), ArrayItemCheckSheet, iCountRowDate) = False Then

					ArrayItemCheckSheet.Add(dtRow)
					If strStdParamNickName_cpk = "" Then
						xx = "'" & dtRow("STDPARAMNICKNAME") & "'"
					Else
						xx = xx & ",'" & xx & "'"
					End If

				End If

			Next

			'----- DYNAMIC COLUMN BOTH RAW DATA AND CPK
			Dim strUserDefinedColumnList As String
			Dim strCss As String
			strColCriteria2 = ""
			strUserDefinedColumnList = ""
			Dim strType1 As String

			' Two fragments are built per kept parameter. The middle-select CASE gives a column
			' that holds the value only on rows for that parameter, and the outer aggregate folds
			' those rows into one record row. For a numeric parameter P1 with display index 1,
			' this gives the inner text CASE upper(STDPARAMNICKNAME) WHEN 'P1' THEN PARAMVALUE
			' ELSE null END AS "P1" and the outer text SUM(CONVERT_NUMERIC("P1")) AS "P1".
			For i As Integer = 0 To ArrayItemCheckSheet.Count - 1
				' Names are upper-cased to match upper(STDPARAMNICKNAME) in the CASE. Chr(34)
				' makes them quoted identifiers, so spaces and the " Co" suffix are allowed and
				' the exact text becomes the grid column key.
				strName = UCase(ArrayItemCheckSheet.Item(i).Item("STDPARAMNICKNAME").ToString.Trim())
				strType1 = UCase(ArrayItemCheckSheet.Item(i).Item("DISPLAYTYPE").ToString.Trim())
				' Display index 2 gives one " Co" column holding CORRELATIONVALUE, or PARAMVALUE
				' when that is null (the DECODE). Index 0 gives both a plain PARAMVALUE column and
				' a " Co" CORRELATIONVALUE column. Any other index gives the plain column only.
				If optDisplay.CheckedIndex = 2 Then
					' NUMERICTEXTBOX parameters are summed after CONVERT_NUMERIC and all others
					' take MAX of the text. Both aggregates skip the nulls the CASE gives for
					' other parameters' rows.
					If strType1 = "NUMERICTEXTBOX" Then
						strColCriteria2 = strColCriteria2 & ", SUM(CONVERT_NUMERIC(" & Chr(34) & strName & " Co" & Chr(34) & ")) AS " & Chr(34) & strName & " Co" & Chr(34)
					Else
						strColCriteria2 = strColCriteria2 & ", MAX(to_char(" & Chr(34) & strName & " Co" & Chr(34) & ")) AS " & Chr(34) & strName & " Co" & Chr(34)
					End If
					strUserDefinedColumnList = strUserDefinedColumnList & ", CASE  upper(STDPARAMNICKNAME) WHEN '" & strName & "' THEN DECODE(CORRELATIONVALUE,NULL,PARAMVALUE,CORRELATIONVALUE) ELSE null END AS " & Chr(34) & strName & " Co" & Chr(34)

				ElseIf optDisplay.CheckedIndex = 0 Then
					If strType1 = "NUMERICTEXTBOX" Then
						strColCriteria2 = strColCriteria2 & ", SUM(CONVERT_NUMERIC(" & Chr(34) & strName & Chr(34) & ")) AS " & Chr(34) & strName & Chr(34)
						strColCriteria2 = strColCriteria2 & ", SUM(CONVERT_NUMERIC(" & Chr(34) & strName & " Co" & Chr(34) & ")) AS " & Chr(34) & strName & " Co" & Chr(34)
					Else
						strColCriteria2 = strColCriteria2 & ", MAX(to_char(" & Chr(34) & strName & Chr(34) & ")) AS " & Chr(34) & strName & Chr(34)
						strColCriteria2 = strColCriteria2 & ", MAX(to_char(" & Chr(34) & strName & " Co" & Chr(34) & ")) AS " & Chr(34) & strName & " Co" & Chr(34)
					End If
					strUserDefinedColumnList = strUserDefinedColumnList & ", CASE  upper(STDPARAMNICKNAME) WHEN '" & strName & "' THEN PARAMVALUE ELSE null END AS " & Chr(34) & strName & Chr(34)
					strUserDefinedColumnList = strUserDefinedColumnList & ", CASE  upper(STDPARAMNICKNAME) WHEN '" & strName & "' THEN CORRELATIONVALUE ELSE null END AS " & Chr(34) & strName & " Co" & Chr(34)

				Else
					If strType1 = "NUMERICTEXTBOX" Then
						strColCriteria2 = strColCriteria2 & ", SUM(CONVERT_NUMERIC(" & Chr(34) & strName & Chr(34) & ")) AS " & Chr(34) & strName & Chr(34)
					Else
						strColCriteria2 = strColCriteria2 & ", MAX(to_char(" & Chr(34) & strName & Chr(34) & ")) AS " & Chr(34) & strName & Chr(34)
					End If
					strUserDefinedColumnList = strUserDefinedColumnList & ", CASE  upper(STDPARAMNICKNAME) WHEN '" & strName & "' THEN PARAMVALUE ELSE null END AS " & Chr(34) & strName & Chr(34)

				End If

			Next

			' This branch covers any specific operation other than 410, 420, 100, 500 and 1000.
			' Since 1500 and 1501 are not excluded here, they take this branch, and of the three
			' values tested in the next branch only 1000 reaches it. The query has three levels:
			' raw filtered rows, then the pivot CASE columns, then grouping.
			If (cboOperation.SelectedValue <> "410") And (cboOperation.SelectedValue <> "420") And (cboOperation.SelectedValue <> "100") And (cboOperation.SelectedValue <> "500") And (cboOperation.SelectedValue <> "1000") And cboOperation.Text <> "ALL" Then

				strCss = " SELECT B.SlipNo,B.pddate,B.pdshift,B.qcdate,B.qcshift, B.pdmachineno,B.qcmachineno,B.diskno ,b.SPITEMNAME "
				strCss = strCss & strColCriteria2
				strCss = strCss & " ,B.diskjudge,B.judgment,"
				strCss = strCss & " B.qcround,B.QCCHECKSHEETNAME, b.OPERATIONNAME as OPERATIONNAME,"
				strCss = strCss & "b.LASTUPDATE "

                ' The middle select B passes the record keys through and adds the CASE columns
                ' from strUserDefinedColumnList.
                strCss &= " FROM " & _
                                  " ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
                                "A.SlipNo,A.pditemname,"
				strCss = strCss & "A.qcround,A.qcdate,A.qcshift,A.qcmachineno,"
				strCss = strCss & "A.pddate, A.pdshift, "
				strCss = strCss & "A.pdmachineno,A.diskjudge,A.judgment, A.diskno, "
				strCss = strCss & "a.LASTUPDATE"
				strCss = strCss & strUserDefinedColumnList

				strCss = strCss & " FROM ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
							"A.SlipNo,A.pditemname,A.qcround,"
				strCss = strCss & "A.qcdate,A.qcshift,A.qcmachineno,A.pddate,A.pdshift, "
				strCss = strCss & " A.pdmachineno,A.diskjudge,A.judgment,A.diskno, "
				' One pass of replace turns each pair of spaces into one, so a run of four spaces
				' becomes two; the CASE above compares against this cleaned name.
				strCss = strCss & "replace(a.stdparamnickname,'  ',' ') as stdparamnickname, "

				strCss = strCss & "A.PARAMVALUE, A.CORRELATIONVALUE, "
				' LASTUPDATE becomes text in a 12-hour format with AM/PM at the innermost level,
				' so it groups and displays as that string.
				strCss = strCss & "to_char(a.LASTUPDATE,'YYYYMMDD HH:MI AM') as LASTUPDATE "

				strCss = strCss & "FROM " & strGetColumn & " A " & strFilter & ") A "

				strCss = strCss & " ) B "

                ' Every non-pivot column is a group key, so the output has one row per distinct
                ' slip, round, date, shift, machine, disk and judgment combination.
                strCss &= " Group by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.SlipNo,B.pditemname,B.qcround," & _
                            "B.qcdate,B.qcshift,B.qcmachineno,B.pddate,B.pdshift,B.pdmachineno,B.diskjudge,B.judgment,B.diskno, "

				' Unqualified, this refers to B's text LASTUPDATE column.
				strCss = strCss & " LASTUPDATE "
                
                strCss &= " order by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.PDDATE, B.PDSHIFT," & _
                    "B.SlipNo, b.DISKNO,b.qcround "

			ElseIf (cboOperation.SelectedValue = "1000") Or (cboOperation.SelectedValue = "1500") Or (cboOperation.SelectedValue = "1501") Then
				' Operation 1000 shape: like the first shape but carrying operationoid through and
				' grouping by it.
				strCss = " SELECT B.SlipNo,B.pddate,B.pdshift,B.qcdate,B.qcshift, B.pdmachineno,B.qcmachineno,B.diskno ,b.SPITEMNAME "
				strCss = strCss & strColCriteria2
				strCss = strCss & " ,B.diskjudge,B.judgment, B.qcround,B.QCCHECKSHEETNAME,b.OPERATIONNAME,"
				strCss = strCss & " b.LASTUPDATE  "
                strCss &= " FROM " & _
                    " ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME,a.operationoid," & _
                    "  A.SlipNo,A.qcround,A.qcdate,A.qcshift,A.qcmachineno," & _
                    " A.pddate,A.pdshift, A.pdmachineno,A.diskjudge,A.judgment, A.diskno,"
				strCss = strCss & " a.LASTUPDATE "

				' only 1000
				strCss = strCss & strUserDefinedColumnList
                strCss &= " FROM ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME,a.operationoid, " & _
                           " A.SlipNo,A.qcround,A.qcdate,A.qcshift,A.qcmachineno," & _
                           " A.pddate,A.pdshift,A.pdtime, A.pdmachineno," & _
                           " A.diskjudge,A.judgment,A.diskno," & _
                           " replace(a.stdparamnickname,'  ',' ') as stdparamnickname," & _
                          " A.PARAMVALUE, A.CORRELATIONVALUE," & _
                          " to_char(a.LASTUPDATE,'YYYYMMDD HH:MI AM') as LASTUPDATE"
				strCss = strCss & " from " & strGetColumn & "  A " & strFilter & ") A "

				strCss = strCss & " ) B "
                strCss &= " Group by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME,b.operationoid,"

                strCss &= " B.SlipNo,B.qcround,B.qcdate,B.qcshift,B.qcmachineno," & _
                    " B.pddate,B.pdshift, B.pdmachineno,B.diskjudge," & _
                    " B.judgment,B.diskno,"
				strCss = strCss & " LASTUPDATE "

                strCss &= " order by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.PDDATE, B.PDSHIFT, " & _
                 "  B.SlipNo, b.DISKNO,b.qcround "

			ElseIf (cboOperation.SelectedValue = "ALL") And ck_2p_fcl.Checked = True Then
				' ALL with the checkbox uses the same shape as 1000. Grouping by operationoid
				' keeps rows of operations 600 and 1000 in separate output rows even when other
				' keys match.
				strCss = " SELECT B.SlipNo,B.pddate,B.pdshift,B.qcdate,B.qcshift, B.pdmachineno,B.qcmachineno,B.diskno ,b.SPITEMNAME "
				strCss = strCss & strColCriteria2
				strCss = strCss & " ,B.diskjudge,B.judgment, B.qcround,B.QCCHECKSHEETNAME,b.OPERATIONNAME,"
				strCss = strCss & " b.LASTUPDATE  "

				strCss = strCss & " FROM " & " ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME,a.operationoid," & _
						 "  A.SlipNo,A.qcround,A.qcdate,A.qcshift,A.qcmachineno,"

				strCss = strCss & " A.pddate,A.pdshift, A.pdmachineno,A.diskjudge,A.judgment, A.diskno,"
				strCss = strCss & " a.LASTUPDATE "

				strCss = strCss & strUserDefinedColumnList

				strCss = strCss & " FROM ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME,a.operationoid, " & _
							" A.SlipNo,A.qcround,A.qcdate,A.qcshift,A.qcmachineno," & _
							" A.pddate,A.pdshift,A.pdtime, A.pdmachineno," & _
							" A.diskjudge,A.judgment,A.diskno," & _
							" replace(a.stdparamnickname,'  ',' ') as stdparamnickname," & _
						   " A.PARAMVALUE, A.CORRELATIONVALUE," & _
						   " to_char(a.LASTUPDATE,'YYYYMMDD HH:MI AM') as LASTUPDATE"
				strCss = strCss & " from " & strGetColumn & "  A " & strFilter & ") A "

				strCss = strCss & " ) B "


                strCss &= " Group by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME,b.operationoid,"

                strCss &= " B.SlipNo,B.qcround,B.qcdate,B.qcshift,B.qcmachineno," & _
                    " B.pddate,B.pdshift, B.pdmachineno,B.diskjudge," & _
                    " B.judgment,B.diskno,"
				strCss = strCss & " LASTUPDATE "
                strCss &= " order by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.PDDATE, B.PDSHIFT, " & _
                  "  B.SlipNo, b.DISKNO,b.qcround "

			ElseIf (cboOperation.SelectedValue = "410") Or (cboOperation.SelectedValue = "420") Then

				' Operations 410 and 420 add spindleno to the select and the grouping, so records
				' split per spindle.
				strCss = " SELECT B.SlipNo,B.spindleno, B.diskno,B.pddate,B.pdshift,B.qcdate,B.qcshift, B.pdmachineno,B.qcmachineno, b.SPITEMNAME "
				strCss = strCss & strColCriteria2
				strCss = strCss & ",B.diskjudge,B.judgment,B.qcround,B.QCCHECKSHEETNAME,b.OPERATIONNAME,"
				strCss = strCss & "b.LASTUPDATE "

                strCss &= " FROM " & _
                         " ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
                          "A.SlipNo,a.spindleno,A.qcround,A.qcdate,A.qcshift,A.qcmachineno," & _
                      " A.pddate,A.pdshift, A.pdmachineno,A.diskjudge,A.judgment, "
				strCss = strCss & "A.diskno,"
				strCss = strCss & "a.LASTUPDATE "

				strCss = strCss & strUserDefinedColumnList
                strCss &= " FROM ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
             "A.SlipNo,a.spindleno,"
				strCss = strCss & " A.qcround,A.qcdate,A.qcshift,A.qcmachineno,"
				strCss = strCss & " A.pddate,A.pdshift, A.pdmachineno,A.diskjudge,A.judgment,A.diskno,"
				strCss = strCss & "replace(a.stdparamnickname,'  ',' ') as stdparamnickname,"
                strCss &= " A.PARAMVALUE,A.CORRELATIONVALUE," & _
                " to_char(a.LASTUPDATE,'YYYYMMDD HH:MI AM') as LASTUPDATE "

				strCss = strCss & " FROM " & strGetColumn & " A " & strFilter & ") A "

				strCss = strCss & " ) B "
                strCss &= " Group by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.SlipNo,B.spindleno," & _
                    "B.qcround,B.qcdate,B.qcshift,B.qcmachineno,B.pddate,B.pdshift," & _
                " B.pdmachineno,B.diskjudge,B.judgment,B.diskno," & _
                "LASTUPDATE "
                strCss &= " order by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.PDDATE, B.PDSHIFT," & _
                " B.SlipNo, b.DISKNO,b.qcround "

			Else

				' Reached by operations 100 and 500, because ALL without the checkbox is stopped
				' earlier. It has the same spindleno shape as 410/420; operationoid is selected at
				' the innermost level but not grouped.
				strCss = " SELECT B.SlipNo,B.spindleno, B.diskno,B.pddate,B.pdshift,B.qcdate,B.qcshift, B.pdmachineno,B.qcmachineno, b.SPITEMNAME "
				strCss = strCss & strColCriteria2
				strCss = strCss & ",B.diskjudge,B.judgment, B.qcround,B.QCCHECKSHEETNAME,b.OPERATIONNAME,"
				strCss = strCss & " b.LASTUPDATE "

				strCss = strCss & " FROM " & " ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
								 "A.SlipNo,a.spindleno,"
				strCss = strCss & " A.qcround,A.qcdate,A.qcshift,A.qcmachineno, A.pddate,A.pdshift,"
				strCss = strCss & " A.pdmachineno,A.diskjudge,A.judgment, A.diskno, "
				strCss = strCss & "a.LASTUPDATE "
				strCss = strCss & strUserDefinedColumnList
				strCss = strCss & " FROM ( SELECT a.SPITEMNAME,A.QCCHECKSHEETNAME,A.OPERATIONNAME, " & _
						 "A.SlipNo,a.spindleno,"
				strCss = strCss & " A.qcround,A.qcdate,A.qcshift,A.qcmachineno,"
				strCss = strCss & " A.pddate,A.pdshift,  A.pdmachineno,A.diskjudge,A.judgment,A.diskno,"
				strCss = strCss & "replace(a.stdparamnickname,'  ',' ') as stdparamnickname,"
				strCss = strCss & "A.PARAMVALUE,A.CORRELATIONVALUE,"
				strCss = strCss & "a.operationoid,"
				strCss = strCss & "to_char(a.LASTUPDATE,'YYYYMMDD HH:MI AM') as LASTUPDATE "
				strCss = strCss & " FROM " & strGetColumn & " A " & strFilter & ") A "

				strCss = strCss & " ) B "
                strCss &= " Group by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.SlipNo,B.spindleno," & _
                    "B.qcround,B.qcdate,B.qcshift,B.qcmachineno," & _
                    " B.pddate,B.pdshift,B.pdmachineno," & _
                    "B.diskjudge,B.judgment,B.diskno,  " & _
                    "LASTUPDATE  "
                strCss &= " order by b.SPITEMNAME,B.QCCHECKSHEETNAME,b.OPERATIONNAME, B.PDDATE, B.PDSHIFT, " & _
                    " B.SlipNo, b.DISKNO,b.qcround"

			End If

			' Runs the pivot query; its column set depends on the parameters found in the CPK
			' step.
			ds1 = objDAL.fcnExecQuery(strCss, "tbl")

			' Clearing DataSource first makes the grid drop the previous table before binding one
			' whose columns differ.
			ultGridData.DataSource = Nothing
			ultGridData.DataSource = ds1.Tables(0)

			Dim strCriteria As String
			Dim dtrCoNull(), dtrRawNull() As DataRow
			If (optDisplay.CheckedIndex = 2 Or optDisplay.CheckedIndex = 0) Then
				' A column is hidden when its null count equals this row count. On an empty result
				' 0 equals 0, so every parameter column checked is hidden.
				Num_row_pumper = ds1.Tables(0).Rows.Count
				With ds1.Tables(0)
					Dim iPumper, iDisplay, iCo As Integer
					Dim strPa As String

					For i As Integer = 0 To ArrayItemCheckSheet.Count - 1
						strPa = UCase(ArrayItemCheckSheet.Item(i).Item("STDPARAMNICKNAME").ToString.Trim())
						If optDisplay.CheckedIndex = 2 Then ' ** PARAMVALUE BY CORRELATIONVALUE
							' Brackets are required in DataTable.Select because the names contain
							' spaces.
							dtrCoNull = ds1.Tables(0).Select("[" & strPa & " Co] IS null")
						ElseIf optDisplay.CheckedIndex = 0 Then
							dtrCoNull = ds1.Tables(0).Select("[" & strPa & " Co] IS null")
							' dtrRawNull counts nulls in the plain column and hides the plain
							' column. dtrCoNull does the same for the " Co" column.
							dtrRawNull = ds1.Tables(0).Select("[" & strPa & "] IS null")
						Else
							dtrRawNull = ds1.Tables(0).Select("[" & strPa & "] IS null")
						End If

						If (dtrRawNull IsNot Nothing) Then
							If (dtrRawNull.Length = Num_row_pumper) Then
								' The column key must match the alias text built earlier exactly,
								' including the " Co" suffix.
								ultGridData.DisplayLayout.Bands(0).Columns(strPa).Hidden = True
							End If
						End If

						If (dtrCoNull IsNot Nothing) Then
							If (dtrCoNull.Length = Num_row_pumper) Then
								ultGridData.DisplayLayout.Bands(0).Columns(strPa & " Co").Hidden = True
							End If
						End If


					Next
				End With
			End If


			ultGridData.DataBind()
			' The title shows the version, the row count and the column count of the result.
			Me.Text = "[Desktop QC Output " & Version & " - Total record (QC Query) :" & ds1.Tables(0).Rows.Count.ToString() & " Total column: " & ds1.Tables(0).Columns.Count.ToString()

			If ultGridData.Rows.Count > 0 Then
                ' Export is disabled when the first row has more than 255 cells. With no rows, the
                ' button keeps whatever state it had before.
                If ultGridData.Rows(0).Cells.Count > 255 Then
                    btnExport.Enabled = False
                Else
                    btnExport.Enabled = True
                End If
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Any failure in building, running or binding is shown as a message; the loading form
            ' is still closed afterwards.
            MsgBox(ex.Message)
        End Try
        mywait.Close()

    End Sub

End Class
