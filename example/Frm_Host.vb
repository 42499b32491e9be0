''' <summary>The host's main window, owner of the library's forms.</summary>
Public Class Frm_Host
    Inherits Form

    Public Sub New()
        Text = "Host dos relatórios"
        Size = New Size(640, 120)
        Icon = SystemIcons.Application
    End Sub

    ''' <summary>Called by the balance screen, by the name the host gave it, when it closes.</summary>
    Public Sub Saldo_Fechado(ByVal Closed_Form As Form)
        Console.WriteLine("Tela fechada: " & Closed_Form.Text)
    End Sub

End Class
