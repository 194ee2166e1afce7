''' <summary>QC Display, QA Display and Exit.</summary>
<Collection("ui")>
Public Class QcTests
    ''' <summary>
    ''' One message per click: the first click gives only the age message even though its range is
    ''' also too long, then the range message, then the message for operation ALL on its own.
    ''' </summary>
    <Fact>
    Public Sub QC_Display_refuses_old_dates_long_ranges_and_operation_ALL_alone()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       ' The to date stays at today, so 31 days back is older than the thirty days
                       ' kept.
                       form.dtFromDate.Value = Date.Today.AddDays(-31)
                       form.btnQC.PerformClick()
                       ' Eleven days back passes the age check but spans more than ten days.
                       form.dtFromDate.Value = Date.Today.AddDays(-11)
                       form.btnQC.PerformClick()
                       ' Thirty days back and a range of ten days pass; operation ALL alone does not.
                       form.dtFromDate.Value = Date.Today.AddDays(-10)
                       form.btnQC.PerformClick()
                       Assert.Equal({" du lieu chi luu khoang 30 ngay de judgment!!", "Chi nen xem trong 10 ngay!!", " Chon Bo phan!!"}, dialogs.Messages)
                       ' None of the three clicks binds the grid.
                       Assert.Null(form.ultGridData.DataSource)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Display_options_give_plain_Co_or_both_columns_and_hide_empty_ones()
        ' Intersect keeps only these six from the grid's shown columns, in the grid's order: each
        ' nickname gives a plain column and one ending in " Co".
        Dim parameters = {"COLOR", "COLOR Co", "EMPTY", "EMPTY Co", "WIDTH", "WIDTH Co"}
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       Assert.Equal({"T-SLIP1", "T-SLIP2"}, Slips(form))
                       ' By default both kinds of column show, but EMPTY, whose only record has no
                       ' value, stays hidden, and so does COLOR Co.
                       Assert.Equal({"COLOR", "WIDTH", "WIDTH Co"}, Shown(form.ultGridData).Intersect(parameters))
                       ' The title counts two records, one row for each of T-SLIP1 and T-SLIP2.
                       Assert.Equal("[Desktop QC Output 11-12-2015 - Total record (QC Query) :2 Total column: 21", form.Text)
                       Assert.True(form.btnExport.Enabled)
                       form.optDisplay.CheckedIndex = 1
                       ' Slips is called again only to press QC Display under the new option; its
                       ' result is not needed.
                       Slips(form)
                       Assert.Equal({"COLOR", "EMPTY", "WIDTH"}, Shown(form.ultGridData).Intersect(parameters))
                       form.optDisplay.CheckedIndex = 2
                       Slips(form)
                       ' Option 2 keeps only the Co columns, whereas option 1 showed EMPTY even
                       ' though it has no value.
                       Assert.Equal({"COLOR Co", "WIDTH Co"}, Shown(form.ultGridData).Intersect(parameters))
                       Dim table = CType(form.ultGridData.DataSource, DataTable)
                       ' WIDTH Co holds T-SLIP1's correlation 1.4, while COLOR Co holds the text
                       ' value BLUE.
                       Assert.Equal({"BLUE", "1.4"}, {table.Rows(0)("COLOR Co").ToString(), table.Rows(0)("WIDTH Co").ToString()})
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Each filter is set on top of the previous ones, so every expected slip reflects all the
    ''' filters still in force.
    ''' </summary>
    <Fact>
    Public Sub Slips_dates_shift_judgment_parameters_and_checksheet_narrow_the_records()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       ' With the file box unticked, the slip numbers come from the text box.
                       ' T-SLIP9 has no records.
                       form.chkFromFile.Checked = False
                       form.txtSlipNo.Text = "T-SLIP2,T-SLIP9"
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       form.txtSlipNo.Text = ""
                       ' Searching by PD date, NIGHT leaves T-SLIP2, the only record made on a
                       ' night shift.
                       form.cboShift.Text = "NIGHT"
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       ' By QC date, DAY leaves T-SLIP1. Qc gives each record the same PD and QC
                       ' shift.
                       form.cboSearchBy.Text = "QC DATE"
                       form.cboShift.Text = "DAY"
                       Assert.Equal({"T-SLIP1"}, Slips(form))
                       form.cboShift.Text = "ALL"
                       ' T-SLIP2 is the only record judged NG.
                       form.rd_NG.Checked = True
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       form.rd_ng_OK.Checked = True
                       ' COLOR appears only on T-SLIP1, so ticking it narrows the records to that
                       ' slip.
                       form.cklParameter.SetItemChecked(Items(form.cklParameter).IndexOf("COLOR"), True)
                       Assert.Equal({"T-SLIP1"}, Slips(form))
                       Choose(form.cboChecksheet, "T CHECK 600B")
                       ' T-SLIP2 is the only slip recorded on T CHECK 600B.
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       Assert.Empty(dialogs.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Each_operation_reads_its_source_and_columns()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       ' TestData moved operation 1000's rows to dpd_qc_info_fcl, so finding
                       ' T-SLIP3 shows that this table is read.
                       Choose(form.cboOperation, "1000")
                       Assert.Equal({"T-SLIP3"}, Slips(form))
                       Assert.Contains("THICK", Shown(form.ultGridData))
                       Assert.DoesNotContain("GLOSS", Shown(form.ultGridData))
                       Choose(form.cboOperation, "420")
                       Assert.Equal({"T-SLIP4"}, Slips(form))
                       Dim table = CType(form.ultGridData.DataSource, DataTable)
                       ' Operation 420 gives one row per spindle: T-SLIP4's two records on
                       ' spindles 1 and 2 stay separate rows.
                       Assert.Equal({"1", "2"}, table.Rows.Cast(Of DataRow).Select(Function(r) r("SPINDLENO").ToString()))
                       Choose(form.cboOperation, "500")
                       Assert.Equal({"T-SLIP5"}, Slips(form))
                       ' Operation 500's single record keeps its spindle number, 3.
                       Assert.Equal("3", CType(form.ultGridData.DataSource, DataTable).Rows(0)("SPINDLENO").ToString())
                       Assert.Empty(dialogs.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Export_is_disabled_while_a_row_has_over_255_cells()
        ' Adds 130 parameters to one slip, each with its own nickname, from P1 to P130.
        For n = 1 To 130
            TestData.Qc("500", "T-G3", "ABCDEFGH", "T CHECK 500", "T-SLIP6", 1, 0, "P" & n, "P" & n, "NUMERICTEXTBOX", n.ToString(), Nothing, "OK", TestData.Today, "DAY", "T-PD-1", "T-QC-1")
        Next
        Try
            Ui.Run(Sub()
                       Using dialogs As New Dialogs, form = Open()
                           Choose(form.cboOperation, "500")
                           Assert.Contains("T-SLIP6", Slips(form))
                           ' With both plain and Co columns, the 130 parameters alone make 260
                           ' columns, which is more than 255.
                           Assert.False(form.btnExport.Enabled)
                           form.optDisplay.CheckedIndex = 1
                           Slips(form)
                           ' With plain columns only, the same 130 parameters keep the row under
                           ' 255 cells, and export is enabled again.
                           Assert.True(form.btnExport.Enabled)
                       End Using
                   End Sub)
        Finally
            ' This runs in Finally so the extra slip never reaches other tests, even when an
            ' assertion fails.
            TestData.Execute("DELETE FROM gdis.dpd_qc_info_new WHERE slipno = @p0", "T-SLIP6")
        End Try
    End Sub

    <Fact>
    Public Sub QA_Display_lists_the_filtered_records()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       form.btnQA.PerformClick()
                       Dim rows = CType(form.ultGridData.DataSource, DataTable).Rows.Cast(Of DataRow)
                       ' QA Display gives one row per parameter record, ordered by parameter name,
                       ' so the two 2P WIDTH records sit next to each other.
                       Assert.Equal({"2P EMPTY", "2P WIDTH", "2P WIDTH", "COLOR"}, rows.Select(Function(r) r("PARAMETERNAME").ToString()))
                       ' Rows 1 and 2 are those two 2P WIDTH records, with T-SLIP1 before T-SLIP2.
                       Assert.Equal({"T-SLIP1", "T-SLIP2"}, rows.Skip(1).Take(2).Select(Function(r) r("SLIPNO").ToString()))
                       ' The title counts these four rows and eleven columns.
                       Assert.Equal("[Desktop QC Output Version 3. Release on 5/11/2014] - Total record (QC Query) :4 Total column: 11", form.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Exit_asks_and_ends_only_on_Yes()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       ' The answer is applied to the confirmation box that Exit opens.
                       dialogs.Answer = DialogResult.No
                       form.btnExit.PerformClick()
                       Assert.Contains(form, Application.OpenForms.Cast(Of Form))
                       dialogs.Answer = DialogResult.Yes
                       form.btnExit.PerformClick()
                       ' Yes closes the window, and the Using block then disposes the closed form.
                       Assert.DoesNotContain(form, Application.OpenForms.Cast(Of Form))
                       Assert.Equal({"Do you really want to exit program ?", "Do you really want to exit program ?"}, dialogs.Messages)
                   End Using
               End Sub)
    End Sub
End Class
