' Replacement of the System.Data.OleDb classes this program uses, for machines without the
' Visual FoxPro OLE DB provider (Mono's own OleDbConnection is not implemented). Compiled into
' the program, these take precedence over System.Data's. The Data Source is the company data
' folder, as with the provider; its tables are the SQLite file hisab.db in that folder, made from
' src/schema.sql, and the work is handed to Mono.Data.Sqlite.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Implements IDisposable
        Private ReadOnly connectionString_v As String
        Friend ReadOnly db As SqliteConnection

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal connectionString As String)
            connectionString_v = connectionString
            ' Read as the provider reads it, so a malformed string throws here as it does there.
            Dim parsed As New Common.DbConnectionStringBuilder() With {.ConnectionString = connectionString}
            Dim folder As Object = Nothing
            parsed.TryGetValue("Data Source", folder)
            folder = Convert.ToString(folder).Replace("\"c, Path.DirectorySeparatorChar)
            ' FailIfMissing: a folder without the database is an error on Open, as a wrong path is
            ' for the provider.
            db = New SqliteConnection("Data Source=" & Path.Combine(folder, "hisab.db") & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property ConnectionString() As String
            Get
                Return connectionString_v
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return db.State
            End Get
        End Property

        Public Sub Open()
            db.Open()
        End Sub

        Public Sub Close()
            db.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            db.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly cmd As New SqliteCommand
        Public CommandText As String
        Public Connection As OleDbConnection

        Public Sub New()
            Me.New("", Nothing)
        End Sub

        Public Sub New(ByVal cmdText As String)
            Me.New(cmdText, Nothing)
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return cmd.Parameters
            End Get
        End Property

        ''' <summary>
        ''' The SQLite command for this one: the text with the provider's date literals {M/d/yyyy}
        ''' written as SQLite's 'yyyy-MM-dd', on this command's connection.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            cmd.CommandText = Regex.Replace(CommandText, "\{(\d{1,2})\D(\d{1,2})\D(\d{4})\}", _
                Function(m) String.Format("'{0}-{1:00}-{2:00}'", m.Groups(3).Value, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)))
            cmd.Connection = Connection.db
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly rdr As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            rdr = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return rdr.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return rdr(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return rdr.Read()
        End Function

        Public Sub Close()
            rdr.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand
        Public UpdateCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Private Function Adapter() As SqliteDataAdapter
            Return New SqliteDataAdapter(SelectCommand.ToSqlite())
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Adapter().Fill(dataSet)
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Adapter().Fill(dataSet, srcTable)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return Adapter().Fill(dataTable)
        End Function

        Public Function FillSchema(ByVal dataTable As DataTable, ByVal schemaType As SchemaType) As DataTable
            Return Adapter().FillSchema(dataTable, schemaType)
        End Function
    End Class
End Namespace
