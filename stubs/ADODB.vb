' Stand-in for Microsoft's ADO library (ADODB), which is COM and cannot be had here. Only the
' members the program calls exist; the database work is handed on to MySqlConnector. A recordset
' reads all its rows when it opens, so it can be closed while its rows are still handed on.

Namespace ADODB

    Public Class Connection
        Private _Connection As MySqlConnection

        Public Sub Open(ByVal ConnectionString As String)
            _Connection = New MySqlConnection(ConnectionString)
            _Connection.Open()
        End Sub

        ''' <summary>Runs a statement; RecordsAffected counts the rows it found.</summary>
        Public Sub Execute(ByVal CommandText As String, ByRef RecordsAffected As Integer, ByVal ParamArray Parameters() As Object)
            Using Command As MySqlCommand = Create_Command(CommandText, Parameters)
                RecordsAffected = Command.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function Create_Command(ByVal CommandText As String, ByVal Parameters() As Object) As MySqlCommand
            Dim Command As New MySqlCommand(CommandText, _Connection)
            For Each Value As Object In Parameters
                Command.Parameters.Add(New MySqlParameter With {.Value = Value})
            Next
            Return Command
        End Function

        Public Sub Close()
            If _Connection IsNot Nothing Then _Connection.Dispose()
            _Connection = Nothing
        End Sub
    End Class

    Public Class Recordset
        Private _Position As Integer
        Private _State As Integer

        ''' <summary>The rows read at open time; the report stand-in copies them from here.</summary>
        Friend ReadOnly Property Table As New Data.DataTable

        Public ReadOnly Property State As Integer
            Get
                Return _State
            End Get
        End Property

        ''' <summary>
        ''' This stub always gives the number of rows read, whereas ADO gives -1 for a forward-only
        ''' cursor.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return Table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return _Position >= Table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Friend ReadOnly Property Current_Row As Data.DataRow
            Get
                Return Table.Rows(_Position)
            End Get
        End Property

        ''' <summary>
        ''' ADO's Open takes cursor, lock and option arguments and fails on a recordset that is
        ''' already open; this stub takes values for the ? marks instead and reads the rows again.
        ''' </summary>
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal ParamArray Parameters() As Object)
            Table.Reset()
            Using Command As MySqlCommand = ActiveConnection.Create_Command(Source, Parameters)
                Using Reader As MySqlDataReader = Command.ExecuteReader()
                    For I As Integer = 0 To Reader.FieldCount - 1
                        Table.Columns.Add(Reader.GetName(I), Reader.GetFieldType(I))
                    Next
                    Dim Values(Reader.FieldCount - 1) As Object
                    Do While Reader.Read()
                        Reader.GetValues(Values)
                        Table.Rows.Add(Values)
                    Loop
                End Using
            End Using
            _Position = 0
            _State = 1
        End Sub

        Public Sub MoveNext()
            _Position += 1
        End Sub

        Public Sub Close()
            _State = 0
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly _Recordset As Recordset

        Friend Sub New(ByVal Recordset As Recordset)
            _Recordset = Recordset
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return New Field(_Recordset.Current_Row(Name))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly _Value As Object

        Friend Sub New(ByVal Value As Object)
            _Value = Value
        End Sub

        ''' <summary>DBNull for a NULL column.</summary>
        Public ReadOnly Property Value As Object
            Get
                Return _Value
            End Get
        End Property
    End Class

End Namespace
