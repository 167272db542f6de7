Imports System.Data.OleDb
Imports System.Text
Imports System.Globalization

''' <summary>
''' Wraps one OLE DB connection to a database and hands out DataTables, adapters, commands, readers
''' and single values read through it. The fill and scalar methods open the shared connection, run
''' their statement and close it again, while newDatReader leaves it open for the reader it returns.
''' Each filled table carries its adapter under the "myAdapter" extended property, which
''' getMyADAPTER later returns for that table. RowCount, CommaSeparatedListOfColumnNames and
''' BuildSelectCommand each keep a one-entry cache keyed by table name, and BuildSelectCommand and
''' SupplyPageOfData both build their SQL on the column list from MyColumns.
''' </summary>
Public Class oDBase
    Dim conn As OleDbConnection
    Dim myConnStr_v As String = ""
    Dim RowCount_v As Integer = -1
    Dim RowCountTable_v As String = ""
    Sub New(ByVal dbName As String, ByVal password As String)
        ' IIf evaluates both arguments, so oBASE1.DATA_PATH is read even when dbName is given;
        ' only an empty dbName is replaced by it.
        dbName = IIf(dbName <> "", dbName, oBASE1.DATA_PATH)
        Dim myConnStr As String = ""
        myConnStr = "Provider=VFPOLEDB.1;Data Source=" + dbName + ";Password='" + password + "';Collating Sequence=MACHINE;"
        ' Kept so that getConnection can create further connections from the same string.
        myConnStr_v = myConnStr
        ' The connection is created but not opened here; openConnection opens it on demand.
        conn = New OleDbConnection(myConnStr)
    End Sub
    Public ReadOnly Property myConnStr() As String
        Get
            Return myConnStr_v
        End Get
    End Property
    ''' <summary>
    ''' Reads every row of tbName into a fresh DataSet and returns the filled table. On any error it
    ''' shows the message and returns Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Function openTable(ByVal tbName As String) As DataTable
        Dim sql As String = "SELECT * FROM " + tbName
        Dim dAdapter As New OleDbDataAdapter
        dAdapter.SelectCommand = New OleDbCommand(sql, conn)
        Dim ds As New DataSet
        Try
            openConnection()
            dAdapter.Fill(ds)
            closeConnection()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
        Dim tb As DataTable
        ' Fill without a table name creates the default table, which in a new DataSet is the first
        ' one.
        tb = ds.Tables(0)
        ' Storing the adapter lets getMyADAPTER return it later for this table.
        If Not tb.ExtendedProperties.ContainsKey("myAdapter") Then
            tb.ExtendedProperties.Add("myAdapter", dAdapter)
        End If
        Return tb
    End Function
    ''' <summary>
    ''' Fills into the caller's DataSet under tbName, so several tables can share one DataSet.
    ''' </summary>
    Public Function openTable(ByVal ds As DataSet, ByVal tbName As String) As DataTable
        Dim sql As String = "SELECT * FROM " + tbName
        Dim dAdapter As New OleDbDataAdapter
        dAdapter.SelectCommand = New OleDbCommand(sql, conn)
        Try
            openConnection()
            dAdapter.Fill(ds, tbName)
            closeConnection()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
        Dim tb As DataTable
        tb = ds.Tables(tbName)
        ' When ds already held a table named tbName, Fill adds rows to it, and an adapter stored
        ' earlier is kept rather than replaced.
        If Not tb.ExtendedProperties.ContainsKey("myAdapter") Then
            tb.ExtendedProperties.Add("myAdapter", dAdapter)
        End If
        Return tb
    End Function
    ''' <summary>
    ''' A table that never received an adapter yields a new adapter with no commands rather than
    ''' Nothing.
    ''' </summary>
    Public Function getMyADAPTER(ByRef t As DataTable) As OleDbDataAdapter
        If t.ExtendedProperties.ContainsKey("myAdapter") Then
            Return DirectCast(t.ExtendedProperties("myAdapter"), OleDbDataAdapter)
        Else
            Return New OleDbDataAdapter
        End If
    End Function
    Public Function openQuery(ByVal query As String, ByVal tbName As String) As DataTable
        ' In VB an empty string equals Nothing, so either case gives the name "mine".
        tbName = IIf(tbName = "" Or tbName = Nothing, "mine", tbName)
        Dim dAdapter As OleDbDataAdapter = New OleDbDataAdapter
        dAdapter.SelectCommand = New OleDbCommand(query, conn)
        Try
            Dim ds As New DataSet
            openConnection()
            dAdapter.Fill(ds, tbName)
            ' In a fresh DataSet the first table is the one just filled under tbName.
            Dim tb = ds.Tables(0)
            closeConnection()
            If Not tb.ExtendedProperties.ContainsKey("myAdapter") Then
                tb.ExtendedProperties.Add("myAdapter", dAdapter)
            End If
            Return tb
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function
    Public Function openQuery(ByVal ds As DataSet, ByVal query As String, ByVal tbName As String) As DataTable
        tbName = IIf(tbName = "" Or tbName = Nothing, "mine", tbName)
        Dim dAdapter As OleDbDataAdapter = New OleDbDataAdapter
        dAdapter.SelectCommand = New OleDbCommand(query, conn)
        Try
            openConnection()
            dAdapter.Fill(ds, tbName)
            ' Looked up by name because the caller's DataSet may already hold other tables.
            Dim tb = ds.Tables(tbName)
            closeConnection()
            If Not tb.ExtendedProperties.ContainsKey("myAdapter") Then
                tb.ExtendedProperties.Add("myAdapter", dAdapter)
            End If
            Return tb
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds an adapter without filling anything. An empty query becomes a SELECT that returns
    ''' columns but no rows, e.g. empty tbName and query give SELECT * FROM mine WHERE 1=0.
    ''' </summary>
    Public Function getdAdapter(ByVal ds As DataSet, ByVal query As String, ByVal tbName As String) As OleDbDataAdapter
        Dim dAdapter As OleDbDataAdapter = New OleDbDataAdapter
        tbName = IIf(tbName = "" Or tbName = Nothing, "mine", tbName)
        query = IIf(query = "" Or query = Nothing, "SELECT * FROM " + tbName + " WHERE 1=0", query)
        Try
            dAdapter.SelectCommand = New OleDbCommand(query, conn)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
        Return dAdapter
    End Function
    Public Function getConnection(ByVal conStr As String) As OleDbConnection
        ' The returned connection is separate from conn and is not opened.
        conStr = IIf(conStr = Nothing, myConnStr, conStr)
        Return New OleDbConnection(conStr)
    End Function
    ''' <summary>
    ''' Opens only when Closed, so a call while already open changes nothing; the same shared
    ''' connection is returned either way.
    ''' </summary>
    Public Function openConnection() As OleDbConnection
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Return conn
    End Function
    Public Function closeConnection() As OleDbConnection
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
        Return conn
    End Function

    ''' <summary>
    ''' As the default property, db("orders") returns the row count of orders. The value is cached
    ''' for the last table asked, with -1 meaning none, so asking for the same name again returns
    ''' the stored count without querying.
    ''' </summary>
    Default Public ReadOnly Property RowCount(ByVal tbName As String) As Integer
        Get

            If RowCount_v <> -1 And RowCountTable_v = tbName Then
                Return RowCount_v
            End If

            Me.openConnection()

            Dim countCommand As OleDbCommand = conn.CreateCommand()
            countCommand.CommandText = "SELECT COUNT(*) FROM " & tbName
            ' ExecuteScalar returns an Object, converted implicitly to Integer here.
            RowCount_v = countCommand.ExecuteScalar
            RowCountTable_v = tbName
            Me.closeConnection()
            Return RowCount_v
        End Get
    End Property
    ''' <summary>
    ''' Reads only the schema of tbName, not its rows, through FillSchema with SchemaType.Source, so
    ''' the columns come back as the source reports them. columns_v is always Nothing at the test,
    ''' so it returns early only for an empty tbName.
    ''' </summary>
    Function MyColumns(ByVal tbName As String) As DataColumnCollection
        Dim columns_v As DataColumnCollection = Nothing
        If columns_v IsNot Nothing Or tbName = "" Then
            Return columns_v
        End If
        Dim sqlCommand As String = "SELECT * FROM " + tbName
        Dim dataAdapter As OleDbDataAdapter = New OleDbDataAdapter
        dataAdapter.SelectCommand = New OleDbCommand(sqlCommand, conn)
        Dim myDataTable As New DataTable
        myDataTable.Locale = CultureInfo.InvariantCulture
        dataAdapter.FillSchema(myDataTable, SchemaType.Source)
        columns_v = myDataTable.Columns
        Return columns_v
    End Function
    ''' <summary>
    ''' Cached list and the table it was built for; both change together.
    ''' </summary>
    Private commaSeparatedListOfColumnNames_v As String = Nothing
    Private commaSeparatedListOfColumnNamesTable_v As String = Nothing
    Public ReadOnly Property CommaSeparatedListOfColumnNames(ByVal tbName As String) As String
        Get
            If commaSeparatedListOfColumnNames_v IsNot Nothing And commaSeparatedListOfColumnNamesTable_v = tbName Then
                Return commaSeparatedListOfColumnNames_v
            End If

            Dim listOfColumnNames As New StringBuilder()
            Dim isFirstColumnName As Boolean = True

            ' For columns id, name and qty the loop yields "id, name, qty", with a separator only
            ' before each name after the first.
            For Each column As DataColumn In Me.MyColumns(tbName)
                If Not isFirstColumnName Then
                    listOfColumnNames.Append(", ")
                End If
                listOfColumnNames.Append(column.ColumnName)

                isFirstColumnName = False
            Next

            commaSeparatedListOfColumnNames_v = listOfColumnNames.ToString()
            commaSeparatedListOfColumnNamesTable_v = tbName
            Return commaSeparatedListOfColumnNames_v
        End Get
    End Property
    Private BuildSelectCommand_v As String = Nothing
    Private BuildSelectCommandTable_v As String = Nothing
    ''' <summary>
    ''' For a table items with columns id and name this gives SELECT id, name FROM items, cached for
    ''' the last table like the column list.
    ''' </summary>
    Public ReadOnly Property BuildSelectCommand(ByVal tbName As String) As String
        Get
            If BuildSelectCommand_v IsNot Nothing And BuildSelectCommandTable_v = tbName Then
                Return BuildSelectCommand_v
            End If

            Dim isFirstWordInSqlStatement As Boolean = True

            Dim sqlCommand As String = "SELECT" & " " & _
                                         Me.CommaSeparatedListOfColumnNames(tbName) & " " & _
                                       "FROM" & " " & _
                                           tbName


            BuildSelectCommand_v = sqlCommand
            BuildSelectCommandTable_v = tbName
            Return BuildSelectCommand_v
        End Get
    End Property

    ''' <summary>
    ''' Returns one page by skipping the first lowerPageBoundary values of columnToSortBy and taking
    ''' the next rowsPerPage in that order. For rowsPerPage 20, lowerPageBoundary 40 and sort column
    ''' id, the inner SELECT TOP 40 id lists the first 40 ids and the outer TOP 20 takes the next 20
    ''' not among them. Paging this way needs distinct values in columnToSortBy, since a value
    ''' repeated across the boundary drops every row holding it.
    ''' </summary>
    Function SupplyPageOfData(ByVal tbName As String, ByVal columnToSortBy As String, ByVal lowerPageBoundary As Integer, ByVal rowsPerPage As Integer) As DataTable
        If columnToSortBy Is Nothing Then
            ' here u can give a default value here in case of no value
        End If
        Dim sqlCommand As [String] = "SELECT" & " " & "TOP " + rowsPerPage.ToString() & " " & _
                                        Me.CommaSeparatedListOfColumnNames(tbName) & " " & _
                                     "FROM" & " " & _
                                         tbName & " " & _
                                     "WHERE" & " " & _
                                         columnToSortBy & " " & _
                                     "NOT IN" + " " & "(" & "SELECT TOP" & " " & _
                                         lowerPageBoundary & " " & _
                                         columnToSortBy & " " & _
                                     "FROM" & " " & _
                                         tbName & " " & _
                                     "ORDER BY" & " " & _
                                         columnToSortBy & ")" & " " & _
                                     "ORDER BY" & " " & _
                                         columnToSortBy
        Dim dataAdapter As New OleDbDataAdapter
        dataAdapter.SelectCommand = New OleDbCommand(sqlCommand, conn)
        Dim table As New DataTable
        table.Locale = CultureInfo.InvariantCulture
        ' Fill opens and closes conn itself when it is closed, so no openConnection call is needed
        ' here.
        dataAdapter.Fill(table)

        If Not table.ExtendedProperties.ContainsKey("myAdapter") Then
            table.ExtendedProperties.Add("myAdapter", dataAdapter)
        End If
        Return table
    End Function
    ''' <summary>
    ''' The command has no connection; the caller must set one before executing it.
    ''' </summary>
    Function newCommand() As OleDbCommand
        Dim myCommand As New OleDbCommand()
        Return myCommand
    End Function
    Function newCommand(ByVal sql As String) As OleDbCommand
        Dim myCommand As New OleDbCommand(sql, conn)
        Return myCommand
    End Function
    ''' <summary>
    ''' With addConn False the command has no connection and cannot run until one is assigned.
    ''' </summary>
    Function newCommand(ByVal sql As String, ByVal addConn As Boolean) As OleDbCommand
        Dim myCommand As OleDbCommand
        If addConn Then
            myCommand = New OleDbCommand(sql, conn)
        Else
            myCommand = New OleDbCommand(sql)
        End If
        Return myCommand
    End Function
    Function newADAPTER() As OleDbDataAdapter
        Dim ADAPTER As New OleDbDataAdapter()
        Return ADAPTER
    End Function
    ''' <summary>
    ''' Opens the shared conn if closed and leaves it open, because the reader needs it until read
    ''' through. The caller must close the reader and then the connection, and a closeConnection
    ''' from another method on this object meanwhile would close it under the reader.
    ''' </summary>
    Function newDatReader(ByVal sql As String) As OleDbDataReader
        Dim myCommand As OleDbCommand = newCommand(sql)
        If myCommand.Connection.State = ConnectionState.Closed Then
            myCommand.Connection.Open()
        End If
        Dim myDatReader As OleDbDataReader = myCommand.ExecuteReader
        Return myDatReader
    End Function
    Function resetCONNECTION() As Boolean
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
        ' A Broken connection is neither Open nor Closed, so it is left as is and False is
        ' returned.
        Return conn.State = ConnectionState.Closed
    End Function
    ''' <summary>
    ''' c is ByRef, so when it is Nothing or DBNull the caller's variable is replaced by the shared
    ''' conn. Calls on c are late bound, so any object with State and Close is accepted.
    ''' </summary>
    Function resetCONNECTION(ByRef c As Object) As Boolean
        c = IIf(IsDBNull(c) Or c Is Nothing, conn, c)
        If c.State = ConnectionState.Open Then
            c.Close()
        End If
        Return c.State = ConnectionState.Closed
    End Function
    Function newConn() As OleDbConnection
        Dim connNew As OleDbConnection
        Dim connStrn As String = conn.ConnectionString
        ' Same connection string as conn, but an independent, unopened connection.
        connNew = New OleDbConnection(connStrn)
        Return connNew
    End Function
    Function newConn(ByVal cnStrn As String) As OleDbConnection
        cnStrn = IIf(IsDBNull(cnStrn) Or cnStrn = "", conn.ConnectionString, cnStrn)
        Dim connNew As OleDbConnection
        connNew = New OleDbConnection(cnStrn)
        Return connNew
    End Function
    ''' <summary>
    ''' Compares only the first column of the row at the binding position between its Current and
    ''' Proposed versions; a Proposed version exists only while an edit is in progress.
    ''' bs.DataSource must be a DataTable, and Position indexes its Rows directly. When the values
    ''' match, it reaches End Function and returns False.
    ''' </summary>
    Function isCurROWChanged(ByRef bs As BindingSource) As Boolean
        If IsDBNull(bs) Then
            Return False
        End If
        Dim tb As DataTable = DirectCast(bs.DataSource, DataTable)
        Dim dataRow As DataRow = tb.Rows(bs.Position)
        If dataRow.HasVersion(DataRowVersion.Proposed) Then
            If Not Object.Equals(dataRow(0, DataRowVersion.Current), dataRow(0, DataRowVersion.Proposed)) Then
                MessageBox.Show("The original and the proposed are different.")
                Return True
            Else
                MessageBox.Show("The original and the proposed are the same.")
            End If
        End If
    End Function
    ''' <summary>
    ''' Checks only row 0 and its first column, without messages; an empty table or an unchanged
    ''' value returns False.
    ''' </summary>
    Function isCurROWChanged(ByRef myTbl As DataTable) As Boolean
        If IsDBNull(myTbl) Then
            Return False
        End If
        If myTbl.Rows.Count > 0 Then
            Dim dataRow As DataRow = myTbl.Rows(0)
            If dataRow.HasVersion(DataRowVersion.Proposed) Then
                If Not Object.Equals(dataRow(0, DataRowVersion.Current), dataRow(0, DataRowVersion.Proposed)) Then
                    Return True
                Else
                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads hrow_no from the row where fld equals n on a connection of its own, so conn's state is
    ''' untouched. theCommand and theConn are declared without a type and used late bound.
    ''' </summary>
    Function getHROW(ByVal tbName As String, ByVal fld As String, ByVal n As Integer) As Double
        Dim theCommand, theConn

        Dim hrow_no As Integer = 0

        theCommand = newCommand()
        theConn = newConn()
        theConn.Open()
        theCommand.Connection = theConn
        theCommand.CommandText = "SELECT hrow_no FROM " + tbName + " WHERE " + fld + "=" + n.ToString
        ' The scalar passes through oBASE1.NVL with 0, then any value not above 0 becomes 1; e.g.
        ' 0 gives 1, 5 stays 5.
        hrow_no = oBASE1.NVL(theCommand.ExecuteScalar, 0)
        hrow_no = IIf(hrow_no > 0, hrow_no, 1)
        theConn.Close()

        Return hrow_no

    End Function
    ''' <summary>
    ''' Builds a SELECT matching no rows, e.g. SELECT * FROM items WHERE 1=0; an empty name gives an
    ''' empty string.
    ''' </summary>
    Function getNoData_STRING(ByVal tbName As String) As String
        Dim s As String = ""
        If tbName <> "" Then
            s = "SELECT * FROM " + tbName + " WHERE 1=0"
        End If
        Return s
    End Function
    Function getTopData_STRING(ByVal tbName As String, ByVal n As Integer) As String
        Dim s As String = ""
        If tbName <> "" Then
            ' For items and 10 this gives SELECT Top 10 * FROM items.
            s = "SELECT Top " + n.ToString.Trim + " * FROM " + tbName
        End If
        Return s
    End Function
    ''' <summary>
    ''' Returns the first column of the first row of sql, or Nothing for empty sql without touching
    ''' the database. The Finally block closes conn even when the command fails, while the exception
    ''' still reaches the caller because there is no Catch.
    ''' </summary>
    Function getMeAvalue(ByVal sql As String) As Object
        Dim myValue As Object = Nothing
        If sql <> "" Then
            Try
                Dim myCommand = newCommand(sql)
                myCommand.Connection = conn
                openConnection()
                myValue = myCommand.ExecuteScalar
            Finally
                closeConnection()
            End Try
        End If
        Return myValue
    End Function

End Class
