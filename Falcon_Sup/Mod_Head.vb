Public Module Mod_Head

    ''' <summary>The data of the report header sub-report: one row with the three texts.</summary>
    Public Function Get_Report_Header(ByVal Title As String, ByVal Sub_Title As String, ByVal Text As String) As DataTable
        Dim Header As New DataTable("cabecalho")
        Header.Columns.Add("titulo")
        Header.Columns.Add("sub_titulo")
        Header.Columns.Add("texto")
        Header.Rows.Add(Title, Sub_Title, Text)
        Return Header
    End Function

    ''' <summary>
    ''' The table that a name stands for: backticks and the id text box prefix are dropped and the
    ''' rest is lower-cased, so "Txt_Id_Pat" gives "pat".
    ''' </summary>
    Public Function Normalize_Table_Name(ByVal Name As String) As String
        Name = Name.Replace("`", "")
        If Name.StartsWith("Txt_Id_") Then Name = Name.Substring("Txt_Id_".Length)
        Return Name.ToLower
    End Function

End Module
