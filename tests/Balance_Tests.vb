''' <summary>The equipment balance screen and its movements form.</summary>
<Collection("ui")>
Public Class Balance_Tests
    Implements IDisposable

    ''' <summary>
    ''' Instance and NonPublic reach the form's private field; combined with Public in Raise, they
    ''' also reach the protected On* methods that raise a control's events.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' Pat 1 has an ODI and an ODD order. Issued: 100 m of 500 (20 returned), 2 of 600, 40 kg of
    ''' 700 (factor 0,5), 25 kg of 710 (null factor); a return of 900 that was never issued; 3 of
    ''' 800 decommissioned; by hand in Vida, 1 of 600 issued and 1 of 800 entered. Field: 50 + 30 m of 500, 80 m of 700, one
    ''' 600 and three 800 removed.
    ''' </summary>
    Public Sub New()
        ' Each test gets this data again, because xUnit builds a new instance of the class for
        ' every test. The first argument names every table the data touches, with the Almox and
        ' Vida tables qualified by their database name. The remaining arguments are the inserts.
        ' Pat 2 has no pat_det rows, so it only appears in the pat search list. Every balance
        ' number asserted below comes from pat 1's two sub-orders, S-ODI-1 and S-ODD-1.
        Data({"pat", "pat_det", "segmento_baixa_tensao_dmv", "segmento_media_tensao_dmv", "ramal_ligacao_dmv", "eq_transformador_dmv",
              "ponto_notavel_dmv", "eq_medidor_dmv", "eq_seccionador_dmv", "segmento_condutor", "tmp_saldo",
              Integracao.BD_Almox & ".saida", Integracao.BD_Almox & ".saida_det", Integracao.BD_Almox & ".entrada", Integracao.BD_Almox & ".entrada_det",
              Integracao.BD_Almox & ".laudo_det", Integracao.BD_Vida & ".ordem", Integracao.BD_Vida & ".material_mov", Integracao.BD_Vida & ".material_mov_det"},
             "INSERT INTO pat (id, ds_pat, dt_inicio, dt_termino) VALUES (1, 'Obra Centro', '2026-01-10', '2026-03-20'), (2, 'Obra Norte', '2026-02-01', '2026-02-28')",
             "INSERT INTO " & Integracao.BD_Vida & ".ordem (id, modelo, cod_ordem, sub_ordem, beneficiado) VALUES (10, 'ODI', 'OR-10', 'S-ODI-1', 'Bairro A'), (11, 'ODD', 'OR-11', 'S-ODD-1', 'Bairro A')",
             "INSERT INTO pat_det (id, id_pat, id_ordem_bd_vida) VALUES (1, 1, 10), (2, 1, 11)",
             "INSERT INTO " & Integracao.BD_Almox & ".saida (id, natureza, subordem, data_saida) VALUES (1, 'Normal', 'S-ODI-1', '2026-01-15')",
             "INSERT INTO " & Integracao.BD_Almox & ".saida_det (id_saida, id_material, descricao, unidade, quantidade_saida) VALUES (1, 500, 'Cabo 1/0', 'M', 100), (1, 600, 'Transformador', 'UN', 2), (1, 700, 'Cabo nu', 'KG', 40), (1, 710, 'Cabo isolado', 'KG', 25)",
             "INSERT INTO " & Integracao.BD_Almox & ".entrada (id, natureza, subordem, data_entrada, id_laudo) VALUES (1, 'Devolução', 'S-ODI-1', '2026-01-20', NULL), (2, 'Desativação', 'S-ODD-1', '2026-01-21', 1)",
             "INSERT INTO " & Integracao.BD_Almox & ".entrada_det (id_entrada, id_material, descricao, unidade, quantidade) VALUES (1, 500, 'Cabo 1/0', 'M', 20), (1, 900, 'Poste', 'UN', 5)",
             "INSERT INTO " & Integracao.BD_Almox & ".laudo_det (id, id_laudo, id_material_origem, descr_material_origem, unidade_origem, quantidade_origem) VALUES (1, 1, 800, 'Medidor', 'UN', 3)",
             "INSERT INTO segmento_condutor (id_material_almox_fase, vl_fator_conversao_fase) VALUES (700, 0.5), (710, NULL)",
             "INSERT INTO segmento_baixa_tensao_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox_fase, ds_material_almox_fase, vl_total_comprimento) VALUES (1, 1, 'ODI', 'S-ODI-1', 500, 'Cabo 1/0', 50), (1, 1, 'ODI', 'S-ODI-1', 500, 'Cabo 1/0', 30)",
             "INSERT INTO segmento_media_tensao_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox_fase, ds_material_almox_fase, vl_total_comprimento) VALUES (1, 1, 'ODI', 'S-ODI-1', 700, 'Cabo nu', 80)",
             "INSERT INTO eq_transformador_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox, ds_material_almox) VALUES (1, 1, 'ODI', 'S-ODI-1', 600, 'Transformador')",
             "INSERT INTO eq_medidor_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox, ds_material_almox) VALUES (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor'), (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor'), (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor')",
             "INSERT INTO " & Integracao.BD_Vida & ".material_mov (id, data, sub_ordem, lancto_manual) VALUES (1, '2026-01-25', 'S-ODD-1', 1), (2, '2026-01-26', 'S-ODI-1', 1)",
             "INSERT INTO " & Integracao.BD_Vida & ".material_mov_det (id_material_mov, id_material, descricao, unidade, tipo, qtdade) VALUES (1, 800, 'Medidor', 'UN', 'E', 1), (2, 600, 'Transformador', 'UN', 'S', 1)")
    End Sub

    ''' <summary>
    ''' xUnit disposes the instance after each test, so every form a test opened is closed before
    ''' the next test builds its data.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close_All()
    End Sub

    ''' <summary>
    ''' The "Saldo_Fechado" argument is what every test opens the screen with. Pump lets the load
    ''' handlers run before the form is returned.
    ''' </summary>
    Private Shared Function Open_Balance(ByVal Owner As Host) As Frm_Rel_Saldo_Equipamento
        Dim Balance As New Frm_Rel_Saldo_Equipamento("Saldo_Fechado")
        Balance.Show(Owner)
        Pump()
        Return Balance
    End Function

    ''' <summary>Types the pat's code in its box and leaves the box, as a user does.</summary>
    Private Shared Function Open_Pat(ByVal Owner As Host) As Frm_Rel_Saldo_Equipamento
        ' Open_Pat goes through Open_Balance, so the screen is already shown and owned before any
        ' typing.
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Balance(Owner)
        Balance.Txt_Id_Pat.Focus()
        ' The trailing "a" is typed on purpose: tests that read the box expect only "1", so the
        ' letter must not reach it.
        Keyboard(Balance, Keys.None, "1a")
        ' Moving focus to the sub-order list leaves the id box, which triggers the pat lookup.
        ' Pump lets that lookup fill the description, the dates and the sub-orders before the form
        ' is returned.
        Balance.lvSubordem.Focus()
        Pump()
        Return Balance
    End Function

    ''' <summary>The result lines: code, then the subitems from field installation to ODD, and the colour.</summary>
    Private Shared Function Lines(ByVal Balance As Frm_Rel_Saldo_Equipamento) As Dictionary(Of String, String)
        ' Each item's text is its zero-padded material code, for example "00500", which becomes
        ' the key. Range(3, 7) takes subitems 3 to 9, the seven columns that run from field
        ' installed to ODD. The item colour is then appended, giving eight fields such as "80,00 |
        ' 80,00 | 0,00 | 0,00 | 0,00 | S-ODI-1 |  | Black". ToDictionary throws on a repeated
        ' code, so every test that uses this also checks that codes are unique.
        Return Balance.lvEq.Items.Cast(Of ListViewItem).ToDictionary(
            Function(Item) Item.Text,
            Function(Item) String.Join(" | ", Enumerable.Range(3, 7).Select(Function(I) Item.SubItems(I).Text)) & " | " & Item.ForeColor.Name)
    End Function

    Private Shared Sub Raise(ByVal Target As Control, ByVal Event_Method As String, ByVal Arguments As EventArgs)
        ' The method is matched on its name and on the runtime type of Arguments. If nothing
        ' matches, GetMethod returns Nothing and the Invoke call throws, failing the test.
        ' Invoking it acts as if the control itself had received the click, key or header click.
        Target.GetType.GetMethod(Event_Method, Hidden Or BindingFlags.Public, Nothing, {Arguments.GetType}, Nothing).Invoke(Target, {Arguments})
        ' Pump lets whatever the handler posted, such as opening or closing a form, finish before
        ' the caller asserts.
        Pump()
    End Sub

    <Fact>
    Public Sub Screen_Opens_With_The_Owners_Icon_And_Ends_Its_Field_Lookup()
        Dim Owner As Host = New_Owner()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Balance(Owner)
        Assert.Same(Owner.Icon, Balance.Icon)
        ' This private field is filled after the form is shown rather than during construction, so
        ' the test has to poll for it.
        Dim Field_Controls As FieldInfo = GetType(Frm_Rel_Saldo_Equipamento).GetField("ICtrl_Fields_Control_Search", Hidden)
        Dim Waited As Integer = 0
        ' The wait is bounded to 100 rounds of Pump(100). A lookup that never ends makes the
        ' NotNull assertion below fail instead of hanging the test run.
        Do While Field_Controls.GetValue(Balance) Is Nothing AndAlso Waited < 100
            Pump(100)
            Waited += 1
        Loop
        Assert.NotNull(Field_Controls.GetValue(Balance))
    End Sub

    <Fact>
    Public Sub Typed_Pat_Shows_Its_Period_And_Sub_Orders_Checked()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Pat(New_Owner())
        Assert.Equal("1", Balance.Txt_Id_Pat.Text)
        Assert.Equal("Obra Centro", Balance.Txt_Ds_Pat.Text)
        ' The database dates '2026-01-10' and '2026-03-20' are expected back as day/month/year.
        Assert.Equal("10/01/2026", Balance.Txt_Dt_Inicio.Text)
        Assert.Equal("20/03/2026", Balance.Txt_Dt_Termino.Text)
        ' The item text is the pat_det id padded to five digits. Subitem 3 holds the model and
        ' subitem 5 the sub-order. Both sub-orders are expected to be checked as soon as the pat
        ' loads.
        Dim Sub_Orders = Balance.lvSubordem.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & " " & Item.SubItems(3).Text & " " & Item.SubItems(5).Text & " " & Item.Checked)
        Assert.Equal({"00001 ODI S-ODI-1 True", "00002 ODD S-ODD-1 True"}, Sub_Orders)
    End Sub

    <Fact>
    Public Sub Pat_Chosen_In_The_Search_Dialog_By_F3_Or_Button_Is_Looked_Up()
        Dim Listed As New List(Of String)
        ' The dialog callback records every row listed as code plus description, then picks the
        ' first row, pat 1, and confirms with OK.
        Dim Choose_First As Action(Of Form) =
            Sub(Search)
                Dim Rows As ListView = Search.Controls.Find("Lv_Rows", True)(0)
                Listed.AddRange(Rows.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text & " " & Item.SubItems(1).Text))
                Rows.Items(0).Selected = True
                CType(Search.Controls.Find("Btn_Ok", True)(0), Button).PerformClick()
            End Sub
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Balance(New_Owner())
        Balance.Txt_Id_Pat.Focus()
        ' F3 is pressed while the id box has focus; Answer_Modals routes the search dialog that
        ' opens to Choose_First.
        Answer_Modals(Sub() Keyboard(Balance, Keys.F3), Choose:=Choose_First)
        ' Pat 2 is listed even though it has no orders, so the search lists pats from the pat
        ' table itself.
        Assert.Equal({"00001 Obra Centro", "00002 Obra Norte"}, Listed)
        Assert.Equal("1", Balance.Txt_Id_Pat.Text)
        Assert.Equal("Obra Centro", Balance.Txt_Ds_Pat.Text)
        Assert.Equal(2, Balance.lvSubordem.CheckedItems.Count)

        ' The list is emptied first, so two checked items afterwards prove the button path
        ' reloaded the sub-orders rather than leaving the earlier ones in place.
        Balance.lvSubordem.Items.Clear()
        Answer_Modals(Sub() Balance.Btn_Localiza_Pat.PerformClick(), Choose:=Choose_First)
        Assert.Equal(2, Balance.lvSubordem.CheckedItems.Count)
    End Sub

    <Fact>
    Public Sub Balance_Puts_Field_Totals_Beside_Warehouse_Totals()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Pat(New_Owner())
        ' An empty list means the search raised no message box.
        Assert.Empty(Answer_Modals(Sub() Balance.Tsp_Barra_Opcoes_Tsb_Pesquisar.PerformClick()))
        ' Material 500: field 50 + 30 = 80 m installed, and the warehouse figure is 100 issued −
        ' 20 returned = 80, so the line stays Black.
        Dim Result = Lines(Balance)
        ' field installed | warehouse installed | field removed | warehouse removed | factor | ODI | ODD | colour
        Assert.Equal("80,00 | 80,00 | 0,00 | 0,00 | 0,00 | S-ODI-1 |  | Black", Result("00500"))
        ' Material 600: the warehouse total is 2 issued plus 1 issued by hand in Vida = 3, against
        ' 1 in the field, so the mismatch shows Red.
        Assert.Equal("1,00 | 3,00 | 0,00 | 0,00 | 0,00 | S-ODI-1 |  | Red", Result("00600"))
        ' Material 700: 40 kg divided by the factor 0,5 gives 80 m, which matches the 80 m of
        ' field cable, so the line is Black and the factor column shows 0,50.
        Assert.Equal("80,00 | 80,00 | 0,00 | 0,00 | 0,50 | S-ODI-1 |  | Black", Result("00700"))
        ' Material 710 has a NULL factor, which is shown as 1,00, so the 25 kg stay 25. With
        ' nothing in the field this line is expected in DarkRed, not Red.
        Assert.Equal("0,00 | 25,00 | 0,00 | 0,00 | 1,00 | S-ODI-1 |  | DarkRed", Result("00710"))
        ' Material 800 only has removals. The field has three meters, and the warehouse has 3
        ' decommissioned through the report detail plus 1 entered by hand in Vida = 4. Its
        ' sub-order sits in the ODD column, leaving the ODI column empty.
        Assert.Equal("0,00 | 0,00 | 3,00 | 4,00 | 0,00 |  | S-ODD-1 | Red", Result("00800"))
        ' A return of a material never issued is not recorded.
        Assert.Equal(5, Result.Count)
    End Sub

    <Fact>
    Public Sub Balance_Of_Only_The_ODD_Order_Lists_Only_Its_Removals_And_Nothing_Checked_Warns()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Pat(New_Owner())
        ' Unchecking S-ODI-1 leaves only S-ODD-1, whose one material is 800.
        Balance.lvSubordem.Items(0).Checked = False
        Balance.Tsp_Barra_Opcoes_Tsb_Pesquisar.PerformClick()
        Assert.Equal({"00800"}, Lines(Balance).Keys)

        Balance.lvSubordem.Items(1).Checked = False
        ' With no sub-order checked, the search shows exactly one message and clears the lines of
        ' the previous search.
        Dim Messages = Answer_Modals(Sub() Balance.Tsp_Barra_Opcoes_Tsb_Pesquisar.PerformClick())
        Assert.Contains("Uma ordem/subordem deve ser informada.", Messages.Single)
        Assert.Empty(Balance.lvEq.Items)
    End Sub

    <Fact>
    Public Sub Double_Click_Opens_The_Materials_Movements_With_Totals()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Pat(New_Owner())
        Balance.Tsp_Barra_Opcoes_Tsb_Pesquisar.PerformClick()
        ' Each double click opens its own movements form, so two codes give two open forms.
        For Each Code As String In {"00500", "00800"}
            Balance.lvEq.Items.Cast(Of ListViewItem).Single(Function(Item) Item.Text = Code).Selected = True
            ' OnDoubleClick is raised directly, and it uses whichever item is selected at that
            ' moment.
            Raise(Balance.lvEq, "OnDoubleClick", EventArgs.Empty)
        Next
        Dim Movements = Open_Forms(Of Frm_Rel_Saldo_Equipamento_Analitico)()
        Dim Issued = Movements.Single(Function(Form) Form.Txt_Id_Almox.Text = "00500")
        Assert.Equal("Cabo 1/0", Issued.Txt_Descricao_Almox.Text)
        ' The issue comes first and the return second, in movement order.
        Assert.Equal({"Saída Normal 100,00", "Entrada Devolução 20,00"}, Issued.lvAlmox.Items.Cast(Of ListViewItem).Select(Function(Item) Item.SubItems(1).Text & " " & Item.SubItems(2).Text & " " & Item.SubItems(5).Text))
        ' Returns are totalled as negatives: 100 applied, and the 20 returned are shown as −20,00.
        Assert.Equal({"100,00", "0,00", "-20,00"}, {Issued.Txt_Total_Aplicado.Text, Issued.Txt_Total_Retirado.Text, Issued.Txt_Total_Devolvido.Text})
        Dim Removed = Movements.Single(Function(Form) Form.Txt_Id_Almox.Text = "00800")
        ' The decommissioned 3 come from the report detail and the 1 from the manual Vida
        ' movement; they are listed as an "Entrada" each.
        Assert.Equal({"Entrada Desativação 3,00", "Entrada Lancto Vida 1,00"}, Removed.lvAlmox.Items.Cast(Of ListViewItem).Select(Function(Item) Item.SubItems(1).Text & " " & Item.SubItems(2).Text & " " & Item.SubItems(5).Text))
        ' The removed total is −(3 + 1) = −4, and nothing counts as applied or returned.
        Assert.Equal({"0,00", "-4,00", "0,00"}, {Removed.Txt_Total_Aplicado.Text, Removed.Txt_Total_Retirado.Text, Removed.Txt_Total_Devolvido.Text})
    End Sub

    <Fact>
    Public Sub Code_Header_Click_Flips_The_Order()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Pat(New_Owner())
        Balance.Tsp_Barra_Opcoes_Tsb_Pesquisar.PerformClick()
        ' The lines start in ascending code order, so the first click on column 0 reverses them
        ' and the second click restores them.
        Raise(Balance.lvEq, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal({"00800", "00710", "00700", "00600", "00500"}, Lines(Balance).Keys)
        Raise(Balance.lvEq, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal({"00500", "00600", "00700", "00710", "00800"}, Lines(Balance).Keys)
    End Sub

    <Fact>
    Public Sub Escape_And_Ctrl_F_Close_And_Enter_Moves_On()
        Dim Owner As Host = New_Owner()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Balance(Owner)
        Balance.Txt_Id_Pat.Focus()
        ' Enter in the id box moves focus to the sub-order list, the same move Open_Pat makes by
        ' setting focus.
        Keyboard(Balance, Keys.Enter)
        Assert.Same(Balance.lvSubordem, Balance.ActiveControl)
        Keyboard(Balance, Keys.Escape)
        Assert.True(Balance.IsDisposed)

        Balance = Open_Balance(Owner)
        ' Ctrl+F is raised straight into the form's OnKeyDown, so the form itself closes on that
        ' key, with no control in between.
        Raise(Balance, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F))
        Assert.True(Balance.IsDisposed)
    End Sub

    <Fact>
    Public Sub Fechar_Hands_The_Form_To_The_Owners_Method()
        Dim Owner As Host = New_Owner()
        Dim Balance As Frm_Rel_Saldo_Equipamento = Open_Balance(Owner)
        ' Pump after the click lets the owner's close method run before the asserts.
        Balance.Tsp_Barra_Opcoes_Tsb_Fechar.PerformClick()
        Pump()
        ' The Host records the forms handed to it; exactly one form, this one, must have been
        ' passed.
        Assert.Same(Balance, Owner.Closed_Forms.Single)
        Assert.True(Balance.IsDisposed)
    End Sub

End Class
