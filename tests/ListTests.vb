''' <summary>The filter lists follow each other and the options that shape them.</summary>
<Collection("ui")>
Public Class ListTests
    ''' <summary>
    ''' Follows one session through the cascade: each choice of operation, group item, shipping item
    ''' or checksheet must reload the lists that depend on it from the test factory's rows, and
    ''' switch the QA and 2P/FCL boxes on or off.
    ''' </summary>
    <Fact>
    Public Sub Each_list_reloads_the_lists_that_filter_on_it()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       ' Open chose the test factory after the first one.
                       Assert.Equal({"ALL", "AB", "ABCDE", "ABCDEFGH"}, Items(form.cboGroupItem))
                       ' The checksheets are sorted as text, so "T CHECK 1000" comes before "T
                       ' CHECK 420" because the character '1' sorts before '4'.
                       Assert.Equal({"ALL", "T CHECK 1000", "T CHECK 420", "T CHECK 500", "T CHECK 600", "T CHECK 600B"}, Items(form.cboChecksheet))
                       Choose(form.cboOperation, "1000")
                       ' With operation 1000 the QA box can be ticked, while the 2P/FCL box stays
                       ' disabled until operation ALL is chosen again.
                       Assert.True(form.ck_param_QA.Enabled)
                       Assert.False(form.ck_2p_fcl.Enabled)
                       form.ck_param_QA.Checked = True
                       Choose(form.cboOperation, "600")
                       ' Leaving 1000 must both disable and untick the QA box, so a tick made
                       ' under 1000 never carries over to operation 600.
                       Assert.False(form.ck_param_QA.Enabled Or form.ck_param_QA.Checked)
                       ' Only group item T-G1, named AB, has records under operation 600. Items
                       ' reads the NAME column, while Choose picks by value, as "T-G3" does
                       ' further down.
                       Assert.Equal({"ALL", "AB"}, Items(form.cboGroupItem))
                       Assert.Equal({"ALL", "T CHECK 600", "T CHECK 600B"}, Items(form.cboChecksheet))
                       ' These are the two mmachine rows that TestData inserts for operation 600.
                       Assert.Equal({"T-PD-1", "T-PD-2"}, Items(form.cklMachine))
                       Choose(form.cboOperation, "ALL")
                       Assert.True(form.ck_2p_fcl.Enabled)
                       Choose(form.cboGroupItem, "T-G3")
                       ' Qc gives every record the shipping item of its group plus "-S", so T-G3
                       ' leads to T-G3-S and to its two checksheets, 420 and 500.
                       Assert.Equal({"ALL", "T-G3-S"}, Items(form.cboShipping))
                       Assert.Equal({"ALL", "T CHECK 420", "T CHECK 500"}, Items(form.cboChecksheet))
                       Choose(form.cboGroupItem, "ALL")
                       Choose(form.cboShipping, "T-G1-S")
                       ' With group item back at ALL, shipping item T-G1-S on its own narrows the
                       ' checksheets to those of T-G1.
                       Assert.Equal({"ALL", "T CHECK 600", "T CHECK 600B"}, Items(form.cboChecksheet))
                       Choose(form.cboChecksheet, "T CHECK 600")
                       ' Checksheet T CHECK 600 holds the three parameters of T-SLIP1, listed by
                       ' name.
                       Assert.Equal({"2P EMPTY", "2P WIDTH", "COLOR"}, Items(form.cklParameter))
                       Assert.Empty(dialogs.Messages)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Each length button keeps only the group item names of one length: AB has two letters, ABCDE
    ''' five and ABCDEFGH eight. rd_3 brings all of them back.
    ''' </summary>
    <Fact>
    Public Sub Length_buttons_choose_group_items_by_name_length()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       form.rd_4.Checked = True
                       Assert.Equal({"ALL", "AB"}, Items(form.cboGroupItem))
                       form.RadioButton3.Checked = True
                       Assert.Equal({"ALL", "ABCDE"}, Items(form.cboGroupItem))
                       form.RadioButton4.Checked = True
                       Assert.Equal({"ALL", "ABCDEFGH"}, Items(form.cboGroupItem))
                       form.rd_3.Checked = True
                       Assert.Equal({"ALL", "AB", "ABCDE", "ABCDEFGH"}, Items(form.cboGroupItem))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub All_operations_lists_every_active_operation()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       ' Ticking the box shows a message and replaces the list with every
                       ' operation whose status flag is 1, ordered by oid as a number.
                       form.ck_all_operation.Checked = True
                       Assert.Equal({" Hien thi tat ca bo phan!!"}, dialogs.Messages)
                       Dim all = TestData.Execute("SELECT oname FROM moperation WHERE statusflag = @p0 ORDER BY oid::integer", "1")
                       Assert.Equal(all.Prepend("ALL"), Items(form.cboOperation))
                       ' More than six ensures that the full list really differs from the default
                       ' of ALL plus six operations, which the last assertion counts.
                       Assert.True(all.Count > 6)
                       form.ck_all_operation.Checked = False
                       Assert.Equal(7, Items(form.cboOperation).Count)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Two_p_and_FCL_keeps_their_parameters_and_records()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       form.ck_2p_fcl.Checked = True
                       ' The parameters combine the 2P names of operation 600 with CSCL THICK,
                       ' which is stored in dpd_qc_info_fcl under operation 1000.
                       Assert.Equal({"2P EMPTY", "2P WIDTH", "CSCL THICK"}, Items(form.cklParameter))
                       Assert.Equal({"T-SLIP1", "T-SLIP2"}, Slips(form))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub QA_parameters_list_the_report_names_and_filter_by_them()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "1000")
                       Choose(form.cboGroupItem, "T-G2")
                       form.ck_param_QA.Checked = True
                       ' THICK is the only judgment condition of shipping item T-G2-S, and only
                       ' the CSCL THICK record carries it as its report name.
                       Assert.Equal({"THICK"}, Items(form.cklParameter))
                       form.cklParameter.SetItemChecked(0, True)
                       Assert.Equal({"T-SLIP3"}, Slips(form))
                       Dim table = CType(form.ultGridData.DataSource, DataTable)
                       ' The report name becomes the column, holding T-SLIP3's value 0.8. SP GLOSS
                       ' has no report name, so there is no GLOSS column.
                       Assert.Equal("0.8", table.Rows(0)("THICK").ToString())
                       Assert.False(table.Columns.Contains("GLOSS"))
                       ' Unticked, the plain list of the PD dates comes back, SP GLOSS checked by QC after them too.
                       form.ck_param_QA.Checked = False
                       Assert.Equal({"CSCL THICK", "SP GLOSS"}, Items(form.cklParameter))
                       ' Leaving 1000 for shipping unticks it; shipping's records are operation 1000's.
                       form.ck_param_QA.Checked = True
                       Choose(form.cboOperation, "1500")
                       Assert.Equal({"CSCL THICK", "SP GLOSS"}, Items(form.cklParameter))
                       Assert.Empty(dialogs.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Machines_list_PD_or_QC_machines_and_the_ticked_ones_filter()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       form.rdbQCMachine.Checked = True
                       ' The QC button replaces the list with the single mqcmachine row.
                       Assert.Equal({"T-QC-1"}, Items(form.cklMachine))
                       form.rdbPDMachine.Checked = True
                       form.chkCheckAll.Checked = True
                       Assert.Equal(2, form.cklMachine.CheckedItems.Count)
                       form.chkCheckAll.Checked = False
                       Assert.Equal(0, form.cklMachine.CheckedItems.Count)
                       form.cklMachine.SetItemChecked(1, True)
                       ' Only the second machine, T-PD-2, is ticked, and T-SLIP2 is the only
                       ' record made on it.
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                   End Using
               End Sub)
    End Sub
End Class
