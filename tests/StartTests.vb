Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The ui collection shares one TestData fixture, and the assembly setting above runs the tests one
''' at a time, so no two tests change the database or open windows at once.
''' </summary>
<Collection("ui")>
Public Class StartTests
    ''' <summary>Starts the program as its users do and closes frmMain once it has opened.</summary>
    Private Shared Function Start(dialogs As Dialogs) As frmMain
        ' Set by the timer's tick. It stays Nothing when Main never opens frmMain, as when the
        ' database cannot be reached.
        Dim opened As frmMain = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' The tick runs while Main is still running on this thread, and
                                   ' closing the window there is what lets Main return. Stopping
                                   ' the timer first makes it fire only once.
                                   timer.Stop()
                                   opened = Application.OpenForms.OfType(Of frmMain).FirstOrDefault()
                                   If opened IsNot Nothing Then opened.Close()
                               End Sub
        timer.Start()
        frmMain.Main()
        Return opened
    End Function

    <Fact>
    Public Sub Start_opens_the_window_with_its_dates_and_the_lists_from_the_database()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim form = Start(dialogs)
                       Assert.Empty(dialogs.Messages)
                       Assert.Equal("[Desktop QC Output Version 1.0 lastupdate 11-12-2015 ] - Total record : ", form.Text)
                       ' Main sets the range from yesterday to today.
                       Assert.Equal(Date.Today.AddDays(-1), form.dtFromDate.Value.Date)
                       Assert.Equal(Date.Today, form.dtTodate.Value.Date)
                       Assert.Equal("PD DATE", form.cboSearchBy.Text)
                       Assert.Equal("ALL", form.cboShift.Text)
                       Assert.Equal(TestData.Execute("SELECT facodename FROM mfacode WHERE statusflag = @p0 ORDER BY 1", "1"), Items(form.cboFactory))
                       ' Six operations follow ALL; the longer list needs the all-operation box.
                       Assert.Equal({"ALL", "POLISH 2", "WASH", "FCL", "QA", "SHIPPING", "KQC"}, Items(form.cboOperation))
                       ' Operation ALL: the PD machines of every operation.
                       Assert.Equal({"PD-01", "PD-02"}, Items(form.cklMachine))
                       For Each list In {form.cboGroupItem, form.cboShipping, form.cboChecksheet}
                           Assert.Equal("ALL", Items(list)(0))
                           Assert.True(Items(list).Count > 1, list.Name)
                       Next
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Start_without_the_database_says_so_and_ends()
        ' Kept so that Finally can restore the file, whichever case fails.
        Dim kept = File.ReadAllText(TestData.Config)
        Try
            ' First a database that does not answer, then no AppConfig.XML at all.
            For Each config In {kept.Replace("localhost:5432", "localhost:1"), Nothing}
                ' Nothing means the configuration file is deleted.
                If config Is Nothing Then File.Delete(TestData.Config) Else File.WriteAllText(TestData.Config, config)
                Ui.Run(Sub()
                           Using dialogs As New Dialogs
                               Assert.Null(Start(dialogs))
                               ' Both cases end with the same message and no window.
                               Assert.Equal("Cannot connect to Oracle Database!", dialogs.Messages.Last())
                           End Using
                       End Sub)
            Next
        Finally
            File.WriteAllText(TestData.Config, kept)
        End Try
    End Sub

    <Fact>
    Public Sub Dates_become_numbers_with_day_and_month_of_two_digits()
        Using picker As New DateTimePicker With {.Value = New Date(2024, 3, 5)}
            ' The date is written as year, month and day digits, with month and day padded to two
            ' digits: 5 March 2024 gives 20240305.
            Assert.Equal("20240305", New clsDAL().DateToString(picker))
        End Using
    End Sub
End Class
