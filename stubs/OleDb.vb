' Stand-in for the Jet / Access OLE DB provider, which this machine lacks (Mono's System.Data.OleDb
' throws "not implemented"). Only the System.Data.OleDb members the programs call, handing on to
' SQLite through Mono.Data.Sqlite. The file named by "Data Source" keeps its name; when it does not
' exist yet it is created from the .sql file of the same name beside it.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Friend Inner As SqliteConnection

        Public Sub Open()
            Dim m As Match = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            Dim file As String = m.Groups(1).Value.Replace("\"c, Path.DirectorySeparatorChar)
            Dim isNew As Boolean = Not IO.File.Exists(file)
            SqliteFunction.RegisterFunction(GetType(AccessFormat))
            Inner = New SqliteConnection("Data Source=" & file)
            Inner.Open()
            Using cmd As New SqliteCommand("PRAGMA busy_timeout=30000", Inner)
                cmd.ExecuteNonQuery()
            End Using
            If isNew Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(Path.ChangeExtension(file, ".sql")), Inner)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal con As OleDbConnection)
            CommandText = sql
            Connection = con
        End Sub

        ' Jet binds by position: the i-th value goes to the i-th distinct marker (@name or ?) in the
        ' order of first appearance; a repeated name is one parameter.
        Friend Function Build() As SqliteCommand
            Dim names As New List(Of String)
            Dim sql As String = Regex.Replace(CommandText, "'(?:[^']|'')*'|@\w+|\?",
                Function(m As Match)
                    If m.Value.StartsWith("'") Then Return m.Value
                    Dim idx As Integer = If(m.Value = "?", -1, names.IndexOf(m.Value.ToLowerInvariant))
                    If idx < 0 Then
                        names.Add(If(m.Value = "?", "?" & names.Count, m.Value.ToLowerInvariant))
                        idx = names.Count - 1
                    End If
                    Return "@p" & idx
                End Function)
            Dim cmd As New SqliteCommand(sql, Connection.Inner)
            For i As Integer = 0 To Math.Min(names.Count, Parameters.Values.Count) - 1
                cmd.Parameters.AddWithValue("@p" & i, Parameters.Values(i))
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd = Build()
                Dim value As Object = cmd.ExecuteScalar()
                Return If(value Is Nothing, DBNull.Value, value)
            End Using
        End Function

        ' The rows are read at once, so no reader keeps the file locked against the other program.
        Public Function ExecuteReader() As OleDbDataReader
            Dim dt As New DataTable
            Using da As New SqliteDataAdapter(Build())
                da.Fill(dt)
            End Using
            Return New OleDbDataReader(dt)
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly rows As DataTableReader

        Public Sub New(ByVal dt As DataTable)
            rows = dt.CreateDataReader()
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return rows.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return rows(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return rows.Read()
        End Function

        Public Sub Close()
            rows.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal con As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, con)
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using da As New SqliteDataAdapter(SelectCommand.Build())
                Return da.Fill(dt)
            End Using
        End Function

        Public Function Fill(ByVal ds As DataSet, ByVal table As String) As Integer
            Using da As New SqliteDataAdapter(SelectCommand.Build())
                Return da.Fill(ds, table)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Access's format(value, pattern): a date kept as text in the program's culture, written with VB's Format.</summary>
    <SqliteFunction(Name:="format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class AccessFormat
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) OrElse args(0) Is Nothing Then Return DBNull.Value
            If IsDate(args(0)) Then Return Format(CDate(args(0)), CStr(args(1)))
            Return Format(args(0), CStr(args(1)))
        End Function
    End Class
End Namespace
