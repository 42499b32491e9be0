' Shows an analytic breakdown of the stock movements behind one tmp_saldo row. The constructor
' stores the row id. The Load handler reads that row to get the material and its two sub-order
' codes, and the search routine fills the list view with matching movements from the BD_Almox and
' BD_Vida databases. While filling the list, the search adds to three running totals held in form
' fields, which the Load handler formats once the search returns. Movements tied to the ODI
' sub-order feed the applied and returned totals, while those tied to the ODD sub-order feed the
' withdrawn total.
Imports Falcon_Sup
Imports Falcon_Sup.Clas_MySQL
Imports Falcon_Sup.Clas_Main
Imports Falcon_Sup.Auxiliares
Imports ADODB
Imports Microsoft.Win32
Imports System.Environment
Imports System.Security
Imports Crystal_Reports_NET
Imports Falcon_Sup.Clas_Senha

Public Class Frm_Rel_Saldo_Equipamento_Analitico

    ''' <summary>
    ''' Key of the tmp_saldo row to show, set by the constructor before Load runs and concatenated
    ''' into the lookup SQL as a number.
    ''' </summary>
    Dim iId_Tmp_Saldo As Double = 0
    ''' <summary>
    ''' Running sums filled only by PesquisarMovtoAlmox; they start at zero and the shown code only
    ''' adds to them, so the values Load formats are whatever that search accumulated.
    ''' </summary>
    Dim dTotal_Aplicado As Double = 0
    Dim dTotal_Retirado As Double = 0
    Dim dTotal_Devolvido As Double = 0

    ''' <summary>
    ''' Only stores the tmp_saldo id; nothing is queried until the Load event calls
    ''' LocalizarTmpSaldo.
    ''' </summary>
    Public Sub New(ByVal pId_Tmp_Saldo As Double)

        ' Esta chamada é exigida pelo Windows Form Designer.
        Call InitializeComponent()

        ' Adicione quaisquer inicializações após a chamada InitializeComponent().
        iId_Tmp_Saldo = pId_Tmp_Saldo

    End Sub

    ''' <summary>
    ''' Reads the tmp_saldo row by id, shows its material code and description, then hands the
    ''' material and both sub-order codes to the movement search.
    ''' </summary>
    Private Sub LocalizarTmpSaldo(ByVal id As Double)

        Dim s_sql As String = ""
        Dim Rst As New Recordset
        Dim dId_Material_Almox As Double = 0
        Dim sSub_Ordem_ODI As String = ""
        ' A sub-order code stays empty when its column is NULL, which makes PesquisarMovtoAlmox
        ' skip that whole group of queries.
        Dim sSub_Ordem_ODD As String = ""

        s_sql = "select * from tmp_saldo where id=" & id

        If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
            With Rst
                ' State 1 is ADO's open state; only an open recordset is read and then closed.
                If .State = 1 Then
                    If .RecordCount > 0 Then
                        dId_Material_Almox = .Fields.Item("id_material_almox").Value
                        If Not IsDBNull(.Fields.Item("sub_ordem_odi").Value) Then sSub_Ordem_ODI = .Fields.Item("sub_ordem_odi").Value
                        If Not IsDBNull(.Fields.Item("sub_ordem_odd").Value) Then sSub_Ordem_ODD = .Fields.Item("sub_ordem_odd").Value
                        ' The "00000" format pads with leading zeros, so material 42 shows as
                        ' 00042.
                        Me.Txt_Id_Almox.Text = Format(dId_Material_Almox, "00000")
                        Me.Txt_Descricao_Almox.Text = .Fields.Item("descricao").Value.ToString
                    End If
                    .Close
                End If
            End With
        End If
        ' When no row was found or the material id is zero, no search runs, so the list stays as
        ' designed and every total stays zero.
        If dId_Material_Almox > 0 Then Call PesquisarMovtoAlmox(dId_Material_Almox, sSub_Ordem_ODI, sSub_Ordem_ODD)

    End Sub

    ''' <summary>
    ''' Clears the list, then runs up to five queries, three for the ODI code and two for the ODD
    ''' code. Each adds one list row per movement with columns id, direction, nature, date, unit and
    ''' quantity, and adds the quantity to one of the three totals.
    ''' </summary>
    Private Sub PesquisarMovtoAlmox(ByVal id_material As Double, ByVal subordem_odi As String, ByVal subordem_odd As String)

        Dim s_sql As String = ""
        Dim Rst As New Recordset
        ' li is replaced by each Items.Add result; the instance created here is never added to the
        ' list.
        Dim li As New ListViewItem

        ' Clearing first keeps the list limited to the movements found by this search.
        lvAlmox.Items.Clear


        If subordem_odi <> "" Then

            ' Doubles backslashes and single quotes so the code can sit inside the quoted MySQL
            ' literals below; for example O'1\A becomes O''1\\A.
            subordem_odi = Replace(Replace(subordem_odi, "\", "\\"), "'", "''")

            'Pesquisa movimentos S-  de saida de registros do almox
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            s_sql = "select saida.id id,natureza,data_saida,saida_det.descricao descricao,unidade,quantidade_saida from " & BD_Almox & ".saida, " & _
                    " " & BD_Almox & ".saida_det " & _
                    "where saida.id=saida_det.id_saida " & _
                    "and id_material=" & id_material & " " & _
                    "and natureza='Normal' " & _
                    "and subordem='" & subordem_odi & "' " & _
                    "and isnull(data_cancelamento) " & _
                    "and not isnull(data_saida)"
            ' Only Normal exits that are not cancelled and have an exit date are listed, each
            ' counted as applied quantity.
            If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
                With Rst
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                li = Me.lvAlmox.Items.Add(Format(.Fields.Item("id").Value, "00000"))
                                li.SubItems.Add("Saída")
                                li.SubItems.Add(.Fields.Item("natureza").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("data_saida").Value, "dd/MM/yyyy"))
                                li.SubItems.Add(.Fields.Item("unidade").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("quantidade_saida").Value, "Standard"))
                                ' Each exit adds to the applied total; two rows of 3 and 2 give 5.
                                dTotal_Aplicado += .Fields.Item("quantidade_saida").Value
                                .MoveNext()
                            Loop
                        End If
                        .Close
                    End If
                End With
            End If


            'Pesquisa movimentos E- de entrada de registros do almox
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            s_sql = "select entrada.id id,natureza,data_entrada,entrada_det.descricao descricao,unidade,quantidade from " & BD_Almox & ".entrada, " & _
                     " " & BD_Almox & ".entrada_det " & _
                     "where entrada.id=entrada_det.id_entrada " & _
                     "and id_material=" & id_material & " " & _
                     "and natureza='Devolução' " & _
                     "and subordem='" & subordem_odi & "' " & _
                     "and isnull(data_cancelamento) " & _
                     "and not isnull(data_entrada)"
            ' Devolução entries for the same sub-order go to dTotal_Devolvido, which Load shows
            ' negated.
            If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
                With Rst
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                li = Me.lvAlmox.Items.Add(Format(.Fields.Item("id").Value, "00000"))
                                li.SubItems.Add("Entrada")
                                li.SubItems.Add(.Fields.Item("natureza").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("data_entrada").Value, "dd/MM/yyyy"))
                                li.SubItems.Add(.Fields.Item("unidade").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("quantidade").Value, "Standard"))
                                dTotal_Devolvido += .Fields.Item("quantidade").Value
                                .MoveNext()
                            Loop
                        End If
                        .Close
                    End If
                End With
            End If

            'Pesquisa movimentos de saida manuais Vida
            ''''''''''''''''''''''''''''''''''''''''''''
            s_sql = "select c.id id,c.data,descricao,unidade,qtdade as quantidade " & _
                    "from " & BD_Vida & ".material_mov c, " & _
                    " " & BD_Vida & ".material_mov_det d " & _
                    "where c.`id` = d.`id_material_mov` " & _
                    "and id_material=" & id_material & " " & _
                    "and d.`tipo`='S' " & _
                     "and c.`lancto_manual`=1 " & _
                     "and sub_ordem='" & subordem_odi & "' "

            ' Manual Vida movements of type S are listed as Saída with the fixed nature Lancto
            ' Vida and counted as applied, just like the almox exits.
            If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
                With Rst
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                li = Me.lvAlmox.Items.Add(Format(.Fields.Item("id").Value, "00000"))
                                li.SubItems.Add("Saída")
                                li.SubItems.Add("Lancto Vida")
                                li.SubItems.Add(Format(.Fields.Item("data").Value, "dd/MM/yyyy"))
                                li.SubItems.Add(.Fields.Item("unidade").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("quantidade").Value, "Standard"))
                                dTotal_Aplicado += .Fields.Item("quantidade").Value
                                .MoveNext()
                            Loop
                        End If
                        .Close
                    End If
                End With
            End If

        End If

        If subordem_odd <> "" Then

            ' Same escaping as for the ODI code, applied before the ODD queries use it.
            subordem_odd = Replace(Replace(subordem_odd, "\", "\\"), "'", "''")

            'Inc 221 (14/02/2023)
            'Passará a ser considerado as entradas de Material de Origem da módica/desativação
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Pesquisa movimentos de entrada de desativação / modica
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            s_sql = "select c.id id,natureza,data_entrada,descr_material_origem descricao,unidade_origem unidade,quantidade_origem quantidade "
            ' The join to laudo_det matches entries by the origin material of the report line, so
            ' the description, unit and quantity shown are the origin columns aliased to the
            ' common names.
            s_sql = s_sql & "from " & BD_Almox & ".entrada c, " & BD_Almox & ".laudo_det ld "
            s_sql = s_sql & "where id_material_origem=" & id_material & " "
            s_sql = s_sql & "and ld.id=c.id_laudo "
            s_sql = s_sql & "and subordem='" & subordem_odd & "' "
            s_sql = s_sql & "and natureza='Desativação' "
            s_sql = s_sql & "and ISNULL(data_cancelamento) "
            s_sql = s_sql & "and not ISNULL(data_entrada) "

            ' Desativação entries found through the origin material add to dTotal_Retirado.
            If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
                With Rst
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                li = Me.lvAlmox.Items.Add(Format(.Fields.Item("id").Value, "00000"))
                                li.SubItems.Add("Entrada")
                                li.SubItems.Add(.Fields.Item("natureza").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("data_entrada").Value, "dd/MM/yyyy"))
                                li.SubItems.Add(.Fields.Item("unidade").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("quantidade").Value, "Standard"))
                                dTotal_Retirado += .Fields.Item("quantidade").Value
                                .MoveNext()
                            Loop
                        End If
                        .Close
                    End If
                End With
            End If

            'Pesquisa movimentos de entrada de regularização Vida
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            s_sql = "select c.id id,c.data,descricao,unidade,qtdade as quantidade " & _
                   "from " & BD_Vida & ".material_mov c, " & _
                    " " & BD_Vida & ".material_mov_det d " & _
                   "where c.`id` = d.`id_material_mov` " & _
                   "and id_material=" & id_material & " " & _
                   "and d.`tipo`='E' " & _
                   "and c.`lancto_manual`=1 " & _
                   "and sub_ordem='" & subordem_odd & "' "

            ' Manual Vida movements of type E for the ODD code also count as withdrawn, listed as
            ' Entrada with the nature Lancto Vida.
            If Clas_MySQL.Query_Consult(s_sql, Rst, True, True) Then
                With Rst
                    If .State = 1 Then
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                li = Me.lvAlmox.Items.Add(Format(.Fields.Item("id").Value, "00000"))
                                li.SubItems.Add("Entrada")
                                li.SubItems.Add("Lancto Vida")
                                li.SubItems.Add(Format(.Fields.Item("data").Value, "dd/MM/yyyy"))
                                li.SubItems.Add(.Fields.Item("unidade").Value.ToString)
                                li.SubItems.Add(Format(.Fields.Item("quantidade").Value, "Standard"))
                                dTotal_Retirado += .Fields.Item("quantidade").Value
                                .MoveNext()
                            Loop
                        End If
                        .Close
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes the form; nothing is saved, since the form only reads data.
    ''' </summary>
    Private Sub Tsp_Barra_Opcoes_Tsb_Fechar_Click(sender As Object, e As EventArgs) Handles Tsp_Barra_Opcoes_Tsb_Fechar.Click

        Call Me.Close()

    End Sub

    ''' <summary>
    ''' The search must run before the totals are formatted, because it is the only code that fills
    ''' them.
    ''' </summary>
    Private Sub Frm_Rel_Saldo_Equipamento_Analitico_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call LocalizarTmpSaldo(iId_Tmp_Saldo)
        Me.Txt_Total_Aplicado.Text = Format(dTotal_Aplicado, "Standard")
        ' Withdrawn and returned totals are shown with their sign flipped, so 1.5 withdrawn
        ' appears as -1.50; the "Standard" format gives two decimals with group separators, so
        ' 1234.5 shows as 1,234.50 under an en-US culture.
        Me.Txt_Total_Retirado.Text = Format(-dTotal_Retirado, "Standard")
        Me.Txt_Total_Devolvido.Text = Format(-dTotal_Devolvido, "Standard")

    End Sub

End Class
