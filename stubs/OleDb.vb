' Stand-in for System.Data.OleDb, which Mono does not implement ("OleDb is not implemented").
' Compiled into the program only off Windows: a type in the program's own source wins over the
' framework's, so src/ stays as it is. By the connection string's Provider, Microsoft.ACE.OLEDB.12.0
' reads a workbook's sheet through NPOI; any other provider is the Oracle database, handed to the
' PostgreSQL stand-in (stubs/oracle) through Npgsql.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NPOI.SS.UserModel

Namespace Global.System.Data.OleDb
    Friend Class OleDbConnection
        Implements IDbConnection

        Private ReadOnly settings As New DbConnectionStringBuilder()
        Private workbookOpen As Boolean
        ''' <summary>The PostgreSQL connection that stands in for Oracle; Nothing for a workbook.</summary>
        Friend Server As NpgsqlConnection
        ''' <summary>The workbook that Open read; Nothing for the database.</summary>
        Friend Book As IWorkbook

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Friend ReadOnly Property IsWorkbook As Boolean
            Get
                Return String.Equals(Setting("Provider"), "Microsoft.ACE.OLEDB.12.0", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Private Function Setting(key As String) As String
            Dim value As Object = Nothing
            settings.TryGetValue(key, value)
            Return If(value Is Nothing, "", value.ToString())
        End Function

        ''' <summary>For the database, Data Source is host[:port]/database, as for Oracle's EZCONNECT.</summary>
        Public Property ConnectionString As String Implements IDbConnection.ConnectionString
            Get
                Return settings.ConnectionString
            End Get
            Set(value As String)
                settings.ConnectionString = value
                Server = Nothing
                If IsWorkbook Then Return
                Dim source = Setting("Data Source").Split("/"c)
                Dim address = source(0).Split(":"c)
                Dim npgsql As New NpgsqlConnectionStringBuilder With {
                    .Host = address(0), .Username = Setting("User Id"), .Password = Setting("Password")}
                If address.Length > 1 Then npgsql.Port = CInt(address(1))
                If source.Length > 1 Then npgsql.Database = source(1)
                Server = New NpgsqlConnection(npgsql.ConnectionString)
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState Implements IDbConnection.State
            Get
                If Server IsNot Nothing Then Return Server.State
                Return If(workbookOpen, ConnectionState.Open, ConnectionState.Closed)
            End Get
        End Property

        Public Sub Open() Implements IDbConnection.Open
            If Server IsNot Nothing Then
                Server.Open()
            Else
                Using stream = File.OpenRead(Setting("Data Source"))
                    Book = WorkbookFactory.Create(stream)
                End Using
                workbookOpen = True
            End If
        End Sub

        Public Sub Close() Implements IDbConnection.Close
            If Server IsNot Nothing Then Server.Close()
            workbookOpen = False
            Book = Nothing
        End Sub

        ''' <summary>The command may be made before Open, as clsDAL does.</summary>
        Public Function CreateCommand() As IDbCommand Implements IDbConnection.CreateCommand
            Return Server.CreateCommand()
        End Function

        Public ReadOnly Property ConnectionTimeout As Integer Implements IDbConnection.ConnectionTimeout
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property Database As String Implements IDbConnection.Database
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Function BeginTransaction() As IDbTransaction Implements IDbConnection.BeginTransaction
            Throw New NotSupportedException()
        End Function

        Public Function BeginTransaction(il As IsolationLevel) As IDbTransaction Implements IDbConnection.BeginTransaction
            Throw New NotSupportedException()
        End Function

        Public Sub ChangeDatabase(databaseName As String) Implements IDbConnection.ChangeDatabase
            Throw New NotSupportedException()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Inherits DbDataAdapter

        Private ReadOnly query As String
        Private ReadOnly workbook As OleDbConnection

        Public Sub New()
        End Sub

        ''' <summary>Only used on a workbook, whose query names the sheet: select * from [Sheet1$].</summary>
        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            query = selectCommandText
            workbook = selectConnection
        End Sub

        Protected Overrides Function Fill(dataSet As DataSet, startRecord As Integer, maxRecords As Integer, srcTable As String, command As IDbCommand, behavior As CommandBehavior) As Integer
            If workbook IsNot Nothing Then Return FillFromSheet(dataSet.Tables.Add(srcTable))
            ' Drops each database-link suffix such as @hoyav3, outside quoted literals.
            command.CommandText = Regex.Replace(command.CommandText, "('[^']*')|@\w+", "$1")
            Dim count As Integer
            Using adapter As New NpgsqlDataAdapter(CType(command, NpgsqlCommand))
                count = adapter.Fill(dataSet, srcTable)
            End Using
            ' Oracle gives unquoted names in upper case where PostgreSQL folds them to lower case.
            For Each column As DataColumn In dataSet.Tables(srcTable).Columns
                If column.ColumnName = column.ColumnName.ToLowerInvariant() Then column.ColumnName = column.ColumnName.ToUpperInvariant()
            Next
            Return count
        End Function

        ''' <summary>Reads the named sheet; the first row gives the column names (HDR=Yes, as the program asks).</summary>
        Private Function FillFromSheet(table As DataTable) As Integer
            Dim sheet = workbook.Book.GetSheet(Regex.Match(query, "\[(.+)\$\]").Groups(1).Value)
            Dim text As New DataFormatter()
            Dim header = sheet.GetRow(sheet.FirstRowNum)
            For i = 0 To header.LastCellNum - 1
                table.Columns.Add(text.FormatCellValue(header.GetCell(i)))
            Next
            For r = sheet.FirstRowNum + 1 To sheet.LastRowNum
                Dim line = sheet.GetRow(r)
                If line Is Nothing Then Continue For
                Dim values(table.Columns.Count - 1) As Object
                For i = 0 To values.Length - 1
                    values(i) = text.FormatCellValue(line.GetCell(i))
                Next
                table.Rows.Add(values)
            Next
            Return table.Rows.Count
        End Function
    End Class
End Namespace
