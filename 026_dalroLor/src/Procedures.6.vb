' Saves and restores each user's DataGridView column layout (display order, visibility and width)
' in one of two settings tables, chosen by whether the grid belongs to a search form. Both
' procedures select rows by form name, grid name and current user code, keeping only rows with a
' null DS_APLICACAO. They then filter the client-side recordset by column name to pair each grid
' column with its row. Restoring inserts a row for any column that lacks one, which gives a later
' save rows to update, because saving only updates. Errors go to Trata_Erros and are not rethrown.
Option Explicit On
Option Strict Off
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Public Module Procedures
    ''' <summary>
    ''' Aplica no grid a configuração de colunas salva para o usuário, criando os registros das colunas que ainda não existirem
    ''' </summary>
    ''' <param name="NomeFormulario">String com o nome do formulário</param>
    ''' <param name="Grid">Objeto DataGridView</param>
    Public Sub ConfigurarExibicaoColunasGrid(ByVal NomeFormulario As String, ByVal Grid As DataGridView, ByVal FormularioPesquisa As Boolean)
        Dim RsConfiguracoes As New ADODB.Recordset
        Dim Sql As New System.Text.StringBuilder
        ' True selects TBL_CONFIGURACOES_PESQUISAS and False selects TBL_CONFIGURACOES_GRID, so
        ' the save call must pass the same flag to reach the rows created here.
        Dim Tabela As String = IIf(FormularioPesquisa = True, "TBL_CONFIGURACOES_PESQUISAS", "TBL_CONFIGURACOES_GRID")

        Sql.Append("SELECT * ")
        Sql.Append(String.Format(" FROM {0} ", Tabela))
        ' Single quotes are doubled so a name containing an apostrophe stays inside the SQL
        ' literal, while the user code further down is inserted as an unquoted number.
        Sql.Append(String.Format("WHERE DS_FORM_PESQUISA = '{0}' ", Replace(NomeFormulario, "'", "''")))
        Sql.Append(String.Format("  AND DS_NOME_GRID = '{0}' ", Replace(Grid.Name, "'", "''")))
        Sql.Append("  AND (DS_APLICACAO IS NULL) ")
        Sql.Append(String.Format("  AND CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario))

        Try

            With RsConfiguracoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is what makes RecordCount accurate and lets Filter run
                ' locally for each column without a new query.
                .CursorLocation = CursorLocationEnum.adUseClient
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, RsConfiguracoes, Sql.ToString)
            End With

            Grid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8, FontStyle.Regular)

            ' With no rows at all, every column is recorded with its current layout and nothing in
            ' the grid is changed.
            If RsConfiguracoes.RecordCount = 0 Then
                For Each Coluna As DataGridViewColumn In Grid.Columns
                    Dim SqlInsert As New System.Text.StringBuilder
                    SqlInsert.Append(String.Format("INSERT INTO {0} ( ", Tabela))
                    SqlInsert.Append("           CD_CODUSUARIO, CD_INDICE_COLUNA, DS_FORM_PESQUISA, ")
                    SqlInsert.Append("            DS_NOME_GRID, DS_COLUNA, DS_COLUNA_DATA_PROPERTY, ")
                    SqlInsert.Append("            X_VISIVEL, NR_COLUNAS, DS_COLUNA_HEADER, NR_LARGURA_COLUNA ")
                    SqlInsert.Append("        ) ")
                    SqlInsert.Append(" VALUES ( ")
                    SqlInsert.Append(String.Format("          {0}, {1}, '{2}',  ", Variaveis.Codigo_Usuario, Coluna.DisplayIndex, Replace(NomeFormulario, "'", "''")))
                    SqlInsert.Append(String.Format("          '{0}', '{1}', '{2}', ", Replace(Grid.Name, "'", "''"), Replace(Coluna.Name, "'", "''"), Replace(Coluna.DataPropertyName, "'", "''")))
                    ' Visibility is stored as 1 or 0, and NR_COLUNAS records the grid's total
                    ' column count at the moment of insertion.
                    SqlInsert.Append(String.Format("          {0}, {1}, '{2}', {3} ", IIf(Coluna.Visible = True, "1", "0"), Grid.ColumnCount, Replace(Coluna.HeaderText, "'", "''"), Coluna.Width))
                    SqlInsert.Append("        ) ")

                    ConexaoBD.CnBanco.Execute(SqlInsert.ToString, Missing.Value)
                Next
            Else
                For Each Coluna As DataGridViewColumn In Grid.Columns

                    ' Each assignment replaces the previous filter, so RecordCount on the next
                    ' line counts only this column's rows.
                    RsConfiguracoes.Filter = String.Format("DS_COLUNA = '{0}'", Replace(Coluna.Name, "'", "''"))

                    ' Handles a column that was added to the grid after the settings were first
                    ' created, by giving it its own row.
                    If RsConfiguracoes.RecordCount = 0 Then
                        Dim SqlInsert As New System.Text.StringBuilder
                        SqlInsert.Append(String.Format("INSERT INTO {0} ( ", Tabela))
                        SqlInsert.Append("           CD_CODUSUARIO, CD_INDICE_COLUNA, DS_FORM_PESQUISA, ")
                        SqlInsert.Append("            DS_NOME_GRID, DS_COLUNA, DS_COLUNA_DATA_PROPERTY, ")
                        SqlInsert.Append("            X_VISIVEL, NR_COLUNAS, DS_COLUNA_HEADER, NR_LARGURA_COLUNA ")
                        SqlInsert.Append("        ) ")
                        SqlInsert.Append(" VALUES ( ")
                        SqlInsert.Append(String.Format("          {0}, {1}, '{2}', ", Variaveis.Codigo_Usuario, Coluna.DisplayIndex, Replace(NomeFormulario, "'", "''")))
                        SqlInsert.Append(String.Format("          '{0}', '{1}', '{2}', ", Replace(Grid.Name, "'", "''"), Replace(Coluna.Name, "'", "''"), Replace(Coluna.DataPropertyName, "'", "''")))
                        SqlInsert.Append(String.Format("          {0}, {1}, '{2}', {3} ", IIf(Coluna.Visible = True, "1", "0"), Grid.ColumnCount, Replace(Coluna.HeaderText, "'", "''"), Coluna.Width))
                        SqlInsert.Append("        ) ")

                        ConexaoBD.CnBanco.Execute(SqlInsert.ToString, Missing.Value)
                    Else
                        ' Sets the width floor: MinimumWidth if it is above 5, otherwise 60. For
                        ' example, a default MinimumWidth of 5 gives 60, and a MinimumWidth of 80
                        ' gives 80.
                        Dim NrLarguraColuna As Integer = IIf(Coluna.MinimumWidth > 5, Coluna.MinimumWidth, 60)

                        ' The stored index is applied only if it is below the total column count.
                        ' With 8 columns, a stored 8 keeps the current position. Each assignment
                        ' shifts other columns, so the final order depends on loop order.
                        Coluna.DisplayIndex = If(RsConfiguracoes.Fields("CD_INDICE_COLUNA").Value < Grid.Columns.GetColumnCount(DataGridViewElementStates.None), RsConfiguracoes.Fields("CD_INDICE_COLUNA").Value, Coluna.DisplayIndex)
                        ' A stored width at or below the floor is raised to it. With a floor of
                        ' 60, a stored 40 or 0 gives 60 and a stored 120 gives 120.
                        Coluna.Width = IIf(Funcoes.IntegerValue(RsConfiguracoes.Fields("NR_LARGURA_COLUNA"), 0) > NrLarguraColuna, Funcoes.IntegerValue(RsConfiguracoes.Fields("NR_LARGURA_COLUNA"), 0), NrLarguraColuna)
                        ' Columns whose names start with "_" keep the visibility set in code, and
                        ' their stored flag is ignored.
                        If Coluna.Name.StartsWith("_") = False Then
                            Coluna.Visible = RsConfiguracoes.Fields("X_VISIVEL").Value
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' The message carries the method name. An exception stops the loop, so later columns
            ' keep their current layout.
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), "", Nothing)
        Finally
            ' The recordset is closed only if it was actually opened, since opening may have
            ' failed inside the Try.
            If RsConfiguracoes.State = ObjectStateEnum.adStateOpen Then
                RsConfiguracoes.Close()
            End If
            RsConfiguracoes = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Salva a ordem, a visibilidade e a largura atuais das colunas do grid para o usuário
    ''' </summary>
    ''' <param name="NomeFormulario">String com o nome do formulário</param>
    ''' <param name="Grid">Objeto DataGridView</param>
    Public Sub SalvarConfiguracaoColunasGrid(ByVal NomeFormulario As String, ByVal Grid As DataGridView, ByVal FormularioPesquisa As Boolean)
        Dim RsConfiguracoes As New ADODB.Recordset
        Dim Sql As New System.Text.StringBuilder
        ' Uses the same table rule as ConfigurarExibicaoColunasGrid, so a grid is saved to the
        ' table it was restored from.
        Dim Tabela As String = IIf(FormularioPesquisa = True, "TBL_CONFIGURACOES_PESQUISAS", "TBL_CONFIGURACOES_GRID")

        ' Only the key and the column name are needed: the name is used for filtering and the key
        ' for the UPDATE.
        Sql.Append("SELECT CD_ID, DS_COLUNA ")
        Sql.Append(String.Format("  FROM {0} ", Tabela))
        Sql.Append(String.Format("WHERE DS_FORM_PESQUISA = '{0}' ", Replace(NomeFormulario, "'", "''")))
        Sql.Append(String.Format("  AND DS_NOME_GRID = '{0}' ", Replace(Grid.Name, "'", "''")))
        Sql.Append("  AND (DS_APLICACAO IS NULL) ")
        Sql.Append(String.Format("  AND CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario))

        Try

            With RsConfiguracoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, RsConfiguracoes, Sql.ToString)
            End With

            ' When the grid has no rows yet, nothing is saved. Rows come only from
            ' ConfigurarExibicaoColunasGrid, so it must run for the grid before a save can store
            ' anything.
            If RsConfiguracoes.RecordCount > 0 Then
                For Each Coluna As DataGridViewColumn In Grid.Columns

                    RsConfiguracoes.Filter = String.Format("DS_COLUNA = '{0}'", Replace(Coluna.Name, "'", "''"))

                    ' A grid column without a stored row is skipped here, not inserted.
                    If RsConfiguracoes.RecordCount > 0 Then
                        Dim SqlUpdate As New System.Text.StringBuilder

                        SqlUpdate.Append(String.Format("UPDATE {0} ", Tabela))
                        SqlUpdate.Append(String.Format("   SET CD_INDICE_COLUNA = {0}, ", Coluna.DisplayIndex))
                        SqlUpdate.Append(String.Format("       X_VISIVEL = {0}, ", IIf(Coluna.Visible = True, "1", "0")))
                        SqlUpdate.Append(String.Format("       NR_LARGURA_COLUNA = {0} ", Coluna.Width))
                        ' CD_ID comes from the current record after filtering, so if a column has
                        ' duplicate rows, only the first match is updated.
                        SqlUpdate.Append(String.Format(" WHERE CD_ID = {0}", RsConfiguracoes.Fields("CD_ID").Value))
                        ' Each column's update runs as its own statement, so an error partway
                        ' leaves the earlier columns already saved.
                        ConexaoBD.CnBanco.Execute(SqlUpdate.ToString, Missing.Value)

                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are reported the same way as in ConfigurarExibicaoColunasGrid, and the caller
            ' receives no failure signal.
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), "", Nothing)
        Finally
            ' The recordset is closed only when open, and the reference is dropped whether or not
            ' the query succeeded.
            If RsConfiguracoes.State = ObjectStateEnum.adStateOpen Then
                RsConfiguracoes.Close()
            End If
            RsConfiguracoes = Nothing
        End Try
    End Sub

End Module
