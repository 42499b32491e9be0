''' <summary>
''' Drives the windows a job opens, as a user would: message boxes are read and closed, a save
''' dialog gets a file name, a search dialog gets a choice. Every test's rows start from empty
''' tables.
''' </summary>
Public Module Ui

    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' Runs Action while a timer answers each modal window; returns the texts of the message boxes
    ''' that were shown, and of any exception the windows' event handlers let through.
    ''' </summary>
    Public Function Answer_Modals(ByVal Action As Action, Optional ByVal Save_Dialog As SaveFileDialog = Nothing, Optional ByVal Save_As As String = "", Optional ByVal Choose As Action(Of Form) = Nothing) As List(Of String)
        Dim Messages As New List(Of String)
        Dim Answerer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Answerer.Tick,
            Sub()
                For Each Open_Form As Form In Application.OpenForms.Cast(Of Form).ToList
                    Select Case Open_Form.GetType.Name
                        Case "MessageBoxForm"
                            Messages.Add(Open_Form.GetType.GetField("msgbox_text", Hidden).GetValue(Open_Form))
                            Open_Form.Close()
                        Case "Frm_Pesquisa"
                            If Choose IsNot Nothing Then Choose(Open_Form) Else Open_Form.Close()
                        Case "DialogForm"
                            Dim Dialog_Type As Type = GetType(FileDialog)
                            CType(Dialog_Type.GetField("fileNameComboBox", Hidden).GetValue(Save_Dialog), ComboBox).Text = Save_As
                            Dialog_Type.GetMethod("OnClickOpenSaveButton", Hidden).Invoke(Save_Dialog, {Nothing, EventArgs.Empty})
                    End Select
                Next
            End Sub
        Dim On_Exception As ThreadExceptionEventHandler = Sub(Sender, E) Messages.Add(E.Exception.ToString)
        AddHandler Application.ThreadException, On_Exception
        Answerer.Start()
        Try
            Action()
            Pump()
        Finally
            RemoveHandler Application.ThreadException, On_Exception
            Answerer.Stop()
            Answerer.Dispose()
        End Try
        Return Messages
    End Function

    ''' <summary>Lets the windows process their pending messages.</summary>
    Public Sub Pump(Optional ByVal Milliseconds As Integer = 300)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Keys as the message loop hands them on to the focused control, which previews each one
    ''' and gets it unless the preview handled it: Key down and up, then each character of Text.
    ''' </summary>
    Public Sub Keyboard(ByVal Target As Form, ByVal Key As Keys, Optional ByVal Text As String = "")
        Dim Focused As Control = Target
        Do While Not Focused.Focused AndAlso Focused.ContainsFocus
            Focused = Focused.Controls.Cast(Of Control).First(Function(Child) Child.ContainsFocus)
        Loop
        Dim Messages As New List(Of Message)
        If Key <> Keys.None Then Messages.AddRange({Message.Create(Focused.Handle, &H100, New IntPtr(Key), IntPtr.Zero), Message.Create(Focused.Handle, &H101, New IntPtr(Key), IntPtr.Zero)})
        Messages.AddRange(Text.Select(Function(Character) Message.Create(Focused.Handle, &H102, New IntPtr(AscW(Character)), IntPtr.Zero)))
        For Each Key_Message As Message In Messages
            If Focused.PreProcessControlMessage(Key_Message) <> PreProcessControlState.MessageProcessed Then Focused.WindowTarget.OnMessage(Key_Message)
        Next
        Pump(100)
    End Sub

    ''' <summary>The host's main window; the library's forms take it as owner.</summary>
    Public Function New_Owner() As Host
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        Dim Owner As New Host With {.Text = "Host", .Icon = SystemIcons.Application}
        Owner.Show()
        Return Owner
    End Function

    Public Class Host
        Inherits Form

        Public ReadOnly Closed_Forms As New List(Of Form)

        ''' <summary>The method the balance screen is told to call when it closes.</summary>
        Public Sub Saldo_Fechado(ByVal Closed_Form As Form)
            Closed_Forms.Add(Closed_Form)
        End Sub
    End Class

    ''' <summary>Empties the named tables and runs the statements that fill them.</summary>
    Public Sub Data(ByVal Tables() As String, ByVal ParamArray Statements() As String)
        For Each Statement As String In Tables.Select(Function(T) "DELETE FROM " & T).Concat(Statements)
            Assert.True(Clas_MySQL.Execute(Statement, False, True, 0), Statement)
        Next
    End Sub

    ''' <summary>The library's windows that are open now, of the given type.</summary>
    Public Function Open_Forms(Of T As Form)() As List(Of T)
        Return Application.OpenForms.OfType(Of T).ToList
    End Function

    ''' <summary>Closes every window left open, so each test starts alone.</summary>
    Public Sub Close_All()
        For Each Open_Form As Form In Application.OpenForms.Cast(Of Form).ToList
            Open_Form.Close()
        Next
        Pump(100)
    End Sub

End Module
