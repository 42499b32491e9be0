' Builds a balance report for the record chosen in Txt_Id_Pat. Looking the record up loads its
' pat_det rows into lvSubordem. A search then sets the BD_Almox exit, return and deactivation
' movements beside the quantities in the *_dmv tables and the BD_Vida manual entries.
' MontaList_ODIODD turns the checked lvSubordem rows into SQL IN lists kept in form fields that
' every later query reads, so it must run before PesquisarEqAlmox. PesquisarEqAlmox empties the
' shared tmp_saldo table, fills it step by step (most steps update the row for their material and
' sub-order or insert one), and groups it per material into lvEq, coloured where the two sides
' disagree.
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports ADODB
Imports Falcon_Dic.Clas_Objetos
Imports Falcon_Dic.Clas_Objetos.Integration_Config_Other_Database
Imports Falcon_Dic.Mod_Query
Imports Falcon_Sup.Clas_MySQL
Imports Falcon_Sup.Clas_Main
Imports Falcon_Sup.Mod_Head

Public Class Frm_Rel_Saldo_Equipamento

    ''' <summary>
    ''' Filled by Initialize_Controls on a background thread, so it stays Nothing until that thread
    ''' finishes; it holds the controls of Gbx_Pat_Det that Get_Fields_Control returns for
    ''' DB_Vida_Table_Ordem.
    ''' </summary>
    Private ICtrl_Fields_Control_Search() As System.Windows.Forms.Control = Nothing
    ''' <summary>
    ''' Name of an Owner method that FormClosing calls by name, passing this form; a blank name
    ''' means no call is made.
    ''' </summary>
    Private istr_Method_Exclude_Form_List As String = String.Empty
    ''' <summary>
    ''' Gates the lookup in Txt_Id_Sub_Tabelas_LostFocus; while it is False, leaving Txt_Id_Pat does
    ''' not search.
    ''' </summary>
    Private ibln_control_search As Boolean = True
    ''' <summary>
    ''' Value of Txt_Id_Pat captured on GotFocus, or 0 when the text is not numeric; LostFocus only
    ''' searches when the text differs from it, so tabbing through the box without editing does not
    ''' reload the lists.
    ''' </summary>
    Private idbl_Ctrl_Ids As Double = 0
    ''' <summary>
    ''' SQL IN list of the sub_ordem texts of the checked ODI rows, such as ('A','B'), or an empty
    ''' string when there are none; MontaList_ODIODD rebuilds it before each search.
    ''' </summary>
    Dim strList_SubODI As String = ""
    ''' <summary>
    ''' Same shape as strList_SubODI, built from every checked row whose model is not ODI.
    ''' </summary>
    Dim strList_SubODD As String = ""
    ''' <summary>
    ''' IN list of the pat_det ids (lvSubordem column 0) of the checked ODI rows; the ODI blocks of
    ''' the search only run when it is non-empty.
    ''' </summary>
    Dim strList_Id_Pat_Det_ODI As String = ""
    ''' <summary>
    ''' IN list of the pat_det ids of the checked non-ODI rows; it gates the ODD blocks in the same
    ''' way.
    ''' </summary>
    Dim strList_Id_Pat_Det_ODD As String = ""
    ''' <summary>
    ''' IN list of the pat_det ids of every checked row. The *_dmv queries put it into their SQL
    ''' without testing it for empty, and Tsp_Barra_Opcoes_Tsb_Pesquisar_Click guarantees it is
    ''' filled by requiring at least one checked row.
    ''' </summary>
    Dim strList_Id_Pat_Det_ODIODD As String = ""

    '================================================================================
    '----- Método construtor
    '================================================================================
    Public Sub New(Optional ByVal Method_Exclude_Form_List As String = "", Optional ByVal Id As Double = 0, Optional ByVal Criterion_Owner As String = "")
        InitializeComponent()
        ' Kept so that FormClosing can call this method on the Owner by name.
        istr_Method_Exclude_Form_List = Method_Exclude_Form_List
        ' Initialize_Controls runs on a separate thread so the constructor returns without waiting
        ' for Get_Fields_Control. IsBackground lets the process end even if that thread is still
        ' running.
        Dim O_T As New Threading.Thread(AddressOf Initialize_Controls) With {.IsBackground = True}
        O_T.Start()
    End Sub

    Private Sub Initialize_Controls()
        ICtrl_Fields_Control_Search = Falcon_Dic.Clas_Objetos.Get_Fields_Control(Gbx_Pat_Det, DB_Vida_Table_Ordem, 0, Integracao.BD_Vida, True)
    End Sub

    ''' <summary>
    ''' Adopts the owner's icon when the form is shown with an owner; without one, the form keeps
    ''' its own icon.
    ''' </summary>
    Private Sub Frm_Rel_Saldo_Equipamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Owner Is Nothing Then
            Icon = Owner.Icon
        End If
    End Sub

    ''' <summary>
    ''' Returns the owner to the front once this form has closed.
    ''' </summary>
    Private Sub Frm_Rel_Saldo_Equipamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Owner Is Nothing Then
            Owner.BringToFront()
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' Runs before FormClosed. When the form has an owner and the constructor received a method
    ''' name, that method is called on the owner through late binding, with this form as its
    ''' argument. A name the owner does not have raises at close time.
    ''' </summary>
    Private Sub Frm_Rel_Saldo_Equipamento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Owner Is Nothing Then
            If istr_Method_Exclude_Form_List.Trim.Length > 0 Then
                Call CallByName(Owner, istr_Method_Exclude_Form_List, CallType.Method, Me)
            End If
        End If
    End Sub

    '================================================================================
    '----- Métodos dos eventos dos objetos do formulário
    '================================================================================
    Private Sub Frm_Rel_Saldo_Equipamento_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.I
                    e.SuppressKeyPress = True
                    Tsp_Barra_Opcoes_Tsb_Imprimir.PerformClick()
                Case Keys.F
                    e.SuppressKeyPress = True
                    Tsp_Barra_Opcoes_Tsb_Fechar.PerformClick()
            End Select
        Else
            ' Escape closes through Tsb_Fechar. Enter acts like Tab: it moves forward to the next
            ' tab-stop control, looks inside containers, and does not wrap past the last control.
            Select Case e.KeyCode
                Case Keys.Escape
                    e.SuppressKeyPress = True
                    Tsp_Barra_Opcoes_Tsb_Fechar.PerformClick()
                Case Keys.Enter
                    e.SuppressKeyPress = True
                    SelectNextControl(ActiveControl, True, True, True, False)
            End Select
        End If
    End Sub

    Private Sub Tsp_Barra_Opcoes_Tsb_Fechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Barra_Opcoes_Tsb_Fechar.Click
        Close()
    End Sub

    ''' <summary>
    ''' A search needs both a pat id and at least one checked sub-order; this check is what keeps
    ''' strList_Id_Pat_Det_ODIODD non-empty for the *_dmv queries. lvEq is cleared first, so a
    ''' rejected search also leaves the result list empty.
    ''' </summary>
    Private Sub Tsp_Barra_Opcoes_Tsb_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tsp_Barra_Opcoes_Tsb_Pesquisar.Click
        lvEq.Items.Clear()
        If Txt_Id_Pat.Text.Length > 0 And lvSubordem.CheckedItems.Count >= 1 Then
            ' MontaList_ODIODD must run first, because PesquisarEqAlmox and every step it calls
            ' read the sub-order and id lists only from the form fields it sets.
            MontaList_ODIODD()
            PesquisarEqAlmox()
        Else
            MessageBox.Show("Atenção!" & vbNewLine & vbNewLine & "Uma ordem/subordem deve ser informada.", Falcon_Sup.Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub


    ''' <summary>
    ''' Delegates to the shared Search_Sub_Table_Click, passing this form and the clicked button as
    ''' context.
    ''' </summary>
    Public Sub Btn_Localiza_Sub_Tabelas_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Localiza_Pat.Click
        Call Falcon_Dic.Clas_Objetos.Search_Sub_Table_Click(Me, sender, "", "", "", False)
    End Sub


    ''' <summary>
    ''' Looks up the typed id when focus leaves Txt_Id_Pat, but only for a positive number that
    ''' differs from the value saved on GotFocus. Example: entering with 12 and leaving with 12
    ''' searches nothing; changing it to 15 runs Localizar_Sub_Tabelas(15, …) with the table name
    ''' that Normalize_Table_Name derives from the control name. Text that is not numeric counts as
    ''' 0 and is ignored.
    ''' </summary>
    Private Sub Txt_Id_Sub_Tabelas_LostFocus(sender As Object, e As System.EventArgs) Handles Txt_Id_Pat.LostFocus
        If ibln_control_search Then
            If CDbl(IIf(IsNumeric(sender.Text) = True, sender.Text, 0)) > 0 Then
                If idbl_Ctrl_Ids <> CDbl(sender.Text) Then
                    Call Localizar_Sub_Tabelas(sender.text, Normalize_Table_Name(sender.Name))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' F3 searches the whole form for the control whose name is this text box's name with
    ''' CO_TextBox_Id replaced by CO_Button_Search, and keeps the last Button among the matches. It
    ''' then calls the form method named by CO_Method_Button_Search_Sub_Tables with that button as
    ''' sender. If no button matches, Nothing is passed as sender.
    ''' </summary>
    Private Sub Txt_Id_Sub_Tabelas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Txt_Id_Pat.KeyDown
        Dim Obj_Aux As Button = Nothing
        Dim Ctrl_Find() As Control = Nothing
        If e.KeyCode = Keys.F3 Then
            e.SuppressKeyPress = True
            Ctrl_Find = Me.Controls.Find(sender.Name.ToString.Replace(CO_TextBox_Id, CO_Button_Search), True)
            For I_A As Integer = 0 To Ctrl_Find.Length - 1
                Dim Ctrl_Aux As Button = Ctrl_Find(I_A)
                If TypeOf Ctrl_Aux Is Button Then
                    Obj_Aux = Ctrl_Aux
                End If
            Next
            Call CallByName(Me, CO_Method_Button_Search_Sub_Tables, CallType.Method, Obj_Aux, e)
        End If
    End Sub

    ''' <summary>
    ''' Selecting all lets typing replace the old id. The saved value is what LostFocus compares
    ''' against to decide whether the id changed.
    ''' </summary>
    Private Sub Txt_Id_GotFocus(sender As Object, e As System.EventArgs) Handles Txt_Id_Pat.GotFocus
        sender.SelectAll()
        idbl_Ctrl_Ids = CDbl(IIf(IsNumeric(sender.Text) = True, sender.Text, 0))
    End Sub

    ''' <summary>
    ''' Filtering of each keystroke is left to Integer_Only, which receives the typed character.
    ''' </summary>
    Private Sub Txt_Id_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Id_Pat.KeyPress
        Call Integer_Only(e.KeyChar, ControlChars.NullChar)
    End Sub

    ''' <summary>
    ''' Column 10 of lvEq holds the tmp_saldo row id written by PesquisarEqAlmox. With several rows
    ''' selected, the loop keeps the id of the last one. The text converts implicitly to Double, so
    ''' the column must stay numeric. The detail form opens modeless with this form as owner, and
    ''' nothing happens when no row is selected.
    ''' </summary>
    Private Sub lvEq_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lvEq.DoubleClick
        Dim Id_Almox As Double = 0
        Dim Frm_RS_Analitico As Frm_Rel_Saldo_Equipamento_Analitico
        If lvEq.SelectedItems.Count > 0 Then
            For Each Obj_Item As ListViewItem In lvEq.SelectedItems
                Id_Almox = Obj_Item.SubItems(10).Text
            Next
            Frm_RS_Analitico = New Frm_Rel_Saldo_Equipamento_Analitico(Id_Almox)
            Frm_RS_Analitico.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Only the first column sorts. A click switches to Descending unless the list is already
    ''' Descending, in which case it switches to Ascending, so None and Ascending both become
    ''' Descending. The ListView sorts by item text, and because ids are zero-padded to five digits,
    ''' 00042 comes before 00100 just as the numbers do. Clicks on other columns do nothing.
    ''' </summary>
    Private Sub lvEq_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvEq.ColumnClick
        Select Case e.Column
            Case 0
                If sender.Columns.Item(0).ListView.Sorting <> SortOrder.Descending Then
                    sender.Columns.Item(0).ListView.Sorting = SortOrder.Descending
                Else
                    If sender.Columns.Item(0).ListView.Sorting <> SortOrder.Ascending Then
                        sender.Columns.Item(0).ListView.Sorting = SortOrder.Ascending
                    End If
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Fills the controls tied to Table_Name (backticks stripped for the control lookup) with the
    ''' record for Id. Only CO_Table_Pat goes on to set the period and load the sub-orders; for
    ''' other tables, only their fields are filled.
    ''' </summary>
    Public Sub Localizar_Sub_Tabelas(ByVal Id As Double, ByVal Table_Name As String)
        ' Get_Control_Fields_Sub_Tables returns the controls to fill, and Search_Sub_Table_Default
        ' then loads them for Id with CO_Navigate_Broad.
        Dim Ctrl_Fields_Sub_Tables() As Control = Get_Control_Fields_Sub_Tables(Me, Table_Name.Replace("`", ""), True, "", True, True, False, False, "")
        Call Search_Sub_Table_Default(Id, Table_Name, Ctrl_Fields_Sub_Tables, "", CO_Navigate_Broad, "", "", Nothing)
        If Table_Name = CO_Table_Pat Then
            Call Set_Pat_Period(Me, Id, True, False)
            Call LocalizarPatrimonio()
        End If
    End Sub

    ''' <summary>
    ''' Reloads everything for the id in Txt_Id_Pat. Both lists are emptied so results from an
    ''' earlier record never mix in, Set_Pat_Det_Rel fills the detail controls, and the sub-orders
    ''' are listed. Zero or text that is not numeric does nothing.
    ''' </summary>
    Private Sub LocalizarPatrimonio()
        If CDbl(IIf(IsNumeric(Txt_Id_Pat.Text) = True, Txt_Id_Pat.Text, 0)) > 0 Then
            lvEq.Items.Clear()
            lvSubordem.Items.Clear()
            Call Set_Pat_Det_Rel(Me, Txt_Id_Pat.Text)
            If Txt_Id_Pat.Text.Length > 0 And Txt_Id_Pat.Text <> "0" Then
                PesquisaSubOrdem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escapes a value for a single-quoted MySQL literal. Backslashes are doubled before quotes get
    ''' theirs; in the other order, the backslash added before a quote would be doubled too.
    ''' Example: a'b\c becomes a\'b\\c. A Nothing value converts to an empty string.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("\", "\\").Replace("'", "\'")
    End Function

    ''' <summary>
    ''' Looks up the conversion factor of a material in CO_Table_Segmento_Condutor and returns
    ''' Ammount divided by it, also handing the factor back through Convertion_Factor. The fase
    ''' columns are used when Type_Conection is fase (any case, trimmed) and the neutro columns
    ''' otherwise. A NULL factor counts as 1. With no row or a failed query, the result is 0 and
    ''' Convertion_Factor keeps the caller's value. Example: Ammount 50 with a factor of 2.5 returns
    ''' 20. A stored factor of 0 gives Infinity under Double division rather than an error.
    ''' </summary>
    Private Function ConverteKG_MT(ByVal Material_Warehouse As Double, ByVal Ammount As Double, ByRef Convertion_Factor As Double, Optional ByVal Type_Conection As String = "fase") As Double
        Dim Ammount_Day As Double = 0
        Dim Column_Name As String = String.Empty
        Dim Column_Id As String = String.Empty
        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Column_Name = IIf(Type_Conection.Trim.ToLower <> "fase", "`vl_fator_conversao_neutro`", "`vl_fator_conversao_fase`")
        Column_Id = IIf(Type_Conection.Trim.ToLower <> "fase", "`id_material_almox_neutro`", "`id_material_almox_fase`")
        strSQL = "SELECT " & Column_Name & " as `fator`" & vbNewLine & _
                       " FROM `" & CO_Table_Segmento_Condutor.Replace("`", "") & "`" & vbNewLine & _
                       " WHERE " & Column_Id & " =" & Material_Warehouse
        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                ' State 1 is adStateOpen; when the recordset is not open, Ammount_Day stays 0.
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Convertion_Factor = IIf(IsDBNull(.Fields("fator").Value), 1, .Fields("fator").Value)
                        ' With a NULL factor mapped to 1, the amount comes back unchanged.
                        Ammount_Day = (Ammount / Convertion_Factor)
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If
        Return Ammount_Day
    End Function

    ''' <summary>
    ''' Lists every pat_det row of the chosen pat record in lvSubordem. MontaList_ODIODD reads
    ''' columns by position: column 0 is the pat_det id padded to five digits (42 shows as 00042),
    ''' column 3 is the model compared with ODI, and column 5 is the sub-order text. Only the
    ''' emission date maps NULL to an empty string.
    ''' </summary>
    Private Sub PesquisaSubOrdem()
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim lvItem As New ListViewItem

        ' The id passes through CInt, so text that is not numeric queries pat id 0.
        strSQL = "SELECT pat_det.id id_sub,pat.id,id_ordem_bd_vida,modelo_ordem_bd_vida,cod_ordem_bd_vida,sub_ordem_bd_vida,`id_orcamento_string_bd_vida`,acoc_dt_emissao_bd_vida,beneficiado_bd_vida,motivo_bd_vida,descricao_bd_vida,id_regiao,sg_regiao,ds_regiao FROM `pat`, `pat_det` " & _
                    "WHERE pat.`id`=pat_det.`id_pat` AND pat.id=" & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0)))
        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            lvItem = lvSubordem.Items.Add(Format(.Fields("id_sub").Value, "00000"))
                            lvItem.SubItems.Add(Format(.Fields("id").Value, "00000"))
                            lvItem.SubItems.Add(Format(.Fields("id_ordem_bd_vida").Value, "00000"))
                            lvItem.SubItems.Add(.Fields("modelo_ordem_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("cod_ordem_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("sub_ordem_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("id_orcamento_string_bd_vida").Value)
                            lvItem.SubItems.Add(IIf(Not IsDBNull(.Fields("acoc_dt_emissao_bd_vida").Value), .Fields("acoc_dt_emissao_bd_vida").Value, ""))
                            lvItem.SubItems.Add(.Fields("beneficiado_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("motivo_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("descricao_bd_vida").Value)
                            lvItem.SubItems.Add(.Fields("sg_regiao").Value)
                            lvItem.SubItems.Add(.Fields("ds_regiao").Value)
                            lvItem.SubItems.Add(.Fields("id_regiao").Value)
                            ' Rows start checked, so a search covers every sub-order unless the
                            ' user unchecks some; an unchecked row drops out of every list
                            ' MontaList_ODIODD builds.
                            lvItem.Checked = True
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End If
            End With
        End If
    End Sub

    'Montagem das Ordens
    Private Sub MontaList_ODIODD()
        ' Builds five IN lists from the checked lvSubordem rows. Each list starts as (' and gets
        ' the value plus ',' for every row; the last two characters are then cut and ) is added.
        ' Example: A and B give ('A','B','; cutting the trailing ,' leaves ('A','B' and the result
        ' is ('A','B'). With no rows, the text stays (' and becomes empty, which later steps read
        ' as "skip this block".
        strList_SubODI = "('"
        strList_SubODD = "('"
        strList_Id_Pat_Det_ODI = "('"
        strList_Id_Pat_Det_ODD = "('"
        strList_Id_Pat_Det_ODIODD = "('"
        For Each Item As ListViewItem In lvSubordem.CheckedItems
            ' Rows whose model is exactly ODI go to the ODI lists. Every other model, including an
            ' empty one, goes to the ODD lists, and every row goes to the combined id list.
            ' Sub-order texts are escaped with Sql_Text; the ids are added as formatted in column
            ' 0.
            If Item.SubItems(3).Text = "ODI" Then
                strList_SubODI &= Sql_Text(Item.SubItems(5).Text) & "','"
                strList_Id_Pat_Det_ODI &= Item.SubItems(0).Text & "','"
            Else
                strList_SubODD &= Sql_Text(Item.SubItems(5).Text) & "','"
                strList_Id_Pat_Det_ODD &= Item.SubItems(0).Text & "','"
            End If
            strList_Id_Pat_Det_ODIODD &= Item.SubItems(0).Text & "','"
        Next
        ' A length above 2 means at least one value was appended, since the empty start (' has
        ' exactly two characters.
        If strList_SubODI.Length > 2 Then
            strList_SubODI = Microsoft.VisualBasic.Left(strList_SubODI, strList_SubODI.Length - 2) & ")"
        Else
            strList_SubODI = ""
        End If
        If strList_SubODD.Length > 2 Then
            strList_SubODD = Microsoft.VisualBasic.Left(strList_SubODD, strList_SubODD.Length - 2) & ")"
        Else
            strList_SubODD = ""
        End If
        If strList_Id_Pat_Det_ODI.Length > 2 Then
            strList_Id_Pat_Det_ODI = Microsoft.VisualBasic.Left(strList_Id_Pat_Det_ODI, strList_Id_Pat_Det_ODI.Length - 2) & ")"
        Else
            strList_Id_Pat_Det_ODI = ""
        End If
        If strList_Id_Pat_Det_ODD.Length > 2 Then
            strList_Id_Pat_Det_ODD = Microsoft.VisualBasic.Left(strList_Id_Pat_Det_ODD, strList_Id_Pat_Det_ODD.Length - 2) & ")"
        Else
            strList_Id_Pat_Det_ODD = ""
        End If
        If strList_Id_Pat_Det_ODIODD.Length > 2 Then
            strList_Id_Pat_Det_ODIODD = Microsoft.VisualBasic.Left(strList_Id_Pat_Det_ODIODD, strList_Id_Pat_Det_ODIODD.Length - 2) & ")"
        Else
            strList_Id_Pat_Det_ODIODD = ""
        End If
    End Sub

    ''' <summary>
    ''' Adds the BD_Vida manual movements (lancto_manual = 1, uc = 1) into tmp_saldo per material
    ''' and sub-order. It runs late in PesquisarEqAlmox, so its UPDATE adds onto rows created by
    ''' earlier steps and it inserts only when no row matched. Each block is skipped when its
    ''' pat_det id list is empty.
    ''' </summary>
    Private Sub PesquisarLanctoManualVida()
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim Qtdade As Double = 0
        Dim qtdade_temp As Double = 0
        Dim Fator_Conv As Double = 0
        '========================================================================
        ''Baixa  de materiais(Lancto manuais ODI)
        If strList_Id_Pat_Det_ODI.Length > 0 Then
            ' ODI block: sums the tipo S detail quantities for the checked ODI sub-orders, giving
            ' one row per material and sub-order.
            strSQL = "SELECT id_material,descricao,unidade,SUM(d.`qtdade`) AS quantidade,sub_ordem AS subordem "
            strSQL = strSQL & "from " & Integracao.BD_Vida & ".material_mov c, " & Integracao.BD_Vida & ".material_mov_det d where "
            strSQL = strSQL & "c.`id`=d.`id_material_mov` "
            strSQL = strSQL & "and sub_ordem  in " & Me.strList_SubODI & " "
            strSQL = strSQL & "and d.tipo='S' "
            strSQL = strSQL & "and c.`lancto_manual`=1 and `uc`=1 "
            strSQL = strSQL & "GROUP BY id_material, subordem"

            If Query_Consult(strSQL, rs, True, True) Then
                With rs
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            ' The bar is reset for each block because each block has its own
                            ' record count; one step per row ends with the bar full.
                            pgb.Value = 0
                            pgb.Minimum = pgb.Value
                            pgb.Maximum = .RecordCount
                            Do While Not .EOF
                                qtdade_temp = 0
                                Fator_Conv = 0
                                ' Quantities in KG are converted with the fase factor. Other units
                                ' pass through with Fator_Conv left at 0, which later marks a
                                ' disagreeing row red rather than dark red.
                                If .Fields("unidade").Value.ToString.ToUpper = "KG" Then
                                    qtdade_temp = ConverteKG_MT(.Fields("id_material").Value, .Fields("quantidade").Value, Fator_Conv, "fase")
                                Else
                                    qtdade_temp = .Fields("quantidade").Value
                                End If
                                ' Numbers become SQL literals by first removing dots and then
                                ' turning commas into dots, which expects CStr to write a comma as
                                ' the decimal separator. Example: 1234,5 becomes 1234.5.
                                strSQL = "update tmp_saldo set instalacao_almox=instalacao_almox+" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & ", sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "', " & _
                                    "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary) & " where id_material_almox=" & .Fields("id_material").Value & " and sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "'"
                                ' Execute reports the affected row count through Qtdade. A count
                                ' below 1 means no tmp_saldo row has this material and ODI
                                ' sub-order, so one is inserted with the converted quantity. When
                                ' Execute returns False, the insert is skipped.
                                If Execute(strSQL, True, True, Qtdade) Then
                                    If Qtdade < 1 Then
                                        strSQL = "insert into tmp_saldo set id_material_almox=" & .Fields("id_material").Value & "," & _
                                            "descricao='" & Sql_Text(.Fields("descricao").Value) & "'," & _
                                            "sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "'," & _
                                            "instalacao_almox=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & "," & _
                                            "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary)
                                        Call Execute(strSQL, True, True, 0)
                                    End If
                                End If
                                .MoveNext()
                                pgb.Value += 1
                                ' DoEvents lets the form repaint the bar and handle other UI
                                ' events while the loop runs.
                                Application.DoEvents()
                            Loop
                        End If
                        .Close()
                    End If
                End With
            End If
        End If

        ''Retirada de materiais (Lancto manuais ODD)
        If strList_Id_Pat_Det_ODD.Length > 0 Then
            ' ODD block: same shape with tipo E and the ODD sub-orders, adding to retirada_almox
            ' and matching on sub_ordem_odd.
            strSQL = "SELECT id_material,descricao,unidade,SUM(d.`qtdade`) AS quantidade,sub_ordem AS subordem "
            strSQL = strSQL & "from " & Integracao.BD_Vida & ".material_mov c, " & Integracao.BD_Vida & ".material_mov_det d where "
            strSQL = strSQL & "c.`id`=d.`id_material_mov` "
            strSQL = strSQL & "and sub_ordem  in " & Me.strList_SubODD & " "
            strSQL = strSQL & "and d.tipo='E' "
            strSQL = strSQL & "and c.`lancto_manual`=1 and `uc`=1 "
            strSQL = strSQL & "GROUP BY id_material, subordem"

            If Query_Consult(strSQL, rs, True, True) Then
                With rs
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            pgb.Value = 0
                            pgb.Minimum = pgb.Value
                            pgb.Maximum = .RecordCount
                            Do While Not .EOF
                                Qtdade = 0
                                qtdade_temp = 0
                                Fator_Conv = 0
                                If .Fields("unidade").Value.ToString.ToUpper = "KG" Then
                                    qtdade_temp = ConverteKG_MT(.Fields("id_material").Value, .Fields("quantidade").Value, Fator_Conv, "fase")
                                Else
                                    qtdade_temp = .Fields("quantidade").Value
                                End If
                                strSQL = "update tmp_saldo set retirada_almox=retirada_almox+" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & ", sub_ordem_odd='" & Sql_Text(.Fields("subordem").Value) & "', " & _
                                    "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary) & " where id_material_almox=" & .Fields("id_material").Value & " and sub_ordem_odd='" & Sql_Text(.Fields("subordem").Value) & "'"
                                If Execute(strSQL, True, True, Qtdade) Then
                                    If Qtdade < 1 Then
                                        strSQL = "insert into tmp_saldo set id_material_almox=" & .Fields("id_material").Value & "," & _
                                            "descricao='" & Sql_Text(.Fields("descricao").Value) & "'," & _
                                            "sub_ordem_odd='" & Sql_Text(.Fields("subordem").Value) & "'," & _
                                            "retirada_almox=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & "," & _
                                            "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary)
                                        Call Execute(strSQL, True, True, 0)
                                    End If
                                End If
                                .MoveNext()
                                pgb.Value += 1
                                Application.DoEvents()
                            Loop
                        End If
                        .Close()
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole search. It empties tmp_saldo and records the BD_Almox exits and returns for
    ''' the ODI sub-orders and the deactivation entries for the ODD sub-orders. It then calls
    ''' PesquisarEquipamentoMedidor, PesquisarSegmento for baixa and media, PesquisarPontoNotavel,
    ''' PesquisarEqTransformador, PesquisarRamalLigacao, PesquisarLanctoManualVida and
    ''' PesquisarEqSeccionador in that order. Finally it groups tmp_saldo into lvEq. The order
    ''' matters because most steps update an existing row for the same material and sub-order column
    ''' and insert only when none matched.
    ''' </summary>
    Private Sub PesquisarEqAlmox()
        Dim strSQL As String = ""
        Dim rs As New ADODB.Recordset
        Dim lvItem As New ListViewItem
        Dim Qtdade As Double = 0
        Dim qtdade_temp As Double = 0
        Dim Fator_Conv As Double = 0
        Dim Instalacao_Almox, Instalacao, Retirada As Double
        Dim RetiradaAlmox, RetiradaAlmoxDevolucao As Double
        'Instalação em equipamentos
        '========================================================================

        ''Limpa tabela temporário
        Execute("DELETE FROM `tmp_saldo`", True, True, 0)
        ' Resetting AUTO_INCREMENT after the DELETE restarts the tmp_saldo ids at 1 on every
        ' search; these ids reach lvEq column 10 and, from there, the detail form.
        Execute("ALTER TABLE `tmp_saldo` AUTO_INCREMENT = 1", True, True, 0)

        ' ODI exits: Normal exits that are not cancelled, have a date and have uc = 1, summed per
        ' material and sub-order. The table was just emptied and each material and sub-order pair
        ' appears once, so rows are inserted directly without the update-first check.
        If strList_Id_Pat_Det_ODI.Length > 0 Then
            ''Saida de almoxarifado (saidas normais)
            strSQL = "select id_material,d.descricao,SUM(quantidade_saida)  As saida, SUM(quantidade_devolvida)  As devolvido, unidade, subordem "
            strSQL = strSQL & "from " & Integracao.BD_Almox & ".saida c, " & Integracao.BD_Almox & ".saida_det d "
            strSQL = strSQL & "where c.id = d.`id_saida` And uc=1 "
            strSQL = strSQL & "and subordem  in " & Me.strList_SubODI & " "
            strSQL = strSQL & "and natureza='Normal' "
            strSQL = strSQL & "and ISNULL(data_cancelamento) "
            strSQL = strSQL & "and not ISNULL(data_saida) "
            strSQL = strSQL & "GROUP BY id_material, subordem"

            If Query_Consult(strSQL, rs, True, True) Then
                With rs
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            pgb.Value = 0
                            pgb.Minimum = pgb.Value
                            pgb.Maximum = .RecordCount
                            Do While Not .EOF

                                qtdade_temp = 0
                                Fator_Conv = 0
                                If .Fields("unidade").Value.ToString.ToUpper = "KG" Then
                                    qtdade_temp = ConverteKG_MT(.Fields("id_material").Value, .Fields("saida").Value, Fator_Conv, "fase")
                                Else
                                    qtdade_temp = .Fields("saida").Value
                                End If
                                strSQL = "insert into tmp_saldo set id_material_almox=" & .Fields("id_material").Value & "," & _
                                    "descricao='" & Sql_Text(.Fields("descricao").Value) & "'," & _
                                    "sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "'," & _
                                    "instalacao_almox=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & "," & _
                                    "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary)
                                Call Execute(strSQL, True, True, 0)
                                .MoveNext()
                                pgb.Value += 1
                                Application.DoEvents()
                            Loop
                        End If
                        .Close()
                    End If
                End With
            End If

            ''Entrada de almoxarimento (Devolucao de material)
            strSQL = "select id_material, SUM(quantidade) AS quantidade_devolvido, unidade, subordem "
            ' ODI returns: Devolução entries for the same sub-orders. Each value is written into
            ' retirada_almox_devolucao of the row inserted above for the same material and
            ' sub-order. A return with no matching exit row changes nothing, since this block
            ' never inserts. The final query subtracts the value from instalacao_almox.
            strSQL += "from " & Integracao.BD_Almox & ".entrada c, " & Integracao.BD_Almox & ".entrada_det d "
            strSQL += "where uc=1 "
            strSQL += "AND c.id=d.`id_entrada` "
            strSQL += "and subordem in " & Me.strList_SubODI & " "
            strSQL += "and natureza='Devolução' "
            strSQL += "and ISNULL(data_cancelamento) "
            strSQL += "and not ISNULL(data_entrada) "
            strSQL += "GROUP BY id_material, subordem"

            If Query_Consult(strSQL, rs, True, True) Then
                With rs
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            pgb.Value = 0
                            pgb.Minimum = pgb.Value
                            pgb.Maximum = .RecordCount
                            Do While Not .EOF
                                qtdade_temp = 0
                                Fator_Conv = 0
                                If .Fields("unidade").Value.ToString.ToUpper = "KG" Then
                                    qtdade_temp = ConverteKG_MT(.Fields("id_material").Value, .Fields("quantidade_devolvido").Value, Fator_Conv, "fase")
                                Else
                                    qtdade_temp = .Fields("quantidade_devolvido").Value
                                End If
                                ' The value is assigned, not added; within this query, the GROUP
                                ' BY makes each material and sub-order pair appear once.
                                strSQL = "update tmp_saldo set retirada_almox_devolucao=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & " where id_material_almox=" & .Fields("id_material").Value & " and sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "'"
                                Call Execute(strSQL, True, True, 0)
                                .MoveNext()
                                pgb.Value += 1
                                Application.DoEvents()
                            Loop
                        End If
                        .Close()
                    End If
                End With
            End If
        End If

        ' ODD deactivation entries: entrada rows joined to laudo_det, using the origin material,
        ' quantity and unit, for the ODD sub-orders. Each row first tries an UPDATE of
        ' retirada_almox and inserts a row under sub_ordem_odd when the UPDATE affected none.
        If strList_Id_Pat_Det_ODD.Length > 0 Then
            ''Retorno de Intalado devido a desativação
            strSQL = "select id_material_origem,ld.descr_material_origem descricao, sum(quantidade_origem) as entrada, unidade_origem unidade, subordem "
            strSQL += "from " & Integracao.BD_Almox & ".entrada c, " & Integracao.BD_Almox & ".laudo_det ld "
            strSQL += "where uc_origem=1 "
            strSQL += "and ld.id=c.id_laudo "
            strSQL += "and subordem in " & Me.strList_SubODD & " "
            strSQL += "and natureza='Desativação' "
            strSQL += "and ISNULL(data_cancelamento) "
            strSQL += "and not ISNULL(data_entrada) "
            strSQL += "GROUP BY id_material_origem, subordem"

            If Query_Consult(strSQL, rs, True, True) Then
                With rs
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            pgb.Value = 0
                            pgb.Minimum = pgb.Value
                            pgb.Maximum = .RecordCount
                            Do While Not .EOF
                                Qtdade = 0
                                qtdade_temp = 0
                                Fator_Conv = 0
                                If .Fields("unidade").Value.ToString.ToUpper = "KG" Then
                                    qtdade_temp = ConverteKG_MT(.Fields("id_material_origem").Value, .Fields("entrada").Value, Fator_Conv, "fase")
                                Else
                                    qtdade_temp = .Fields("entrada").Value
                                End If
                                strSQL = "update tmp_saldo set retirada_almox=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & ", sub_ordem_odd='" & Sql_Text(.Fields("subordem").Value) & "', " & _
                                    "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary) & " where id_material_almox=" & .Fields("id_material_origem").Value & " and sub_ordem_odi='" & Sql_Text(.Fields("subordem").Value) & "'"
                                If Execute(strSQL, True, True, Qtdade) Then
                                    If Qtdade < 1 Then
                                        strSQL = "insert into tmp_saldo set id_material_almox=" & .Fields("id_material_origem").Value & "," & _
                                            "descricao='" & Sql_Text(.Fields("descricao").Value) & "'," & _
                                            "sub_ordem_odd='" & Sql_Text(.Fields("subordem").Value) & "'," & _
                                            "retirada_almox=" & Replace(Replace(CStr(qtdade_temp), ".", ""), ",", ".", , , CompareMethod.Binary) & "," & _
                                            "fator_conversao=" & Replace(Replace(CStr(Fator_Conv), ".", ""), ",", ".", , , CompareMethod.Binary)
                                        Call Execute(strSQL, True, True, 0)
                                    End If
                                End If
                                .MoveNext()
                                pgb.Value += 1
                                Application.DoEvents()
                            Loop
                        End If
                        .Close()
                    End If
                End With
            End If
        End If

        ''Equipamento - medidor
        Call PesquisarEquipamentoMedidor()

        ''Segmento de Baixa
        Call PesquisarSegmento("baixa")

        ''Segmento de Media Tensao
        Call PesquisarSegmento("media")

        ''Ponto Notável
        Call PesquisarPontoNotavel()

        ''Equipamento - Transformador
        Call PesquisarEqTransformador()

        ''Ramal de Ligação
        Call PesquisarRamalLigacao()

        ''Lançamento manual de vida materias
        Call PesquisarLanctoManualVida()


        ''Equipamento - Seccionador
        Call PesquisarEqSeccionador()


        '' Fechando ordem com sub-coluna instalacao
        '' os que estavam com recolhimento pela ordem de desativação
        '' Somando os com retirada de falcon e os que foram feitos
        '' pelo lançamento manual
        '' Estes devem ter o mesmo valor das colunas Instalação e Retirada Almox
        strSQL = "SELECT id_material_almox,descricao,sum(instalacao) instalacao, sum(instalacao_almox) instalacao_almox,sum(retirada_almox_devolucao) retirada_almox_devolucao,"
        ' Final pass: rows are grouped per material only, so quantities from different sub-orders
        ' are summed together. fator_conversao, the two sub-order columns and id are not
        ' aggregated, and their values come from one of the grouped rows.
        strSQL = strSQL & "sum(retirada) retirada, sum(retirada_almox) retirada_almox, fator_conversao,sub_ordem_odi,sub_ordem_odd, id from tmp_saldo group by id_material_almox "
        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            Instalacao = .Fields("instalacao").Value
                            ' The BD_Almox installed side is exits minus returns: 100 issued and
                            ' 30 returned gives 70.
                            Instalacao_Almox = .Fields("instalacao_almox").Value - .Fields("retirada_almox_devolucao").Value
                            Retirada = .Fields("retirada").Value
                            RetiradaAlmox = .Fields("retirada_almox").Value
                            Fator_Conv = .Fields("fator_conversao").Value
                            ' A material whose four totals are all zero is left out of the list.
                            If Instalacao <> 0 Or Instalacao_Almox <> 0 Or Retirada <> 0 Or RetiradaAlmox <> 0 Then
                                ' The material id is padded to five digits, so sorting the text of
                                ' column 0 follows numeric order.
                                lvItem = lvEq.Items.Add(Format(.Fields("id_material_almox").Value, "00000"))
                                lvItem.SubItems.Add(.Fields("descricao").Value.ToString)
                                ' Column 2 is always 0. Columns 3 to 10 hold instalacao, the net
                                ' instalacao_almox, retirada, retirada_almox, the factor, the ODI
                                ' sub-order, the ODD sub-order and the tmp_saldo id read on
                                ' double-click. The Standard format shows thousands separators and
                                ' two decimals in the current culture.
                                lvItem.SubItems.Add(Format(0, "Standard"))
                                lvItem.SubItems.Add(Format(Instalacao, "Standard"))
                                lvItem.SubItems.Add(Format(Instalacao_Almox, "Standard"))
                                lvItem.SubItems.Add(Format(Retirada, "Standard"))
                                lvItem.SubItems.Add(Format(RetiradaAlmox, "Standard"))
                                lvItem.SubItems.Add(Format(Fator_Conv, "Standard"))
                                lvItem.SubItems.Add(.Fields("sub_ordem_odi").Value.ToString)
                                lvItem.SubItems.Add(.Fields("sub_ordem_odd").Value.ToString)
                                lvItem.SubItems.Add(.Fields("id").Value)
                                ' Each pair of sides is compared. Any mismatch shows red when the
                                ' row's fator_conversao is 0 and dark red otherwise; rows where
                                ' both pairs match are black. Example: instalacao 20 against
                                ' instalacao_almox 20, but retirada 5 against retirada_almox 3,
                                ' counts as a mismatch.
                                If Instalacao <> Instalacao_Almox Or Retirada <> RetiradaAlmox Then
                                    If .Fields("fator_conversao").Value = 0 Then
                                        lvItem.ForeColor = Color.Red
                                    Else
                                        lvItem.ForeColor = Color.DarkRed
                                    End If
                                Else
                                    lvItem.ForeColor = Color.Black
                                End If
                            End If
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies one segment table into tmp_saldo. Type_Segment picks
    ''' segmento_&lt;Type_Segment&gt;_tensao_dmv, and it is called with baixa and with media. Rows
    ''' with id_tipo_situacao_dmv = 1 for the chosen pat record and the checked pat_det ids are
    ''' summed by vl_total_comprimento. The material comes from the fase columns and falls back to
    ''' the neutro columns when fase is NULL.
    ''' </summary>
    Private Sub PesquisarSegmento(ByVal Type_Segment As String)

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        ' The wait form is shown modeless with this form as owner while the step runs, and it is
        ' closed at the end.
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", IFNULL(`id_material_almox_fase`, `id_material_almox_neutro`) `id_material_almox`" & vbNewLine & _
                    ", IFNULL(`ds_material_almox_fase`, `ds_material_almox_neutro`) `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem`" & vbNewLine & _
                    ", SUM(`vl_total_comprimento`) `quantidade`" & vbNewLine & _
                    " FROM `segmento_" & Type_Segment & "_tensao_dmv` `dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1" & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    " GROUP BY 1, 2, 4, 5"

        ' GROUP BY 1, 2, 4, 5 is positional: id_pat_det, id_material_almox, modelo_ordem and
        ' sub_ordem. Each pat_det row therefore gets its own total even when a material repeats
        ' across sub-orders.
        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            ' When every vl_total_comprimento in a group is NULL, SUM gives NULL
                            ' and the quantity becomes 0. A NULL material gives id 0, and a NULL
                            ' model falls into the retirada side below.
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            ' The model picks the side: ODI writes instalacao keyed by
                            ' sub_ordem_odi, and any other value writes retirada keyed by
                            ' sub_ordem_odd.
                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            ' Update-then-insert: Qtde_Atu receives the affected row count. A
                            ' count of 0 means no tmp_saldo row has this material under that
                            ' sub-order column, so a new row is inserted with the description,
                            ' sub-order and quantity. The UPDATE assigns the quantity instead of
                            ' adding to it.
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            ' Advances the bar, set up before the loop with the record count, by
                            ' one for each row.
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If

        rs = Nothing
        Form_Aguarde.Close()
    End Sub

    ''' <summary>
    ''' Same flow as PesquisarSegmento over ramal_ligacao_dmv. It sums vl_total_comprimento per
    ''' pat_det, material (fase, else neutro), model and sub-order, and writes the total to
    ''' instalacao or retirada according to the model.
    ''' </summary>
    Private Sub PesquisarRamalLigacao()

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", IFNULL(`id_material_almox_fase`, `id_material_almox_neutro`) `id_material_almox`" & vbNewLine & _
                    ", IFNULL(`ds_material_almox_fase`, `ds_material_almox_neutro`) `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem`" & vbNewLine & _
                    ", SUM(`vl_total_comprimento`) `quantidade`" & vbNewLine & _
                    " FROM `ramal_ligacao_dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1" & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    " GROUP BY 1, 2, 4, 5"

        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If
        Form_Aguarde.Close()
    End Sub

    ''' <summary>
    ''' Same flow as PesquisarSegmento over eq_transformador_dmv, except that the quantity is
    ''' COUNT(*) and the material columns are read directly, without the fase/neutro fallback.
    ''' Example: three matching rows for one pat_det, material and sub-order give a quantity of 3.
    ''' </summary>
    Private Sub PesquisarEqTransformador()

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", `id_material_almox`" & vbNewLine & _
                    ", `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem` " & vbNewLine & _
                    ", COUNT(*) `quantidade`" & vbNewLine & _
                    " FROM `eq_transformador_dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1 " & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    "GROUP BY 1, 2, 4, 5"

        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            ' COUNT(*) never returns NULL, so here the IsDBNull guard on
                            ' quantidade never changes the value.
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If

        rs = Nothing
        Form_Aguarde.Close()
    End Sub

    ''' <summary>
    ''' Same flow over ponto_notavel_dmv, counting rows as the quantity, like
    ''' PesquisarEqTransformador.
    ''' </summary>
    Private Sub PesquisarPontoNotavel()

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", `id_material_almox`" & vbNewLine & _
                    ", `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem` " & vbNewLine & _
                    ", COUNT(*) `quantidade`" & vbNewLine & _
                    " FROM `ponto_notavel_dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1 " & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    "GROUP BY 1, 2, 4, 5"

        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If

        rs = Nothing
        Form_Aguarde.Close()
    End Sub

    ''' <summary>
    ''' Same flow over eq_medidor_dmv, counting rows. It is the first *_dmv step PesquisarEqAlmox
    ''' calls, so the rows it inserts are the ones later steps may find and update.
    ''' </summary>
    Private Sub PesquisarEquipamentoMedidor()

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", `id_material_almox`" & vbNewLine & _
                    ", `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem` " & vbNewLine & _
                    ", COUNT(*) `quantidade`" & vbNewLine & _
                    " FROM `eq_medidor_dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1 " & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    "GROUP BY 1, 2, 4, 5"

        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If

        rs = Nothing
        Form_Aguarde.Close()
    End Sub

    ''' <summary>
    ''' Same flow over eq_seccionador_dmv with COUNT(*) quantities. It runs last, after
    ''' PesquisarLanctoManualVida, so its UPDATE can match rows any earlier step created.
    ''' </summary>
    Private Sub PesquisarEqSeccionador()

        Dim strSQL As String = String.Empty
        Dim rs As New ADODB.Recordset
        Dim Qtde_Atu As Integer = 0
        Dim dblAmmount As Double = 0
        Dim dblMaterial_Warehouse As Double = 0
        Dim MaterialWarehouse As String = String.Empty
        Dim Column As String = "instalacao"
        Dim Column_Sub_order As String = String.Empty
        Dim Sub_Order As String = ""
        Dim Modelo_Ordem As String = "Instalado"
        Dim Form_Aguarde As Falcon_Sup.Frm_Aguarde = New Falcon_Sup.Frm_Aguarde("Aguarde, carregando dados")

        ''Inicializa formulário de aguarde
        Form_Aguarde.Show(Me)

        ''Pesquisa Equipamentos do Sistema Vida
        strSQL = "SELECT" & vbNewLine & _
                    "  `id_pat_det`" & vbNewLine & _
                    ", `id_material_almox`" & vbNewLine & _
                    ", `ds_material_almox`" & vbNewLine & _
                    ", `modelo` `modelo_ordem`" & vbNewLine & _
                    ", `sub_ordem` " & vbNewLine & _
                    ", COUNT(*) `quantidade`" & vbNewLine & _
                    " FROM `eq_seccionador_dmv`" & vbNewLine & _
                    " WHERE `id_tipo_situacao_dmv` = 1 " & vbNewLine & _
                    " AND `id_pat` = " & CStr(CInt(IIf(IsNumeric(Txt_Id_Pat.Text), Txt_Id_Pat.Text, 0))) & vbNewLine & _
                    " AND `id_pat_det` IN " & Me.strList_Id_Pat_Det_ODIODD & vbNewLine & _
                    "GROUP BY 1, 2, 4, 5"

        If Query_Consult(strSQL, rs, True, True) Then
            With rs
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        Call Progress_Bars(pgb, Nothing, Nothing, 0, .RecordCount)
                        Do While Not .EOF
                            dblAmmount = CDbl(IIf(IsDBNull(.Fields("quantidade").Value) = True, 0, .Fields("quantidade").Value))
                            dblMaterial_Warehouse = CDbl(IIf(IsDBNull(.Fields("id_material_almox").Value) = True, 0, .Fields("id_material_almox").Value))
                            MaterialWarehouse = CStr(IIf(IsDBNull(.Fields("ds_material_almox").Value) = True, "", .Fields("ds_material_almox").Value))
                            Sub_Order = CStr(IIf(IsDBNull(.Fields("sub_ordem").Value) = True, "", .Fields("sub_ordem").Value))
                            Modelo_Ordem = CStr(IIf(IsDBNull(.Fields("modelo_ordem").Value) = True, "", .Fields("modelo_ordem").Value))

                            Column = IIf(Modelo_Ordem = "ODI", "instalacao", "retirada")
                            Column_Sub_order = IIf(Modelo_Ordem = "ODI", "sub_ordem_odi", "sub_ordem_odd")

                            ''Pesquisa se nao existe registro
                            strSQL = "UPDATE `tmp_saldo` SET `" & Column & "` = " & Set_Double_MySql(dblAmmount) & vbNewLine & _
                                " WHERE `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                " AND `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, False)
                            If Execute(strSQL, True, True, Qtde_Atu) Then
                                If Qtde_Atu < 1 Then
                                    strSQL = "INSERT INTO `tmp_saldo` SET" & vbNewLine & _
                                        "  `id_material_almox` = " & dblMaterial_Warehouse & vbNewLine & _
                                        ", `descricao` = " & Set_String_MySql_Id(dblMaterial_Warehouse, MaterialWarehouse, True) & vbNewLine & _
                                        ", `" & Column_Sub_order & "` = " & Set_String_MySql_Id(dblMaterial_Warehouse, Sub_Order, True) & vbNewLine & _
                                        ", `" & Column & "` = " & Set_Double_MySql(dblAmmount)
                                    Execute(strSQL, True, True, 0)
                                End If
                            End If
                            .MoveNext()
                            Call Progress_Bars(pgb, Nothing, Nothing, 1, 0)
                        Loop
                    End If
                    .Close()
                End If
            End With
            rs = Nothing
        End If

        rs = Nothing
        Form_Aguarde.Close()
    End Sub
End Class
