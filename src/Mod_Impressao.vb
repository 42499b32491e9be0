Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports System
Imports Falcon_Sup
Imports Falcon_Sup.Mod_Head
Imports Falcon_Sup.Clas_Main
Imports Falcon_Sup.Clas_MySQL

Public Module mod_Impressao

    ''' <summary>
    ''' Picks a fixed report template from the model number and hands the rest to
    ''' Imprimir_Listagem_Cadastro_Geral. Models 1, 2 and 3 pass "Tipo_Padrao_Sigla_1" to "_3",
    ''' which Get_Name_Rpt turns into, for example, Rel_Tipo_Padrao_Sigla_2.rpt. Any other value
    ''' passes an empty model, so the file name is derived from pTabela instead. No criterion or
    ''' titles are passed, so the whole table is listed and both titles come from the table comment.
    ''' pfrmOwner may be Nothing; the cursor changes are skipped then.
    ''' </summary>
    Sub Print_Cadastro_Falcon_Tipo_Modelo(ByRef pfrmOwner As Form, pTabela As String, pModelo As Integer)

        ' The wait cursor is set before the call and restored after it. The called routine shows
        ' its own errors in message boxes rather than raising them, so the restore below is
        ' reached after a query or load failure as well.
        If Not pfrmOwner Is Nothing Then
            pfrmOwner.Cursor = Cursors.WaitCursor
        End If
        If pModelo = 1 Then
            Imprimir_Listagem_Cadastro_Geral(pfrmOwner, Integracao.BD_Falcon, pTabela, "", "", "", "Retrato", "Tipo_Padrao_Sigla_1")
        ElseIf pModelo = 2 Then
            Imprimir_Listagem_Cadastro_Geral(pfrmOwner, Integracao.BD_Falcon, pTabela, "", "", "", "Retrato", "Tipo_Padrao_Sigla_2")
        ElseIf pModelo = 3 Then
            Imprimir_Listagem_Cadastro_Geral(pfrmOwner, Integracao.BD_Falcon, pTabela, "", "", "", "Retrato", "Tipo_Padrao_Sigla_3")
        Else
            ' An empty model makes Get_Name_Rpt build the file name from the table name.
            Imprimir_Listagem_Cadastro_Geral(pfrmOwner, Integracao.BD_Falcon, pTabela, "", "", "", "Retrato", "")
        End If

        If Not pfrmOwner Is Nothing Then
            pfrmOwner.Cursor = Cursors.Default
        End If

    End Sub


