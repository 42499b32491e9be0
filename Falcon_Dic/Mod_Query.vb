Imports Falcon_Sup.Clas_MySQL

''' <summary>Reads of the program's tables that fill a form's fields.</summary>
Public Module Mod_Query

    ''' <summary>
    ''' Fills each control from the column its name gives (Txt_Ds_Pat: ds_pat) of the table's row
    ''' that Navigate finds for Id (CO_Navigate_Broad: the row with that id). Nothing is changed
    ''' when no row is found.
    ''' </summary>
    Public Sub Search_Sub_Table_Default(ByVal Id As Double, ByVal Table_Name As String, ByVal Controls() As Control, ByVal Criterion As String, ByVal Navigate As String, ByVal Order_By As String, ByVal Join As String, ByVal Owner As Form)
        Dim Rs As New ADODB.Recordset
        If Query_Consult("SELECT * FROM `" & Table_Name.Replace("`", "") & "` WHERE `id` " & Navigate & " ? LIMIT 1", Rs, True, True, Id) Then
            If Rs.RecordCount > 0 Then
                For Each Field_Control As Control In Controls
                    Field_Control.Text = Rs.Fields(Field_Control.Name.Substring(Field_Control.Name.IndexOf("_") + 1).ToLower).Value.ToString
                Next
            End If
        End If
    End Sub

    ''' <summary>The pat's period in the form's Txt_Dt_Inicio and Txt_Dt_Termino.</summary>
    Public Sub Set_Pat_Period(ByVal Form As Form, ByVal Id_Pat As Double, ByVal Clear_First As Boolean, ByVal With_Time As Boolean)
        Dim Rs As New ADODB.Recordset
        Dim Start_Box As Control = Form.Controls.Find("Txt_Dt_Inicio", True)(0)
        Dim Finish_Box As Control = Form.Controls.Find("Txt_Dt_Termino", True)(0)
        If Clear_First Then
            Start_Box.Text = ""
            Finish_Box.Text = ""
        End If
        If Query_Consult("SELECT `dt_inicio`, `dt_termino` FROM `" & Clas_Objetos.CO_Table_Pat & "` WHERE `id` = ?", Rs, True, True, Id_Pat) Then
            If Rs.RecordCount > 0 Then
                Start_Box.Text = Format_Date(Rs.Fields("dt_inicio").Value, With_Time)
                Finish_Box.Text = Format_Date(Rs.Fields("dt_termino").Value, With_Time)
            End If
        End If
    End Sub

    Private Function Format_Date(ByVal Value As Object, ByVal With_Time As Boolean) As String
        If IsDBNull(Value) Then Return ""
        Return Format(Value, If(With_Time, "dd/MM/yyyy HH:mm", "dd/MM/yyyy"))
    End Function

    ''' <summary>
    ''' Brings the *_bd_vida columns of the pat's pat_det rows up to date from their orders in the
    ''' Vida database, which the report's sub-order list shows.
    ''' </summary>
    Public Sub Set_Pat_Det_Rel(ByVal Form As Form, ByVal Id_Pat As Double)
        Execute("UPDATE `pat_det` d JOIN `" & Integracao.BD_Vida & "`.`" & Clas_Objetos.Integration_Config_Other_Database.DB_Vida_Table_Ordem & "` o ON o.`id` = d.`id_ordem_bd_vida`" & _
                " SET d.`modelo_ordem_bd_vida` = o.`modelo`, d.`cod_ordem_bd_vida` = o.`cod_ordem`, d.`sub_ordem_bd_vida` = o.`sub_ordem`," & _
                " d.`id_orcamento_string_bd_vida` = o.`id_orcamento_string`, d.`acoc_dt_emissao_bd_vida` = o.`acoc_dt_emissao`," & _
                " d.`beneficiado_bd_vida` = o.`beneficiado`, d.`motivo_bd_vida` = o.`motivo`, d.`descricao_bd_vida` = o.`descricao`" & _
                " WHERE d.`id_pat` = ?", True, True, 0, Id_Pat)
    End Sub

End Module
