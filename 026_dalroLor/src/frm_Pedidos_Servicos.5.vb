' Handles deleting and saving one service line of an order. Excluir either deletes the row from
' TBL_PEDIDOS_SERVICOS or cancels an unsaved entry. Gravar validates the inputs, writes the row
' through the form-level ADO recordset TbNotaFaturamentoServicos, and then refreshes order totals
' and tax data. Each method returns at once when its button is disabled, and each routes
' exceptions to Trata_Erros with the method name appended. After a saved row is deleted, and after
' every save, both methods regenerate automatic payments and reload item totals. Gravar depends on
' a fixed order: error-provider validation, the minimum price check, the recordset update,
' SP_TOTAL_PEDIDOS, the tax base, Localizar, and only then the tax calculation.
Imports System.Data.SqlClient
Imports System.Text
Imports dalroLor.Procedures
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

#Region "Bancos de Dados"
#End Region

#Region "Declaração de Variáveis"

#End Region
#Region "Botôes"

#Region "Botão Para Excluir"

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            ' Lets the status text repaint before the blocking confirmation dialog and delete.
            Application.DoEvents()

            ' A numeric lbl_ID marks a row that already exists in the database; otherwise the form
            ' holds an unsaved entry and only a cancel confirmation is asked.
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Serviço de Saída : " & lbl_Servico.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Loading_Inicia(False)
                    ' The row is identified by the order and item number boxes, not by lbl_ID.
                    Deleta_Dados("TBL_PEDIDOS_SERVICOS",
                                    "(CD_PEDIDO = " & ed_Pedido.Text & ") AND " &
                                    "(CD_ITEM = " & ed_Item.Text & ")")
                    ' Steps the current-row index back by one to account for the row just removed.
                    Linha_Atual -= 1
                    Atualiza_Item()
                    GerarPagamentoAutomaticamente()
                End If
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Runs after both branches, so totals are reloaded even when only an unsaved entry was
            ' cancelled.
            Carrega_Totais_Itens()

            Novo(2)
            If txt_Servico.Enabled Then
                txt_Servico.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(
                ex.Message & vbNewLine &
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, MyBase.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Botão Para Gravar"
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Tabbing out of the focused box lets its leave handling run before the field values
            ' are read.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Validation keeps going after a failure; every problem is flagged on the shared
            ' ErrorProvider and checked together at Verifica_ErrorProvider.
            If Not IsNumeric(txt_Servico.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(ed_DtEmissao.Text) Then
                ' The emission-date check applies only when the date parses, and a false result
                ' stops the save with no message from this method.
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            If Not X_Permitir_Valor_Zerado Then
                If CDbl(txt_VlUnitario.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If

                If CDbl(txt_NrQuantidade.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Clears any earlier currency-value error first. It is set again only when a currency
            ' is chosen on frm_Pedidos and the value is not positive.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' While the reason box is shown, an empty reason blocks the save; while it is hidden,
            ' Get_Valor_Minimo_Venda runs instead and can stop the save.
            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Its return value is ignored, and it runs before the error-provider check below.
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Servico, "CD_SERVICO", dgv_Detalhamento, False)
            ImpostoDoPedido.Empresa = CInt(Variaveis.Codigo_Empresa)
            ImpostoDoPedido.Filial = CInt(Variaveis.Codigo_Filial)
            ImpostoDoPedido.Pedido = Convert.ToInt32(ed_Pedido.Text)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' Item is set only after validation passes, because Convert.ToInt32 needs the service
            ' code that was checked as numeric above.
            ImpostoDoPedido.Item = Convert.ToInt32(txt_Servico.Text)

            If Not txt_Motivo_VlUnitario.Visible Then
                If Not Get_Valor_Minimo_Venda() Then
                    Exit Sub
                End If
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbNotaFaturamentoServicos
                ' The recordset is opened once, selecting only order 0, and acts as a dynamic,
                ' pessimistically locked cursor; later saves reuse it while it stays open.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Comando_SQL As String
                    Comando_SQL = "SELECT CD_PEDIDO, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_SERVICO, DS_OBS, DS_SERVICO, CD_TABELA_PRECO, CD_CME, DS_CME, CD_VENDEDOR_INDICADOR, DS_INFO_ADICIONAL_NFE, CD_VENDEDOR, DT_ATUALIZACAO, " & _
                                  "DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_BASE_ISS, VL_TOTAL, AL_ISS, AL_INSS, " & _
                                  "AL_IRRF, AL_CSLL, DS_MOTIVO_VL_UNITARIO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_COMISSAO, CD_OBRA, PR_DESCONTO, VL_DESCONTO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = 0)"
                    .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_SQL = String.Empty
                End If

                ' Only a new row gets AddNew, the creating user and a fresh item number, taken as
                ' the next CD_ITEM within the order shown on frm_Pedidos.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text)
                End If
                .Fields("CD_PEDIDO").Value = ed_Pedido.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_SERVICO").Value = txt_Servico.Text
                .Fields("DS_SERVICO").Value = lbl_Servico.Text
                .Fields("DS_CME").Value = lbl_CME.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                .Fields("AL_ISS").Value = CDbl(txt_AliquotaISS.Text)
                .Fields("AL_INSS").Value = CDbl(txt_AliquotaINSS.Text)
                .Fields("AL_IRRF").Value = CDbl(txt_AliquotaIRRF.Text)
                .Fields("AL_CSLL").Value = CDbl(txt_AliquotaCSLL.Text)
                ' The ISS base is stored as the same line total as VL_TOTAL.
                .Fields("VL_BASE_ISS").Value = CDbl(ed_VlTotal.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                ' Blank optional text and non-numeric codes are stored as NULL rather than empty
                ' strings or zero.
                If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                Else
                    .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                End If

                If IsNumeric(txt_CME.Text) Then
                    .Fields("CD_CME").Value = txt_CME.Text
                Else
                    .Fields("CD_CME").Value = DBNull.Value
                End If
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If
                If IsNumeric(Cod_Vendedor_Indicador) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
                Else
                    .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text
                Else
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
                End If

                ' Commission comes from the material's percentage and falls back to the seller's
                ' service commission when that is 0. For example, material 0 and seller 5 stores
                ' 5, while material 3 stores 3 whatever the seller has.
                Dim comissao As Decimal = retornarValorConsulta(Of Decimal)($"SELECT NR_PERCENTUAL_COMISSAO FROM TBL_MATERIAIS WHERE CD_MATERIAL = {txt_Servico.Text}", 0D, False)
                If comissao = 0 Then
                    comissao = retornarValorConsulta(Of Decimal)($"SELECT PR_COMISSAO_SERV FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {txt_Vendedor.Text}", 0D, False)
                End If
                If IsNumeric(txt_obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If
                .Fields("PR_COMISSAO").Value = comissao

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If Not String.IsNullOrWhiteSpace(txt_Servico.Text) Then

                    ' The nature defaults to txt_CME and is looked up by client, branch and
                    ' service when that box is blank. When no classification is found, the two
                    ' IBS/CBS columns keep whatever the record already held.
                    Dim natureza As String = txt_CME.Text
                    If String.IsNullOrWhiteSpace(natureza) Then
                        natureza = CStr(_classificacaoTributariaServico.BuscarNaturezaServico(ed_Cliente.Text, CStr(Variaveis.Codigo_Filial), txt_Servico.Text).Value)
                    End If

                    Dim classificacaoTributaria As Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(natureza)

                    If classificacaoTributaria IsNot Nothing Then
                        TbNotaFaturamentoServicos.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                        TbNotaFaturamentoServicos.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                    End If
                End If

                ' The row is committed here so SP_TOTAL_PEDIDOS, which runs next, sees it.
                .Update()
            End With
            With ConexaoBd.CnBanco
                .Execute("SP_TOTAL_PEDIDOS " & ed_Pedido.Text)

                Dim builder As StringBuilder = New StringBuilder()
                ' The LEFT JOIN still returns a row, with a count of 0, for an order that has no
                ' product items. An order with 0 items and VL_FCP_ST of 12.5 therefore gets
                ' VL_FCP_ST reset to 0.
                builder.AppendLine("SELECT COUNT(TBL_PEDIDOS_ITENS.CD_ID) AS NumeroItens, ISNULL(TBL_PEDIDOS.VL_FCP_ST, 0) AS ValorFcpSt")
                builder.AppendLine("FROM TBL_PEDIDOS")
                builder.AppendLine("LEFT JOIN TBL_PEDIDOS_ITENS")
                builder.AppendLine("	ON TBL_PEDIDOS_ITENS.CD_PEDIDO = TBL_PEDIDOS.CD_PEDIDO")
                builder.AppendLine($"WHERE TBL_PEDIDOS.CD_PEDIDO = {ed_Pedido.Text} GROUP BY TBL_PEDIDOS.VL_FCP_ST")

                Dim result As Object = Repositorio.BuscarPorQuery(builder.ToString())

                ' result is late-bound, so NumeroItens and ValorFcpSt are resolved at run time.
                If result.NumeroItens = 0 AndAlso result.ValorFcpSt > 0 Then
                    ConexaoBd.CnBanco.Execute($"UPDATE TBL_PEDIDOS SET VL_FCP_ST = 0 WHERE CD_PEDIDO = {ed_Pedido.Text}")
                End If

                Dim _lancamentoImpostoServico = New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.Pedido)
                ' The order number is converted with a default of 0 when the text does not parse.
                _lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(CInt(ToLong(ed_Pedido.Text, 0L)))

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                ' A new row first takes its identity into lbl_ID. Both branches then reload the
                ' saved item through Localizar before the tax calculation.
                If Not IsNumeric(lbl_ID.Text) Then
                    lbl_ID.Text = Busca_Identity("TBL_PEDIDOS_SERVICOS")
                    Variaveis.Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    Variaveis.Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If

                ' Taxes are calculated after the reload, with the client code converted by CInt.
                _reformaTributariaServico.CalcularImpostos("TBL_PEDIDOS_SERVICOS", ed_Pedido.Text, CInt(ed_Cliente.Text), txt_Servico.Text, ed_Item.Text, txt_CME.Text, False, False)

                GerarPagamentoAutomaticamente()
                Carrega_Totais_Itens()

                ' When the new-item setting is on, the configured new-record key is sent so the
                ' form moves straight to a fresh entry.
                If Variaveis.X_Novo_Registro_Item Then

                    SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
                End If

                st_Status.Text = "Pronto."
            End With

        Catch ex As Exception
            ' Pending changes are cancelled only when the recordset is open (State 1) and
            ' positioned on a record, so a half-filled row is not carried into the next save.
            If TbNotaFaturamentoServicos.State = 1 AndAlso Not TbNotaFaturamentoServicos.BOF AndAlso Not TbNotaFaturamentoServicos.EOF Then TbNotaFaturamentoServicos.CancelUpdate()
            Trata_Erros(
                ex.Message & vbNewLine &
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, MyBase.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region
End Class
