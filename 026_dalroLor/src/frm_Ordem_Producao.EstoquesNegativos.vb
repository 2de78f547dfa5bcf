' Stock and accounting helpers for the production order form. They check each consumption item
' against the stock of its warehouse and lot, read a lot's balance, warn when stock is short and
' offer to open the cascade order form, and classify the order for Siproquin. Cancelling an order
' runs in one transaction: it sets the order's status, reverses the kardex entries for the
' produced products (origin 4) and the consumption (origin 46), and recalculates lot and warehouse
' stock. After the commit it deletes the accounting entries and reloads the order. Every step uses
' the shared CnBanco connection and takes the order code from lbl_Cod.Text.
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.UI.Materiais

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the consumption rows recorded for the order and checks each one's reported quantity
    ''' against the stock of its material, warehouse and lot.
    ''' </summary>
    Private Sub ValidarEstoqueAlmocarifadoLoteItemConsumoOP(ByVal codigoOrdemProducao As Integer)
        For Each consumo In New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterListaMaterialConsumo(codigoOrdemProducao)
            ValidarEstoqueAlmoxarifadoLote(consumo.CodigoMaterial, consumo.CodigoAlmoxarifado, consumo.CodigoLote, consumo.NumeroQuantidadeApontada, False)
        Next
    End Sub

    'Metodo para Controlar a Geração da Contabilização
    Private Sub GerarExcluirContabilizacao(ByVal codigoLancamento As Integer, ByVal origem As jalneMex.Contabilizacao.OrigemContabilizacao, ByVal gerar As Boolean)

        ' Only created when X_Contabilizar is on; when it is off the method does nothing at all.
        Dim contabilizacao As jalneMex.Contabilizacao.Contabilizacao

        '############################# CONTABILIZAÇÃO
        If X_Contabilizar Then
            'Contabilização para a gestão dos lançamentos contabeis.
            frm_Principal.st_Status.Text = $"{IIf(gerar, "Gerando", "Excluíndo")} Lançamentos Contabeis."
            ' Lets the status bar repaint before the accounting call, which may take some time.
            Application.DoEvents()

            'Contabilização para a gestão dos lançamentos contabeis.
            contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(CnBanco, origem, codigoLancamento, False, Codigo_Usuario)

            ' The gerar flag picks the action: True posts the entries for this origin and code,
            ' False deletes them.
            If gerar Then
                contabilizacao.ProcessarLancamento()
            Else
                contabilizacao.ExluirLancamento()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads the lot's balance for the company and branch in Codigo_Empresa and Codigo_Filial, so
    ''' the result depends on which company and branch are active.
    ''' </summary>
    Private Function RetornaQuantidadeEstoque(ByVal codigoMaterial As Integer, ByVal codigoLote As Integer) As Decimal

        Dim repositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Return repositorio.ObterNumeroEstoqueLote(codigoMaterial, codigoLote, Codigo_Empresa, Codigo_Filial)

    End Function

    ''' <summary>
    ''' Shows the available and requested quantities for one material. If the user answers Yes, it
    ''' opens the cascade order form for the current order.
    ''' </summary>
    Private Sub RetornarAvisoEstoqueNegativo(ByVal estoqueDisponivel As Decimal,
                                             ByVal materialEstoqueNegativo As MaterialConsumo)

        Dim mensagem As New StringBuilder

        mensagem.AppendLine("Quantidade Solicitada Indisponível no Estoque.")
        mensagem.AppendLine($"Estoque Disponível: {estoqueDisponivel}")
        mensagem.AppendLine($"Quantidade Solicitada: {materialEstoqueNegativo.NumeroQuantidadeApontada}")
        mensagem.AppendLine($"PRODUTO: {materialEstoqueNegativo.CodigoMaterial} - {materialEstoqueNegativo.DescricaoMaterial}")

        ' For example, with 5 available and 8 requested, the message lists both figures and the
        ' product. Answering No just returns and leaves everything as it was.
        If MessageBox.Show(mensagem.ToString + vbNewLine + "Deseja gerar ordens dos itens faltantes em cascata?",
                           "Mivorio Empresarial", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim formOrdemCascata As New frm_Ordem_Producao_Cascata

            ' The order code is copied before Show, and BuscarOrdemProducao runs after the form is
            ' shown and maximized, so the search uses the code already in txt_Codigo.
            formOrdemCascata.txt_Codigo.Text = txt_Codigo.Text
            formOrdemCascata.Show()
            formOrdemCascata.WindowState = FormWindowState.Maximized
            formOrdemCascata.BuscarOrdemProducao()

        End If

    End Sub

    ''' <summary>
    ''' The service is built from the current order code and fills three material lists. The
    ''' production and transformation lists are saved without asking; the fabrication list is saved
    ''' only after the user confirms.
    ''' </summary>
    Private Sub VerificarFabricacao()
        Try
            Dim servicoSiproquinTipoProdutoServico As New Mivorio.Empresarial.Negocios.Exportacoes.Siproquin.ValidacaoTipoProdutoServico(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))

            If servicoSiproquinTipoProdutoServico.listaProducao.Count > 0 Then
                servicoSiproquinTipoProdutoServico.InserirTipoOrdemProducao(CInt(lbl_Cod.Text), servicoSiproquinTipoProdutoServico.listaProducao)
            End If

            If servicoSiproquinTipoProdutoServico.listaTransformacao.Count > 0 Then
                servicoSiproquinTipoProdutoServico.InserirTipoOrdemProducao(CInt(lbl_Cod.Text), servicoSiproquinTipoProdutoServico.listaTransformacao)
            End If

            If servicoSiproquinTipoProdutoServico.listaFabricacao.Count > 0 Then
                Dim mensagem As New StringBuilder

                mensagem.AppendLine(String.Format("Os materiais {0}, possuem itens de consumo vinculados que não são produtos controlados,", String.Join(",", servicoSiproquinTipoProdutoServico.listaFabricacao)))
                mensagem.AppendLine("assim essa ordem de produção será classificada como uma Fabricação, confirma?")

                ' Answering No skips only the fabrication insert. Any production or transformation
                ' inserts made above are kept.
                If MsgBox(mensagem.ToString, MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                servicoSiproquinTipoProdutoServico.InserirTipoOrdemProducao(CInt(lbl_Cod.Text), servicoSiproquinTipoProdutoServico.listaFabricacao)
            End If

        Catch ex As Exception
            ' Errors are only reported here, with the method name attached; nothing that was
            ' already inserted is undone.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancela_Ordem_Producao()

        Try

            ' When no numeric order code is loaded, the method returns without any message.
            If IsNumeric(lbl_Cod.Text) Then

                ' Only an order whose status field reads 2 may be cancelled; VB compares the text
                ' against the number 2.
                If ed_Status.Text <> 2 Then
                    MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If

                If MsgBox("Confirma Cancelar Ordem de Produção?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Produção."
                Application.DoEvents()

                ' The transaction is opened only after the user confirms. If it cannot be opened,
                ' the method stops before any change is made.
                If Transacao_Iniciar(Me) = False Then Exit Sub

                ' The status change to 4 runs inside the transaction, so an error in any later
                ' step lets the Catch roll it back together with the stock changes.
                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 4 WHERE CD_ENTRADA = " & lbl_Cod.Text)

                ' Com a rotina há validação dos lançamentos que não foram devidamente excluídos 
                'do estoque (Tabelas TBL_MATERIAIS_KARDEX_ESTOQUE, TBL_MATERIAIS_KARDEX_CUSTO, 
                'TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES, TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO)
                Dim rs, rs2 As ADODB.Recordset

                'Kardex - Quando excluir e limpar o lançamento 

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Produto Produzido."
                Application.DoEvents()

                ' First pass, over the produced products. The stock date is the finalization date
                ' when the company and branch configuration flag is 1; otherwise it is the entry
                ' date. Because of the LEFT JOIN and COALESCE, an order with no configuration row
                ' uses the entry date.
                rs = New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim strSQL As New StringBuilder
                    strSQL.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                    strSQL.Append("       (CASE ")
                    strSQL.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                    strSQL.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                    strSQL.Append("       END) AS DT_ENTRADA, ")
                    strSQL.Append("       OP_PRODUTO_PRODUZIDO.CD_ID, OP_PRODUTO_PRODUZIDO.CD_ALMOXARIFADO, OP_PRODUTO_PRODUZIDO.CD_LOTE, OP_PRODUTO_PRODUZIDO.CD_MATERIAL ")
                    strSQL.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                    strSQL.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO OP_PRODUTO_PRODUZIDO ")
                    strSQL.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = OP_PRODUTO_PRODUZIDO.CD_ENTRADA ")
                    strSQL.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                    strSQL.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                    strSQL.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                    strSQL.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", lbl_Cod.Text))

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSQL.ToString)

                    ' Each produced row runs the stock procedure with origin 4, its own CD_ID, the
                    ' date as six digits (year, month, day), the branch and the material. It then
                    ' deletes the kardex cost, stock, lot and warehouse rows for origin 4 and this
                    ' order.
                    If .RecordCount > 0 Then
                        Do While Not .EOF

                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & ![CD_EMPRESA].Value & ", 4," & ![CD_ENTRADA].Value & ", " & .Fields("CD_ID").Value & ", '" & Format(![DT_ENTRADA].Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                            'Apaga Lançamento no Kardex de Custo
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & _
                                            "WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            'Apaga Lançamento no Kardex de Estoque
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & _
                                            "WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            'Apaga Lançamento no Kardex de Estoque Lotes
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            'Apaga Lançamento no Kardex de Estoque Almoxarifado
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            ' The lot and warehouse recalculations run after the deletes, so they
                            ' see the kardex without this order's entries. They are skipped when
                            ' the row has no numeric lot or warehouse.
                            If IsNumeric(![CD_LOTE].Value) = True Then
                                'Procedimento para Calcular Estoque de Lote
                                CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & ![CD_LOTE].Value & ", " & ![CD_MATERIAL].Value)
                            End If
                            'Almoxarifado 
                            If IsNumeric(![CD_ALMOXARIFADO].Value) = True Then
                                'Procedimento para Calcular Estoque de Almoxarifado
                                CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & ![CD_ALMOXARIFADO].Value & ", " & ![CD_MATERIAL].Value)
                            End If

                            .MoveNext()

                        Loop
                    End If

                    ' Closing the recordset here frees it before the consumption pass opens a
                    ' second one on the same connection.
                    .Close()

                End With

                rs = Nothing

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Consumo."
                Application.DoEvents()

                ' Second pass, over the consumption rows. The query is the same apart from the
                ' consumption table, and the reversal uses origin 46 in the procedure call and in
                ' every delete.
                rs2 = New ADODB.Recordset
                With rs2
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim strSQL As New StringBuilder
                    strSQL.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                    strSQL.Append("       (CASE ")
                    strSQL.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                    strSQL.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                    strSQL.Append("       END) AS DT_ENTRADA, ")
                    strSQL.Append("       ORDEM_PRODUCAO_CONSUMO.CD_ID, ORDEM_PRODUCAO_CONSUMO.CD_ALMOXARIFADO, ORDEM_PRODUCAO_CONSUMO.CD_LOTE, ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL ")
                    strSQL.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                    strSQL.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_CONSUMO ORDEM_PRODUCAO_CONSUMO ")
                    strSQL.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA ")
                    strSQL.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                    strSQL.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                    strSQL.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                    strSQL.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", lbl_Cod.Text))

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs2, strSQL.ToString)

                    If .RecordCount > 0 Then
                        Do While Not .EOF

                            'Código Origem ´Para Cancelar a Ordem de Produção / Produto Produzido, Consumo.
                            strSQL.Clear()
                            strSQL.Append("PROCEDURE_CALCULA_ESTOQUE " & ![CD_EMPRESA].Value & ", 46," & ![CD_ENTRADA].Value & ", " & .Fields("CD_ID").Value & ", '" & Format(![DT_ENTRADA].Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)
                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & ![CD_EMPRESA].Value & ", 46," & ![CD_ENTRADA].Value & ", " & .Fields("CD_ID").Value & ", '" & Format(![DT_ENTRADA].Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                            'Apaga Lançamento no Kardex de Custo
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & _
                                            "WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            'Apaga Lançamento no Kardex de Estoque
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & _
                                            "WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            'Apaga Lançamento no Kardex de Estoque Lotes
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                            'Apaga Lançamento no Kardex de Estoque Almoxarifado
                            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            ' As in the first pass, lot and warehouse stock are recalculated only
                            ' for rows with a numeric lot or warehouse, after that row's deletes.
                            If IsNumeric(![CD_LOTE].Value) = True Then
                                'Procedimento para Calcular Estoque de Lote
                                CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & ![CD_LOTE].Value & ", " & ![CD_MATERIAL].Value)
                            End If
                            'Almoxarifado 
                            If IsNumeric(![CD_ALMOXARIFADO].Value) = True Then
                                'Procedimento para Calcular Estoque de Almoxarifado
                                CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & ![CD_ALMOXARIFADO].Value & ", " & ![CD_MATERIAL].Value)
                            End If

                            .MoveNext()

                        Loop
                    End If

                    .Close()

                End With

                rs2 = Nothing

                ' The commit must succeed before the accounting entries are touched. If it fails,
                ' the method exits without deleting accounting entries or reloading the form.
                If Transacao_Finalizar(Me) = False Then Exit Sub

                ' Runs after the commit and outside the transaction, so a failure here does not
                ' undo the cancellation. The label text is converted implicitly to the Integer
                ' parameter.
                GerarExcluirContabilizacao(Me.lbl_Cod.Text, jalneMex.Contabilizacao.OrigemContabilizacao.OrdemProducao, False)

                ' Reloads the same order so the form shows the new status and the recalculated
                ' data.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            End If

        Catch Exceção As Exception
            ' The rollback has its own empty Try, so an error while rolling back cannot hide the
            ' original error reported below.
            Try
                Transacao_Cancelar(Me)

            Catch
            End Try

            ' Reports the original error message, with the method name attached.
            Trata_Erros(Exceção.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
