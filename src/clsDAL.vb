''' <summary>
''' Wraps database access and XML file handling for a Windows Forms application. The constructor
''' reads a connection string from AppConfig.XML through fcnReadDBInfo, which loads the file with
''' XMLtoDataSet, and stores it for fcnExecQuery. fcnExecQuery then applies that string to the
''' shared connection on each call and fills a DataSet through the shared adapter.
''' IsCorrectConfiguration tests the same configured string on a separate connection. SaveXML and
''' DateToString are standalone helpers; most failures are shown to the user in a message box.
''' </summary>
Public Class clsDAL
    Private iErrorCode As Integer = 0
    Private sConnectionString As String
    Private oConnection As IDbConnection
    Private oAdapter As IDbDataAdapter
    ''' <summary>
    ''' Resolved against the executable's startup folder, so the configuration file must sit beside
    ''' the program.
    ''' </summary>
    Private C_CONFIG_FILE_NAME = Application.StartupPath + "\AppConfig.XML"
    ''' <summary>
    ''' Name of the table, inferred from the configuration XML, whose first row holds the connection
    ''' string.
    ''' </summary>
    Private Const C_TABLE_NAME As String = "Mapping"

    Private Enum DBType
        ORACLE = 1
        SQLSERVER = 2
        OLEDB = 3
        ODBC = 4
    End Enum

    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return iErrorCode
        End Get
    End Property

    ''' <summary>
    ''' Only "ORACLE", in any letter case, creates the connection, adapter and connection string,
    ''' using the OleDb provider classes. Any other value leaves all three unset, so fcnExecQuery
    ''' depends on the default or an explicit "ORACLE".
    ''' </summary>
    Public Sub New(Optional ByVal sDataType As String = "ORACLE")
        ' Comment : Default is ORACLE
        '           Create connection and adapter by default
        Select Case UCase(sDataType)
            Case "ORACLE"
                oConnection = New OleDb.OleDbConnection
                oAdapter = New OleDb.OleDbDataAdapter
                sConnectionString = fcnReadDBInfo()
        End Select
    End Sub


    Public Function GetRelatedSlips(ByVal MachineNo As String, ByVal ProcessNo As Integer, ByVal pdDate As Integer, ByVal PDShift As String) As DataTable
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function fcnExecQuery(ByVal sSQL As String, Optional ByVal sTableName As String = "tbl") As DataSet
        ' Name      : fcnExecQuery
        ' Purpose   : Execute a request (to be improve later)
        ' Created   : 1/24/07
        Dim oCommand As IDbCommand
        Dim oData As DataSet

        Try
            ' Reassigned on every call so the shared connection always uses the string read at
            ' construction.
            oConnection.ConnectionString = sConnectionString
            oCommand = oConnection.CreateCommand
            oData = New DataSet
            With oCommand
                oConnection.Open()
                .CommandText = sSQL
                With oAdapter
                    .SelectCommand = oCommand
                    ' Fill creates one result table in the new DataSet for a single SELECT.
                    .Fill(oData)
                End With
                oConnection.Close()
            End With
            ' Renames that first result table, so with the default argument the caller finds the
            ' rows under "tbl".
            oData.Tables(0).TableName = sTableName

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Throw ex
        Finally
            oCommand = Nothing
            ' Runs even after an exception, so the shared connection is not left open; closing an
            ' already closed connection does not throw.
            oConnection.Close()
        End Try
        Return oData

    End Function

    ''' <summary>
    ''' Returns True only if a fresh connection built from the current configuration file can be
    ''' opened; on failure it shows the error and returns False.
    ''' </summary>
    Public Function IsCorrectConfiguration() As Boolean
        ' TO CHECK WHETHER the configuration is correct.
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim oConn As New System.Data.OleDb.OleDbConnection
            oConn.ConnectionString = fcnReadDBInfo()

            oConn.Open()
            oConn.Close()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    Public Function fcnReadDBInfo() As String
        ' Purpose   : Get data from AppConfig.xml
        ' Modified  : To Use conifg.xml
        ' Note      : Should change this function when product change
        Try
            Dim sConnStr As String = ""
            Dim ds As DataSet
            If System.IO.File.Exists(C_CONFIG_FILE_NAME) Then
                ds = XMLtoDataSet(C_CONFIG_FILE_NAME)
            End If
            Dim iTableIndex As Integer
            iTableIndex = ds.Tables.IndexOf(C_TABLE_NAME)
            ' With no rows in the Mapping table, the function returns an empty string.
            If ds.Tables(C_TABLE_NAME).Rows.Count > 0 Then
                Dim oEncrypt As New hoya.utils.Security.Encryption()
                sConnStr = ds.Tables(C_TABLE_NAME).Rows(0).Item("DACMapping.connection.connection_string").ToString
            End If
            fcnReadDBInfo = sConnStr
        Catch ex As Exception
            ' After this message the function returns Nothing, because its result is never
            ' assigned.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Function XMLtoDataSet(ByVal filename As String) As DataSet
        Dim objXmlDoc As System.Xml.XmlDocument
        Dim objNodeReader As System.Xml.XmlNodeReader
        objXmlDoc = New System.Xml.XmlDocument()
        ' Clearing the resolver stops external DTDs and entities from being fetched while the file
        ' loads.
        objXmlDoc.XmlResolver = Nothing
        Dim objDataSet As New DataSet()

        If filename.Trim().Length <= 0 Then
            Throw New Exception("Please specify input file")
        End If

        Try

            objXmlDoc.Load(filename)
            objNodeReader = New System.Xml.XmlNodeReader(objXmlDoc)
            ' ReadXml infers tables and columns from the element structure, which is how the
            ' Mapping table and its column are produced.
            objDataSet.ReadXml(objNodeReader)

        Catch ex As Exception
            Throw ex

        Finally
            If Not objNodeReader Is Nothing Then
                objNodeReader.Close()
            End If

        End Try

        Return (objDataSet)

    End Function

    Public Sub SaveXML(ByVal ds As DataSet, ByVal Filename As String)
        Dim fs As System.IO.StreamWriter
        Try
            ' The False argument overwrites any existing file instead of appending to it.
            fs = New System.IO.StreamWriter(Filename, False)
            ds.WriteXml(fs)
        Catch ex As Exception
            Throw ex
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

    Public Function DateToString(ByVal dt As System.Windows.Forms.DateTimePicker) As String
        Try
            Dim dd = dt.Value.Day.ToString()
            Dim mm = dt.Value.Month.ToString()
            Dim yyyy = dt.Value.Year.ToString()
            ' Pads to two digits, so day 5 and month 3 become "05" and "03", giving a sortable
            ' year-month-day string.
            dd = IIf(dd.Length < 2, "0" + dd, dd)
            mm = IIf(mm.Length < 2, "0" + mm, mm)
            DateToString = yyyy + mm + dd
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
End Class
