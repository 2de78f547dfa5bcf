' Validates a sales order header from the form's fields, saves it to TBL_PEDIDOS, then runs the
' follow-up recalculations that need the saved order code. Gravar runs field checks that mark
' controls through Provider_Erro, and one Verifica_ErrorProvider test near the end gathers them.
' Credit, last-sale, stock and salesperson-discount checks can stop the save at once. It writes
' through the form's ADODB recordset TbOrcamentos: it inserts when lbl_Cod holds no number and
' otherwise updates the row lbl_Cod names. Tax base, FCP, volume, cost centre, totals and payment
' routines then all work from that code, so they must stay after the insert.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas.DateBox
Imports System.Reflection
Imports Mivorio.Empresarial.Entities
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando changes two things: 0 or 2 sends False as the sixth argument of
    ''' Get_Pendencias_Cliente (any other value sends True), and 2 skips the closing Localizar
    ''' reload.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns at once when the save button is disabled, so a shortcut key cannot save
            ' while the form is in a state where saving is not offered.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Sends a TAB before reading any field, so the control being edited is left and its
            ' pending value and validation are applied before the checks below.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' These required-field checks only mark the control and do not return; all marks are
            ' weighed together by Verifica_ErrorProvider, so the user sees every missing field in
            ' one pass.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.")
            End If
            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
            End If
            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
            End If
            If Not IsNumeric(txt_Status.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.")
            End If
            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.")
            End If
            If Not IsDate(txt_DtEntrega.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrada é Obrigatório.")
            End If

            ' CDbl raises on non-numeric text, which drops into the Catch block; the check marks
            ' the field but does not stop the save by itself.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.")
            End If

            ' The payment-form and portfolio authorization checks on items run only when the grid
            ' holds at least one item row.
            If dgv_Detalhamento.RowCount > 0 Then
                Verificar_Itens_Autorizados_Fr_Pgto()
                Verificar_Itens_Autorizados_Carteira()
            End If

            ' Flags the payment form when it is not linked to the chosen portfolio (txt_Carteira);
            ' like the required-field checks, this only marks the field.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira")
            End If

            ' The date-window check runs only for a valid emission date and returns without saving
            ' when it fails, without setting an error mark here.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            'VERIFICAR SE O DESCONTO GERAL NÃO É MAIOR QUE O VALOR TOTAL
            If CDbl(ed_VlTotalNF.Text) > 0 AndAlso CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotalNF.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.")
            End If

            ' Cod_CME is taken from Busca_Natureza here because the stock check below passes it as
            ' its first argument.
            Cod_CME = Busca_Natureza()

            'Verificar se tem Estoque Disponível para Realizar
            If IsNumeric(txt_Produto.Text) AndAlso X_Valida_Estoque = True Then
                If IsNumeric(txt_Codigo.Text) Then
                    If Verifica_Estoque_Material(Cod_CME, txt_Produto.Text, Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, txt_Codigo.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Quantidade Solicitada Indisponível no Lote.")
                        Exit Sub
                    End If
                End If
            End If
            ' Clears error marks on the item-entry fields, so an earlier item error is not carried
            ' into this header save.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
            Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "")

            'Verifica Bloqueios seja do Cliente ou Forma de Pagamento
            Dim X_Compra_Vencida As Boolean = False

            If IsNumeric(txt_Cliente.Text) Then

                ' Overdue receivables are looked up only when X_Exibir_Pendecia_Financeira is on;
                ' both calls filter titles of this client with VL_SALDO > 0 and differ only in the
                ' sixth argument, chosen by Comando.
                If X_Exibir_Pendecia_Financeira = True Then
                    If Comando = 0 OrElse Comando = 2 Then
                        X_Compra_Vencida = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", False, True)
                    Else
                        X_Compra_Vencida = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True)
                    End If

                    ' With X_Solicita_Bloqueio_Pendencia_Financeira on and an overdue result, the
                    ' user must accept the prompt and pass frm_Autoriza_Credito. Either refusal
                    ' clears Cd_Usuario_Autorizou_Pendencia_Financeira, so no authorizing user is
                    ' stored, and returns.
                    If X_Solicita_Bloqueio_Pendencia_Financeira = True Then
                        If X_Compra_Vencida Then
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                ' frm_Chamou tells frm_Autoriza_Credito which caller opened it;
                                ' X_Autorizou_Credito is read right after the form closes.
                                frm_Chamou = Me.Name & "_Compra_Vencida"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = False Then
                                    Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.")
                                    Exit Sub
                                End If
                            Else
                                Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.")
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()
                ' When TBL_ENTIDADES flags this client as requiring a purchase order, a blank
                ' txt_NrOrdemCompra is marked. In every other case the mark is cleared, so an
                ' earlier error does not linger.
                If CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text)) Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Número da Ordem de Compra é Obrigatório de Acordo com seu Cadastro.")
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "")
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "")
                End If
            End If

            Dim X_Erro As Boolean
            ' Bloqueia_Ultima_Venda_Entidade gets three outcomes. True opens the credit
            ' authorization form, whose answer decides the save. False with X_Erro still False
            ' refuses the sale and returns. False with X_Erro set to True lets the save go on.
            If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                X_Erro = False
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, X_Erro) Then
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.")
                        Exit Sub
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "")
                    End If
                Else
                    If X_Erro = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.")
                        Exit Sub
                    End If
                End If
            End If

            ' A False result from Get_Cliente_Bloqueado is what marks the client as blocked for
            ' credit sales; True clears the mark.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                Dim X_Cliente_Bloqueado As Boolean
                X_Cliente_Bloqueado = Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text)

                If X_Cliente_Bloqueado = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Pedido Bloqueado para esse Cliente nas Vendas a Prazo.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "")
                End If
            End If

            ' Without discount-release control, a failed salesperson discount check zeroes both
            ' discount fields, reformats, and returns unsaved, so the user has to save again with
            ' the zeroed discount.
            If controlarLiberacaoDesconto = False Then
                If Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) = False Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    Formata_Campos()
                    Exit Sub
                End If
            End If

            Validar_Desconto_Maximo_Saidas_Usuario()

            ' Order type and carrier are required only when their configuration flags are set;
            ' otherwise any mark is cleared so an optional blank field cannot block the save.
            If Not IsNumeric(txt_Tipo_Pedido.Text) Then
                If X_Obrigatorio_Informar_Tipo_Pedido Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Código do Tipo Pedido é Obrigatório.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "")
                End If
            End If

            If Not IsNumeric(txt_Transportador.Text) Then
                If X_Obrigatorio_Informar_Transportador Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador do Pedido é Obrigatório.")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "")
                End If
            End If

            If Not ClienteAtivo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.")
            End If

            ' A hidden delivery-address field has its mark cleared, because the user could not see
            ' or correct it.
            If txtEnderecoEntrega.Visible = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega, "")
            End If

            ' This is the point where all marks collected above take effect: any remaining error
            ' shows one message, focuses the first marked control, and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim X_Comando As String

            ' TbOrcamentos stays open between saves, so an open recordset is closed and reopened
            ' to match the current order. The CD_PEDIDO = 0 query supplies the field layout for
            ' AddNew; a numeric lbl_Cod opens that order's row under a pessimistic lock for
            ' editing.
            With TbOrcamentos
                If .State = 0 Then
                    X_Comando = "SELECT * FROM DBO.TBL_PEDIDOS WHERE " &
                                "(CD_PEDIDO = 0)"
                    .Open(X_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    X_Comando = String.Empty
                Else
                    .Close()
                    If Not IsNumeric(lbl_Cod.Text) Then
                        X_Comando = "SELECT * FROM DBO.TBL_PEDIDOS WHERE " &
                                "(CD_PEDIDO = 0)"
                        .Open(X_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        X_Comando = String.Empty
                    Else
                        X_Comando = "SELECT * FROM DBO.TBL_PEDIDOS WHERE " &
                                "(CD_PEDIDO = " & lbl_Cod.Text & ")"
                        .Open(X_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        X_Comando = String.Empty
                    End If
                End If

                Dim FrPagtoAtual As String = ""
                Dim CarteiraAtual As String = ""

                ' A new order gets the creating user and origin 0. An existing one first reads its
                ' stored payment form and portfolio, which are compared later to decide whether
                ' item prices need updating.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0 'BALCAO
                Else
                    FrPagtoAtual = .Fields("CD_FORMA_PAGAMENTO").Value
                    CarteiraAtual = .Fields("CD_CARTEIRA").Value
                    ' With X_Zerar_Desconto_FrPagto on, changing the payment form or portfolio of
                    ' a saved order zeroes both discount fields here, before lines below write
                    ' them, so the zero is what gets stored.
                    If X_Zerar_Desconto_FrPagto = True AndAlso (FrPagtoAtual <> txt_FrPagto.Text Or CarteiraAtual <> txt_Carteira.Text) Then
                        txt_VlDesconto.Text = 0
                        txt_PrDesconto.Text = 0
                    End If
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_STATUS").Value = txt_Status.Text
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)

                ' The credit-authorizing user is stored only when pending-finance blocking is on
                ' and the authorization left a numeric user code; every other case writes NULL.
                If X_Solicita_Bloqueio_Pendencia_Financeira = False Then
                    .Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = DBNull.Value
                Else
                    If IsNumeric(Cd_Usuario_Autorizou_Pendencia_Financeira) Then
                        .Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = Cd_Usuario_Autorizou_Pendencia_Financeira
                    Else
                        .Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = DBNull.Value
                    End If
                End If

                ' Optional codes follow one rule: a numeric field value is written, anything else
                ' becomes DBNull, so a blank field clears a previously saved link.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If
                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Tipo_Pedido.Text) Then
                    .Fields("CD_TIPO_PEDIDO").Value = txt_Tipo_Pedido.Text
                Else
                    .Fields("CD_TIPO_PEDIDO").Value = DBNull.Value
                End If
                If Trim(txt_NrOrdemCompra.Text) <> "" Then
                    .Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
                Else
                    .Fields("NR_ORDEM_COMPRA").Value = DBNull.Value
                End If
                .Fields("CD_FRETE").Value = txt_Frete.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("VL_FRETE").Value = CDbl(txt_VlFrete.Text)
                .Fields("VL_FRETE_FOB").Value = CDbl(txtValorFreteFOB.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                ' CDbl parses the text and Replace turns the number back into a string with a dot
                ' decimal. For example, under a comma-decimal culture "2,5" becomes 2.5, then
                ' "2,5", then "2.5".
                .Fields("NR_QUANTIDADE").Value = Replace(CDbl(txt_NrVolumes.Text), ",", ".")
                .Fields("NR_PESO_LIQUIDO").Value = Replace(CDbl(txt_NrPeso_Liquido.Text), ",", ".")
                .Fields("NR_PESO_BRUTO").Value = Replace(CDbl(txt_NrPeso_Bruto.Text), ",", ".")
                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                Else
                    .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                ' Unlike the other optional codes, a non-numeric delivery address item is stored
                ' as 0, not NULL.
                If IsNumeric(txtEnderecoEntrega.Text) Then
                    .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
                Else
                    .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = 0
                End If

                ' Item and service discount totals are written only when numeric; otherwise the
                ' field is left untouched, keeping the stored value on an existing order.
                If IsNumeric(ed_Vl_Desconto_Produtos.Text) Then
                    .Fields("VL_DESCONTO_ITENS").Value = CDbl(ed_Vl_Desconto_Produtos.Text)
                End If
                If IsNumeric(ed_Vl_Desconto_Servico.Text) Then
                    .Fields("VL_DESCONTO_SERVICO").Value = CDbl(ed_Vl_Desconto_Servico.Text)
                End If
                'ED182 Zera o Vendedor que Autorizou Desconto sempre que Grava o Pedido
                If controlarLiberacaoDesconto = True Then
                    .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
                End If

                ' Update commits the header row; everything after it relies on the row existing in
                ' TBL_PEDIDOS.
                .Update()

                'Atualiza os Valores dos Itens Conforme Forma de Pagamento e Carteira
                If IsNumeric(lbl_Cod.Text) Then
                    ' For an existing order, item values are recalculated only after the header is
                    ' saved, and only when the payment form or portfolio differs from the values
                    ' read before editing.
                    If FrPagtoAtual <> txt_FrPagto.Text Or CarteiraAtual <> txt_Carteira.Text Then
                        Atualiza_Valores_Itens_FrPagto()
                    End If
                End If

            End With

            'RETIRADA A LIBERAÇÃO DE DESCONTO SE FOI GRAVADO O PEDIDO
            'if foi marcado nas Configurações que "PRECISO CARREGAR O FORMULÁRIO DE PEDIDO PARA CADA AUTORIZAÇÃO DE LIBERAÇÃO DE DESCONTO."
            If controlarLiberacaoDesconto = True Then
                ' Runs after the header update; clears the authorizing user on every item of this
                ' order, so each save needs a new discount release.
                ConexaoBd.CnBanco.Execute($"UPDATE TBL_PEDIDOS_ITENS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO =  {TbOrcamentos.Fields("CD_PEDIDO").Value} ")
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new order the identity just generated is copied to lbl_Cod and txt_Codigo;
            ' every step below reads the order code from one of them, so this must follow Update.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_PEDIDOS")
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' The service tax base is generated from the saved order code, so it always reflects
            ' the header just written.
            Dim lancamento = New LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido)
            lancamento.GerarBaseCalculoImpostosServicos(CInt(lbl_Cod.Text))

            'ED182-308 Caso não atualize os dados do FCP pelo OnFinalize
            '13-11-2018
            RecalcularFcpItensPedido(lbl_Cod.Text, txt_Cliente.Text)

            ' SEMPRE ATUALIZA QUANTIDADE DE VOLUME ZERADA QUANDO SALVA O PEDIDO

            If CDbl(_pedidoServico.BuscarPedido(lbl_Cod.Text).NumeroQuantidade) <> CDbl(txt_NrVolumes.Text) Then
                _pedidoServico.AtualizarQuantidadeVolume(lbl_Cod.Text, Codigo_Empresa, Codigo_Filial, txt_NrVolumes.Text)
            End If

            ' Codigo_Pesquisado receives the saved code unless X_Gravar_Produto_Lote is set.
            If Not X_Gravar_Produto_Lote Then
                Codigo_Pesquisado = lbl_Cod.Text
            End If

            ' An order with no items yet gets button state 3 and focus on the product field, ready
            ' for the first item.
            If dgv_Detalhamento.RowCount <= 0 Then
                Controla_Botoes(3)
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
            End If

            'Gravar o Centro de Custo para a Venda Baseada no Vendedor
            Atualiza_Centro_Custo_Pedido_Vendedor(Me, lbl_Cod.Text, txt_Vendedor.Text)

            'ED118 - Atualiza Total dos Itens do Pedido, para Utilizar nas Regras de Cálculo de Falta de produto
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"EXEC SP_TOTAL_PEDIDOS @CD_PEDIDO = {CLng(txt_Codigo.Text)}")

            ' Payments are generated before being recalculated, and the header tax totals are
            ' computed last, so they see the final payment and item data.
            If txt_Codigo.Text <> "" Then
                GerarPagamentoAutomaticamente()
                RecalcularPagamentos()
                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", txt_Codigo.Text, txt_Cliente.Text)
            End If

            ' Comando 2 skips Localizar, leaving the form as it is instead of reloading the saved
            ' order.
            If Comando <> 2 Then
                Localizar()
            End If


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On any error, pending edits are cancelled only when the recordset is open (State 1)
            ' and on a record; CancelUpdate is not called on a closed or empty recordset.
            ' Trata_Erros then reports the message with the method name.
            If TbOrcamentos.State = 1 AndAlso Not TbOrcamentos.BOF AndAlso Not TbOrcamentos.EOF Then TbOrcamentos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
