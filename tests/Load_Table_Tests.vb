''' <summary>The transformer load table.</summary>
<Collection("ui")>
Public Class Load_Table_Tests

    <Fact>
    Public Sub Creates_The_Load_Table_Once_And_A_Second_Call_Does_Not_Throw()
        ' The table is dropped first, so the first call must create it from nothing.
        Data({}, "DROP TABLE IF EXISTS " & Integracao.BD_Falcon & ".ger_carga_transformador")
        ' The first call must finish without any message box.
        Assert.Empty(Answer_Modals(Sub() Processa_Carga_Base_Consumo(Integracao.BD_Falcon, "consumo")))
        Dim Columns As New ADODB.Recordset
        ' The ? placeholder is bound to the BD_Falcon name, and ORDINAL_POSITION makes the column
        ' order part of the check.
        Assert.True(Clas_MySQL.Query_Consult("SELECT `COLUMN_NAME` FROM `information_schema`.`COLUMNS` WHERE `TABLE_SCHEMA` = ? AND `TABLE_NAME` = 'ger_carga_transformador' ORDER BY `ORDINAL_POSITION`", Columns, False, True, Integracao.BD_Falcon))
        Assert.Equal(2, Columns.RecordCount)
        Assert.Equal("id_un_transformador", Columns.Fields("COLUMN_NAME").Value)
        Columns.MoveNext()
        Assert.Equal("in_un_transformador", Columns.Fields("COLUMN_NAME").Value)

        ' A second call must report "already exists" in a single message rather than throw.
        Dim Messages = Answer_Modals(Sub() Processa_Carga_Base_Consumo(Integracao.BD_Falcon, "consumo"))
        Assert.Contains("already exists", Messages.Single)
    End Sub

End Class
