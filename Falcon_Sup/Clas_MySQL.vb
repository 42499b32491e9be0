''' <summary>
''' Database access of the program. Each call opens its own connection, from the appSettings
''' entry "Connection", so calls from different threads share nothing. A statement that fails
''' returns False instead of throwing.
''' </summary>
Public Class Clas_MySQL

    Private Shared Function Open_Connection() As ADODB.Connection
        Dim Connection As New ADODB.Connection
        Connection.Open(ConfigurationManager.AppSettings("Connection"))
        Return Connection
    End Function

    ''' <summary>Tells of a failed statement: in a message box when Show_Error, on standard error when Log_Error.</summary>
    Private Shared Sub Report_Error(ByVal Sql As String, ByVal Error_Found As Exception, ByVal Show_Error As Boolean, ByVal Log_Error As Boolean)
        If Log_Error Then Console.Error.WriteLine(Error_Found.Message & vbNewLine & Sql)
        If Show_Error Then MessageBox.Show("Erro: " & Error_Found.Message, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>Runs Work on a connection of its own; False when it fails.</summary>
    Private Shared Function Run(ByVal Sql As String, ByVal Show_Error As Boolean, ByVal Log_Error As Boolean, ByVal Work As Action(Of ADODB.Connection)) As Boolean
        Dim Connection As ADODB.Connection = Nothing
        Try
            Connection = Open_Connection()
            Work(Connection)
            Return True
        Catch ex As Exception
            Report_Error(Sql, ex, Show_Error, Log_Error)
            Return False
        Finally
            If Connection IsNot Nothing Then Connection.Close()
        End Try
    End Function

    ''' <summary>Opens Rs on the rows of Sql; Parameters fill its "?" marks in order.</summary>
    Public Shared Function Query_Consult(ByVal Sql As String, ByRef Rs As ADODB.Recordset, ByVal Show_Error As Boolean, ByVal Log_Error As Boolean, ByVal ParamArray Parameters() As Object) As Boolean
        Dim Target As ADODB.Recordset = Rs
        Return Run(Sql, Show_Error, Log_Error, Sub(Connection) Target.Open(Sql, Connection, Parameters))
    End Function

    ''' <summary>Runs Sql; Rows_Matched counts the rows it found, also those it left unchanged.</summary>
    Public Shared Function Execute(ByVal Sql As String, ByVal Show_Error As Boolean, ByVal Log_Error As Boolean, ByRef Rows_Matched As Integer, ByVal ParamArray Parameters() As Object) As Boolean
        Dim Rows As Integer = 0
        Execute = Run(Sql, Show_Error, Log_Error, Sub(Connection) Connection.Execute(Sql, Rows, Parameters))
        Rows_Matched = Rows
    End Function

    ''' <summary>The date as MySQL writes it, with the time when With_Time.</summary>
    Public Shared Function Set_Date_MySql(ByVal Value As Date, ByVal With_Time As Boolean) As String
        Return Value.ToString(If(With_Time, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The number as a SQL literal, with a dot whatever the culture.</summary>
    Public Shared Function Set_Double_MySql(ByVal Value As Double) As String
        Return Value.ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The text as a quoted, escaped SQL literal, the same in a WHERE and a SET. In a SET
    ''' (Null_If_Empty) an empty text becomes NULL.
    ''' </summary>
    Public Shared Function Set_String_MySql_Id(ByVal Id As Double, ByVal Text As String, ByVal Null_If_Empty As Boolean) As String
        If Null_If_Empty AndAlso Text.Length = 0 Then Return "NULL"
        Return "'" & Text.Replace("\", "\\").Replace("'", "\'") & "'"
    End Function

    ''' <summary>The comment of a table, or an empty text when there is none.</summary>
    Public Shared Function Get_Table_Comment(ByVal Table_Name As String, ByVal Database As String) As String
        Dim Rs As New ADODB.Recordset
        If Query_Consult("SELECT `TABLE_COMMENT` FROM `information_schema`.`TABLES` WHERE `TABLE_SCHEMA` = ? AND `TABLE_NAME` = ?", Rs, True, True, Database.Replace("`", ""), Table_Name.Replace("`", "")) Then
            If Rs.RecordCount > 0 Then Return Rs.Fields("TABLE_COMMENT").Value.ToString
        End If
        Return ""
    End Function

End Class
