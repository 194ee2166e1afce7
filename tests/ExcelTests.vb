Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>Slip numbers from a workbook, the sample, export and print.</summary>
<Collection("ui")>
Public Class ExcelTests
    ''' <summary>
    ''' One temp folder holds the fake opener, its log, the test workbooks and the exports, and it
    ''' is reused across runs.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "qcv3-tests")).FullName
    ''' <summary>
    ''' The fake opener appends to this log, and Opened deletes it after reading, so each check sees
    ''' only files opened since the last check.
    ''' </summary>
    Private Shared ReadOnly OpenedLog As String = Path.Combine(Folder, "opened")

    ''' <summary>Puts an xdg-open first on PATH that logs the files it is handed.</summary>
    Shared Sub New()
        Dim script = Path.Combine(Folder, "xdg-open")
        ' The script writes its first argument, the file it was asked to open, as one line of the
        ' log.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & OpenedLog & "'" & vbLf)
        ' Waiting here makes the script executable before any test can call it.
        Shell("chmod +x " & script, AppWinStyle.Hide, True)
        ' The folder goes at the front of PATH, so the Process stub's xdg-open resolves to this
        ' script ahead of the desktop's opener.
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>The file that the program last handed to the opener, waiting for the opener to run.</summary>
    Private Shared Function Opened() As String
        ' Shell in the Process stub returns without waiting, so the log may appear late; this
        ' polls up to 100 times at 50 ms, about 5 seconds, and if the log never appears
        ' ReadAllLines throws and the test fails.
        For i = 1 To 100
            If File.Exists(OpenedLog) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        ' The last line is the most recent file handed over.
        Dim name = File.ReadAllLines(OpenedLog).Last()
        File.Delete(OpenedLog)
        Return name
    End Function

    Private Shared Function Workbook(name As String, ParamArray lines() As String) As String
        ' The format follows the name, so "slips", which has no dot and no final x, is written as
        ' .xls; that test then shows the program reads by content, not by extension.
        Dim book As IWorkbook = If(name.EndsWith("x"), New XSSFWorkbook(), CType(New HSSFWorkbook(), IWorkbook))
        Dim sheet = book.CreateSheet("Sheet1")
        For i = 0 To lines.Length - 1
            ' Each string goes into the first cell of its own row, and "" still makes a cell
            ' holding an empty string.
            sheet.CreateRow(i).CreateCell(0).SetCellValue(lines(i))
        Next
        Dim file = Path.Combine(Folder, name)
        Using stream As New FileStream(file, FileMode.Create)
            book.Write(stream)
        End Using
        Return file
    End Function

    Private Shared Function Read(file As String, format As Type) As List(Of String())
        Using stream = IO.File.OpenRead(file)
            Dim book = WorkbookFactory.Create(stream)
            Assert.IsType(format, book)
            Dim sheet = book.GetSheetAt(0)
            ' Every row from 0 to LastRowNum must exist, since GetRow gives Nothing for a missing
            ' one; a cell's ToString gives its text, so the numeric 1.4 reads back as "1.4".
            Return Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(r) sheet.GetRow(r).Cells.Select(Function(c) c.ToString()).ToArray()).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Slip_numbers_come_from_the_workbook_that_Browse_picks()
        Dim xlsx = Workbook("slips.xlsx", "t-slip1", "t-slip2", "", "T-SLIP9")
        Dim xls = Workbook("slips.xls", "SLIP", "T-SLIP1")
        Dim noDot = Workbook("slips", "SLIP", "T-SLIP2")
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       dialogs.FileName = xlsx
                       form.btnOpenfile.PerformClick()
                       Assert.Equal(xlsx, form.txtFile.Text)
                       ' The first row is the header.
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       ' Setting txtFile.Text directly, without Browse, is enough for the next
                       ' Slips call to read a different workbook.
                       form.txtFile.Text = xls
                       Assert.Equal({"T-SLIP1"}, Slips(form))
                       form.txtFile.Text = noDot
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       ' A file left in its box with "From Excel file" unticked, or typed slips with it ticked: the dates.
                       form.chkFromFile.Checked = False
                       Assert.Equal({"T-SLIP1", "T-SLIP2"}, Slips(form))
                       form.txtSlipNo.Text = "T-SLIP2"
                       Assert.Equal({"T-SLIP2"}, Slips(form))
                       form.txtFile.Text = ""
                       form.chkFromFile.Checked = True
                       Assert.Equal({"T-SLIP1", "T-SLIP2"}, Slips(form))
                       ' No message box was raised at any step above.
                       Assert.Empty(dialogs.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Sample_opens_the_shipped_workbook_that_Browse_reads()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open("1")
                       form.btnSample.PerformClick()
                       ' This waits for the fake opener, which shows that btnSample handed the
                       ' shipped file to xdg-open.
                       Dim sample = Opened()
                       Assert.Equal(Path.Combine(Application.StartupPath, "Sample.xls"), sample)
                       Choose(form.cboOperation, "600")
                       form.txtFile.Text = sample
                       Assert.Equal({"SLIP001", "SLIP002"}, Slips(form))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Export_writes_the_visible_columns_and_rows_and_opens_the_file()
        Ui.Run(Sub()
                   Using dialogs As New Dialogs, form = Open()
                       Choose(form.cboOperation, "600")
                       ' Only the grid contents matter here, so the returned slip list is ignored.
                       Slips(form)
                       Dim columns = Shown(form.ultGridData)
                       ' The two buttons are checked against fresh files, .xls for btnExport and
                       ' .xlsx for Button1, and Read's type check confirms that each export wrote
                       ' the matching format.
                       For Each button In {form.btnExport, form.Button1}
                           dialogs.FileName = Path.Combine(Folder, "export" & If(button Is form.Button1, ".xlsx", ".xls"))
                           ' Deleting first makes sure the read below sees this export and not one
                           ' left by an earlier run.
                           File.Delete(dialogs.FileName)
                           button.PerformClick()
                           Assert.Equal(dialogs.FileName, Opened())
                           Dim lines = Read(dialogs.FileName, If(button Is form.Button1, GetType(XSSFWorkbook), GetType(HSSFWorkbook)))
                           ' The header row must list the grid's shown columns in their shown
                           ' order.
                           Assert.Equal(columns, lines(0))
                           Assert.Equal(3, lines.Count)
                           ' The cell is looked up by header text, so a change in column order
                           ' does not break this check; the number is written as a numeric cell
                           ' and read back as "1.4".
                           Assert.Equal("1.4", lines(1)(columns.IndexOf("WIDTH Co")))
                       Next
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Print_previews_the_grid_on_as_many_pages_as_its_rows_need()
        ' The 150 extra rows for operation 500 make the unfiltered grid too long for one page, and
        ' T-SLIP5 plus these 150 gives the 151 rows counted later.
        For n = 1 To 150
            TestData.Qc("500", "T-G3", "ABCDEFGH", "T CHECK 500", "T-MANY" & n, 1, 0, "WASH TIME", "WASH TIME", "NUMERICTEXTBOX", n.ToString(), Nothing, "OK", TestData.Today, "DAY", "T-PD-1", "T-QC-1")
        Next
        ' The Finally block deletes the inserted rows even when an assertion fails, so other tests
        ' do not see them.
        Try
            Ui.Run(Sub()
                       Using dialogs As New Dialogs, form = Open()
                           Dim pages As New List(Of Integer)
                           ' Instead of showing the preview, the hook prints its document through
                           ' a PreviewPrintController and records how many pages it produced.
                           dialogs.Preview = Sub(preview)
                                                 Dim controller As New Drawing.Printing.PreviewPrintController
                                                 preview.Document.PrintController = controller
                                                 ' Print raises OnBeginPrint, which resets the grid
                                                 ' document's row cursor, then prints pages until
                                                 ' HasMorePages is False.
                                                 preview.Document.Print()
                                                 pages.Add(controller.GetPreviewPageInfo().Length)
                                             End Sub
                           Choose(form.cboOperation, "500")
                           form.chkFromFile.Checked = False
                           form.txtSlipNo.Text = "T-SLIP5"
                           Assert.Equal({"T-SLIP5"}, Slips(form))
                           form.btnPrint.PerformClick()
                           form.txtSlipNo.Text = ""
                           Assert.Equal(151, Slips(form).Count)
                           form.btnPrint.PerformClick()
                           ' The single T-SLIP5 row plus the header fits on one page.
                           Assert.Equal(1, pages(0))
                           Assert.True(pages(1) > 1)
                       End Using
                   End Sub)
        Finally
            ' The pattern T-MANY% matches all 150 inserted slip numbers.
            TestData.Execute("DELETE FROM gdis.dpd_qc_info_new WHERE slipno LIKE @p0", "T-MANY%")
        End Try
    End Sub
End Class
