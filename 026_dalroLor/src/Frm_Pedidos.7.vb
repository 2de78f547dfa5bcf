' Saves the header of a sales order from the form's fields into TBL_PEDIDOS through the ADODB
' recordset TbPedidos, then starts the follow-up recalculations. Saving runs in three stages:
' validation marks each bad field on frm_Principal's ErrorProvider, the recordset row is created
' or edited and written with Update, and then tax, totals, payment and grid refresh steps run
' using the saved order code. Whether the order is new or an edit is decided throughout by whether
' lbl_Cod holds a number. Credit and discount authorizations go through frm_Autoriza_Credito, with
' frm_Chamou set beforehand and the outcome read back from X_Autorizou_Credito.
Imports dalroLor.Validator
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Servico.Interface
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Entidade.Interface
Imports Mivorio.Empresarial.Design.Servico
Imports Mivorio.Empresarial.Design.Servico.Interface
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Pedidos
    Inherits Form

    ''' <summary>
    ''' Most checks only mark a field and carry on, so that every problem is reported together at
    ''' the Verifica_ErrorProvider check. Some checks instead leave at once without a message box
    ''' and without saving: the days-to-alter check, a refused credit or last-sale authorization,
    ''' and a failed vendor discount check. Comando is not read anywhere in the body.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim vSql As String
        ' These three hold the payment method, wallet and price table stored on the order before
        ' this save. They stay empty for a new order, and they are compared with the new values
        ' after Update to decide whether item prices must be recalculated.
        Dim Cd_Forma_Pagamento1 As String
        Dim Cd_Carteira1 As String
        Dim Cd_Tabela_Preco1 As String

        Try
            ' This guard makes a save fired from a shortcut or another path do nothing while the
            ' save button is disabled.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Sending TAB moves focus off the control being edited, so its leave and validation
            ' handlers run before the field values are read below.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            ' Efetua O Teste De Verificações De Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the checks, which may query the
            ' database, begin.
            Application.DoEvents()

            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Status.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEntrega.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrega é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            ' CDbl raises an exception on non-numeric text, so an unreadable discount ends up in
            ' the Catch block rather than being marked. The else branch passes an empty message,
            ' the counterpart of the error text on the failing branch.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
            End If

            Verificar_Itens_Autorizados_Fr_Pgto()
            Verificar_Itens_Autorizados_Carteira()

            ' The payment method must be one that is linked to the chosen wallet. This check uses
            ' the text of both fields even if one of them was already marked as non-numeric above.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtEmissao.Text) Then
                ' A False result ends the save at once, and no ErrorProvider summary is shown.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' The discount-versus-total rule applies only when the order has product or service
            ' value. For example, with products 0 and services 0 the check is skipped, and
            ' whatever mark txt_VlDesconto already had stays as it is.
            If CDbl(ed_VlProdutos.Text) > 0 OrElse CDbl(ed_VlServicos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotalNF.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            'Verifica Débito de Cliente
            Dim tbCliente As Boolean = False
            If IsNumeric(txt_Cliente.Text) Then
                If X_Exibir_Pendecia_Financeira Then
                    ' The filter looks for the client's receivable titles that still have a
                    ' balance. A True result is what leads to the authorization prompt below when
                    ' blocking on pending debts is enabled.
                    tbCliente = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")

                    If X_Solicita_Bloqueio_Pendencia_Financeira Then
                        If tbCliente Then
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ' frm_Chamou is set to a different value for each of the three
                                ' authorization requests in this method (plain name,
                                ' _Compra_Vencida, _Desconto_Maximo) just before the form is
                                ' shown.
                                frm_Chamou = Me.Name
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Not X_Autorizou_Credito Then
                                    ' The authorizing user is cleared on refusal, so the value
                                    ' written to CD_USUARIO_AUTORIZOU_CREDITO later cannot come
                                    ' from an earlier authorization.
                                    Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.", ErrorIconAlignment.MiddleLeft)
                                    Exit Sub
                                End If
                            Else
                                Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.", ErrorIconAlignment.MiddleLeft)
                                Exit Sub
                            End If
                        End If
                    End If
                End If


                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()

                ' Reads the X_EXIGE_ORDEM_COMPRA flag of this client from TBL_ENTIDADES. When the
                ' flag is set, a blank purchase-order number becomes a validation error.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "") Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Número da Ordem de Compra é Obrigatório de Acordo com seu Cadastro.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This block runs even when the client code is not numeric. A True return asks for
            ' authorization. A False return blocks the sale unless the call has set DtBloqueio to
            ' True, and it starts as False for that reason.
            If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                Dim DtBloqueio As Boolean
                DtBloqueio = False
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, DtBloqueio) Then
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If X_Autorizou_Credito Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                Else
                    If Not DtBloqueio Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If

            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False return from Get_Cliente_Bloqueado is what marks the client as blocked
                ' for credit sales. A True return clears the mark.
                If Not Get_Cliente_Bloqueado(Me, CLng(txt_FrPagto.Text), CLng(txt_Cliente.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Pedido Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            'Verifica se o Percentual de Desconto é Maior que o Permitido a Forma de Pagamento
            If Not controlarLiberacaoDesconto AndAlso Not Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) Then
                ' This runs only when controlarLiberacaoDesconto is off. Both discount fields are
                ' zeroed and reformatted, and the save ends, so the user sees the reset values and
                ' has to save again.
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                Exit Sub
            End If

            ' Guarda Campo Cd_Cliente Caso Seja Alteração.
            If IsNumeric(lbl_Cod.Text) Then
                Verifica_Entidade_Lancamento(TbPedidos, "CD_CLIENTE", txt_Cliente, Me)
            End If

            'Verifica se o Percentual de Desconto é Maior que o Permitido para o usuário atual
            If Pr_Maximo_Desconto_Usuario > 0 Then
                ' A user limit of 0 disables this check. With a limit of 10 and a discount of 12.5
                ' the prompt appears. Unlike the credit prompt, a refusal here does not leave at
                ' once; it only marks the field, and the save is then stopped at the ErrorProvider
                ' check.
                If CDbl(txt_PrDesconto.Text) > Pr_Maximo_Desconto_Usuario Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        frm_Chamou = Me.Name & "_Desconto_Maximo"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

            ' The order type, delivery order number and carrier are required only when their
            ' configuration flags are set. Otherwise any earlier mark on them is cleared.
            If Not IsNumeric(txt_Tipo_Pedido.Text) Then
                If X_Obrigatorio_Informar_Tipo_Pedido Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Código do Tipo Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Not IsNumeric(txt_NrOrdem.Text) Then
                If X_Obrigatorio_Informar_Numero_Ordem_Entrega Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdem, "Número Ordem de Entrega do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdem, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Not IsNumeric(txt_Transportador.Text) Then
                If X_Obrigatorio_Informar_Transportador Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' An inactive client is only marked here. No branch in this method clears that mark.
            If Not ClienteAtivo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", ErrorIconAlignment.MiddleLeft)
            End If


            ' Mostra Erro Caso Haja Campos Obrigatórios Não Informados e Sai Fora.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Focus is moved to a field that carries an error, so the user lands on something
                ' to correct.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' This call is reached only after every validation mark is clear.
            ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            ' Inicia A Gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            vSql = ""
            ' Verifica Se Recordset Esta Vazio, Caso Esteja Seta SQL P/ Abrir Conforme Parametro Para Criar TbPedidos Ou TbTemp.
            If TbPedidos.State = ADODB.ObjectStateEnum.adStateClosed Then
                ' The CD_PEDIDO = 0 filter opens a recordset with the table's columns that is
                ' ready for AddNew. The dynamic, pessimistic cursor lets Update write the row back
                ' through ADO.
                vSql = "SELECT * FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = 0)"
                TbPedidos.Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                vSql = String.Empty
            Else
                ' When editing, the recordset that is already open is kept, and its current row is
                ' the one overwritten below.
                If Not IsNumeric(lbl_Cod.Text) Then
                    TbPedidos.Close()
                    vSql = "SELECT * FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = 0)"
                    TbPedidos.Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    vSql = String.Empty
                End If
            End If


            'Verifica Se é Inclusao de vendas ou não.
            Cd_Forma_Pagamento1 = ""
            Cd_Carteira1 = ""
            Cd_Tabela_Preco1 = ""
            If Not IsNumeric(lbl_Cod.Text) Then
                TbPedidos.AddNew()
                TbPedidos.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbPedidos.Fields("CD_ORIGEM_DADOS").Value = 0
            Else
                'Essa Verificação é só Para Alteração.
                Cd_Forma_Pagamento1 = TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value
                Cd_Carteira1 = TbPedidos.Fields("CD_CARTEIRA").Value
                Cd_Tabela_Preco1 = If(Not IsDBNull(TbPedidos.Fields("CD_TABELA_PRECO").Value), TbPedidos.Fields("CD_TABELA_PRECO").Value, "")

                ' A changed payment method or wallet on an edited order zeroes both discounts.
                ' This happens after the discount checks, so the zeroed values are the ones
                ' written at VL_DESCONTO and PR_DESCONTO.
                If X_Zerar_Desconto_FrPagto Then
                    If Cd_Forma_Pagamento1 <> txt_FrPagto.Text Or Cd_Carteira1 <> txt_Carteira.Text Then
                        txt_VlDesconto.Text = 0
                        txt_PrDesconto.Text = 0
                    End If
                End If

            End If

            TbPedidos.Fields("CD_EMPRESA").Value = Codigo_Empresa
            TbPedidos.Fields("CD_FILIAL").Value = ed_Filial.Text
            TbPedidos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbPedidos.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            TbPedidos.Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
            TbPedidos.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
            TbPedidos.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            TbPedidos.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            TbPedidos.Fields("CD_STATUS").Value = txt_Status.Text
            TbPedidos.Fields("CD_FRETE").Value = txt_Frete.Text
            ' Each CDbl below raises an exception on non-numeric text. That exception is handled
            ' in the Catch block, which cancels the pending row edit.
            TbPedidos.Fields("VL_FRETE").Value = CDbl(txt_VlFrete.Text)
            TbPedidos.Fields("VL_FRETE_FOB").Value = CDbl(txtValorFreteFOB.Text)
            TbPedidos.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
            TbPedidos.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrVolumes.Text)
            TbPedidos.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
            TbPedidos.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
            TbPedidos.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbPedidos.Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
            TbPedidos.Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
            TbPedidos.Fields("NR_QUILOMETRAGEM_INICIAL").Value = CDbl(txt_NrQuilometro_Inicial.Text)
            TbPedidos.Fields("NR_QUILOMETRAGEM_FINAL").Value = CDbl(txt_NrQuilometro_Final.Text)

            ' Grava Campo "Nenhuma Calculo Imposto" Como Falso.
            TbPedidos.Fields("CD_STATUS_CALCULO_IMPOSTO_API").Value = 0

            ' The credit authorizer is stored only when blocking on pending debts is active and a
            ' numeric user code was recorded; in every other case it is NULL.
            If Not X_Solicita_Bloqueio_Pendencia_Financeira Then
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = DBNull.Value
            ElseIf IsNumeric(Cd_Usuario_Autorizou_Pendencia_Financeira) Then
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = Cd_Usuario_Autorizou_Pendencia_Financeira
            Else
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = DBNull.Value
            End If

            ' Optional codes follow one pattern: a numeric text is stored, and anything else,
            ' blank included, is written as NULL.
            If IsNumeric(txt_Veiculo.Text) Then
                TbPedidos.Fields("CD_VEICULO").Value = txt_Veiculo.Text
            Else
                TbPedidos.Fields("CD_VEICULO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Moeda.Text) Then
                TbPedidos.Fields("CD_MOEDA").Value = txt_Moeda.Text
            Else
                TbPedidos.Fields("CD_MOEDA").Value = DBNull.Value
            End If

            If IsNumeric(txt_NrOrdem.Text) Then
                TbPedidos.Fields("NR_ORDEM_CARGA").Value = txt_NrOrdem.Text
            Else
                TbPedidos.Fields("NR_ORDEM_CARGA").Value = DBNull.Value
            End If

            If IsNumeric(txt_Transportador.Text) Then
                TbPedidos.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                TbPedidos.Fields("CD_TRANSPORTADOR").Value = DBNull.Value
            End If

            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = txt_Transportador_Redespacho.Text
            Else
                TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = DBNull.Value
            End If

            If IsNumeric(txt_PrEntrega.Text) Then
                TbPedidos.Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
            Else
                TbPedidos.Fields("CD_PRAZO_ENTREGA").Value = DBNull.Value
            End If

            If IsNumeric(txt_Negociador.Text) Then
                TbPedidos.Fields("CD_NEGOCIADOR").Value = txt_Negociador.Text
            Else
                TbPedidos.Fields("CD_NEGOCIADOR").Value = DBNull.Value
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                TbPedidos.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
            Else
                TbPedidos.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
            End If

            If IsNumeric(txt_Obra.Text) Then
                TbPedidos.Fields("CD_OBRA").Value = txt_Obra.Text
            Else
                TbPedidos.Fields("CD_OBRA").Value = DBNull.Value
            End If


            If IsNumeric(txt_Tipo_Pedido.Text) Then
                TbPedidos.Fields("CD_TIPO_PEDIDO").Value = txt_Tipo_Pedido.Text
            Else
                TbPedidos.Fields("CD_TIPO_PEDIDO").Value = DBNull.Value
            End If


            ' Dates and the delivery time are stored only when IsDate accepts the text; otherwise
            ' NULL.
            If IsDate(txt_DtCarregamento.Text) Then
                TbPedidos.Fields("DT_CARREGAMENTO").Value = txt_DtCarregamento.Text
            Else
                TbPedidos.Fields("DT_CARREGAMENTO").Value = DBNull.Value
            End If

            If IsDate(txt_HrEntrega.Text) Then
                TbPedidos.Fields("HR_ENTREGA").Value = txt_HrEntrega.Text
            Else
                TbPedidos.Fields("HR_ENTREGA").Value = DBNull.Value
            End If


            ' Text fields that are blank or only whitespace become NULL. Any other text is stored
            ' as typed, without trimming.
            If Trim(txt_Validade.Text) <> "" Then
                TbPedidos.Fields("DS_VALIDADE").Value = txt_Validade.Text
            Else
                TbPedidos.Fields("DS_VALIDADE").Value = DBNull.Value
            End If

            If Trim(txt_Impostos.Text) <> "" Then
                TbPedidos.Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
            Else
                TbPedidos.Fields("DS_IMPOSTOS").Value = DBNull.Value
            End If

            If Trim(txt_NrOrdemCompra.Text) <> "" Then
                TbPedidos.Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
            Else
                TbPedidos.Fields("NR_ORDEM_COMPRA").Value = DBNull.Value
            End If

            '22/02/2017
            If Trim(txt_Classifcacao.Text) <> "" Then
                TbPedidos.Fields("DS_CLASSIFICACAO").Value = txt_Classifcacao.Text
            Else
                TbPedidos.Fields("DS_CLASSIFICACAO").Value = DBNull.Value
            End If

            If Trim(txt_OBS.Text) <> "" Then
                TbPedidos.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbPedidos.Fields("DS_OBS").Value = DBNull.Value
            End If

            If Trim(txt_Observacoes_Internas.Text) <> "" Then
                TbPedidos.Fields("DS_OBS_INTERNA").Value = txt_Observacoes_Internas.Text
            Else
                TbPedidos.Fields("DS_OBS_INTERNA").Value = DBNull.Value
            End If

            If Trim(txt_Atencao.Text) <> "" Then
                TbPedidos.Fields("DS_ATENCAO").Value = txt_Atencao.Text
            Else
                TbPedidos.Fields("DS_ATENCAO").Value = DBNull.Value
            End If

            '29-09-2023
            TbPedidos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            ' Unlike its neighbours, a non-numeric delivery address item leaves the column
            ' untouched instead of nulling it. On an edit the previous value therefore survives;
            ' the last classification below behaves the same way.
            If IsNumeric(txtEnderecoEntrega.Text) Then
                TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
            End If

            If IsNumeric(txtEntidadeIntermediador.Text) Then
                TbPedidos.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = txtEntidadeIntermediador.Text
            Else
                TbPedidos.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = DBNull.Value
            End If

            If IsNumeric(txtIntermediadorPagador.Text) Then
                TbPedidos.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = txtIntermediadorPagador.Text
            Else
                TbPedidos.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = DBNull.Value
            End If

            If IsNumeric(txtUltimaClassificacao.Text) Then
                TbPedidos.Fields("CD_ULTIMA_CLASSIFICACAO").Value = txtUltimaClassificacao.Text
            End If
            ' controlarLiberacaoDesconto CONTROLA CASO A EMPRESA NAO TRABALHE COM LIBERAÇÃO DE DESCONTO VINCULADO A FORMA DE PAGAMENTO
            ' controlarLiberacaoDesconto = TRUE ->  O DESCONTO RECEBE NULL, CASO UMA LIBERAÇÃO SEJA FEITA, ESTA "LIBERAÇÃO/AUTORIZAÇÃO"
            '                                       É VINCULADA AO ITEM DO PEDIDO (TBL_PEDIDOS_ITEMS AUTORIZADO DESCONTO = TRUE).

            If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                ' The cascade discount is taken from a label, not from an editable field.
                TbPedidos.Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
            Else
                TbPedidos.Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
            End If

            '06/06/2017
            If IsNumeric(txt_Tabela_Preco.Text) Then
                TbPedidos.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
            Else
                TbPedidos.Fields("CD_TABELA_PRECO").Value = DBNull.Value
            End If

            If controlarLiberacaoDesconto Then
                ' When discount release is controlled per item, the header authorizer is cleared
                ' here, and the items are cleared after Update.
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
            End If

            ' The row is written here. Every step after this one works on a saved order, and for a
            ' new order CD_PEDIDO is read back from this row further down.
            TbPedidos.Update()

            ' Roda Rotina P/ Atualizar Valores Se Houver Grupo de Itens e for Diferente Forma de Pagamento.
            If (IsNumeric(lbl_Cod.Text) AndAlso Cd_Forma_Pagamento1 <> txt_FrPagto.Text) Or Cd_Carteira1 <> txt_Carteira.Text Or Cd_Tabela_Preco1 <> txt_Tabela_Preco.Text Then
                Atualiza_Valores_Itens_FrPagto()
            End If

            If controlarLiberacaoDesconto Then
                ' The order code is placed directly into the UPDATE text, so every item of this
                ' order loses its discount authorizer.
                ConexaoBd.CnBanco.Execute($"UPDATE TBL_PEDIDOS_ITENS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO =  {TbPedidos.Fields("CD_PEDIDO").Value} ")
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new order takes its generated code from the saved row into the label, the code
                ' field and Codigo_Pesquisado. Later steps rely on lbl_Cod and txt_Codigo holding
                ' that code.
                lbl_Cod.Text = TbPedidos.Fields("CD_PEDIDO").Value
                txt_Codigo.Text = lbl_Cod.Text
                Codigo_Pesquisado = lbl_Cod.Text
            Else
                Codigo_Pesquisado = lbl_Cod.Text
            End If
            ' The stored volume count is read again through _pedidoServico and rewritten as a
            ' decimal only when it differs from the field.
            If CDbl(_pedidoServico.BuscarPedido(lbl_Cod.Text).NumeroQuantidade) <> CDbl(txt_NrVolumes.Text) Then
                _pedidoServico.AtualizarQuantidadeVolume(CInt(lbl_Cod.Text), CInt(Codigo_Empresa), CInt(Codigo_Filial), CDec(txt_NrVolumes.Text))
            End If
            Verifica_Ordem_Compra(True)
            ' Tax rules and the service tax bases are computed only after the header row exists,
            ' using its saved code.
            Verifica_Regra_Impostos(Me, lbl_Cod.Text, 3)
            Call New LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido).GerarBaseCalculoImpostosServicos(TbPedidos.Fields("CD_PEDIDO").Value)

            Codigo_Pesquisado = lbl_Cod.Text

            ' A blank client is passed as 0 so the address lookup still gets a number.
            Call _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            '20/03/2019 - CHAMA PROCEDURE PARA ATUALIZAR O CÓDIGO DE CENTRO DE CUSTO DE ACORDO COM O CADASTRO DO VENDEDOR NAS CAPAS DO LANÇAMENTO
            Atualiza_Centro_Custo_Pedido_Vendedor(Me, lbl_Cod.Text, txt_Vendedor.Text)

            '03/04/2025 - Agora o comando alterou a base de dados da tabela, neste momento deve ser executado o rateio para calcular o parcelamento.

            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("EXEC SP_TOTAL_PEDIDOS @CD_PEDIDO = {0}", txt_Codigo.Text))

            ' FCP is recalculated for the items after the totals procedure has run.
            Call RecalcularFcpItensPedido(TbPedidos.Fields("CD_PEDIDO").Value, txt_Cliente.Text, True)
            ' Automatic payment generation and header tax totals run only when an order code is
            ' present.
            If txt_Codigo.Text <> "" Then
                Call GerarPagamentoAutomaticamente()
                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", txt_Codigo.Text, txt_Cliente.Text)
            End If

            'Atualiza o orderby e recarrega a grid.
            Call Localizar()

            ' The status text is reset once the grid has been reloaded by Localizar.
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Erro As Exception
            ' Cancela Atualização ADODB
            If TbPedidos.State = 1 AndAlso Not TbPedidos.BOF AndAlso Not TbPedidos.EOF Then TbPedidos.CancelUpdate()

            ' State 1 is an open recordset, and CancelUpdate is attempted only when there is a
            ' current row. Since the whole method is in one Try, a failure in a step after Update
            ' also arrives here, when the header row has already been written.
            Trata_Erros(Erro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
