Imports Falcon_Sup.Clas_MySQL

''' <summary>Search dialog of a table: lists its rows, id and description (ds_&lt;table&gt;), to choose one.</summary>
Public Class Frm_Pesquisa
    Inherits Form

    ''' <summary>
    ''' MultiSelect is off, so the OK handler's SelectedItems(0) is always the one row the user
    ''' chose.
    ''' </summary>
    Private ReadOnly Lv_Rows As New ListView With {.Name = "Lv_Rows", .Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}
    ''' <summary>
    ''' Because the button carries DialogResult.OK, a click closes the dialog with OK; the
    ''' FormClosing handler below may still turn that into Cancel.
    ''' </summary>
    Private ReadOnly Btn_Ok As New Button With {.Name = "Btn_Ok", .Text = "&Ok", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    ''' <summary>The id of the chosen row.</summary>
    Public Property Id_Selected As Double

    Public Sub New(ByVal Table_Name As String)
        Dim Rs As New ADODB.Recordset
        Text = "Pesquisa: " & Table_Name
        Size = New Size(500, 400)
        StartPosition = FormStartPosition.CenterParent
        Lv_Rows.Columns.Add("Código", 80)
        Lv_Rows.Columns.Add("Descrição", 380)
        Controls.Add(Lv_Rows)
        Controls.Add(Btn_Ok)
        AcceptButton = Btn_Ok
        ' The description column is named ds_ followed by the table's name, so pat reads ds_pat;
        ' if the query fails, the list stays empty.
        If Query_Consult("SELECT `id`, `ds_" & Table_Name & "` FROM `" & Table_Name & "` ORDER BY `id`", Rs, True, True) Then
            Do While Not Rs.EOF
                ' Ids are shown padded to five digits, so 42 appears as 00042; the Click handler
                ' reads it back through CDbl as 42.
                Lv_Rows.Items.Add(Format(Rs.Fields("id").Value, "00000")).SubItems.Add(Rs.Fields("ds_" & Table_Name).Value.ToString)
                Rs.MoveNext()
            Loop
        End If
        ' A double-click goes through Btn_Ok, so it takes the same path as the button: the id is
        ' set and the dialog closes.
        AddHandler Lv_Rows.DoubleClick, Sub() Btn_Ok.PerformClick()
        ' With OK but no row selected, the result becomes Cancel, so callers never act on an
        ' Id_Selected left at 0.
        AddHandler FormClosing, Sub(sender, e) If DialogResult = DialogResult.OK AndAlso Lv_Rows.SelectedItems.Count = 0 Then DialogResult = DialogResult.Cancel
        AddHandler Btn_Ok.Click, Sub() If Lv_Rows.SelectedItems.Count > 0 Then Id_Selected = CDbl(Lv_Rows.SelectedItems(0).Text)
    End Sub

End Class
