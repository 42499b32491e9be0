Imports Falcon_Sup.Clas_MySQL

''' <summary>The field controls of the program's forms and the search of their sub tables.</summary>
Public Class Clas_Objetos

    Public Const CO_TextBox_Id As String = "Txt_Id_"
    Public Const CO_Button_Search As String = "Btn_Localiza_"
    Public Const CO_Method_Button_Search_Sub_Tables As String = "Btn_Localiza_Sub_Tabelas_Click"
    Public Const CO_Method_Search_Sub_Tables As String = "Localizar_Sub_Tabelas"
    ''' <summary>Navigation to the row whose id is the one given.</summary>
    Public Const CO_Navigate_Broad As String = "="
    Public Const CO_Table_Pat As String = "pat"
    Public Const CO_Table_Segmento_Condutor As String = "`segmento_condutor`"

    ''' <summary>Where the tables of the other databases are.</summary>
    Public Class Integration_Config_Other_Database
        Public Const DB_Vida_Table_Ordem As String = "ordem"
    End Class

    ''' <summary>
    ''' The controls inside Container (and, when Search_Children, inside its children) whose
    ''' names end in the name of a column of the table: Txt_Cod_Ordem for cod_ordem. Reads no
    ''' control's handle, so it may run on another thread than the form's.
    ''' </summary>
    Public Shared Function Get_Fields_Control(ByVal Container As Control, ByVal Table_Name As String, ByVal Id As Double, ByVal Database As String, ByVal Search_Children As Boolean) As Control()
        Dim Rs As New ADODB.Recordset
        Dim Found As New List(Of Control)
        Dim Candidates As List(Of Control) = All_Controls(Container, Search_Children)
        If Query_Consult("SELECT `COLUMN_NAME` FROM `information_schema`.`COLUMNS` WHERE `TABLE_SCHEMA` = ? AND `TABLE_NAME` = ?", Rs, False, True, Database, Table_Name.Replace("`", "")) Then
            Do While Not Rs.EOF
                Dim Column As String = Rs.Fields("COLUMN_NAME").Value.ToString
                For Each Item As Control In Candidates
                    If Item.Name.ToLower.EndsWith("_" & Column.ToLower) Then Found.Add(Item)
                Next
                Rs.MoveNext()
            Loop
        End If
        Return Found.ToArray
    End Function

    Private Shared Function All_Controls(ByVal Container As Control, ByVal Search_Children As Boolean) As List(Of Control)
        Dim Result As New List(Of Control)
        For Each Item As Control In Container.Controls
            Result.Add(Item)
            If Search_Children Then Result.AddRange(All_Controls(Item, True))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The form's text boxes of a sub table, Txt_Ds_Pat for pat: those whose names end in the
    ''' table's name, less its id box.
    ''' </summary>
    Public Shared Function Get_Control_Fields_Sub_Tables(ByVal Form As Form, ByVal Table_Name As String, ByVal Search_Children As Boolean, ByVal Prefix As String, ByVal Text_Boxes_Only As Boolean, ByVal Labels As Boolean, ByVal Combo_Boxes As Boolean, ByVal Check_Boxes As Boolean, ByVal Exclude As String) As Control()
        Dim Found As New List(Of Control)
        For Each Item As Control In All_Controls(Form, Search_Children)
            If Item.Name.ToLower.EndsWith("_" & Table_Name.ToLower) AndAlso Not Item.Name.StartsWith(CO_TextBox_Id) AndAlso (TypeOf Item Is TextBox OrElse Not Text_Boxes_Only) Then Found.Add(Item)
        Next
        Return Found.ToArray
    End Function

    ''' <summary>
    ''' Opens the search dialog of the table that the button names (Btn_Localiza_Pat: pat). The
    ''' chosen id goes to the matching id box and the form's Localizar_Sub_Tabelas runs.
    ''' </summary>
    Public Shared Sub Search_Sub_Table_Click(ByVal Form As Form, ByVal Sender As Object, ByVal Criterion As String, ByVal Order_By As String, ByVal Title As String, ByVal Multi_Select As Boolean)
        Dim Id_Box_Name As String = Sender.Name.ToString.Replace(CO_Button_Search, CO_TextBox_Id)
        Dim Table_Name As String = Falcon_Sup.Mod_Head.Normalize_Table_Name(Id_Box_Name)
        Using Search As New Frm_Pesquisa(Table_Name)
            If Search.ShowDialog(Form) = DialogResult.OK Then
                Form.Controls.Find(Id_Box_Name, True)(0).Text = Search.Id_Selected.ToString
                CallByName(Form, CO_Method_Search_Sub_Tables, CallType.Method, Search.Id_Selected, Table_Name)
            End If
        End Using
    End Sub

End Class