#Region "Cadastro Geral"
    'Função que busca o comentário da tabela.
    Private Function Get_Titulo_Cabecalho(ByVal pTabela As String, ByVal pDataBase As String) As String

        ' Removing "vw_" makes a view read the comment of its base table: "vw_un_transformador"
        ' looks up the comment of "un_transformador". Replace removes every occurrence of "vw_",
        ' not only a leading one.
        Return Get_Table_Comment(pTabela.Replace("vw_", ""), pDataBase)

    End Function
    ''' <summary>
    ''' Builds the template file name. With a blank model the name comes from the table: backticks
    ''' and "vw_" are dropped, underscores become spaces, each word is capitalised, then spaces go
    ''' back to underscores. So "`vw_un_transformador`" gives "Rel_Un_Transformador.rpt". A
    ''' non-blank model is used as given, so "Tipo_Padrao_Sigla_1" gives
    ''' "Rel_Tipo_Padrao_Sigla_1.rpt".
    ''' </summary>
    Private Function Get_Name_Rpt(pTabela As String, pModelo As String) As String

        Dim vNomeRelatorio As String = ""

        If pModelo.Trim = "" Then
            vNomeRelatorio = "Rel_" & StrConv(pTabela.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase).Replace(" ", "_") & ".rpt"
        Else
            vNomeRelatorio = "Rel_" & pModelo & ".rpt"
        End If

        Return vNomeRelatorio

    End Function
    ''' <summary>
    ''' Generic listing. It resolves the two header titles, loads the template from the rel folder
    ''' beside the executable, and runs SELECT * on pDatabase.pTabela. It then binds the rows and
    ''' the header subreport and opens the viewer. pCriterio is appended verbatim after WHERE, so it
    ''' must be a complete SQL condition. When the query returns zero rows, nothing is shown and no
    ''' message appears.
    ''' </summary>
    Sub Imprimir_Listagem_Cadastro_Geral(ByRef pfrmOwner As Form, _
                                         pDatabase As String, _
                                         pTabela As String, _
                                         Optional pCriterio As String = "", _
                                         Optional pTitulo_Pri_Cabecalho As String = "", _
                                         Optional pTitulo_Sub_Cabecalho As String = "", _
                                         Optional pOrientacao As String = "Retrato", _
                                         Optional pModelo As String = "")

        Dim vSql As String = ""
        Dim vrs As Recordset = New Recordset
        Dim frmReportView As Frm_Relatorio = New Frm_Relatorio
        Dim CryRpt As ReportDocument = New ReportDocument
        Dim vTituloCabRel As String = "", vTituloSubCabRel As String = ""
        Dim vNomeRelatorio As String = "", vCaminhoRel As String = ""

        ' The wait form is shown owned by pfrmOwner. It is closed in the outer Finally, so it goes
        ' away on every exit path of the Try.
        Dim wait As New Frm_Aguarde("Aguarde a impressão...")
        wait.Show(pfrmOwner)

        ' Anything not caught by the inner Try lands in the outer Catch. That includes a failed
        ' Load and an error while reading the table comment. The outer Catch always reports a
        ' missing report file named by vNomeRelatorio, which is still empty if the failure came
        ' before the name was built.
        Try
            'Obtem o texto do titulo principal do cabecalho do relatorio.
            If pTitulo_Pri_Cabecalho.Trim = "" Then
                vTituloCabRel = Get_Titulo_Cabecalho(pTabela, pDatabase)
            Else
                vTituloCabRel = pTitulo_Pri_Cabecalho
            End If
            'Obtem o texto do titulo secundario do cabecalho do relatorio.
            If pTitulo_Sub_Cabecalho.Trim = "" Then
                vTituloSubCabRel = Get_Titulo_Cabecalho(pTabela, pDatabase)
            Else
                vTituloSubCabRel = pTitulo_Sub_Cabecalho
            End If
            'Para o listagem geral o titulo principal e o sub não são iguais
            If vTituloCabRel.Trim = vTituloSubCabRel.Trim Then
                ' Titles taken from the table comment on both sides come out equal. The main title
                ' is then replaced and the comment stays as the subtitle. For example, comment
                ' "Cadastro de Alimentador" with no titles given yields "Listagem Geral" over
                ' "Cadastro de Alimentador". The comparison ignores surrounding spaces.
                vTituloCabRel = "Listagem Geral"
            End If

            'Monta do nome do relatório.
            vNomeRelatorio = Get_Name_Rpt(pTabela, pModelo)
            'Caminho do relatório.
            vCaminhoRel = My.Application.Info.DirectoryPath & "\rel\" & vNomeRelatorio
            ' Load is the step that fails when the .rpt file is absent. The inner Try starts only
            ' after the template is loaded, so query errors and load errors get different
            ' messages.
            CryRpt.Load(vCaminhoRel)
            Try
                vSql = "SELECT * FROM " & pDatabase & "." & pTabela
                If pCriterio.Trim = "" Then
                Else
                    vSql &= " WHERE " & pCriterio
                End If
                ' The result is used only when Query_Consult returns True, the recordset is open
                ' (State 1 is ADO's open state) and it has at least one row.
                If Query_Consult(vSql, vrs, True, True) Then
                    With vrs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'preenche o relatorio com o resultado da consulta.
                                With CryRpt
                                    .SetDataSource(vrs)
                                    ' The header subreport is chosen by the paper orientation
                                    ' stored in the loaded template. Portrait templates must embed
                                    ' padrao_cab_retrato.rpt and landscape ones
                                    ' padrao_cab_paisagem.rpt. A name the template lacks throws,
                                    ' and the inner Catch shows the error. For any other
                                    ' orientation value no header data is bound.
                                    If .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait Then
                                        .Subreports("padrao_cab_retrato.rpt").SetDataSource(Get_Report_Header(vTituloCabRel, vTituloSubCabRel, ""))
                                    ElseIf .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                                        .Subreports("padrao_cab_paisagem.rpt").SetDataSource(Get_Report_Header(vTituloCabRel, vTituloSubCabRel, ""))
                                    End If
                                End With
                                With frmReportView
                                    .Text = vTituloCabRel
                                    ' Once the viewer holds CryRpt and is visible, the outer
                                    ' Finally leaves both the report and the form open. In every
                                    ' other outcome (no rows, failed query, failed load) that
                                    ' single-line If closes the report and disposes the form that
                                    ' was never shown.
                                    .CryRpt = CryRpt
                                    .Show(pfrmOwner)
                                    .BringToFront()
                                End With
                            End If
                            ' The recordset is closed after it has been handed to the report and
                            ' the viewer opened. It is closed only when it was open.
                            .Close()
                        End If
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                vrs = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("Não foi possível encontrar o arquivo " & vNomeRelatorio & " para impressão do relatório!" & vbNewLine & _
                            "Entre em contato com a drarorix.", "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not frmReportView.Visible Then CryRpt.Close() : frmReportView.Dispose()
            'Finaliza o formulário de espera.
            wait.Close()
            wait = Nothing
        End Try

    End Sub
#End Region
#Region "Listagem Cadastro"
    ''' <summary>
    ''' Listing variant that uses the Rel_Lista_&lt;name&gt;.rpt templates and per-table titles from
    ''' Get_Cab_Listagem_Cadastro. Its header subreport is chosen by the Retrato flag rather than by
    ''' the template's stored orientation. The default False binds padrao_cab_paisagem.rpt, so a
    ''' portrait template needs Retrato = True or the Subreports lookup throws. The titles are
    ''' computed in the declarations, before the Try, so an error while reading the table comment
    ''' reaches the caller instead of a message box.
    ''' </summary>
    Sub Imprimir_Listagem_Cadastros(ByRef pfrmOwner As Form, _
                                    pDatabase As String, _
                                    pTabela As String, _
                                    Optional pCriterio As String = "", _
                                    Optional Retrato As Boolean = False)

        Dim vSql As String = ""
        Dim vrs As Recordset = New Recordset
        Dim frmReportView As Frm_Relatorio = New Frm_Relatorio
        Dim CryRpt As ReportDocument = New ReportDocument
        ' Only tables listed in Get_Cab_Listagem_Cadastro get a main title, "Listagem: <comment>".
        ' The subtitle call always yields an empty string, and other tables get empty text for
        ' both.
        Dim vTituloCabRel As String = Get_Cab_Listagem_Cadastro(pTabela, pDatabase)
        Dim vTituloSubCabRel As String = Get_Cab_Listagem_Cadastro(pTabela, pDatabase, True)
        Dim vNomeRelatorio As String = "", vCaminhoRel As String = ""
        ' IIf is evaluated once, at declaration, so the header subreport name is fixed before the
        ' template is even loaded.
        Dim vCabRelName As String = IIf(Retrato, "padrao_cab_retrato.rpt", "padrao_cab_paisagem.rpt")


        Try
            'Monta do nome do relatório.
            vNomeRelatorio = Get_Rpt_Listagem_Cadastro(pTabela)
            'Otem o caminho do relatorio com o nome do arquivo.
            vCaminhoRel = My.Application.Info.DirectoryPath & "\rel\" & vNomeRelatorio
            ' A missing template fails here and goes to the outer Catch, whose message names
            ' vNomeRelatorio.
            CryRpt.Load(vCaminhoRel)
            Try
                vSql = "SELECT * FROM " & pDatabase & "." & pTabela
                If pCriterio.Trim = "" Then
                Else
                    vSql &= " WHERE " & pCriterio
                End If
                ' The query and result checks match the general listing: nothing is bound or shown
                ' unless the recordset is open with at least one row.
                If Query_Consult(vSql, vrs, True, True) Then

                    With vrs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'preenche o relatorio com o resultado da consulta.
                                With CryRpt
                                    .SetDataSource(vrs)
                                    ' The header data is bound to whichever subreport vCabRelName
                                    ' names. A template without that subreport throws, which the
                                    ' inner Catch reports as "Erro:".
                                    .Subreports(vCabRelName).SetDataSource(Get_Report_Header(vTituloCabRel, vTituloSubCabRel, ""))
                                End With
                                With frmReportView
                                    .Text = vTituloCabRel
                                    .CryRpt = CryRpt
                                    .Show(pfrmOwner)
                                    .BringToFront()
                                End With
                            End If
                            .Close()
                        End If
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                vrs = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("Não foi possível encontrar o arquivo " & vNomeRelatorio & " para impressão do relatório!" & vbNewLine & _
                            "Entre em contato com a drarorix.", "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not frmReportView.Visible Then CryRpt.Close() : frmReportView.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same name transformation as Get_Name_Rpt with the "Rel_Lista_" prefix. For example,
    ''' "conjunto_eletrico" gives "Rel_Lista_Conjunto_Eletrico.rpt" and "vw_un_transformador" gives
    ''' "Rel_Lista_Un_Transformador.rpt".
    ''' </summary>
    Private Function Get_Rpt_Listagem_Cadastro(Table_Name As String) As String
        Dim Tabela_Nome_Formatado As String
        Dim Report_Name As String = ""

        Tabela_Nome_Formatado = StrConv(Table_Name.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase)
        Report_Name = "Rel_Lista_" & Tabela_Nome_Formatado.Replace(" ", "_") & ".rpt"
        Return Report_Name
    End Function
    ''' <summary>
    ''' Returns header text for three known tables: alimentador, conjunto_eletrico, and
    ''' un_transformador together with its view. Backticks are stripped only for matching. The first
    ''' two cases pass pTabela unchanged to Get_Table_Comment, while the third always looks up
    ''' "un_transformador". A subtitle request always returns "", and unknown tables return ""
    ''' either way.
    ''' </summary>
    Private Function Get_Cab_Listagem_Cadastro(pTabela As String, pDataBase As String, Optional pSubTitulo As Boolean = False) As String

        Dim Cabecalho_Txt As String = ""

        Select Case pTabela.Replace("`", "")
            Case "alimentador"
                ' The two Ifs are complementary, so each call sets the text exactly once: the
                ' comment-based title when pSubTitulo is False, and an empty subtitle when it is
                ' True.
                If pSubTitulo = False Then
                    Cabecalho_Txt = "Listagem: " & Get_Table_Comment(pTabela, pDataBase)
                End If
                If pSubTitulo Then
                    Cabecalho_Txt = ""
                End If
            Case "conjunto_eletrico"
                If pSubTitulo = False Then
                    Cabecalho_Txt = "Listagem: " & Get_Table_Comment(pTabela, pDataBase)
                End If
                If pSubTitulo Then
                    Cabecalho_Txt = ""
                End If
            ' The table and its view share one header because the comment is always read from
            ' "un_transformador". So "vw_un_transformador" gives "Listagem: " plus that table's
            ' comment.
            Case "un_transformador", "vw_un_transformador"
                If pSubTitulo = False Then
                    Cabecalho_Txt = "Listagem: " & Get_Table_Comment("un_transformador", pDataBase)
                End If
                If pSubTitulo Then
                    Cabecalho_Txt = ""
                End If
            ' Unlisted tables fall through with Cabecalho_Txt still empty.
            Case Else

        End Select

        Return Cabecalho_Txt
    End Function
#End Region
#Region "Laudo"
    ''' <summary>
    ''' Sub responponsável por realizar a consulta para preencher o relatório 
    ''' para impressão das inconsistências encontradas no laudo para corrigir.
    ''' </summary>
    ''' <param name="Form_Owner">Formulário que realiza todo o processo.</param>
    ''' <param name="Schema_Name">Nome da base de dados que contém a tabela do laudo.</param>
    ''' <param name="Dt_Start">Data de emissão inicial da pesquisa.</param>
    ''' <param name="Dt_Finish">Data de emissão final para pesquisa.</param>
    ''' <param name="Table_Comment">Comentário na tabela, para a composição do título principal.</param>
    ''' <remarks></remarks>
    Sub Print_List_Report(ByRef Form_Owner As Form, _
                          Schema_Name As String, _
                          Dt_Start As Date, _
                          Dt_Finish As Date, _
                          Table_Comment As String)

        Dim Sql As String = String.Empty
        Dim rs As Recordset = New Recordset
        Dim Form_Report As Frm_Relatorio = New Frm_Relatorio
        Dim Cry_Rpt As ReportDocument = New ReportDocument
        ' Strips the "Cadastro de/do/da " prefixes from the table comment to form the title. For
        ' example, "Cadastro de Alimentador" gives "Laudo Alimentador". Replace removes the prefix
        ' wherever it occurs in the text.
        Dim Titulo_Principal As String = "Laudo " & Table_Comment.Replace("Cadastro de ", "").Replace("Cadastro do ", "").Replace("Cadastro da ", "")
        Dim Sub_Titulo As String = "Listagem das Inconsistências"
        Dim Report_Name As String = String.Empty
        Dim Path_Report As String = String.Empty
        ' Becomes True only when the laudo query returns rows. The header binding and the viewer
        ' both depend on it, so an empty period shows nothing.
        Dim Bl_Prenchimento As Boolean = False

        Dim tela_espera As Frm_Aguarde = New Frm_Aguarde("Aguarde a impressão...")
        tela_espera.Show(Form_Owner)

        Try 'Busca o arquivo
            ' The template name is fixed. The outer Catch message uses it when Load fails.
            Report_Name = Get_Rpt_List_Report()
            Path_Report = My.Application.Info.DirectoryPath & "\rel\" & Report_Name
            Cry_Rpt.Load(Path_Report)
            Try 'preenche o relatorio
                'SELECIONA AS PARADAS DO LAUDO
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`laudo` " & _
                      "WHERE `ctrl_par` = 1 " & _
                      "AND `dt_laudo` BETWEEN '" & Set_Date_MySql(Dt_Start, False) & "' AND '" & Set_Date_MySql(Dt_Finish, False) & "'"

                ' The query selects laudo rows with ctrl_par = 1 whose dt_laudo falls between the
                ' two dates. BETWEEN includes both ends, and the dates are formatted by
                ' Set_Date_MySql and quoted. The rows are bound directly to the main report.
                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'indica que o relatório foi preenchido
                                Bl_Prenchimento = True
                                'Preenche o relatório com os dados do laudo
                                Cry_Rpt.SetDataSource(rs)
                            End If
                            ' The recordset is closed after binding. Rows are handed to the report
                            ' only when it was open with at least one row.
                            .Close()
                        End If
                    End With
                End If
                ' The header uses the fixed subtitle "Listagem das Inconsistências" and an empty
                ' third argument to Get_Report_Header.
                If Bl_Prenchimento Then
                    With Cry_Rpt
                        ' As in the listings, the stored template orientation picks the header
                        ' subreport. A template whose orientation is neither portrait nor
                        ' landscape gets no header data.
                        If .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait Then
                            .Subreports("padrao_cab_retrato.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, Sub_Titulo, ""))
                        ElseIf .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                            .Subreports("padrao_cab_paisagem.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, Sub_Titulo, ""))
                        End If
                    End With
                    With Form_Report
                        .Text = Titulo_Principal
                        .CryRpt = Cry_Rpt
                        .Show(Form_Owner)
                        .BringToFront()
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                rs = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("Não foi possível encontrar o arquivo " & Report_Name & " para impressão do relatório!" & vbNewLine & _
                            "Entre em contato com a drarorix.", "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not Form_Report.Visible Then Cry_Rpt.Close() : Form_Report.Dispose()
            'Finaliza o formulário de espera.
            tela_espera.Close()
            tela_espera = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Sub responponsável por realizar a consulta para preencher o relatório 
    ''' para impressão do Laudo.
    ''' </summary>
    ''' <param name="Form_Owner">Formulário que realiza todo o processo.</param>
    ''' <param name="Schema_Name">Nome da base de dados que contém a tabela do laudo.</param>
    ''' <param name="Id_Laudo">id relacionado do Laudo para impressão.</param>
    ''' <param name="Table_Comment">Comentário na tabela, para a composição do título principal.</param>
    ''' <remarks></remarks>
    Sub Print_Report(ByRef Form_Owner As Form, _
                     Schema_Name As String, _
                     Id_Laudo As Double, _
                     Table_Comment As String)

        ' Read from the laudo row and used to filter the colaborador query, so the laudo query
        ' must run before it. It stays 0 when no laudo row is found or the column is NULL.
        Dim Id_Colaborador As Double = 0
        Dim Sql As String = String.Empty
        Dim rs As Recordset = New Recordset
        Dim Form_Report As Frm_Relatorio = New Frm_Relatorio
        Dim Cry_Rpt As ReportDocument = New ReportDocument
        ' Same prefix stripping as the inconsistency list, but joined with " - ". So "Cadastro da
        ' Rede" gives "Laudo - Rede".
        Dim Titulo_Principal As String = "Laudo - " & Table_Comment.Replace("Cadastro de ", "").Replace("Cadastro do ", "").Replace("Cadastro da ", "")
        Dim Sub_Titulo As String = "Laudo Técnico"
        Dim Report_Name As String = String.Empty
        Dim Sub_Report_Name As String = String.Empty
        Dim Sub_Report_Col_Name As String = String.Empty
        Dim Path_Report As String = String.Empty
        Dim Bl_Prenchimento As Boolean = False

        Dim tela_espera As Frm_Aguarde = New Frm_Aguarde("Aguarde a impressão...")
        tela_espera.Show(Form_Owner)

        Try 'Busca o arquivo
            ' The main template and two embedded subreport names all come from fixed helpers. The
            ' subreport names must match the subreports inside Rel_Laudo.rpt, or Subreports throws
            ' into the inner Catch.
            Report_Name = Get_Rpt_Report()
            Sub_Report_Name = Get_Sub_Rpt_Report()
            Sub_Report_Col_Name = Get_Sub_Rpt_Report_Col()
            Path_Report = My.Application.Info.DirectoryPath & "\rel\" & Report_Name
            Cry_Rpt.Load(Path_Report)
            Try 'preenche o relatorio
                'Busca o laudo e aloca o resultado no DS 0
                'SELECIONA os dados
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`laudo`" & IIf(Id_Laudo > 0, " WHERE `id` = " & Id_Laudo, "")

                ' With Id_Laudo > 0 a single laudo is selected by id. Otherwise every laudo is
                ' selected, and the collaborator id comes from the row the recordset is positioned
                ' on after opening, which is the first one.
                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'define o colaborador
                                Id_Colaborador = IIf(IsDBNull(.Fields("id_colaborador").Value), 0, .Fields("id_colaborador").Value)
                                'indica que o relatório foi preenchido
                                Bl_Prenchimento = True
                                'Preenche o relatório com os dados do laudo
                                Cry_Rpt.SetDataSource(rs)
                            End If
                            .Close()
                        End If
                    End With
                End If
                'Busca o laudo det e aloca o resultado no DS 0
                'SELECIONA os dados
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`laudo_det`" & IIf(Id_Laudo > 0, " WHERE `id_laudo` = " & Id_Laudo, "")

                ' The same rs object is reused for all three queries. It is closed after each step
                ' before being passed to Query_Consult again. Detail rows are filtered by id_laudo
                ' when an id was given.
                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'Preenche o sub relatório com os detalhes do laudo
                                With Cry_Rpt
                                    ' Binding the detail rows does not set Bl_Prenchimento. The
                                    ' report is shown only when the laudo itself was found, even
                                    ' if details or collaborator are missing.
                                    .Subreports(Sub_Report_Name).SetDataSource(rs)
                                End With
                            End If
                            .Close()
                        End If
                    End With
                End If

                'Busca o colaborador e aloca o resultado no DS 1
                'SELECIONA os dados
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`colaborador`" & IIf(Id_Laudo > 0, " WHERE `id` = " & Id_Colaborador, "")

                ' Whether the collaborator is filtered depends on Id_Laudo, not on Id_Colaborador.
                ' With Id_Laudo ≤ 0 every collaborator row is bound. With a laudo that has no
                ' collaborator, the filter becomes id = 0.
                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'Preenche o sub relatório com os dados do colaborador
                                With Cry_Rpt
                                    .Subreports(Sub_Report_Col_Name).SetDataSource(rs)
                                End With
                            End If
                            .Close()
                        End If
                    End With
                End If

                'Tudo foi consultado, então preenche o cabeçalho e apresenta o relatório
                If Bl_Prenchimento Then
                    'preenche o relatório com os dados montados do cabeçalho e imprime.
                    With Cry_Rpt
                        If .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait Then
                            ' Unlike the other routines, the third header argument here is the
                            ' owner form's caption.
                            .Subreports("padrao_cab_retrato.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, Sub_Titulo, Form_Owner.Text))
                        ElseIf .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                            .Subreports("padrao_cab_paisagem.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, Sub_Titulo, Form_Owner.Text))
                        End If
                    End With
                    With Form_Report
                        .Text = Titulo_Principal
                        .CryRpt = Cry_Rpt
                        .Show(Form_Owner)
                        .BringToFront()
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                rs = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("Não foi possível encontrar o arquivo " & Report_Name & " para impressão do relatório!" & vbNewLine & _
                            "Entre em contato com a drarorix.", "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not Form_Report.Visible Then Cry_Rpt.Close() : Form_Report.Dispose()
            'Finaliza o formulário de espera.
            tela_espera.Close()
            tela_espera = Nothing
        End Try

    End Sub
    'function responsável por montar o nome do relatorio de Laudo, deixando em um único ponto a montagem. Evitando redundacias e/ou erros.
    Private Function Get_Rpt_List_Report() As String
        Return "Rel_Laudo_Lista_Incosistencia.rpt"
    End Function
    ''' <summary>
    ''' Main template for a single laudo. Its detail and collaborator subreports are named by the
    ''' two helpers below.
    ''' </summary>
    Private Function Get_Rpt_Report() As String
        Return "Rel_Laudo.rpt"
    End Function
    ''' <summary>
    ''' Embedded subreport that receives the laudo_det rows in Print_Report.
    ''' </summary>
    Private Function Get_Sub_Rpt_Report() As String
        Return "Sub_Rel_Laudo_Det.rpt"
    End Function
    ''' <summary>
    ''' Embedded subreport that receives the colaborador row selected through id_colaborador.
    ''' </summary>
    Private Function Get_Sub_Rpt_Report_Col() As String
        Return "Sub_Rel_Laudo_Colaborador.rpt"
    End Function
#End Region
#Region "Projetos"
    ''' <summary>
    ''' Sub responponsável por realizar a consulta para preencher o relatório 
    ''' referente ao projeto de um determinado item da rede. Todos os equipamento possuem 
    ''' modelos de relatório específicos. Podendo ou não conter Sub Relatórios.
    ''' </summary>
    ''' <param name="Form_Owner">Formulário que realiza todo o processo de impressão.</param>
    ''' <param name="Schema_Name">Banco de dados a ser consultado e que relacionará as tabelas.</param>
    ''' <param name="Table_Name">Tabela a ser impressa com dados.</param>
    ''' <param name="Criterion">Critério para seleção do projeto a ser impresso.</param>
    ''' <remarks></remarks>
    Sub Print_Prj(ByRef Form_Owner As Form, _
                  Schema_Name As String, _
                  Table_Name As String, _
                  Optional Criterion As String = "", _
                  Optional Sub_Table_Name As String = "", _
                  Optional Col_Sub_Tables As String = "")

        Dim Sql As String = String.Empty
        Dim rs As Recordset = New Recordset
        Dim form_report As Frm_Relatorio = New Frm_Relatorio
        Dim rs_sub_tables() As Recordset = Nothing
        Dim cry_rpt As ReportDocument = New ReportDocument
        Dim Titulo_Principal As String = String.Empty
        Dim sub_Titulo As String = String.Empty
        Dim Report_Name As String = String.Empty
        Dim Path_Report As String = String.Empty
        Dim tabelas As String = String.Empty
        Dim Bl_Prenchimento As Boolean = False
        ' Both lists are split on commas without trimming. An entry like " b" after "a, b" keeps
        ' its leading space in the table or column name, so the lists must be written without
        ' spaces.
        Dim vSub_Tables() As String = Split(Sub_Table_Name, ",")
        Dim vSub_Table_Name As String = String.Empty
        ' Column names pair with sub-table names by position. A missing or empty entry at position
        ' i makes that sub-table use "id_" plus the main table name as its key column.
        Dim vcol_Sub_Tables() As String = Split(Col_Sub_Tables, ",")
        Dim vtabelas As String = String.Empty

        Dim tela_espera As Frm_Aguarde = New Frm_Aguarde("Aguarde a impressão...")
        tela_espera.Show(Form_Owner)

        Try 'Busca o arquivo
            ' The template name follows the Rel_<Name>.rpt rule. For example, "alimentador" gives
            ' "Rel_Alimentador.rpt".
            Report_Name = Get_Rpt_Prj(Table_Name)
            Path_Report = My.Application.Info.DirectoryPath & "\rel\" & Report_Name
            cry_rpt.Load(Path_Report)
            Try 'preenche o relatorio

                vtabelas = ""
                For i As Integer = 0 To cry_rpt.Database.Tables.Count - 1
                    vtabelas &= IIf(vtabelas.Trim.Length > 0, ",", "") & cry_rpt.Database.Tables.Item(i).Name
                Next
                'Busca a tabela Principal e aloca o resultado no DS 0
                'SELECIONA os dados
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`" & Table_Name.Replace("`", "") & "`" & IIf(Criterion.Trim.Length > 0, " WHERE " & Criterion, "")

                ' The main rows are bound both to the report as a whole and explicitly to its
                ' first database table, Tables(0).
                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'indica que o relatório foi preenchido
                                Bl_Prenchimento = True
                                'Preenchendo a tabela principal 0
                                cry_rpt.SetDataSource(rs)
                                ' Tables(0) is the template's first table. The sub-tables below
                                ' use positions from 1 upward.
                                cry_rpt.Database.Tables(0).SetDataSource(rs)
                            End If
                            .Close()
                        End If
                    End With
                End If
                'LOOP que consulta todas as tabelas do sub_Table_Name
                Dim iTables As Integer = vSub_Tables.GetUpperBound(0)
                ' The array is resized to one slot per sub-table name, so rs_sub_tables(i) lines
                ' up with vSub_Tables(i) and with report table i + 1.
                ReDim rs_sub_tables(iTables)

                ' Each pass builds its WHERE from Criterion by replacing the whole word id with
                ' the key column. With Table_Name "alimentador" and no column given, "`id` = 5"
                ' becomes "`id_alimentador` = 5". \b stops "id_x" or "valid" from being touched,
                ' because underscore and letters count as word characters.
                For i As Integer = 0 To iTables
                    rs_sub_tables(i) = New Recordset
                    'coluna chave da sub tabela; sem ela, id_ e o nome da tabela principal
                    Dim Key_Column As String = If(i <= vcol_Sub_Tables.GetUpperBound(0) AndAlso vcol_Sub_Tables(i).Length > 0, vcol_Sub_Tables(i), "id_" & Table_Name.Replace("`", ""))
                    'SELECIONA os dados
                    Sql = "SELECT * " & _
                          "FROM `" & Schema_Name.Replace("`", "") & "`.`" & vSub_Tables(i).Replace("`", "") & "`" & IIf(Criterion.Trim.Length > 0, " WHERE " & Text.RegularExpressions.Regex.Replace(Criterion, "\bid\b", Key_Column), "")

                    ' Each sub-table gets its own recordset, so data bound to an earlier table is
                    ' not reused when the next query runs.
                    If Query_Consult(Sql, rs_sub_tables(i), True, True) Then
                        With rs_sub_tables(i)
                            If .State = 1 Then
                                If .RecordCount > 0 Then
                                    'indica que o relatório foi preenchido
                                    Bl_Prenchimento = True
                                    'Preenchendo a tabela i + 1
                                    cry_rpt.Database.Tables(i + 1).SetDataSource(rs_sub_tables(i))

                                End If
                                .Close()
                            End If
                        End With
                    End If
                Next


                If Bl_Prenchimento Then
                    ' The title comes from the table comment, and sub_Titulo stays empty. The
                    ' comment is read only when something will be shown.
                    Titulo_Principal = Get_Titulo_Cabecalho(Table_Name, Schema_Name)
                    With cry_rpt
                        If .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait Then
                            .Subreports("padrao_cab_retrato.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, sub_Titulo, ""))
                        ElseIf .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                            .Subreports("padrao_cab_paisagem.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, sub_Titulo, ""))
                        End If
                    End With
                    With form_report
                        .Text = Titulo_Principal
                        .CryRpt = cry_rpt
                        .Show(Form_Owner)
                        .BringToFront()
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                rs = Nothing
            End Try
        Catch ex As Exception
            ' This outer Catch shows the raw exception text instead of the missing-file message
            ' used elsewhere. A failure building the report name or loading it is reported as is.
            MessageBox.Show(ex.Message, "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not form_report.Visible Then cry_rpt.Close() : form_report.Dispose()
            'Finaliza o formulário de espera.
            tela_espera.Close()
            tela_espera = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Same transformation as Get_Name_Rpt with no model. For example, "vw_conjunto_eletrico" gives
    ''' "Rel_Conjunto_Eletrico.rpt".
    ''' </summary>
    Private Function Get_Rpt_Prj(Table_Name As String) As String

        Dim Table_Name_Format As String = String.Empty
        Dim Report_Name As String = String.Empty

        Table_Name_Format = StrConv(Table_Name.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase)
        Report_Name = "Rel_" & Table_Name_Format.Replace(" ", "_") & ".rpt"
        Return Report_Name

    End Function
    Private Function Get_Sub_Rpt_Prj(Table_Name As String) As String

        Dim Table_Name_Format As String = String.Empty
        Dim Report_Name As String = String.Empty

        Table_Name_Format = StrConv(Table_Name.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase)
        Report_Name = "Sub_Rel_" & Table_Name_Format.Replace(" ", "_") & ".rpt"
        Return Report_Name

    End Function
    ''' <summary>
    ''' Project printing that feeds each sub-table into a named subreport,
    ''' Sub_Rel_Prj_&lt;Name&gt;.rpt, rather than into positional database tables. Here only rows
    ''' from the main table decide whether the report is shown. Col_Sub_Tables is split, but the key
    ''' column used below is always "id_" plus the main table name.
    ''' </summary>
    Sub Print_Project(ByRef Form_Owner As Form, _
                      Schema_Name As String, _
                      Table_Name As String, _
                      Optional Criterion As String = "", _
                      Optional Sub_Table_Name As String = "", _
                      Optional Col_Sub_Tables As String = "")

        Dim Sql As String = String.Empty
        Dim rs As Recordset = New Recordset
        Dim form_report As Frm_Relatorio = New Frm_Relatorio
        Dim cry_rpt As ReportDocument = New ReportDocument
        Dim Titulo_Principal As String = String.Empty
        Dim sub_Titulo As String = String.Empty
        Dim Report_Name As String = String.Empty
        Dim Path_Report As String = String.Empty
        Dim tabelas As String = String.Empty
        Dim Bl_Prenchimento As Boolean = False
        Dim vSub_Tables() As String = Split(Sub_Table_Name, ",")
        Dim l_Table_Name As String = String.Empty
        Dim vcol_Sub_Tables() As String = Split(Col_Sub_Tables, ",")

        Dim tela_espera As Frm_Aguarde = New Frm_Aguarde("Aguarde a impressão...")
        tela_espera.Show(Form_Owner)

        Try 'Busca o arquivo
            ' The template follows the Rel_Prj_<Name>.rpt rule, for example
            ' "Rel_Prj_Un_Transformador.rpt" for "un_transformador".
            Report_Name = Get_Rpt_Project(Table_Name)
            Path_Report = My.Application.Info.DirectoryPath & "\rel\" & Report_Name
            cry_rpt.Load(Path_Report)
            Try 'preenche o relatorio

                'Busca a tabela Principal e aloca o resultado no DS 0
                'SELECIONA os dados
                Sql = "SELECT * " & _
                      "FROM `" & Schema_Name.Replace("`", "") & "`.`" & Table_Name.Replace("`", "") & "`"
                ' Criterion is appended verbatim, so it must be a complete SQL condition. It is
                ' reused for every sub-table below.
                If Criterion.Trim.Length > 0 Then
                    Sql &= " WHERE " & Criterion
                End If

                If Query_Consult(Sql, rs, True, True) Then
                    With rs
                        If .State = 1 Then
                            If .RecordCount > 0 Then
                                'indica que o relatório foi preenchido
                                Bl_Prenchimento = True
                                'Preenchendo a tabela principal 0
                                cry_rpt.SetDataSource(rs)
                            End If
                            .Close()
                        End If
                    End With
                End If
                'Busca as sub tabelas
                If Sub_Table_Name.Trim.Length > 0 Then
                    'Faz um loop no total de sub_tables que foram passadas para a função
                    Dim iLbound As Integer = vSub_Tables.GetLowerBound(0)
                    ' The Trim guard above matters because VB's Split of an empty string returns a
                    ' single empty element. Without the guard the loop would query a table with no
                    ' name.
                    Dim iTables As Integer = vSub_Tables.GetUpperBound(0)

                    ' Each sub-table name has its backticks stripped and is passed through
                    ' Normalize_Table_Name. The same name then picks the subreport, so both the
                    ' table and the subreport follow that result.
                    For i As Integer = iLbound To iTables
                        'armazena o nome da tabela
                        l_Table_Name = Normalize_Table_Name(vSub_Tables(i).Replace("`", ""))
                        'SELECIONA os dados da tabela loopada
                        Sql = "SELECT * FROM `" & Schema_Name.Replace("`", "") & "`.`" & l_Table_Name & "`"

                        If Criterion.Trim.Length > 0 Then
                            ' Only the backtick-quoted form is rewritten. With Table_Name
                            ' "alimentador", "`id` = 7" becomes "`id_alimentador` = 7", while an
                            ' unquoted "id = 7" is left unchanged.
                            Sql &= " WHERE " & Criterion.Replace("`id`", "`id_" & Table_Name.Replace("`", "") & "`")
                        End If

                        If Query_Consult(Sql, rs, True, True) Then
                            With rs
                                If .State = 1 Then
                                    If .RecordCount > 0 Then
                                        'Preenchendo o sub relatório da tabela
                                        With cry_rpt
                                            ' The subreport is looked up by the Sub_Rel_Prj_ name
                                            ' of the normalised table. For example,
                                            ' "conjunto_eletrico" gives
                                            ' "Sub_Rel_Prj_Conjunto_Eletrico.rpt". A template
                                            ' lacking it throws, the inner Catch reports it, and
                                            ' the remaining sub-tables are skipped.
                                            .Subreports(Get_Sub_Rpt_Project(l_Table_Name)).SetDataSource(rs)
                                        End With
                                    End If
                                    .Close()
                                End If
                            End With
                        End If
                    Next
                End If

                ' Only the main-table result controls this, unlike Print_Prj where sub-table rows
                ' also count.
                If Bl_Prenchimento Then
                    Titulo_Principal = Get_Titulo_Cabecalho(Table_Name, Schema_Name)
                    With cry_rpt
                        If .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait Then
                            .Subreports("padrao_cab_retrato.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, sub_Titulo, ""))
                        ElseIf .PrintOptions.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Landscape Then
                            .Subreports("padrao_cab_paisagem.rpt").SetDataSource(Get_Report_Header(Titulo_Principal, sub_Titulo, ""))
                        End If
                    End With
                    With form_report
                        .Text = Titulo_Principal
                        .CryRpt = cry_rpt
                        .Show(Form_Owner)
                        .BringToFront()
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Erro: " & ex.Message, "Relatório", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                rs = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("Não foi possível encontrar o arquivo " & Report_Name & " para impressão do relatório!" & vbNewLine & _
                            "Entre em contato com a drarorix.", "Arquivo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            'Sem relatório apresentado, libera o relatório carregado e o formulário.
            If Not form_report.Visible Then cry_rpt.Close() : form_report.Dispose()
            'Finaliza o formulário de espera.
            tela_espera.Close()
            tela_espera = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Prefix "Rel_Prj_" with the usual cleanup. For example, "vw_alimentador" gives
    ''' "Rel_Prj_Alimentador.rpt".
    ''' </summary>
    Private Function Get_Rpt_Project(Table_Name As String) As String

        Dim Table_Name_Format As String = String.Empty
        Dim Report_Name As String = String.Empty

        Table_Name_Format = StrConv(Table_Name.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase)
        Report_Name = "Rel_Prj_" & Table_Name_Format.Replace(" ", "_") & ".rpt"
        Return Report_Name

    End Function

    ''' <summary>
    ''' Gives the embedded subreport name for a sub-table, which must equal the name stored in the
    ''' project template. For example, "un_transformador" gives "Sub_Rel_Prj_Un_Transformador.rpt".
    ''' </summary>
    Private Function Get_Sub_Rpt_Project(Table_Name As String) As String

        Dim Table_Name_Format As String = String.Empty
        Dim Report_Name As String = String.Empty

        Table_Name_Format = StrConv(Table_Name.Replace("`", "").Replace("vw_", "").Replace("_", " "), VbStrConv.ProperCase)
        Report_Name = "Sub_Rel_Prj_" & Table_Name_Format.Replace(" ", "_") & ".rpt"
        Return Report_Name

    End Function
#End Region

#Region "Teste"
    ''' <summary>
    ''' Loads rel\teste_subs.rpt, writes each subreport's name to the debug output by index, then
    ''' writes each subreport's ToString, and opens the template in the viewer. There is no Try
    ''' here, so a missing file raises its exception to the caller.
    ''' </summary>
    Sub Teste_Get_SubReports(ByRef Form_Owner As Form)

        Dim cry_rpt As ReportDocument = New ReportDocument
        Dim form_report As Frm_Relatorio = New Frm_Relatorio

        cry_rpt.Load(My.Application.Info.DirectoryPath & "\rel\teste_subs.rpt")
        ' The first loop reads subreport names by index; the second enumerates the same collection
        ' and prints each object's ToString.
        For i As Integer = 0 To cry_rpt.Subreports.Count - 1
            Debug.WriteLine(cry_rpt.Subreports.Item(i).Name)

        Next

        For Each sb As ReportDocument In cry_rpt.Subreports
            Debug.WriteLine(sb.ToString)
        Next

        With form_report
            .Text = "teste"
            .CryRpt = cry_rpt
            .Show(Form_Owner)
            .BringToFront()
        End With

    End Sub
#End Region

    End Module
