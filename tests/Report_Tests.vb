Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>The print Subs of Mod_Impressao and the report viewer.</summary>
<Collection("ui")>
Public Class Report_Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes the instance after each test, so every viewer and owner a test left open is
    ''' closed before the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close_All()
    End Sub

    Private Shared Function Viewer(ByVal Form As Frm_Relatorio) As CrystalReportViewer
        ' The control is found by name anywhere under the form; the first match is taken.
        Return Form.Controls.Find("crViewer", True)(0)
    End Function

    Private Shared Function Tabs(ByVal Form As Frm_Relatorio) As TabControl
        ' The viewer's first child's first child is cast to TabControl. If the viewer's layout
        ' differs, this throws and the test fails.
        Return CType(Viewer(Form).Controls(0).Controls(0), TabControl)
    End Function

    ''' <summary>The label that shows the page.</summary>
    Private Shared Function Page(ByVal Form As Frm_Relatorio) As Label
        ' The first control on the first tab page is taken as the page label.
        Return Tabs(Form).TabPages(0).Controls(0)
    End Function

    ''' <summary>The text of the page the viewer shows.</summary>
    Private Shared Function Page_Text(ByVal Form As Frm_Relatorio) As String
        Return Page(Form).Text
    End Function

    ''' <summary>
    ''' A viewer shown over a new owner on a report of Rows rows "L1 Linha 1"... A page holds 20
    ''' lines, the column names first: 45 rows make pages starting at L1, L20 and L40.
    ''' </summary>
    Private Shared Function Open_Viewer(ByVal Rows As Integer) As Frm_Relatorio
        Dim Table As New DataTable
        Table.Columns.Add("sigla") : Table.Columns.Add("descricao")
        For I As Integer = 1 To Rows : Table.Rows.Add("L" & I, "Linha " & I) : Next
        Dim Report As New ReportDocument
        ' The .rpt is loaded from the rel folder under the test run's base directory.
        Report.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rel", "Rel_Alimentador.rpt"))
        Report.SetDataSource(Table)
        Dim Form As New Frm_Relatorio With {.CryRpt = Report}
        ' The form is shown over a fresh owner, and no message box may appear while it opens.
        Assert.Empty(Answer_Modals(Sub() Form.Show(New_Owner())))
        Return Form
    End Function

    ''' <summary>The page shown (1 to 3) of a 45-row viewer, told by its first row.</summary>
    Private Shared Function Page_Number(ByVal Form As Frm_Relatorio) As Integer
        ' The leading vbLf lets the first line of the page match the same pattern as every other
        ' line.
        Dim Text As String = vbLf & Page_Text(Form)
        ' Matching vbLf & Row & vbTab tells L1 apart from L10 to L19. A page holding none of the
        ' three rows gives FindIndex −1, so 0 is returned.
        Return Array.FindIndex({"L1", "L20", "L40"}, Function(Row) Text.Contains(vbLf & Row & vbTab)) + 1
    End Function

    ''' <summary>First, Previous, Next, Last: 1 where enabled, e.g. "0011" on the first page.</summary>
    Private Shared Function Buttons(ByVal Form As Frm_Relatorio) As String
        With Form
            ' The order is First, Previous, Next, Last, so "1100" means only First and Previous
            ' are enabled, as on the last page.
            Return String.Concat({.Tsp_Tools_Bars_Tsb_Navigation_Fisrt, .Tsp_Tools_Bars_Tsb_Navigation_Previous, .Tsp_Tools_Bars_Tsb_Navigation_Next, .Tsp_Tools_Bars_Tsb_Navigation_Last}.Select(Function(B) If(B.Enabled, "1", "0")))
        End With
    End Function

    ''' <summary>The one viewer a job opened, once it showed no message and left no wait window.</summary>
    Private Shared Function Shown_Viewer(ByVal Messages As List(Of String)) As Frm_Relatorio
        ' A job that reported an error, or left its wait window open, fails here before the viewer
        ' is read.
        Assert.Empty(Messages)
        Assert.Empty(Open_Forms(Of Frm_Aguarde))
        Return Open_Forms(Of Frm_Relatorio).Single
    End Function

    <Fact>
    Public Sub Viewer_Shows_The_First_Page_At_Page_Width_Without_Tab_Header()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        Assert.Equal(1, Page_Number(Form))
        ' The column names lead page 1, and L19 is the last row on it: header plus 19 rows make
        ' its 20 lines.
        Assert.Contains("sigla" & vbTab & "descricao", Page_Text(Form))
        Assert.Contains("L19" & vbTab & "Linha 19", Page_Text(Form))
        Dim Area As Rectangle = Tabs(Form).DisplayRectangle
        ' A Top between 0 and 8 means no tab header takes space above the page.
        Assert.InRange(Area.Top, 0, 8)
        ' At page width, the label fills between 90% and 100% of the tab area.
        Assert.InRange(Page(Form).Width, Area.Width * 0.9, Area.Width)
        Assert.Equal("0011", Buttons(Form))
        ' Three rows fit on one page, so all four buttons are disabled.
        Assert.Equal("0000", Buttons(Open_Viewer(3)))
    End Sub

    <Fact>
    Public Sub Navigation_Buttons_And_Page_Keys_Move_Through_The_Pages()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        Dim Steps As New List(Of String)
        ' The pages visited are Next 2, Next 3, Previous 2, Previous 1, Last 3, First 1, then
        ' PageDown 2, PageDown 3, a third PageDown that stays on 3, and PageUp 2.
        For Each Press As Action In {Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Next.PerformClick(), Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Next.PerformClick(),
                                     Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Previous.PerformClick(), Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Previous.PerformClick(),
                                     Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Last.PerformClick(), Sub() Form.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.PerformClick(),
                                     Sub() Keyboard(Form, Keys.PageDown), Sub() Keyboard(Form, Keys.PageDown), Sub() Keyboard(Form, Keys.PageDown), Sub() Keyboard(Form, Keys.PageUp)}
            Press()
            Steps.Add(Page_Number(Form) & ":" & Buttons(Form))
        Next
        ' The first page gives "0011", the middle page "1111" and the last page "1100".
        Assert.Equal({"2:1111", "3:1100", "2:1111", "1:0011", "3:1100", "1:0011", "2:1111", "3:1100", "3:1100", "2:1111"}, Steps)
    End Sub

    <Fact>
    Public Sub Zoom_Fits_The_Whole_Page_Or_Scales_To_The_Percentage()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        Dim Area As Rectangle = Tabs(Form).DisplayRectangle
        ' Index 1 is the whole-page zoom: the page must fit inside the area in both directions and
        ' fill at least 90% of one of them.
        Form.Tsp_Tools_Bars_Tsc_Zoom.SelectedIndex = 1
        Dim Whole As Size = Page(Form).Size
        Assert.True(Whole.Width <= Area.Width AndAlso Whole.Height <= Area.Height, Whole.ToString)
        Assert.True(Whole.Width >= Area.Width * 0.9 OrElse Whole.Height >= Area.Height * 0.9, Whole.ToString)
        Form.Tsp_Tools_Bars_Tsc_Zoom.SelectedItem = "150%"
        ' A percentage zoom scales the label's font, so 150% is expected to give 15 points.
        Assert.Equal(15.0F, Page(Form).Font.Size)
    End Sub

    <Fact>
    Public Sub Print_Sends_Every_Page_To_The_Printer()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        Dim Printer As New IO.StringWriter, Screen As IO.TextWriter = Console.Out
        ' The print output is expected on Console.Out, so it is captured in a StringWriter while
        ' the button runs.
        Console.SetOut(Printer)
        Try
            Form.Tsp_Tools_Bars_Tsb_Print.PerformClick()
        Finally
            ' Console.Out is restored in Finally, so a failing click cannot leave the console
            ' redirected for later tests.
            Console.SetOut(Screen)
        End Try
        Dim Printed As String = Printer.ToString
        ' 45 rows make three pages, and the print is expected to contain one form feed for each.
        Assert.Equal(3, Printed.Count(Function(C) C = vbFormFeed))
        Assert.Contains("L1" & vbTab & "Linha 1", Printed)
        Assert.Contains("L45" & vbTab & "Linha 45", Printed)
    End Sub

    <Fact>
    Public Sub Export_Writes_Excel_Data_And_Pdf_Files_At_The_Chosen_Path()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        ' A random folder under the temp path keeps each run's files apart.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
        For Each Export As KeyValuePair(Of ToolStripItem, String) In {New KeyValuePair(Of ToolStripItem, String)(Form.Tsp_Tools_Bars_Tsddb_Export_Xls, "a.xls"),
                                                                       New KeyValuePair(Of ToolStripItem, String)(Form.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados, "b.xls"),
                                                                       New KeyValuePair(Of ToolStripItem, String)(Form.Tsp_Tools_Bars_Tsb_Export_Pdf, "c.pdf")}
            Dim Path As String = IO.Path.Combine(Folder, Export.Value)
            ' Answer_Modals gives the save dialog this path and collects the completion message.
            Assert.Equal({"Exportação concluída."}, Answer_Modals(Sub() Export.Key.PerformClick(), Form.Sfd_PathFile, Path))
            Dim Written As String = IO.File.ReadAllText(Path)
            Assert.Contains("L45" & vbTab & "Linha 45", Written)
            ' The two .xls exports contain no form feed. The PDF is expected to hold two for its
            ' three pages, where the print holds three.
            Assert.Equal(If(Export.Value.EndsWith(".pdf"), 2, 0), Written.Count(Function(C) C = vbFormFeed))
        Next
        IO.Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub Export_To_A_Missing_Folder_Shows_The_Error()
        Dim Form As Frm_Relatorio = Open_Viewer(45)
        ' The random folder is never created, so the path points into a directory that does not
        ' exist.
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName, "a.pdf")
        Dim Messages As List(Of String) = Answer_Modals(Sub() Form.Tsp_Tools_Bars_Tsb_Export_Pdf.PerformClick(), Form.Sfd_PathFile, Path)
        ' The failure is reported as a message starting "Erro: " instead of escaping the click,
        ' and no file is left behind.
        Assert.StartsWith("Erro: ", Messages.Single)
        Assert.False(IO.File.Exists(Path))
    End Sub

    <Fact>
    Public Sub Close_Closes_The_Viewer_And_The_Owner_Only_When_Asked()
        For Each Close_Owner As Boolean In {False, True}
            Dim Form As Frm_Relatorio = Open_Viewer(3)
            ' The owner is read before closing, because the closed viewer can no longer be asked
            ' for it.
            Dim Owner As Form = Form.Owner
            Form.Close_Form_Owner = Close_Owner
            Assert.Empty(Answer_Modals(Sub() Form.Tsp_Tools_Bars_Tsb_Close.PerformClick()))
            Assert.Empty(Open_Forms(Of Frm_Relatorio))
            ' The owner stays open exactly when Close_Form_Owner is False.
            Assert.Equal(Not Close_Owner, Open_Forms(Of Form).Contains(Owner))
        Next
    End Sub

    <Fact>
    Public Sub General_Listing_Shows_The_Rows_Under_The_Table_Comment()
        ' The alimentador rows are seeded in the Falcon database, which is where the listing reads
        ' them.
        Data({BD_Falcon & ".alimentador"}, "INSERT INTO " & BD_Falcon & ".alimentador (sigla, descricao) VALUES ('AL1', 'Alimentador Norte'), ('AL2', 'Alimentador Sul')")
        Dim Owner As Form = New_Owner()
        Dim Messages = Answer_Modals(Sub() Imprimir_Listagem_Cadastro_Geral(Owner, BD_Falcon, "alimentador"))
        Assert.Empty(Messages)
        Dim Report As Frm_Relatorio = Open_Forms(Of Frm_Relatorio).Single
        Assert.Equal("Listagem Geral", Report.Text)
        Dim Page As String = Page_Text(Report)
        ' The heading "Cadastro de Alimentadores" is not in the rows; per the test's name, it is
        ' the table's comment.
        Assert.Contains("Cadastro de Alimentadores", Page)
        Assert.Contains("Alimentador Norte", Page)
        Assert.Contains("Alimentador Sul", Page)
    End Sub

    <Fact>
    Public Sub Missing_Report_File_Shows_The_Message_And_No_Viewer()
        Dim Owner As Form = New_Owner()
        ' The last argument names the report, so "Inexistente" becomes the file
        ' Rel_Inexistente.rpt. The job must stop with that message and close its wait window.
        Dim Messages As List(Of String) = Answer_Modals(Sub() Imprimir_Listagem_Cadastro_Geral(Owner, BD_Falcon, "alimentador", "", "", "", "Retrato", "Inexistente"))
        Assert.StartsWith("Não foi possível encontrar o arquivo Rel_Inexistente.rpt para impressão do relatório!", Messages.Single)
        Assert.Empty(Open_Forms(Of Frm_Relatorio))
        Assert.Empty(Open_Forms(Of Frm_Aguarde))
    End Sub

    <Fact>
    Public Sub Standard_Model_Listing_Uses_The_Model_Report_Or_The_Table_Report()
        Data({BD_Falcon & ".alimentador"}, "INSERT INTO " & BD_Falcon & ".alimentador (sigla, descricao) VALUES ('AL1', 'Alimentador Norte')")
        Dim Owner As Form = New_Owner()
        ' Model 2 must use its own model report, while model 0 falls back to the table's report.
        For Each Model As KeyValuePair(Of Integer, String) In {New KeyValuePair(Of Integer, String)(2, "Rel_Tipo_Padrao_Sigla_2.rpt"), New KeyValuePair(Of Integer, String)(0, "Rel_Alimentador.rpt")}
            Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Print_Cadastro_Falcon_Tipo_Modelo(Owner, "alimentador", Model.Key)))
            Assert.Equal(Model.Value, Report.CryRpt.Name)
            Assert.Contains("Alimentador Norte", Page_Text(Report))
            ' Close and Pump run before the next round, so Shown_Viewer finds exactly one open
            ' viewer.
            Report.Close()
            Pump()
        Next
    End Sub

    <Fact>
    Public Sub Cadastre_Listing_Is_Titled_By_The_Table_Comment_And_Keeps_To_The_Criterion()
        Data({BD_Falcon & ".conjunto_eletrico"}, "INSERT INTO " & BD_Falcon & ".conjunto_eletrico (sigla, descricao) VALUES ('CE1', 'Conjunto Leste'), ('CE2', 'Conjunto Oeste')")
        Dim Owner As Form = New_Owner()
        ' The criterion is passed as a SQL condition, so only CE1's row may reach the page.
        Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Imprimir_Listagem_Cadastros(Owner, BD_Falcon, "conjunto_eletrico", "`sigla` = 'CE1'")))
        Assert.Equal("Listagem: Cadastro de Conjuntos Elétricos", Report.Text)
        Assert.Contains("Listagem: Cadastro de Conjuntos Elétricos", Page_Text(Report))
        Assert.Contains("Conjunto Leste", Page_Text(Report))
        Assert.DoesNotContain("Conjunto Oeste", Page_Text(Report))
    End Sub

    <Fact>
    Public Sub Inconsistency_List_Shows_The_Stopped_Reports_Of_The_Period()
        ' The rows test both period ends, 1 and 31 January, and each way of being left out:
        ' ctrl_par 0, or a date after the period.
        Data({BD_Almox & ".laudo"}, "INSERT INTO " & BD_Almox & ".laudo (dt_laudo, ctrl_par, ds_laudo) VALUES ('2024-01-01', 1, 'Primeiro dia'), ('2024-01-31', 1, 'Ultimo dia'), " &
             "('2024-01-10', 0, 'Sem parada'), ('2024-02-01', 1, 'Fora do periodo')")
        Dim Owner As Form = New_Owner()
        ' VB date literals are month/day/year, so the period runs from 1 January to 31 January
        ' 2024.
        Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Print_List_Report(Owner, BD_Almox, #1/1/2024#, #1/31/2024#, "Cadastro de Laudos")))
        Assert.Equal("Laudo Laudos", Report.Text)
        Dim Text As String = Page_Text(Report)
        Assert.Contains("Listagem das Inconsistências", Text)
        Assert.Contains("Primeiro dia", Text)
        Assert.Contains("Ultimo dia", Text)
        Assert.DoesNotContain("Sem parada", Text)
        Assert.DoesNotContain("Fora do periodo", Text)
    End Sub

    <Fact>
    Public Sub No_Rows_Selected_Shows_No_Viewer()
        ' The only row is in March, outside the period, so the report has no rows to show.
        Data({BD_Almox & ".laudo"}, "INSERT INTO " & BD_Almox & ".laudo (dt_laudo, ctrl_par, ds_laudo) VALUES ('2024-03-01', 1, 'Marco')")
        Dim Owner As Form = New_Owner()
        ' An empty selection is expected to give no message, no viewer and no leftover wait
        ' window.
        Assert.Empty(Answer_Modals(Sub() Print_List_Report(Owner, BD_Almox, #1/1/2024#, #1/31/2024#, "Cadastro de Laudos")))
        Assert.Empty(Open_Forms(Of Frm_Relatorio))
        Assert.Empty(Open_Forms(Of Frm_Aguarde))
    End Sub

    <Fact>
    Public Sub Failing_Query_Shows_The_Error_And_No_Viewer()
        Dim Owner As Form = New_Owner()
        ' alimentador is asked for in the Almox database, where this test expects the query to
        ' fail.
        Dim Messages As List(Of String) = Answer_Modals(Sub() Imprimir_Listagem_Cadastro_Geral(Owner, BD_Almox, "alimentador"))
        Assert.StartsWith("Erro: ", Messages.Single)
        Assert.Empty(Open_Forms(Of Frm_Relatorio))
        Assert.Empty(Open_Forms(Of Frm_Aguarde))
    End Sub

    <Fact>
    Public Sub Inspection_Report_Shows_The_Report_With_Its_Lines_And_Collaborator()
        ' Report 3 belongs to collaborator 7, while report 4 and collaborator 8 are decoys that
        ' must not reach the page.
        Data({BD_Almox & ".laudo", BD_Almox & ".laudo_det", BD_Almox & ".colaborador"},
             "INSERT INTO " & BD_Almox & ".colaborador (id, nome) VALUES (7, 'Maria Tecnica'), (8, 'Joao Outro')",
             "INSERT INTO " & BD_Almox & ".laudo (id, id_colaborador, ds_laudo) VALUES (3, 7, 'Laudo tres'), (4, 8, 'Laudo quatro')",
             "INSERT INTO " & BD_Almox & ".laudo_det (id_laudo, descr_material_origem) VALUES (3, 'Material do tres'), (4, 'Material do quatro')")
        Dim Owner As Form = New_Owner()
        ' The 3 picks the report by id, and only its own detail lines and collaborator may be
        ' shown.
        Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Print_Report(Owner, BD_Almox, 3, "Cadastro de Laudos")))
        Assert.Equal("Laudo - Laudos", Report.Text)
        Dim Text As String = Page_Text(Report)
        For Each Shown As String In {"Laudo Técnico", "Host", "Laudo tres", "Material do tres", "Maria Tecnica"}
            Assert.Contains(Shown, Text)
        Next
        For Each Hidden As String In {"Laudo quatro", "Material do quatro", "Joao Outro"}
            Assert.DoesNotContain(Hidden, Text)
        Next
    End Sub

    ''' <summary>Pat 5 with its detail line beside pat 6 with its own.</summary>
    Private Shared Sub Two_Pats()
        ' Each pat_det row points to its pat through id_pat, so filtering on pat 5 must drop every
        ' "seis" row.
        Data({BD_Falcon & ".pat", BD_Falcon & ".pat_det"},
             "INSERT INTO " & BD_Falcon & ".pat (id, ds_pat) VALUES (5, 'Pat cinco'), (6, 'Pat seis')",
             "INSERT INTO " & BD_Falcon & ".pat_det (id_pat, descricao_bd_vida) VALUES (5, 'Detalhe cinco'), (6, 'Detalhe seis')")
    End Sub

    <Fact>
    Public Sub Project_Report_Fills_The_Main_And_Sub_Tables()
        Two_Pats()
        Dim Owner As Form = New_Owner()
        ' Without a key column the sub table is keyed by id_ and the main table's name.
        For Each Key_Columns As String In {"id_pat", ""}
            Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Print_Prj(Owner, BD_Falcon, "pat", "`id` = 5", "pat_det", Key_Columns)))
            Assert.Equal("Rel_Pat.rpt", Report.CryRpt.Name)
            Dim Text As String = Page_Text(Report)
            ' The range from 0 to the detail's position requires the main text to exist and to
            ' come before the detail. A missing detail gives IndexOf −1, which makes the range
            ' fail.
            Assert.InRange(Text.IndexOf("Pat cinco"), 0, Text.IndexOf("Detalhe cinco"))
            Assert.DoesNotContain("seis", Text)
            Report.Close()
            ' Pump after Close lets the viewer go away before the next key column is tried.
            Pump()
        Next
    End Sub

    <Fact>
    Public Sub Project_Report_Puts_Each_Sub_Table_In_Its_Sub_Report()
        Two_Pats()
        Dim Owner As Form = New_Owner()
        ' Print_Project loads Rel_Prj_Pat.rpt, where the sub table is shown through its sub
        ' report.
        Dim Report As Frm_Relatorio = Shown_Viewer(Answer_Modals(Sub() Print_Project(Owner, BD_Falcon, "pat", "`id` = 5", "pat_det")))
        Assert.Equal("Rel_Prj_Pat.rpt", Report.CryRpt.Name)
        Dim Text As String = Page_Text(Report)
        Assert.InRange(Text.IndexOf("Pat cinco"), 0, Text.IndexOf("Detalhe cinco"))
        Assert.DoesNotContain("seis", Text)
    End Sub

    <Fact>
    Public Sub Sub_Report_Check_Writes_The_Names_And_Shows_The_Report()
        Dim Written As New IO.StringWriter, Listener As New TextWriterTraceListener(Written)
        ' The sub-report names are written through Trace, so a listener captures them into
        ' Written.
        Trace.Listeners.Add(Listener)
        Dim Owner As Form = New_Owner()
        Dim Messages As List(Of String)
        Try
            Messages = Answer_Modals(Sub() Teste_Get_SubReports(Owner))
        Finally
            ' The listener is removed in Finally, so a failing call does not leave it attached for
            ' later tests.
            Trace.Listeners.Remove(Listener)
        End Try
        Assert.Equal("teste", Shown_Viewer(Messages).Text)
        For Each Name As String In {"padrao_cab_retrato.rpt", "Sub_Teste_1.rpt", "Sub_Teste_2.rpt"}
            ' Each name must be followed by a newline, so each one has to be written on its own
            ' line.
            Assert.Contains(Name & Environment.NewLine, Written.ToString)
        Next
    End Sub

End Class
