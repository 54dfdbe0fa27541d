' Stand-in for System.Data.OleDb and the Jet engine (no OleDb provider under Mono, no Jet here).
' Compiled into the program's assembly, so the code's OleDb types resolve to these. The work is
' handed to SQLite through Mono.Data.Sqlite: the .mdb named by Data Source is a SQLite file, made
' from mVAt.sql beside it when missing. Jet SQL is rewritten only where SQLite differs.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>Opens the SQLite file of a Jet connection string and runs Jet SQL on it.</summary>
    Friend Module JetSqlite

        Private registered As Boolean

        Public Function Open(ByVal connectionString As String) As SqliteConnection
            Dim m As Match = Regex.Match(connectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New InvalidOperationException("The connection string names no Data Source.")
            Dim dataDir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
            If String.IsNullOrEmpty(dataDir) Then dataDir = AppDomain.CurrentDomain.BaseDirectory
            Dim file As String = m.Groups(1).Value.Trim().Replace("|DataDirectory|", dataDir & "\").Replace("\", "/").Replace("//", "/")
            If Not registered Then
                SqliteFunction.RegisterFunction(GetType(JetVal))
                SqliteFunction.RegisterFunction(GetType(JetCDate))
                SqliteFunction.RegisterFunction(GetType(JetFormat))
                registered = True
            End If
            Dim script As String = Path.Combine(Path.GetDirectoryName(file), "mVAt.sql")
            Dim create As Boolean = Not IO.File.Exists(file)
            If create AndAlso Not IO.File.Exists(script) Then Throw New OleDbException("Could not find file '" & file & "'.")
            Dim cn As New SqliteConnection("Data Source=" & file & ";Version=3")
            cn.Open()
            If create Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(script), cn)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Return cn
        End Function

        ''' <summary>Rewrites what SQLite reads otherwise: text joined with +, #date# literals, delete *, .References.</summary>
        Public Function Translate(ByVal sql As String) As String
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            Do While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Then
                    Dim j As Integer = i + 1
                    Do While j < sql.Length
                        If sql(j) = "'"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 1 Else Exit Do
                        End If
                        j += 1
                    Loop
                    sb.Append(sql, i, Math.Min(j + 1, sql.Length) - i)
                    i = j + 1
                ElseIf c = "+"c Then
                    sb.Append("||")
                    i += 1
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    sb.Append("'" & DateText(DateTime.Parse(sql.Substring(i + 1, j - i - 1), Globalization.CultureInfo.InvariantCulture)) & "'")
                    i = j + 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            Loop
            ' Table.References: a column name Jet takes after the dot, a keyword to SQLite.
            Return Regex.Replace(Regex.Replace(sb.ToString(), "\bdelete\s+\*\s+from\b", "delete from", RegexOptions.IgnoreCase), "\.References\b", ".""References""", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>Dates are stored as text: a day alone, or with its time when it has one.</summary>
        Public Function DateText(ByVal d As DateTime) As String
            If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            Return d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function Command(ByVal sql As String, ByVal cn As SqliteConnection, ByVal parameters As OleDbParameterCollection) As SqliteCommand
            Dim cmd As New SqliteCommand(Translate(sql), cn)
            If parameters IsNot Nothing Then
                For Each p As OleDbParameter In parameters
                    Dim v As Object = p.Value
                    ' Dates are bound as yyyy-MM-dd text, with the time when there is one, and
                    ' Booleans as 1 or 0, because the values go to SQLite, whereas OleDb hands Jet
                    ' the typed values themselves.
                    If TypeOf v Is DateTime Then v = DateText(CDate(v))
                    If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = If(v, DBNull.Value)})
                Next
            End If
            Return cmd
        End Function

        ''' <summary>Reads every row into a table; a column name that repeats takes Jet's Table.Column form (Table_1.Column for a table's second copy), unless the SQL names it with "as".</summary>
        Public Function Load(ByVal reader As SqliteDataReader, ByVal table As DataTable, Optional ByVal sql As String = "") As DataTable
            Dim names(reader.FieldCount - 1) As String
            For c As Integer = 0 To reader.FieldCount - 1
                names(c) = reader.GetName(c)
            Next
            Dim schema As DataTable = Nothing
            Dim original() As String = CType(names.Clone(), String())
            Dim named As List(Of Boolean) = Aliased(sql)
            For c As Integer = 0 To names.Length - 1
                Dim name As String = names(c)
                If Array.FindAll(original, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase)).Length > 1 AndAlso Not (c < named.Count AndAlso named(c)) Then
                    If schema Is Nothing Then schema = reader.GetSchemaTable()
                    names(c) = schema.Rows(c)("BaseTableName").ToString() & "." & names(c)
                    ' A table's second copy in a query takes Access's own alias form, Table_1.
                    If Array.IndexOf(names, names(c)) < c Then names(c) = schema.Rows(c)("BaseTableName").ToString() & "_1." & name
                End If
            Next
            ' Columns are made only for a table that has none, and rows are then added to its
            ' columns by position, whereas DataAdapter.Fill by default adds any missing columns
            ' and matches them by name.
            If table.Columns.Count = 0 Then
                For c As Integer = 0 To names.Length - 1
                    Dim t As Type = reader.GetFieldType(c)
                    table.Columns.Add(names(c), If(t, GetType(Object)))
                Next
            End If
            Do While reader.Read()
                Dim values(names.Length - 1) As Object
                For c As Integer = 0 To names.Length - 1
                    values(c) = reader.GetValue(c)
                Next
                table.Rows.Add(values)
            Loop
            Return table
        End Function

        ''' <summary>For each item of the select list, whether it ends in "as name"; empty for a list with *.</summary>
        Private Function Aliased(ByVal sql As String) As List(Of Boolean)
            Dim items As New List(Of String), depth As Integer, start As Integer
            Dim m As Match = Regex.Match(sql, "^\s*select\s+(distinct\s+)?", RegexOptions.IgnoreCase)
            If Not m.Success Then Return New List(Of Boolean)
            start = m.Length
            For i As Integer = start To sql.Length - 1
                If sql(i) = "("c Then depth += 1
                If sql(i) = ")"c Then depth -= 1
                Dim atFrom As Boolean = depth = 0 AndAlso Regex.IsMatch(sql.Substring(i), "^\sfrom\b", RegexOptions.IgnoreCase)
                If depth = 0 AndAlso (sql(i) = ","c OrElse atFrom) Then
                    items.Add(sql.Substring(start, i - start).Trim())
                    start = i + 1
                    If atFrom Then Exit For
                End If
            Next
            If items.Exists(Function(t) t.EndsWith("*")) Then Return New List(Of Boolean)
            Return items.ConvertAll(Function(t) Regex.IsMatch(t, "\sas\s+\S+$", RegexOptions.IgnoreCase))
        End Function
    End Module

    <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)> _
    Friend Class JetVal
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return Microsoft.VisualBasic.Val(args(0).ToString())
        End Function
    End Class

    <SqliteFunction(Name:="cdate", Arguments:=1, FuncType:=FunctionType.Scalar)> _
    Friend Class JetCDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return DateText(CDate(args(0)))
        End Function
    End Class

    <SqliteFunction(Name:="format", Arguments:=2, FuncType:=FunctionType.Scalar)> _
    Friend Class JetFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Dim v As Object = args(0)
            If TypeOf v Is String AndAlso IsDate(v) Then v = CDate(v)
            Return Microsoft.VisualBasic.Format(v, args(1).ToString())
        End Function
    End Class

    Public Class OleDbException
        Inherits DbException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbConnection
        Inherits Component
        Private sqlite As SqliteConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            sqlite = JetSqlite.Open(ConnectionString)
        End Sub

        Public Sub Close()
            If sqlite IsNot Nothing Then sqlite.Dispose()
            sqlite = Nothing
        End Sub

        Friend ReadOnly Property Engine As SqliteConnection
            Get
                If sqlite Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
                Return sqlite
            End Get
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter() With {.ParameterName = name, .Value = value}
            Add(p)
            Return p
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            ' The OleDbType set here plays no part in binding, because Command looks only at the
            ' value's runtime type, whereas OleDb converts the value to the declared type.
            Dim p As New OleDbParameter() With {.ParameterName = name, .OleDbType = type}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Inherits Component
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Private Function Prepare() As SqliteCommand
            Return JetSqlite.Command(CommandText, Connection.Engine, Parameters)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using cmd As SqliteCommand = Prepare(), r As SqliteDataReader = cmd.ExecuteReader()
                ' Every row is read into memory, and the SQLite command and reader are closed
                ' before this reader is returned, whereas a real OleDbDataReader reads its rows
                ' from the still-open command as Read advances.
                Return New OleDbDataReader(JetSqlite.Load(r, New DataTable(), cmd.CommandText))
            End Using
        End Function
    End Class

    ''' <summary>Reads rows already fetched from the command.</summary>
    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly rows As DataTable
        Private index As Integer = -1

        Friend Sub New(ByVal rows As DataTable)
            Me.rows = rows
        End Sub

        Public Function Read() As Boolean
            index += 1
            Return index < rows.Rows.Count
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return rows.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As Object) As Object
            Get
                ' Reading a column before the first Read or after the last one fails with the
                ' DataTable's IndexOutOfRangeException, where OleDbDataReader throws
                ' InvalidOperationException.
                If TypeOf column Is String Then Return rows.Rows(index)(CStr(column))
                Return rows.Rows(index)(CInt(column))
            End Get
        End Property

        Public Sub Close()
            index = rows.Rows.Count
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits Component
        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ''' <summary>Opens the connection for the read when it is closed, and closes it again, as OleDb does.</summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim cn As OleDbConnection = SelectCommand.Connection
            Dim wasClosed As Boolean = cn.State = ConnectionState.Closed
            If wasClosed Then cn.Open()
            Try
                Dim table As DataTable = If(dataSet.Tables.Contains(srcTable), dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable))
                Dim before As Integer = table.Rows.Count
                Using cmd As SqliteCommand = JetSqlite.Command(SelectCommand.CommandText, cn.Engine, SelectCommand.Parameters), r As SqliteDataReader = cmd.ExecuteReader()
                    JetSqlite.Load(r, table, cmd.CommandText)
                End Using
                Return table.Rows.Count - before
            Finally
                If wasClosed Then cn.Close()
            End Try
        End Function
    End Class

End Namespace
