Imports CrystalDecisions.Windows.Forms

''' <summary>Jobs 9-22: the print Subs of Mod_Impressao and the report viewer.</summary>
<Collection("ui")>
Public Class Report_Tests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Close_All()
    End Sub

    Private Shared Function Viewer(ByVal Form As Frm_Relatorio) As CrystalReportViewer
        Return Form.Controls.Find("crViewer", True)(0)
    End Function

    ''' <summary>The text of the page the viewer shows.</summary>
    Private Shared Function Page_Text(ByVal Form As Frm_Relatorio) As String
        Return CType(Viewer(Form).Controls(0).Controls(0), TabControl).TabPages(0).Controls(0).Text
    End Function

    <Fact>
    Public Sub General_Listing_Shows_The_Rows_Under_The_Table_Comment()
        Data({"rede.alimentador"}, "INSERT INTO rede.alimentador (sigla, descricao) VALUES ('AL1', 'Alimentador Norte'), ('AL2', 'Alimentador Sul')")
        Dim Owner As Form = New_Owner()
        Dim Messages = Answer_Modals(Sub() Imprimir_Listagem_Cadastro_Geral(Owner, "rede", "alimentador"))
        Assert.Empty(Messages)
        Dim Report As Frm_Relatorio = Open_Forms(Of Frm_Relatorio).Single
        Assert.Equal("Listagem Geral", Report.Text)
        Dim Page As String = Page_Text(Report)
        Assert.Contains("Cadastro de Alimentadores", Page)
        Assert.Contains("Alimentador Norte", Page)
        Assert.Contains("Alimentador Sul", Page)
    End Sub

End Class
