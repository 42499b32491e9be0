Public Module mod_Gerenciais
    ''' <summary>
    ''' Creates table ger_carga_transformador in database pDataBase, whose name goes into the SQL
    ''' text unquoted.
    ''' </summary>
    Sub Processa_Carga_Base_Consumo(pDataBase As String, pTabela As String)
        Dim lsSQL As String = ""
        Dim lors_Tran As New ADODB.Recordset

        ' The empty Catch swallows any exception, so a failed CREATE, such as when the table
        ' already exists, returns silently.
        Try
            ' Names ger_carga_transformador inside database pDataBase; backtick-quoted columns and
            ' bigint(1) are MySQL syntax.
            lsSQL = "CREATE TABLE " & pDataBase & ".ger_carga_transformador" & _
                        " (  `id_un_transformador` bigint(1) NOT NULL DEFAULT '0', `in_un_transformador` varchar(10)" & _
                        " NOT NULL DEFAULT '', PRIMARY KEY (`id_un_transformador`))"
            Clas_MySQL.Execute(lsSQL, True, True, 0)

        Catch ex As Exception

        End Try

    End Sub

End Module
