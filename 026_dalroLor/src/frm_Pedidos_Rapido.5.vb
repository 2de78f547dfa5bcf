' Validates the header of a quick sales order and saves it to TBL_PEDIDOS through the shared ADODB
' recordset TbPedidos, then runs the follow-up recalculations. Gravar first runs the checks, most
' of which only mark a control on the shared frm_Principal.ErrorProvider; some checks instead
' leave the method at once. A single test of that provider then decides whether saving goes ahead.
' The recordset is reopened on an empty query for a new order, or on the row keyed by lbl_Cod for
' an existing one, and is filled from the controls and updated. After that the new key is copied
' into lbl_Cod and txt_Codigo, and the item, tax, total and payment routines run against it before
' Localizar reloads the screen.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.TabOrder
Imports Mivorio.Validacoes

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole validate-then-save sequence for the order header. The Exit Sub calls below
    ''' leave without writing anything, except the ones at the end of the Try block, which run after
    ''' the save.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' A disabled Save button means there is nothing to save, so the method stops before
            ' any check or status message.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The TAB keystroke is queued and is only processed when messages are pumped, such as
            ' by the DoEvents call a few lines below. It moves focus off the control being edited
            ' before the fields are read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            ' Each status message is paired with DoEvents so the status bar repaints while the
            ' slow checks and database calls run on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These required-field checks only mark the control and do not exit. The marks pile up
            ' and are all acted on together by the Verifica_ErrorProvider test further down.
            If Not IsNumeric(txt_Cliente.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(ed_Status.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEntrega.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' CDbl raises an exception on non-numeric text, which ends in the Catch block. For
            ' example, "150" is marked as over 100%, while "abc" is reported through Trata_Erros.
            If CDbl(txt_PrDesconto.Text) > 100 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)

            ' The authorization checks against the payment method and carteira apply only when the
            ' order already has item rows in the grid.
            If dgv_Detalhamento.RowCount > 0 Then
                Verificar_Itens_Autorizados_Fr_Pgto()
                Verificar_Itens_Autorizados_Carteira()
            End If

            ' A False result from Get_Forma_Pagamento_Vinculada_Carteira marks txt_FrPagto. This
            ' check runs even if either code failed the numeric checks above.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira", ErrorIconAlignment.MiddleLeft)
            End If

            'Bloqueio do Pedido pela Data de Emissão
            If IsDate(txt_DtEmissao.Text) Then
                ' The emission-date lock leaves the method without marking any field, so nothing
                ' later is checked or saved. It is consulted only when the date parses.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then Exit Sub
            End If

            ' The discount-versus-total check is skipped when the product total is zero or
            ' negative. For example, a total of 0 with a discount of 50 passes this test.
            If CDbl(ed_VlProdutos.Text) > 0 Then
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This checks the item currently typed in the entry fields against stock. A failure
            ' exits immediately instead of waiting for the common error test.
            If IsNumeric(txt_Produto.Text) Then
                If X_Valida_Estoque Then
                    If Not Verifica_Estoque_Material(CLng(txt_CME.Text), CLng(txt_Produto.Text), Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, CInt(txt_Codigo.Text), False) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Quantidade Solicitada Indisponível no Lote.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If

            ' These calls give an empty message to every item-entry control, so that marks left
            ' from item editing do not block the header save at the error test.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

            Dim XvTemPendencia As Boolean = False

            If IsNumeric(txt_Cliente.Text) Then
                ' cliente
                If X_Exibir_Pendecia_Financeira = True Then
                    ' This looks for open receivables of the client, meaning rows with VL_SALDO >
                    ' 0 filtered by CD_CLIENTE, and returns whether any were found.
                    XvTemPendencia = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                    ' When blocking on pending receivables is configured, a client with pendencies
                    ' needs explicit authorization. Answering No exits. Answering Yes opens
                    ' frm_Autoriza_Credito with frm_Chamou naming the context, and
                    ' X_Autorizou_Credito is read right after that call.
                    If X_Solicita_Bloqueio_Pendencia_Financeira = True Then
                        If XvTemPendencia Then
                            If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                frm_Chamou = Me.Name & "_Compra_Vencida"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = False Then
                                    ' Clearing the authorizing user keeps a refused authorization
                                    ' from being written to CD_USUARIO_AUTORIZOU_CREDITO later on.
                                    Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.", ErrorIconAlignment.MiddleLeft)
                                    Exit Sub
                                End If
                            Else
                                Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Não Autorizado.", ErrorIconAlignment.MiddleLeft)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()

                ' The entity's X_EXIGE_ORDEM_COMPRA column is read and passed to CBool. When it is
                ' true, the purchase order number becomes required; otherwise any earlier mark on
                ' that control is cleared.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Número da Ordem de Compra é Obrigatório de Acordo com seu Cadastro.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' There are three outcomes. If Bloqueia_Ultima_Venda_Entidade returns True,
            ' authorization is requested, and a refusal exits. If it returns False with
            ' pTemVendaNaoPaga still False, the sale is refused and the method exits. If it
            ' returns False with pTemVendaNaoPaga True, the method continues unmarked.
            If X_Bloquear_Lcto_Dias_Venda_Vencido = True Then
                Dim pTemVendaNaoPaga As Boolean = False
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, pTemVendaNaoPaga) Then
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    If pTemVendaNaoPaga = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If

            ' A False result from Get_Cliente_Bloqueado means the client is blocked for this
            ' payment method, so the client field is marked. Otherwise the mark is cleared.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                If Get_Cliente_Bloqueado(Me, CLng(txt_FrPagto.Text), CLng(txt_Cliente.Text)) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Pedido Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This check runs only for an order that already has a code, meaning an existing
            ' order.
            If IsNumeric(lbl_Cod.Text) Then
                Verifica_Entidade_Lancamento(TbPedidos, "CD_CLIENTE", txt_Cliente, Me)
            End If
            ' A limit of 0 means no per-user cap. With a limit of 10 and a discount of 12, the
            ' user is asked to authorize. Either answer only sets or clears the mark, and the
            ' outcome is left to the error test below.
            If Pr_Maximo_Desconto_Usuario > 0 Then
                If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                    If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        frm_Chamou = Me.Name & "_Desconto_Maximo_Cabecalho"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
            ' The transport type is checked only when the text is not numeric. A numeric value
            ' leaves whatever mark the control already had untouched.
            If Not IsNumeric(txt_Tipo_Pedido.Text) Then
                If X_Obrigatorio_Informar_Tipo_Pedido Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Código do Tipo Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            If Not IsNumeric(txt_Transportador.Text) Then
                If X_Obrigatorio_Informar_Transportador Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' An inactive client is marked like any other field error rather than exiting on the
            ' spot.
            If Not Me.ClienteAtivo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This is the single gate for all accumulated marks. If any control is still marked,
            ' focus moves to the first error, the header tab (index 1) is shown, and nothing is
            ' written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                tab_Principal.SelectedIndex = 1
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)
            Dim XvQr As String = ""
            ' State 0 is a closed recordset. TbPedidos is reused between saves, so it is closed
            ' and reopened each time. The CD_PEDIDO = 0 query gives the table's columns for AddNew
            ' on a new order, and the lbl_Cod query loads the existing row with a pessimistic
            ' lock.
            If TbPedidos.State = 0 Then
                XvQr = "SELECT * FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = 0)"
                TbPedidos.Open(XvQr, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                XvQr = ""
            Else
                TbPedidos.Close()
                If Not IsNumeric(lbl_Cod.Text) Then
                    XvQr = "SELECT * FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = 0)"
                    TbPedidos.Open(XvQr, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                    XvQr = ""
                Else
                    XvQr = "SELECT * FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"
                    TbPedidos.Open(XvQr, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
                    XvQr = ""
                End If
            End If
            ' For a new order these stay empty, so the payment-method comparison further down is
            ' true whenever txt_FrPagto has any text.
            Dim CdFrPagtoAntigo As String = ""
            Dim CdCarteiraAntigo As String = ""

            If Not IsNumeric(lbl_Cod.Text) Then
                TbPedidos.AddNew()
                TbPedidos.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbPedidos.Fields("CD_ORIGEM_DADOS").Value = 0
            Else
                ' The stored payment method and carteira are captured before the header fields
                ' overwrite them, so that changes can be detected.
                CdFrPagtoAntigo = TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value
                CdCarteiraAntigo = TbPedidos.Fields("CD_CARTEIRA").Value

                ' The discount is zeroed in the text boxes before PR_DESCONTO and VL_DESCONTO are
                ' copied, so the zeros are what get saved.
                If X_Zerar_Desconto_FrPagto = True Then
                    If CdFrPagtoAntigo <> txt_FrPagto.Text Or CdCarteiraAntigo <> txt_Carteira.Text Then
                        txt_VlDesconto.Text = 0
                        txt_PrDesconto.Text = 0
                    End If
                End If
            End If

            If CdFrPagtoAntigo <> txt_FrPagto.Text Then
                ' AndAlso stops before CDbl when txt_Codigo is empty. This means a new order,
                ' which has no code yet, never reaches the price-index recalculation here.
                If Not String.IsNullOrEmpty(txt_Codigo.Text) AndAlso CDbl(txt_Codigo.Text) > 0 AndAlso _atualizaValorVendaNaAlteracaoFormaPagamento Then
                    _itemLancamentoServico.CalcularIndicePedido(CInt(txt_Codigo.Text), CStr(Funcoes.Get_Valor_Venda_Carteira(5)), CInt(txt_FrPagto.Text))
                End If
            End If

            ' Header values are assigned as text and rely on ADO to convert them to the column
            ' types. Invalid text fails at assignment or at Update and goes to the Catch block.
            TbPedidos.Fields("CD_EMPRESA").Value = Codigo_Empresa
            TbPedidos.Fields("CD_FILIAL").Value = ed_Filial.Text
            TbPedidos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbPedidos.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            TbPedidos.Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
            TbPedidos.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
            TbPedidos.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            TbPedidos.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbPedidos.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            TbPedidos.Fields("CD_STATUS").Value = ed_Status.Text
            TbPedidos.Fields("CD_FRETE").Value = txt_Frete.Text
            TbPedidos.Fields("VL_FRETE").Value = CDbl(txt_VlFrete.Text)
            TbPedidos.Fields("VL_FRETE_UNITARIO").Value = CDbl(txt_VlFrete_Unitario.Text)
            TbPedidos.Fields("VL_FRETE_FOB").Value = CDbl(txtValorFreteFOB.Text)
            TbPedidos.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
            TbPedidos.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrVolumes.Text)
            TbPedidos.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
            TbPedidos.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbPedidos.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)

            ' The authorizing user is stored only when pending-receivable blocking is on and a
            ' numeric user code was captured during authorization. Otherwise the column is set to
            ' NULL.
            If X_Solicita_Bloqueio_Pendencia_Financeira = False Then
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = System.DBNull.Value
            Else
                If IsNumeric(Cd_Usuario_Autorizou_Pendencia_Financeira) Then
                    TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = Cd_Usuario_Autorizou_Pendencia_Financeira
                Else
                    TbPedidos.Fields("CD_USUARIO_AUTORIZOU_CREDITO").Value = System.DBNull.Value
                End If
            End If
            ' Optional code fields are written as NULL unless their text is numeric.
            If IsNumeric(txt_Moeda.Text) Then
                TbPedidos.Fields("CD_MOEDA").Value = txt_Moeda.Text
            Else
                TbPedidos.Fields("CD_MOEDA").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Transportador.Text) Then
                TbPedidos.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                TbPedidos.Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = txt_Transportador_Redespacho.Text
            Else
                TbPedidos.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_PrEntrega.Text) Then
                TbPedidos.Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
            Else
                TbPedidos.Fields("CD_PRAZO_ENTREGA").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Obra.Text) Then
                TbPedidos.Fields("CD_OBRA").Value = txt_Obra.Text
            Else
                TbPedidos.Fields("CD_OBRA").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Tipo_Pedido.Text) Then
                TbPedidos.Fields("CD_TIPO_PEDIDO").Value = txt_Tipo_Pedido.Text
            Else
                TbPedidos.Fields("CD_TIPO_PEDIDO").Value = System.DBNull.Value
            End If

            ' Optional free-text fields are written as NULL when they are blank or contain only
            ' spaces.
            If Trim(txt_Validade.Text) <> "" Then
                TbPedidos.Fields("DS_VALIDADE").Value = txt_Validade.Text
            Else
                TbPedidos.Fields("DS_VALIDADE").Value = System.DBNull.Value
            End If

            If Trim(txt_Impostos.Text) <> "" Then
                TbPedidos.Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
            Else
                TbPedidos.Fields("DS_IMPOSTOS").Value = System.DBNull.Value
            End If

            If IsDate(txt_DtCarregamento.Text) Then
                TbPedidos.Fields("DT_CARREGAMENTO").Value = txt_DtCarregamento.Text
            Else
                TbPedidos.Fields("DT_CARREGAMENTO").Value = System.DBNull.Value
            End If

            If IsDate(txt_HrEntrega.Text) Then
                TbPedidos.Fields("HR_ENTREGA").Value = txt_HrEntrega.Text
            Else
                TbPedidos.Fields("HR_ENTREGA").Value = System.DBNull.Value
            End If

            If Trim(txt_NrOrdemCompra.Text) <> "" Then
                TbPedidos.Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
            Else
                TbPedidos.Fields("NR_ORDEM_COMPRA").Value = System.DBNull.Value
            End If

            If Trim(txt_Classifcacao.Text) <> "" Then
                TbPedidos.Fields("DS_CLASSIFICACAO").Value = txt_Classifcacao.Text
            Else
                TbPedidos.Fields("DS_CLASSIFICACAO").Value = System.DBNull.Value
            End If

            If Trim(txt_OBS.Text) <> "" Then
                TbPedidos.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbPedidos.Fields("DS_OBS").Value = System.DBNull.Value
            End If

            If Trim(txt_Observacoes_Internas.Text) <> "" Then
                TbPedidos.Fields("DS_OBS_INTERNA").Value = txt_Observacoes_Internas.Text
            Else
                TbPedidos.Fields("DS_OBS_INTERNA").Value = System.DBNull.Value
            End If

            ' DT_ATUALIZACAO takes the server's date and time instead of the local clock.
            TbPedidos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            If IsNumeric(txt_Tabela_Preco.Text) Then
                TbPedidos.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
            Else
                TbPedidos.Fields("CD_TABELA_PRECO").Value = System.DBNull.Value
            End If

            ' There is no Else branch here, so a blank delivery address leaves the column's
            ' current value in place.
            If Not String.IsNullOrEmpty(txtEnderecoEntrega.Text) AndAlso IsNumeric(txtEnderecoEntrega.Text) Then
                TbPedidos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
            End If

            ' The header's discount authorization is reset. The item rows are reset the same way
            ' after Update.
            If Me.controlarLiberacaoDesconto Then
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = System.DBNull.Value
            End If

            ' After Update, CD_PEDIDO is read from this recordset for the tax routines and to fill
            ' lbl_Cod on a new order.
            TbPedidos.Update()

            If dgv_Detalhamento.RowCount > 0 Then
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                Application.DoEvents()

                ' The header's seller is copied to every item of the order before Novo_Itens(2)
                ' runs.
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_VENDEDOR = " & txt_Vendedor.Text & " WHERE CD_PEDIDO = " & lbl_Cod.Text, , -1)
                Novo_Itens(2)
            End If

            If Me.controlarLiberacaoDesconto AndAlso Not String.IsNullOrWhiteSpace(lbl_Cod.Text) Then
                ' This clears the discount authorization on every item of the order, matching the
                ' header reset above.
                CnBanco.Execute($"UPDATE TBL_PEDIDOS_ITENS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO =  {lbl_Cod.Text} ", , -1)
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The tax routines take the key from the recordset rather than from lbl_Cod, because
            ' lbl_Cod is still empty at this point for a new order.
            Call Verifica_Regra_Impostos(Me, TbPedidos.Fields("CD_PEDIDO").Value, 3)
            Dim lancamentoImposto = New LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.PEDIDO)
            lancamentoImposto.GerarBaseCalculoImpostosServicos(TbPedidos.Fields("CD_PEDIDO").Value)

            ' For a new order, the generated key is copied into lbl_Cod and txt_Codigo. Every step
            ' below relies on lbl_Cod holding that key.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbPedidos.Fields("CD_PEDIDO").Value
                Me.txt_Codigo.Text = lbl_Cod.Text
            End If

            'Recalcular FCP itens do pedido
            RecalcularFcpItensPedido(lbl_Cod.Text, txt_Cliente.Text, False)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", txt_Codigo.Text, txt_Cliente.Text)

            ' The stored quantity is read back and corrected when it differs from the volumes box.
            ' For example, a stored 3 with 4 in txt_NrVolumes calls AtualizarQuantidadeVolume with
            ' 4.
            Dim numQuantidade = _pedidoServico.BuscarPedido(CInt(lbl_Cod.Text)).NumeroQuantidade

            If Convert.ToDouble(numQuantidade) <> CDbl(txt_NrVolumes.Text) Then
                _pedidoServico.AtualizarQuantidadeVolume(CInt(lbl_Cod.Text), CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), CDec(txt_NrVolumes.Text))
            End If

            ' lbl_Cod is numeric by now, so Codigo_Pesquisado receives the order key on every
            ' path.
            If Not IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Me.txt_Codigo.Text = lbl_Cod.Text
            Else
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
            End If
            ' With no item rows, Controla_Botoes(3) sets the button state. Otherwise that is left
            ' to Novo_Itens above.
            If dgv_Detalhamento.RowCount <= 0 Then
                Controla_Botoes(3)
            End If
            Atualiza_Centro_Custo_Pedido_Vendedor(Me, lbl_Cod.Text, txt_Vendedor.Text)

            ' SP_TOTAL_PEDIDOS is run for this order after all header and item updates.
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("EXEC SP_TOTAL_PEDIDOS @CD_PEDIDO = {0}", lbl_Cod.Text))

            ' Payments are generated and recalculated only once txt_Codigo holds a code. For a new
            ' order, that code was set just above.
            If Me.txt_Codigo.Text <> "" Then
                GerarPagamentoAutomaticamente()
                RecalcularPagamentos()
            End If
            ' Localizar runs after everything else has been written, so the form reloads the saved
            ' order.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open and positioned on a record, and it
            ' discards edits not yet sent. If the exception came after TbPedidos.Update, the
            ' header row is already written and stays written.
            If TbPedidos.State = 1 AndAlso Not TbPedidos.BOF AndAlso Not TbPedidos.EOF Then TbPedidos.CancelUpdate()
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
