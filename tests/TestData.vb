Imports System.IO
Imports Npgsql

''' <summary>The rows of a test factory of the tests' own in the Oracle stand-in, removed again at the end.</summary>
<CollectionDefinition("ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of TestData)
End Class

''' <summary>
''' Built once before the first ui test and disposed after the last one. It lays out the rows that
''' every expected list and slip in the tests relies on.
''' </summary>
Public Class TestData
    Implements IDisposable

    Public Const Factory As String = "T"
    ''' <summary>
    ''' Dates are stored as yyyyMMdd integers, for example 20240305 for 5 March 2024.
    ''' </summary>
    Public Shared ReadOnly Today As Integer = CInt(Date.Today.ToString("yyyyMMdd"))
    Public Shared ReadOnly Yesterday As Integer = CInt(Date.Today.AddDays(-1).ToString("yyyyMMdd"))

    ''' <summary>The program finds AppConfig.XML and Sample.xls beside the program that runs it: here the test host.</summary>
    Public Shared ReadOnly Config As String = Path.Combine(Application.StartupPath, "AppConfig.XML")
    ''' <summary>
    ''' Only files copied here are listed, so Dispose never deletes a file that was already present.
    ''' </summary>
    Private ReadOnly placed As New List(Of String)

    Public Sub New()
        For Each name In {"AppConfig.XML", "Sample.xls"}
            If File.Exists(Path.Combine(Application.StartupPath, name)) Then Continue For
            ' Copies the file from the test output folder to the folder the program reads from.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(Application.StartupPath, name))
            placed.Add(Path.Combine(Application.StartupPath, name))
        Next
        ' Clears rows left by an earlier run that never reached Dispose, so the inserts below
        ' cannot collide with them.
        RemoveRows()
        Execute("INSERT INTO mfacode VALUES (@p0, @p1, @p2)", Factory, "ZZ TEST FACTORY", "1")
        Execute("INSERT INTO mmachine VALUES (@p0, @p1, @p2, @p3, @p4)", "T-M1", "T-PD-1", Factory, "600", "1")
        Execute("INSERT INTO mmachine VALUES (@p0, @p1, @p2, @p3, @p4)", "T-M2", "T-PD-2", Factory, "600", "1")
        Execute("INSERT INTO mqcmachine VALUES (@p0, @p1, @p2, @p3)", "T-Q1", "T-QC-1", Factory, "1")
        ' Shipping item T-G2-S of group T-G2 carries the single QA judgment condition, THICK.
        Execute("INSERT INTO mshippingitem VALUES (@p0, @p1, @p2, @p3)", "T-G2-S", "T ITEM 2", "T-G2", "1")
        Execute("INSERT INTO dqajudgmentcondition VALUES (@p0, @p1)", "T-G2-S", "THICK")
        ' operation, group item, name, checksheet, slip, disk, spindle, parameter, nickname, type, value, correlation, judgment, date, shift, PD machine, QC machine
        Qc("600", "T-G1", "AB", "T CHECK 600", "T-SLIP1", 1, 0, "2P WIDTH", "WIDTH", "NUMERICTEXTBOX", "1.5", "1.4", "OK", Yesterday, "DAY", "T-PD-1", "T-QC-1")
        ' T-SLIP1 holds a text value without correlation and a numeric parameter with no value at
        ' all, which the display option tests rely on.
        Qc("600", "T-G1", "AB", "T CHECK 600", "T-SLIP1", 1, 0, "COLOR", "COLOR", "TEXTBOX", "BLUE", Nothing, "OK", Yesterday, "DAY", "T-PD-1", "T-QC-1")
        Qc("600", "T-G1", "AB", "T CHECK 600", "T-SLIP1", 1, 0, "2P EMPTY", "EMPTY", "NUMERICTEXTBOX", Nothing, Nothing, "OK", Yesterday, "DAY", "T-PD-1", "T-QC-1")
        ' T-SLIP2 differs from T-SLIP1 in checksheet, judgment, date, shift and PD machine, so
        ' each filter can separate the two.
        Qc("600", "T-G1", "AB", "T CHECK 600B", "T-SLIP2", 1, 0, "2P WIDTH", "WIDTH", "NUMERICTEXTBOX", "1.7", "1.6", "NG", Today, "NIGHT", "T-PD-2", "T-QC-1")
        Qc("1000", "T-G2", "ABCDE", "T CHECK 1000", "T-SLIP3", 1, 0, "CSCL THICK", "THICK", "NUMERICTEXTBOX", "0.8", "0.9", "OK", Today, "DAY", "T-PD-1", "T-QC-1")
        Qc("1000", "T-G2", "ABCDE", "T CHECK 1000", "T-SLIP3", 1, 0, "SP GLOSS", "GLOSS", "NUMERICTEXTBOX", "5", Nothing, "OK", Today, "DAY", "T-PD-1", "T-QC-1")
        ' Two records of one slip on spindles 1 and 2, which operation 420 shows as separate rows.
        Qc("420", "T-G3", "ABCDEFGH", "T CHECK 420", "T-SLIP4", 2, 1, "ROUGH", "RA", "NUMERICTEXTBOX", "0.1", Nothing, "OK", Today, "DAY", "T-PD-1", "T-QC-1")
        Qc("420", "T-G3", "ABCDEFGH", "T CHECK 420", "T-SLIP4", 2, 2, "ROUGH", "RA", "NUMERICTEXTBOX", "0.2", Nothing, "OK", Today, "DAY", "T-PD-1", "T-QC-1")
        Qc("500", "T-G3", "ABCDEFGH", "T CHECK 500", "T-SLIP5", 1, 3, "WASH TIME", "WT", "NUMERICTEXTBOX", "30", Nothing, "OK", Today, "DAY", "T-PD-1", "T-QC-1")
        ' Checked by QC the day after the range, so only a search by PD date finds it.
        Execute("UPDATE gdis.dpd_qc_info_new SET qcdate = @p0 WHERE facode = @p1 AND paramname = @p2", CInt(Date.Today.AddDays(1).ToString("yyyyMMdd")), Factory, "SP GLOSS")
        ' Operation 1000 reads from dpd_qc_info_fcl alone.
        Execute("INSERT INTO dpd_qc_info_fcl SELECT * FROM gdis.dpd_qc_info_new WHERE facode = @p0 AND operationoid = @p1", Factory, "1000")
        ' Removed after the copy, so operation 1000's rows exist only in dpd_qc_info_fcl.
        Execute("DELETE FROM gdis.dpd_qc_info_new WHERE facode = @p0 AND operationoid = @p1", Factory, "1000")
    End Sub

    ''' <summary>
    ''' Inserts one QC record of the test factory and fills several columns from the same argument:
    ''' the operation oid and name; the shipping item oid, name and PD item (all group plus "-S",
    ''' e.g. T-G1-S); three parameter names; both judgments; both dates; and both shifts. The QC
    ''' round is 1, the PD time is 08:00, and only CSCL THICK gets the report name THICK.
    ''' </summary>
    Public Shared Sub Qc(operation As String, group As String, groupName As String, checksheet As String, slip As String, disk As Integer, spindle As Integer,
                          parameter As String, nickname As String, type As String, value As String, correlation As String, judgment As String,
                          day As Integer, shift As String, pdMachine As String, qcMachine As String)
        Execute("INSERT INTO gdis.dpd_qc_info_new (facode, operationoid, operationname, groupitemoid, groupitemname, spitemoid, spitemname, pditemname, " &
                "qcchecksheetname, slipno, diskno, spindleno, qcround, stdparamname, qcstdparamname, paramname, stdparamreportname, stdparamnickname, " &
                "displaytype, paramvalue, correlationvalue, diskjudge, judgment, pddate, qcdate, pdshift, qcshift, pdtime, pdmachineno, qcmachineno, lastupdate) " &
                "VALUES (@p0, @p1, @p1, @p2, @p3, @p4, @p4, @p4, @p5, @p6, @p7, @p8, 1, @p9, @p9, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p15, " &
                "@p16, @p16, @p17, @p17, '08:00', @p18, @p19, @p20)",
                Factory, operation, group, groupName, group & "-S", checksheet, slip, disk, spindle, parameter,
                If(parameter = "CSCL THICK", "THICK", Nothing), nickname, type, value, correlation, judgment, day, shift, pdMachine, qcMachine, Date.Today)
    End Sub

    ''' <summary>Runs parameterized SQL (@p0, @p1 ...) and gives its first column.</summary>
    Public Shared Function Execute(sql As String, ParamArray values() As Object) As List(Of String)
        Dim column As New List(Of String)
        ' Each call opens its own connection, so each statement commits on its own.
        Using connection As New NpgsqlConnection("Host=localhost;Username=qcv3;Password=qcv3;Database=qcv3"), command As New NpgsqlCommand(sql, connection)
            For i = 0 To values.Length - 1
                ' Parameters are named p0, p1 and so on to match @p0, @p1 in the SQL. Nothing is
                ' replaced by DBNull so the database receives a null.
                command.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            connection.Open()
            ' INSERT, UPDATE and DELETE return no rows, so they give an empty list.
            Using reader = command.ExecuteReader()
                While reader.Read()
                    ' Only the first column is kept, as text, and a database null gives an empty
                    ' string.
                    column.Add(reader(0).ToString())
                End While
            End Using
        End Using
        Return column
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveRows()
        placed.ForEach(AddressOf File.Delete)
    End Sub

    Private Shared Sub RemoveRows()
        ' Deletes only by the test factory code and the test shipping item key, which are the keys
        ' the inserts use, so rows of other factories remain.
        Execute("DELETE FROM mfacode WHERE oid = @p0", Factory)
        For Each table In {"gdis.dpd_qc_info_new", "dpd_qc_info_fcl", "mmachine", "mqcmachine"}
            Execute("DELETE FROM " & table & " WHERE facode = @p0", Factory)
        Next
        Execute("DELETE FROM mshippingitem WHERE oid = @p0", "T-G2-S")
        Execute("DELETE FROM dqajudgmentcondition WHERE itemoid = @p0", "T-G2-S")
    End Sub
End Class
