' Fills a per-user scratch table with the lots consumed by each item produced under the current
' entry code, then reloads the technical sheet and later finishes the flow by validating lots and
' dispatching to the update and order-generation routines that match the source table. Control
' runs from an outer read of produced items, through an inner read of each item's consumptions, to
' one parameterized INSERT per consumption row. Every query binds the entry code through
' CriarParametroCodigoLancamento and copies field values into parameters with CriarParametro, so
' parameter types and sizes follow the source columns. Rows are keyed by Codigo_Usuario, which the
' opening DELETE uses to clear only this user's earlier rows.
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from the queries or inserts is caught at the bottom and reported through
    ''' Trata_Erros with this method's name; rows inserted before the failure stay in the scratch
    ''' table and CarregarFichaTecnica is not reached.
    ''' </summary>
    Private Sub CarrecarTabelaProdutosConsumirOrdemProducao()

        Try

            Dim vSql As String
            Dim vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO As New ADODB.Recordset

            Atualizar_Menu_Status("Gerando temporária com produtos consumidos.")

            ' Clearing first keeps a rerun from duplicating rows; Codigo_Usuario is concatenated
            ' into the SQL text rather than bound, so its string form must be a valid SQL literal.
            ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            ' DoEvents lets the status bar repaint during the long loop, but it also lets other
            ' queued UI events run mid-process.
            Application.DoEvents()

            ' The produced quantity is aliased to NR_QUANTIDADE, but the loop below reads only
            ' CD_ITEM and CD_MATERIAL from this recordset.
            vSql = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA AS NR_QUANTIDADE FROM dbo.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = ?"

            Dim vCmdProduzido As New ADODB.Command
            vCmdProduzido.ActiveConnection = ConexaoBd.CnBanco
            vCmdProduzido.CommandText = vSql
            vCmdProduzido.CommandType = CommandTypeEnum.adCmdText
            vCmdProduzido.Parameters.Append(CriarParametroCodigoLancamento(vCmdProduzido))

            With vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO

                Try

                    ' A client-side static cursor makes RecordCount return the real row count
                    ' instead of -1, which the RecordCount > 0 guard below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(vCmdProduzido, Type.Missing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                    If .RecordCount > 0 Then

                        While Not .EOF

                            ' A new builder, recordset and command are created for each produced
                            ' item, so each inner query is independent of the previous one.
                            Dim vSqlConsumos As New StringBuilder
                            Dim vRs_CONSUMOS As New ADODB.Recordset

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                            Application.DoEvents()

                            With vSqlConsumos
                                .Append("SELECT CD_ITEM, CD_LOTE, CD_MATERIAL, CD_ALMOXARIFADO, ")
                                .Append("       DS_LOTE, NR_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_FT ")
                                .Append("  FROM dbo.SEL_ORDEM_PRODUCAO_CONSUMO ")
                                .Append("WHERE CD_ENTRADA = ? ")
                                .Append("  AND CD_ITEM_PRODUZIDO = ?")
                            End With

                            Dim vCmdConsumos As New ADODB.Command
                            vCmdConsumos.ActiveConnection = ConexaoBd.CnBanco
                            vCmdConsumos.CommandText = vSqlConsumos.ToString
                            vCmdConsumos.CommandType = CommandTypeEnum.adCmdText
                            vCmdConsumos.Parameters.Append(CriarParametroCodigoLancamento(vCmdConsumos))
                            ' Parameters bind to the ? placeholders in Append order: the entry
                            ' code first, then the produced item's CD_ITEM.
                            vCmdConsumos.Parameters.Append(CriarParametro(vCmdConsumos, vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.Fields("CD_ITEM")))

                            With vRs_CONSUMOS

                                Try

                                    .CursorLocation = CursorLocationEnum.adUseClient
                                    .Open(vCmdConsumos, Type.Missing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                                    If .RecordCount > 0 Then

                                        While Not .EOF

                                            Dim strSql As New StringBuilder

                                            frm_Principal.st_Status.Text = String.Format("Aguarde... Importando Produto - {0}", .Fields("CD_MATERIAL").Value)
                                            Application.DoEvents()

                                            With strSql
                                                .Append("INSERT INTO TMP_ORDEM_PRODUCAO_CONTROLE_LOTES ( ")
                                                .Append("           CD_USUARIO, CD_ITEM_PRODUZIDO, CD_MATERIAL_PRODUZIDO, ")
                                                .Append("           CD_ITEM_CONSUMO, CD_MATERIAL_CONSUMO, ")
                                                .Append("           NR_QUANTIDADE, CD_LOTE, ")
                                                .Append("           CD_ALMOXARIFADO, VL_CUSTO ")
                                                .Append("       ) ")
                                                .Append("VALUES ( ")
                                                ' Only the user code is formatted into the text; the
                                                ' eight placeholders are filled in Append order
                                                ' below: produced item, produced material, consumed
                                                ' item, consumed material, quantity, lot, warehouse,
                                                ' cost.
                                                .Append(String.Format("          {0}, ?, ?, ", Codigo_Usuario))
                                                .Append("          ?, ?, ")
                                                .Append("          ?, ?, ")
                                                .Append("          ?, ? ")
                                                .Append("       ) ")
                                            End With

                                            Dim vCmdInsert As New ADODB.Command
                                            vCmdInsert.ActiveConnection = ConexaoBd.CnBanco
                                            vCmdInsert.CommandText = strSql.ToString
                                            vCmdInsert.CommandType = CommandTypeEnum.adCmdText
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.Fields("CD_ITEM")))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.Fields("CD_MATERIAL")))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("CD_ITEM")))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("CD_MATERIAL")))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("NR_QUANTIDADE_APONTADA")))
                                            ' Lot and warehouse pass True so a blank or whitespace
                                            ' value is stored as NULL; for example a CD_LOTE of "
                                            ' " becomes DBNull, while the other fields keep blanks
                                            ' as they are.
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("CD_LOTE"), True))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("CD_ALMOXARIFADO"), True))
                                            vCmdInsert.Parameters.Append(CriarParametro(vCmdInsert, vRs_CONSUMOS.Fields("VL_CUSTO_TOTAL_QUANTIDADE_FT")))
                                            vCmdInsert.Execute()

                                            ' Inside With vRs_CONSUMOS, this advances the
                                            ' consumption recordset; the later MoveNext advances
                                            ' the produced-items recordset.
                                            .MoveNext()

                                        End While

                                    End If

                                Finally

                                    ' Close runs only if Open succeeded, so a failed Open does not
                                    ' raise a second error here and the original exception reaches
                                    ' the outer Catch.
                                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                                    vRs_CONSUMOS = Nothing

                                End Try

                            End With

                            .MoveNext()

                        End While

                    End If

                Finally

                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    vRs_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO = Nothing

                End Try

            End With

            ' Reached only after every insert has completed without an exception.
            CarregarFichaTecnica()

            Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The declared size is floored at 1, so an empty or unset CodigoLancamento still gets a
    ''' positive size; a code of five characters gets size 5.
    ''' </summary>
    Private Function CriarParametroCodigoLancamento(ByVal cmd As ADODB.Command) As ADODB.Parameter
        Return cmd.CreateParameter(String.Empty, DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(CodigoLancamento), 1), CodigoLancamento)
    End Function

    ''' <summary>
    ''' Builds an input parameter that mirrors the field's type, defined size, precision and scale,
    ''' so the inserted value keeps the source column's shape.
    ''' </summary>
    Private Shared Function CriarParametro(ByVal cmd As ADODB.Command, ByVal campo As ADODB.Field, Optional ByVal vazioComoNulo As Boolean = False) As ADODB.Parameter
        Dim valor As Object = campo.Value
        ' The IsDBNull test keeps an already-null value from being converted with ToString; with
        ' vazioComoNulo False, an empty string passes through unchanged.
        If valor Is Nothing OrElse (vazioComoNulo AndAlso Not IsDBNull(valor) AndAlso valor.ToString.Trim = String.Empty) Then valor = DBNull.Value
        ' DefinedSize is floored at 1 for the same reason as the entry-code parameter.
        Dim parametro As ADODB.Parameter = cmd.CreateParameter(String.Empty, campo.Type, ParameterDirectionEnum.adParamInput, Math.Max(campo.DefinedSize, 1), valor)
        parametro.Precision = campo.Precision
        parametro.NumericScale = campo.NumericScale
        Return parametro
    End Function

    ''' <summary>
    ''' When validation fails, nothing is updated and the form stays open.
    ''' </summary>
    Private Sub FinalizarControleLotes()

        If ValidarTodosItensLoteInformado() Then

            ' An exact match takes the production-order branch; any other name updates produced
            ' items, then a substring test picks order generation, and a name containing neither
            ' ORCAMENTOS nor PEDIDOS only updates.
            If NomeTabela = "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO" Then
                AtualizarLoteItensOrdemProducao()

            Else
                AtualizarLoteItensProduzidos()

                ' ORCAMENTOS is tested first, so a name containing both words takes the budget
                ' branch.
                If NomeTabela.Contains("ORCAMENTOS") Then
                    GerarOrdemProducaoOrigemOrcamento()
                ElseIf NomeTabela.Contains("PEDIDOS") Then
                    ' X_Individual chooses between the individual and the grouped order generation
                    ' for orders that come from PEDIDOS.
                    If X_Individual Then
                        GerarOrdemProducaoIndividualOrigemPedido()
                    Else
                        GerarOrdemProducaoOrigemPedido()
                    End If
                End If

            End If

            ' Every validated path closes the form after the chosen routines have run.
            Close()

        End If

    End Sub

End Class
