' Stand-in for Microsoft ActiveX Data Objects (ADODB), the COM database library the code calls.
' It runs the code's SQL for real on a SQLite file through Mono.Data.Sqlite: Connection, Recordset,
' Fields and Command, with only the members the program uses.
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CommandTypeEnum
        adCmdText = 1
    End Enum

    Public Enum ExecuteOptionEnum
        adOptionUnspecified = -1
        adExecuteNoRecords = 128
    End Enum

    Public Enum DataTypeEnum
        adSmallInt = 2
        adDate = 7
        adVarChar = 200
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum CursorLocationEnum
        adUseClient = 3
    End Enum

    Public Enum LockTypeEnum
        adLockReadOnly = 1
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Class Connection
        Private mCon As SqliteConnection

        Public ReadOnly Property Conexao As SqliteConnection
            Get
                Return mCon
            End Get
        End Property

        ''' <summary>Opens a SQLite file: the connection string is "Data Source=file" or the file name.</summary>
        Public Sub Open(ByVal ConnectionString As String)
            If ConnectionString.IndexOf("=") < 0 Then ConnectionString = "Data Source=" & ConnectionString
            mCon = New SqliteConnection(ConnectionString)
            mCon.Open()
        End Sub

        ''' <summary>
        ''' Options is ignored here, so adExecuteNoRecords still yields an open Recordset with any
        ''' rows the statement returns, while ADO returns no rows with that option.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Using cmd As SqliteCommand = mCon.CreateCommand()
                ' T-SQL's DELETE <table>, without FROM, as SQLite needs it.
                cmd.CommandText = Text.RegularExpressions.Regex.Replace(CommandText, "^\s*DELETE\s+(?!FROM\s)", "DELETE FROM ", Text.RegularExpressions.RegexOptions.IgnoreCase)
                Return Recordset.Carrega(cmd, RecordsAffected)
            End Using
        End Function

        Public Sub Close()
            If mCon IsNot Nothing Then mCon.Close()
        End Sub
    End Class

    Public Class Field
        Public Name As String
        Public Value As Object
    End Class

    Public Class Fields
        Friend Nomes As New List(Of String)
        Friend Linha As Object()

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim i As Integer
                If TypeOf Index Is String Then
                    i = Nomes.FindIndex(Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New ArgumentException("Item cannot be found in the collection: " & CStr(Index))
                Else
                    i = CInt(Index)
                End If
                Return New Field With {.Name = Nomes(i), .Value = If(Linha Is Nothing, Nothing, Linha(i))}
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Nomes.Count
            End Get
        End Property
    End Class

    ''' <summary>All rows of a query, read at once; Fields shows the current row.</summary>
    Public Class Recordset
        Private mLinhas As New List(Of Object())
        Private mPos As Integer
        Private mFields As New Fields

        ''' <summary>Open once a query has filled it, closed when new or after Close.</summary>
        Public State As ObjectStateEnum

        Friend Shared Function Carrega(ByVal cmd As SqliteCommand, ByRef RecordsAffected As Object) As Recordset
            Dim rs As New Recordset
            Using dr As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To dr.FieldCount - 1
                    rs.mFields.Nomes.Add(dr.GetName(i))
                Next
                While dr.Read()
                    Dim v(dr.FieldCount - 1) As Object
                    dr.GetValues(v)
                    rs.mLinhas.Add(v)
                End While
                RecordsAffected = dr.RecordsAffected
            End Using
            rs.Posiciona(0)
            rs.State = ObjectStateEnum.adStateOpen
            Return rs
        End Function

        Private Sub Posiciona(ByVal pos As Integer)
            mPos = pos
            ' Past the last row the field values become Nothing, whereas ADO raises an error when
            ' a field is read at EOF.
            mFields.Linha = If(pos < mLinhas.Count, mLinhas(pos), Nothing)
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return mFields
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return mFields(Index)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return mPos >= mLinhas.Count
            End Get
        End Property

        Public Sub MoveNext()
            Posiciona(mPos + 1)
        End Sub

        Public Sub Close()
            mLinhas.Clear()
            Posiciona(0)
            State = ObjectStateEnum.adStateClosed
        End Sub
    End Class

    Public Class Parameter
        Public Name As String
        Public Value As Object
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)

        Public Sub Append(ByVal p As Parameter)
            Add(p)
        End Sub
    End Class

    ''' <summary>A statement with ? placeholders, filled in order from Parameters.</summary>
    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        ''' <summary>
        ''' Execute never reads CommandType and always runs the text as SQL; ADO would treat other
        ''' command types as table names or stored procedures.
        ''' </summary>
        Public CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public ReadOnly Parameters As New Parameters

        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            ' Type, Direction and Size are dropped; ADO uses them to type and size the parameter,
            ' but here SQLite receives the value as it is.
            Return New Parameter With {.Name = Name, .Value = Value}
        End Function

        Public Function Execute() As Recordset
            Using cmd As SqliteCommand = ActiveConnection.Conexao.CreateCommand()
                cmd.CommandText = CommandText
                For Each p As Parameter In Parameters
                    ' Dates go as the same text the SQL literals hold: yyyy-MM-dd[ HH:mm:ss].
                    Dim v As Object = If(TypeOf p.Value Is Date, CRSql80.CRSql.DataSql(CDate(p.Value)).Trim("'"c), p.Value)
                    cmd.Parameters.Add(New SqliteParameter With {.Value = If(v, DBNull.Value)})
                Next
                Return Recordset.Carrega(cmd, Nothing)
            End Using
        End Function
    End Class

End Namespace
