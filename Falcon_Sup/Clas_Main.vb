Public Class Clas_Main

    ''' <summary>Caption of the program's message boxes.</summary>
    Public Const Default_MessageBox_System As String = "Sistema de Gestão da Rede"

    ''' <summary>Lets digits and control keys through; any other key becomes Replacement.</summary>
    Public Shared Sub Integer_Only(ByRef Key_Char As Char, ByVal Replacement As Char)
        If Not Char.IsDigit(Key_Char) AndAlso Not Char.IsControl(Key_Char) Then Key_Char = Replacement
    End Sub

    ''' <summary>
    ''' Step 0 sets the bar up from zero to Maximum; any other step advances it, up to its
    ''' maximum.
    ''' </summary>
    Public Shared Sub Progress_Bars(ByVal Bar As ToolStripProgressBar, ByVal Label As ToolStripLabel, ByVal Owner As Form, ByVal Step_Value As Integer, ByVal Maximum As Integer)
        If Step_Value = 0 Then
            Bar.Value = 0
            Bar.Minimum = 0
            Bar.Maximum = Maximum
        Else
            Bar.Value = Math.Min(Bar.Value + Step_Value, Bar.Maximum)
        End If
        Application.DoEvents()
    End Sub

End Class
