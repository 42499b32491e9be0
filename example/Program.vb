''' <summary>
''' Starts one job of the library, named by the first argument, with the main window as the owner
''' of its forms, and runs until that window is closed.
''' </summary>
Public Module Program

    Public Sub Main(ByVal Args() As String)
        ' With pt-BR as the culture, CDate reads the day before the month and CDbl takes a comma
        ' as the decimal mark, so 1,5 gives 1.5.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        Dim Host As New Frm_Host
        ' The job starts only once Host is shown, so Host can own its forms; Application.Run
        ' returns when Host closes.
        AddHandler Host.Shown, Sub() Start_Job(Host, Args)
        Application.Run(Host)
    End Sub

    Private Sub Start_Job(ByVal Host As Frm_Host, ByVal Args() As String)
        ' Eight empty strings are appended so that A(1) to A(7) exist however few arguments are
        ' given; with none, A(0) is empty and Case Else prints the list of jobs.
        Dim A As String() = Args.Concat(Enumerable.Repeat("", 8)).ToArray
        Select Case A(0)
            Case "saldo"
                Dim Balance As New Frm_Rel_Saldo_Equipamento("Saldo_Fechado")
                Balance.Show(Host)
            Case "listagem_geral"
                ' An empty seventh argument falls back to Retrato.
                Imprimir_Listagem_Cadastro_Geral(Host, A(1), A(2), A(3), A(4), A(5), If(A(6) = "", "Retrato", A(6)), A(7))
            Case "tipo_modelo"
                Print_Cadastro_Falcon_Tipo_Modelo(Host, A(1), CInt(A(2)))
            Case "listagem"
                ' Only the exact lower-case text retrato gives True; Retrato gives False.
                Imprimir_Listagem_Cadastros(Host, A(1), A(2), A(3), A(4) = "retrato")
            Case "laudo_lista"
                Print_List_Report(Host, A(1), CDate(A(2)), CDate(A(3)), A(4))
            Case "laudo"
                Print_Report(Host, A(1), CDbl(A(2)), A(3))
            Case "prj"
                Print_Prj(Host, A(1), A(2), A(3), A(4), A(5))
            Case "project"
                Print_Project(Host, A(1), A(2), A(3), A(4))
            Case "teste_subs"
                Teste_Get_SubReports(Host)
            Case "carga"
                Processa_Carga_Base_Consumo(A(1), A(2))
                Console.WriteLine("Processa_Carga_Base_Consumo terminou.")
            Case Else
                Console.WriteLine("Trabalhos: saldo | listagem_geral | tipo_modelo | listagem | laudo_lista | laudo | prj | project | teste_subs | carga (veja o README)")
        End Select
    End Sub

End Module
