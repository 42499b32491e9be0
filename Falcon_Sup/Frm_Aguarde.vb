''' <summary>Small wait window that shows a message while the program works.</summary>
Public Class Frm_Aguarde
    Inherits Form

    Public Sub New()
        Me.New("Aguarde...")
    End Sub

    Public Sub New(ByVal Message As String)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        ' With no control box and a fixed tool window border, the window has no close button, so
        ' the code that showed it must close it.
        ControlBox = False
        Size = New Size(300, 90)
        Text = Clas_Main.Default_MessageBox_System
        Controls.Add(New Label With {.Text = Message, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub

End Class
