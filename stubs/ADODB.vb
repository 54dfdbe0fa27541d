' Stand-in for ADODB (a COM library that no registry serves and that has no Jet engine here).
' Compiled into the program's assembly. Connection, Command and Recordset run their SQL on SQLite
' through the OleDb stand-in (stubs/OleDb.vb); a recordset reads every row at Open, as ADO's client
' cursor does, and pages them as ADO defines PageSize, PageCount, AbsolutePage and AbsolutePosition.
Imports System.Data.OleDb
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum PositionEnum
        adPosBOF = -2
        adPosEOF = -3
    End Enum

    Public Enum DataTypeEnum
        adDate = 7
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Private sqlite As SqliteConnection
        Public Property ConnectionString As String

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(sqlite Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Public Sub Open()
            If sqlite IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            sqlite = JetSqlite.Open(ConnectionString)
        End Sub

        Public Sub Close()
            If sqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            sqlite.Dispose()
            sqlite = Nothing
        End Sub

        Friend Function Query(ByVal sql As String, ByVal parameters As OleDbParameterCollection) As DataTable
            If sqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Using cmd As SqliteCommand = JetSqlite.Command(sql, sqlite, parameters), r As SqliteDataReader = cmd.ExecuteReader()
                Return JetSqlite.Load(r, New DataTable(), cmd.CommandText)
            End Using
        End Function
    End Class

    ''' <summary>SQL with ? parameters, taken in order; their values go to the OleDb stand-in's parameters.</summary>
    Public Class Command
        Public Property CommandText As String
        Public Property ActiveConnection As Connection
        Public ReadOnly Property Parameters As New Parameters()

        Public Function CreateParameter(ByVal name As String, ByVal type As DataTypeEnum, ByVal direction As ParameterDirectionEnum, ByVal size As Integer, ByVal value As Object) As OleDbParameter
            ' Only the name and value are kept, and type, direction and size are dropped, whereas
            ' ADO's CreateParameter sets all of them on the Parameter it returns.
            Return New OleDbParameter() With {.ParameterName = name, .Value = value}
        End Function
    End Class

    Public Class Parameters
        Inherits OleDbParameterCollection

        Public Sub Append(ByVal parameter As OleDbParameter)
            Add(parameter)
        End Sub
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly column As DataColumn

        Friend Sub New(ByVal rs As Recordset, ByVal column As DataColumn)
            Me.rs = rs
            Me.column = column
        End Sub

        ''' <summary>The current record's value; reading it at BOF or EOF is an error, as in ADO.</summary>
        Public ReadOnly Property Value As Object
            Get
                ' There is no setter, so a field's value cannot be assigned in this stub, whereas
                ' ADO allows it on an updatable recordset.
                Return rs.CurrentRow()(column)
            End Get
        End Property
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset
        Private ReadOnly table As DataTable

        Friend Sub New(ByVal rs As Recordset, ByVal table As DataTable)
            Me.rs = rs
            Me.table = table
        End Sub

        ''' <summary>A field by its position or by its name, in any case.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Field
            Get
                If TypeOf index Is String Then
                    Dim c As DataColumn = table.Columns(CStr(index))
                    If c Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(index))
                    Return New Field(rs, c)
                End If
                Return New Field(rs, table.Columns(CInt(index)))
            End Get
        End Property
    End Class

    Public Class Recordset
        Private table As DataTable
        Private position As Integer
        Private mPageSize As Integer = 10
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly
        Public Property LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Public Property ActiveConnection As Connection

        ''' <summary>Source is SQL run on activeConnection, or a Command run on its own ActiveConnection.</summary>
        Public Sub Open(ByVal source As Object, Optional ByVal activeConnection As Connection = Nothing, Optional ByVal cursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal lockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
            If table IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            ' CursorType and LockType are stored and read back but change nothing here, since
            ' every row is fetched at Open and none can be edited, unlike ADO, whose cursor and
            ' lock types decide how rows are fetched and whether they can be updated.
            If cursorType <> CursorTypeEnum.adOpenUnspecified Then Me.CursorType = cursorType
            If lockType <> LockTypeEnum.adLockUnspecified Then Me.LockType = lockType
            ' Only the activeConnection argument or a Command's own connection is used, so a
            ' connection set on this recordset's ActiveConnection property before Open is not
            ' read, and Open(sql) alone fails on the next line, whereas ADO falls back to that
            ' property.
            Dim cmd As Command = If(TryCast(source, Command), New Command() With {.CommandText = source, .ActiveConnection = activeConnection})
            table = cmd.ActiveConnection.Query(cmd.CommandText, cmd.Parameters)
            Me.ActiveConnection = cmd.ActiveConnection
            position = 0
        End Sub

        Public Sub Close()
            If table Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            table = Nothing
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(table Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        Private ReadOnly Property Rows As DataTable
            Get
                If table Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return table
            End Get
        End Property

        ''' <summary>rs("name") is rs.Fields("name"), as in ADO.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Field
            Get
                Return Fields(index)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me, Rows)
            End Get
        End Property

        Friend Function CurrentRow() As DataRow
            If EOF OrElse BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return table.Rows(position)
        End Function

        Public ReadOnly Property RecordCount As Integer
            Get
                ' The full row count is given for every cursor type, where ADO gives -1 for a
                ' forward-only server cursor, which is this stub's default.
                Return Rows.Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return position >= Rows.Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return position < 0 OrElse Rows.Rows.Count = 0
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            position += 1
        End Sub

        Public Property PageSize As Integer
            Get
                Return mPageSize
            End Get
            Set(ByVal value As Integer)
                If value < 1 Then Throw New ArgumentException("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.")
                mPageSize = value
            End Set
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return (Rows.Rows.Count + mPageSize - 1) \ mPageSize
            End Get
        End Property

        Public Property AbsolutePage As Integer
            Get
                If BOF Then Return PositionEnum.adPosBOF
                If EOF Then Return PositionEnum.adPosEOF
                Return position \ mPageSize + 1
            End Get
            Set(ByVal value As Integer)
                If value < 1 OrElse value > PageCount Then Throw New ArgumentException("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.")
                position = (value - 1) * mPageSize
            End Set
        End Property

        Public ReadOnly Property AbsolutePosition As Integer
            Get
                If BOF Then Return PositionEnum.adPosBOF
                If EOF Then Return PositionEnum.adPosEOF
                Return position + 1
            End Get
        End Property
    End Class

End Namespace
