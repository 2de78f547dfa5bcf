' Validates the budget header on the form and saves it to TBL_ORCAMENTOS, then refreshes its
' items, taxes, totals and payments. Gravar first runs field and business checks. Most checks only
' flag a control on the main form's ErrorProvider. Others end the save at once: the date window,
' credit, overdue-sale blocking, seller discount, promotion discount and the authorized buyer.
' Nothing is written until Verifica_ErrorProvider finds no pending flag. The write goes through
' the shared TbOrcamentos recordset, which adds a row when lbl_Cod holds no numeric code. After
' Update the method reprices items, recalculates taxes, freight, totals and payments, resets
' change flags and reloads the budget with Localizar; any exception cancels pending recordset
' edits and is passed to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps depend on their order. The stored payment form and price table are read before
    ''' Update so that changes can be detected afterwards. For a new budget, lbl_Cod and txt_Codigo
    ''' receive the generated code before the recalculations that query by it.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' Set only when a stored budget already has a nonzero type that differs from the field;
        ' after the save it triggers the freight recalculation for the new type.
        Dim _alterouTipoOrcamento As Boolean = False
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' The Tab keystroke is queued and processed when messages are pumped, which the
            ' DoEvents below allows, so focus leaves the current control before its value is read.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            '====================================================================
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status text repaint and processes pending input, including the queued Tab,
            ' before the checks start.
            System.Windows.Forms.Application.DoEvents()
            '-----Dados de Cabecalho
            If Trim(txt_Cliente_Digitado.Text) = "" Then
                ' Header checks only flag the control and do not stop the save here;
                ' Verifica_ErrorProvider further down acts on all flags together, so one attempt
                ' reports every missing field.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Digitado, "Nome do Cliente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(ed_Filial.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Carteira.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Vendedor.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_PrEntrega.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Código do Prazo de Entrega é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtEmissao.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            '--Percentual de Desconto
            If txt_PrDesconto.Text > 100 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            Dim Cd_Forma_Pagamento As Object
            If IsNumeric(txt_Codigo.Text) Then
                ' Payment form as stored before this save, read only for a numeric txt_Codigo; it
                ' is compared with txt_FrPagto after Update to decide whether item prices are
                ' recalculated.
                Cd_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & txt_Codigo.Text, "", "")
            End If

            Verificar_Itens_Autorizados_Fr_Pgto()
            Verificar_Itens_Autorizados_Carteira()
            ' The user and payment-form discount limit checks are skipped while
            ' X_Bloquear_Janela_Orcamento is set; the payment-form check also needs
            ' X_Verifica_Configuracao to be False.
            If X_Bloquear_Janela_Orcamento = False Then
                ValidarDescontoMaximoSaidasUsuario()

                If X_Verifica_Configuracao = False Then
                    Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)
                End If
            End If

            ' A payment form that is not linked to the chosen carteira is flagged, not rejected on
            ' the spot.
            If Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento Não Vinculado à Carteira", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            '--Verificar_Dias_Alterar_Dados
            If IsDate(txt_DtEmissao.Text) Then
                ' Unlike the field checks, a False result here ends the save immediately, leaving
                ' any flags already set on the form.
                If Procedures.Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) = False Then
                    Exit Sub
                End If
            End If
            ' Compared only when both texts parse as dates; an emission later than the due date is
            ' flagged, and equal dates pass.
            If IsDate(txt_DtEmissao.Text) And IsDate(txt_DtVencimento.Text) Then
                If CDate(txt_DtEmissao.Text) > CDate(txt_DtVencimento.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser Menor que a Data de Emissão.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If X_Gerar_Codigo_Nome_Obs_NF = True Then
                ' The IndexOf test keeps repeated saves from appending the client tag twice.
                ' Example: OBS "Urgente", client 15, fantasy name ABC gives "Urgente Cliente: 15 -
                ' ABC". The next save finds "Cliente: 15 - " and leaves the text as it is.
                If txt_OBS.Text.IndexOf("Cliente: " & txt_Cliente.Text & " - ") < 0 Then
                    If Trim(txt_OBS.Text) = "" Then
                        txt_OBS.Text = "Cliente: " & txt_Cliente.Text & " - " & lbl_Cliente_Fantasia.Text
                    Else
                        txt_OBS.Text = txt_OBS.Text & " " & "Cliente: " & txt_Cliente.Text & " - " & lbl_Cliente_Fantasia.Text
                    End If
                End If
            End If

            '--Validar Vencimento
            If X_Validar_Vencimento = True Then
                If Not IsDate(txt_DtVencimento.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '--Obrigar Situação
            If X_Obrigar_Situacao = True Then
                If Not IsNumeric(txt_Status_Situacao.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' ValidarCredito is a hard stop; on False the remaining checks never run.
            If Not ValidarCredito() Then
                Exit Sub
            End If
            '--Verificar o Desconto de acordo com a base
            If ed_VlTotal.Text > 0 Then
                Dim nValorProdutos As Double = CDbl(ed_VlProdutos.Text)

                ' When promotion items may not be discounted and the budget already has a code,
                ' the VL_TOTAL sum of its items with X_PROMOCAO = 1 is taken off the product value
                ' before the base is chosen.
                If X_Permite_Desconto_Item_Promocao = False And IsNumeric(lbl_Cod.Text) Then
                    nValorProdutos = nValorProdutos - CDbl(Sum_Campo_Tabela("VL_TOTAL", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text & " AND X_PROMOCAO = 1"))
                End If

                ' The method comes from the current company and branch configuration, with ISNULL
                ' mapping a null column to 0. Method 1 uses products only, method 2 uses services
                ' only, and any other value uses both. Example: products 1000 with 200 in
                ' promotion and services 300 give a base of 1100, 800 or 300; a discount of 900 is
                ' flagged only under methods 1 and 2.
                Dim calculoAplicadoRateio As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0, False)

                Dim nValorBaseCalculo As Double = nValorProdutos + CDbl(ed_VlServicos.Text)

                If calculoAplicadoRateio = 1 Then
                    nValorBaseCalculo = nValorProdutos
                End If

                If calculoAplicadoRateio = 2 Then
                    nValorBaseCalculo = CDbl(ed_VlServicos.Text)

                End If

                If CDbl(txt_VlDesconto.Text) > nValorBaseCalculo Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto excede a base permitida (" & Format(nValorBaseCalculo, "Standard") & ").", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '-----
            If X_Bloquear_Lcto_Dias_Venda_Vencido = True Then
                Dim Criticar As Boolean = False
                If Procedures.Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, Criticar) Then
                    ' frm_Chamou carries the form name plus "_Compra_Vencida" so the authorization
                    ' form can see which context opened it.
                    frm_Chamou = Me.Name & "_Compra_Vencida"
                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    If Criticar = False Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If
            '--Ordem de Compra
            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                System.Windows.Forms.Application.DoEvents()
                ' Only a warning: a client that requires a purchase order gets a message when the
                ' number is empty, but the save carries on.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "") Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        MsgBox("Cliente exige Número de Ordem de Compra, antes de gerar Nota Fiscal deve ser informado.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If
            End If
            '--Verifica Cliente Bloqueado
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False result flags the client with the deferred-sales block message; as with
                ' the other flags, it is acted on by the error gate below.
                If Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) = False Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Orçamento Bloqueado para esse Cliente nas Vendas a Prazo.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If controlarLiberacaoDesconto Then

                ' When discount release is controlled, a seller discount refused by
                ' Verifica_Desconto_Vendedor resets both percentage and value to 0, reformats the
                ' fields and ends the save, so the user must save again with the cleared discount.
                If Funcoes.Verifica_Desconto_Vendedor(txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) = False Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    Formata_Campos()
                    Exit Sub
                End If

            End If
            If IsNumeric(lbl_Cod.Text) Then
                ' Runs only for a budget that already has a code, while TbOrcamentos still holds
                ' the stored row.
                Procedures.Verifica_Entidade_Lancamento(TbOrcamentos, "CD_ENTIDADE", txt_Cliente, Me)
            End If

            '--Codigo Tipo Orcamento
            If Not IsNumeric(txt_Tipo_Orcamento.Text) Then
                ' An empty type is flagged only when the type is mandatory; otherwise
                ' Provider_Erro receives an empty message for that control.
                If X_Obrigatorio_Informar_Tipo_Orcamento Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Código do Tipo Orçamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '--Vendedor Indicador Venda
            If X_Obrigar_Indicador_Venda Then
                If Not IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Código do Vendedor Indicador é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '--Validar cliente como inativo Ativo
            If ClienteAtivo = False Then
                ' ClienteAtivo is only read here; False flags the client control.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Gate for every flag set above: one message, focus moved to a flagged control, and
            ' the save ends before anything is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            If IsNumeric(lbl_Cod.Text) Then
                ' For a stored budget, TbOrcamentos still holds the price table from before this
                ' save. When that table differs from the field, item prices are refreshed and
                ' totals reloaded, and the header discount is zeroed.
                If X_Atualizar_Valores_Tabela_Preco Then
                    If IsNumeric(TbOrcamentos.Fields("CD_TABELA_PRECO").Value) Then
                        If TbOrcamentos.Fields("CD_TABELA_PRECO").Value <> txt_Tabela_Preco.Text Then
                            Funcoes.Atualizar_Valores_Tabela_Preco(Me.Name, True, "")
                            Carrega_Totais_NF()
                            txt_VlDesconto.Text = 0
                            txt_PrDesconto.Text = 0
                        End If
                    End If
                End If
            End If
            If X_Permite_Desconto_Item_Promocao = False Then
                ' Runs after the error gate, so a False result from Verifica_Desconto_Promocao
                ' ends the save without writing, even though every field passed.
                If Funcoes.Verifica_Desconto_Promocao(lbl_Cod.Text, 0, txt_VlDesconto) = False Then
                    Exit Sub
                End If
            End If

            ' Last hard stop before writing: Get_Entidade_Autorizada must accept the client
            ' together with the buying person held in lbl_Pessoa_Compradora.
            If Not Get_Entidade_Autorizada(Me, txt_Cliente.Text, lbl_Pessoa_Compradora.Text) Then
                Exit Sub
            End If

            ' Val of text without leading digits is 0, so for a new budget the query targets
            ' CD_ORCAMENTO = 0. The > 0 test below then keeps _alterouTipoOrcamento False.
            Dim codigoTipoOrcamento As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_TIPO_ORCAMENTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {0}", Val(lbl_Cod.Text)), 0, False)

            If codigoTipoOrcamento > 0 AndAlso codigoTipoOrcamento <> txt_Tipo_Orcamento.Text Then


                _alterouTipoOrcamento = True


            End If

            Funcoes.ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Dim Cd_Tabela_Preco As Object
            If IsNumeric(txt_Codigo.Text) Then
                ' Stored price table for a numeric txt_Codigo, read before Update overwrites the
                ' column, so the repricing test after the save sees the old value.
                Cd_Tabela_Preco = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TABELA_PRECO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & txt_Codigo.Text, "", "")
            End If
            Dim Sq_Consulta As String = ""
            ' When the recordset is closed, or the form holds a new budget, TbOrcamentos is
            ' reopened on CD_ORCAMENTO = 0 with a dynamic, pessimistically locked cursor, and the
            ' new row is added there. An open recordset for a stored budget stays on its current
            ' row and is edited in place.
            If TbOrcamentos.State = ADODB.ObjectStateEnum.adStateClosed Then
                Sq_Consulta = "SELECT * FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = 0)"
                TbOrcamentos.Open(Sq_Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sq_Consulta = String.Empty
            ElseIf IsNumeric(lbl_Cod.Text) = False Then
                TbOrcamentos.Close()
                Sq_Consulta = "SELECT * FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = 0)"
                TbOrcamentos.Open(Sq_Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sq_Consulta = String.Empty
            End If
            ' Creator and data origin are written only on insert, while CD_USUARIOAT below is set
            ' on every save.
            If IsNumeric(lbl_Cod.Text) = False Then
                TbOrcamentos.AddNew()
                TbOrcamentos.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbOrcamentos.Fields("CD_ORIGEM_DADOS").Value = 0
            End If
            TbOrcamentos.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbOrcamentos.Fields("CD_STATUS").Value = ed_Status.Text
            TbOrcamentos.Fields("CD_EMPRESA").Value = Codigo_Empresa
            ' Optional codes follow one rule: numeric text is stored, anything else including
            ' empty text becomes DBNull. Required codes such as filial, carteira and vendedor are
            ' assigned directly after passing the numeric checks above.
            If IsNumeric(txt_Cliente.Text) Then
                TbOrcamentos.Fields("CD_ENTIDADE").Value = txt_Cliente.Text
            Else
                TbOrcamentos.Fields("CD_ENTIDADE").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Status_Situacao.Text) Then
                TbOrcamentos.Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
            Else
                TbOrcamentos.Fields("CD_STATUS_SITUACAO").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Veiculo.Text) Then
                TbOrcamentos.Fields("CD_VEICULO").Value = txt_Veiculo.Text
            Else
                TbOrcamentos.Fields("CD_VEICULO").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                TbOrcamentos.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
            Else
                TbOrcamentos.Fields("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
            End If


            If IsNumeric(txt_Obra.Text) Then
                TbOrcamentos.Fields("CD_OBRA").Value = txt_Obra.Text
            Else
                TbOrcamentos.Fields("CD_OBRA").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Moeda.Text) Then
                TbOrcamentos.Fields("CD_MOEDA").Value = txt_Moeda.Text
            Else
                TbOrcamentos.Fields("CD_MOEDA").Value = System.DBNull.Value
            End If
            If IsNumeric(lbl_Pessoa_Compradora.Text) Then
                TbOrcamentos.Fields("CD_ENTIDADE_AUTORIZADA").Value = lbl_Pessoa_Compradora.Text
            Else
                TbOrcamentos.Fields("CD_ENTIDADE_AUTORIZADA").Value = System.DBNull.Value
            End If
            TbOrcamentos.Fields("DS_ENTIDADE_DIGITADA").Value = txt_Cliente_Digitado.Text
            TbOrcamentos.Fields("CD_FILIAL").Value = ed_Filial.Text
            TbOrcamentos.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbOrcamentos.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            TbOrcamentos.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            TbOrcamentos.Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
            If IsNumeric(txt_Transportador.Text) Then
                TbOrcamentos.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                TbOrcamentos.Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
            End If
            TbOrcamentos.Fields("CD_FRETE").Value = txt_Frete.Text
            TbOrcamentos.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
            If IsDate(txt_DtEntrega.Text) Then
                TbOrcamentos.Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
            Else
                TbOrcamentos.Fields("DT_ENTREGA").Value = System.DBNull.Value
            End If
            If IsDate(txt_DtVencimento.Text) Then
                TbOrcamentos.Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
            Else
                TbOrcamentos.Fields("DT_VENCIMENTO").Value = System.DBNull.Value
            End If
            If IsDate(txt_DtRetorno.Text) Then
                TbOrcamentos.Fields("DT_RETORNO").Value = txt_DtRetorno.Text
            Else
                TbOrcamentos.Fields("DT_RETORNO").Value = System.DBNull.Value
            End If
            TbOrcamentos.Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
            TbOrcamentos.Fields("DS_VALIDADE").Value = txt_Validade.Text
            TbOrcamentos.Fields("DS_CABECALHO").Value = txt_Cabecalho.Text
            TbOrcamentos.Fields("DS_OBS").Value = txt_OBS.Text
            ' Money fields go through CDbl, which parses with the current culture, e.g. "1.234,56"
            ' under a comma-decimal culture becomes 1234.56.
            TbOrcamentos.Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
            TbOrcamentos.Fields("VL_FRETE_FOB").Value = CDbl(txtValorFreteFOB.Text)
            TbOrcamentos.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
            TbOrcamentos.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbOrcamentos.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
            If Trim(txt_Atencao.Text) <> "" Then
                TbOrcamentos.Fields("DS_ATENCAO").Value = txt_Atencao.Text
            Else
                TbOrcamentos.Fields("DS_ATENCAO").Value = System.DBNull.Value
            End If
            If Trim(txt_Email.Text) <> "" Then
                TbOrcamentos.Fields("DS_EMAIL").Value = txt_Email.Text
            Else
                TbOrcamentos.Fields("DS_EMAIL").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Contato.Text) Then
                TbOrcamentos.Fields("CD_CONTATO").Value = txt_Contato.Text
            Else
                TbOrcamentos.Fields("CD_CONTATO").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Tipo_Orcamento.Text) Then
                TbOrcamentos.Fields("CD_TIPO_ORCAMENTO").Value = txt_Tipo_Orcamento.Text
            Else
                TbOrcamentos.Fields("CD_TIPO_ORCAMENTO").Value = System.DBNull.Value
            End If
            TbOrcamentos.Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
            ' The number is parsed, turned back into text and given a dot separator. Example in a
            ' comma-decimal culture: "1,5" becomes 1.5, then "1,5", then "1.5".
            TbOrcamentos.Fields("NR_QUANTIDADE").Value = Replace(CDbl(txt_NrVolumes.Text), ",", ".")
            TbOrcamentos.Fields("NR_PESO_LIQUIDO").Value = Replace(CDbl(txt_NrPeso_Liquido.Text), ",", ".")
            TbOrcamentos.Fields("NR_PESO_BRUTO").Value = Replace(CDbl(txt_NrPeso_Bruto.Text), ",", ".")
            TbOrcamentos.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)

            If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                TbOrcamentos.Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
            Else
                TbOrcamentos.Fields("DS_DESCONTO_CASCATA").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Tabela_Preco.Text) Then
                TbOrcamentos.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
            Else
                TbOrcamentos.Fields("CD_TABELA_PRECO").Value = System.DBNull.Value
            End If
            ' The update time comes from Busca_DataHora_Servidor, not the local clock.
            TbOrcamentos.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' Unlike the other optional fields, a non-numeric delivery address item leaves the
            ' column's current value untouched instead of writing DBNull.
            If IsNumeric(txtEnderecoEntrega.Text) Then
                TbOrcamentos.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
            End If
            TbOrcamentos.Fields("CD_ULTIMA_CLASSIFICACAO").Value = If(Not String.IsNullOrEmpty(txtUltimaClassificacao.Text), txtUltimaClassificacao.Text, DBNull.Value)

            ' Each save under discount-release control clears the header's discount authorizer;
            ' the items' authorizers are cleared after Update.
            If controlarLiberacaoDesconto Then
                TbOrcamentos.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
            End If
            ' After this write, CD_ORCAMENTO is read back from the recordset to give a new budget
            ' its code on the form.
            TbOrcamentos.Update()

            ' Item repricing needs a numeric txt_Codigo and X_Atualizar_Valores_Tabela_Preco. It
            ' also needs the price table or the payment form to differ from the values read before
            ' Update.
            If IsNumeric(txt_Codigo.Text) Then

                Dim descontoTabelaAcrescimo = "0"
                Dim desconto = "0"
                ' Without a price table both percentages stay "0", so every item is written at its
                ' material's VL_VENDA.
                If Trim(txt_Tabela_Preco.Text) <> "" Then
                    descontoTabelaAcrescimo = Get_Variacao_Tabela_Preco(txt_Tabela_Preco.Text)
                    desconto = Busca_Campo_Tabela("", Me.Name, "PR_DESCONTO", "TBL_TABELA_PRECOS ", "CD_TABELA_PRECO = " & Val(txt_Tabela_Preco.Text) & " AND CD_FILIAL = " & Codigo_Filial & "AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If

                ' Items are loaded once through _buscaOrcamentoServico and then updated one by one
                ' with direct SQL.
                Dim FrPagamentoListaItens = _buscaOrcamentoServico.ObterOrcamentoItens(txt_Codigo.Text)

                If (Cd_Tabela_Preco <> txt_Tabela_Preco.Text OrElse Cd_Forma_Pagamento <> txt_FrPagto.Text) AndAlso X_Atualizar_Valores_Tabela_Preco Then
                    Dim Nr_Percentual_Acrescimo As Decimal = 0
                    ' Each unit price starts from the material's VL_VENDA, rises by the table
                    ' variation and then drops by the table's PR_DESCONTO. Example: VL_VENDA 50,
                    ' variation 10 and discount 5 give 55, then 52.25, which becomes VL_UNITARIO
                    ' and VL_UNITARIO_LIQUIDO, with VL_TOTAL 52.25 times the quantity.
                    For Each produto In FrPagamentoListaItens

                        Nr_Percentual_Acrescimo = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {produto.CodigoMaterial}").VL_VENDA


                        ' Calcula o percentual de acréscimo e aplica ao novo valor unitário.
                        Dim porcentajeDeAcrescimo = descontoTabelaAcrescimo
                        If porcentajeDeAcrescimo <> 0 Then
                            Nr_Percentual_Acrescimo += Nr_Percentual_Acrescimo * porcentajeDeAcrescimo / 100

                            CalcularValorTotalMetragem(produto.CodigoItem, 0, produto.Quantidade, Nr_Percentual_Acrescimo / produto.Quantidade)
                        End If

                        Dim porcentagemDesconto = desconto

                        If porcentagemDesconto <> 0 Then

                            ' The discount is applied only to a positive price, so a zero price
                            ' stays 0.
                            If Nr_Percentual_Acrescimo > 0 Then
                                Nr_Percentual_Acrescimo -= Nr_Percentual_Acrescimo * porcentagemDesconto / 100
                            End If

                            CalcularValorTotalMetragem(produto.CodigoItem, 0, produto.Quantidade, Nr_Percentual_Acrescimo / produto.Quantidade)
                        End If


                        ' InvariantCulture keeps a dot as the decimal separator in the SQL text,
                        ' e.g. 52.25 stays "52.25" rather than "52,25".
                        Dim NotaFiscalItem = $"UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = {(Nr_Percentual_Acrescimo * produto.Quantidade).ToString(System.Globalization.CultureInfo.InvariantCulture)}, VL_UNITARIO = {Nr_Percentual_Acrescimo.ToString(System.Globalization.CultureInfo.InvariantCulture)}, VL_UNITARIO_LIQUIDO = {Nr_Percentual_Acrescimo.ToString(System.Globalization.CultureInfo.InvariantCulture)} WHERE CD_ORCAMENTO =  {produto.CodigoOrcamento} AND CD_ITEM = {produto.CodigoItem}"

                        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(NotaFiscalItem)

                        ' The profit margin is recalculated for each item right after its new
                        ' price is written.
                        _orcamentoRepositorio.AtualizarMargemLucro(produto.CodigoItem, produto.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, produto.CodigoOrcamento)
                    Next
                End If


            End If


            If controlarLiberacaoDesconto Then
                ' Uses the recordset's CD_ORCAMENTO, which is filled after Update, so new budgets
                ' are covered too.
                CnBanco.Execute($"UPDATE TBL_ORCAMENTOS_ITENS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_ORCAMENTO =  {TbOrcamentos.Fields("CD_ORCAMENTO").Value} ")

            End If

            ' The success text appears before the post-save recalculations, and a failure in any
            ' of them still ends in the catch below.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If IsNumeric(lbl_Cod.Text) = False Then
                ' Both lbl_Cod and txt_Codigo receive the new code, because later steps convert or
                ' query by one or the other.
                lbl_Cod.Text = TbOrcamentos.Fields("CD_ORCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If


            '--Verificar Regra de Impostos
            Funcoes.Verifica_Regra_Impostos(Me, TbOrcamentos.Fields("CD_ORCAMENTO").Value, 5)

            Dim lancamentoImposto = New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.Orcamento)
            lancamentoImposto.GerarBaseCalculoImpostosServicos(TbOrcamentos.Fields("CD_ORCAMENTO").Value)

            If _alterouTipoOrcamento Then
                ' Both fields are converted with Convert.ToInt32; lbl_Cod is numeric here because
                ' a new budget received its code above.
                Funcoes.RecalcularFreteTipoOrcamento(Convert.ToInt32(txt_Tipo_Orcamento.Text), Convert.ToInt32(lbl_Cod.Text))
            End If


            Funcoes.RecalcularFcpItensOrcamento(TbOrcamentos.Fields("CD_ORCAMENTO").Value, txt_Cliente.Text, True)

            Codigo_Pesquisado = lbl_Cod.Text
            ' Change flags set outside this method are applied once and reset, so the next save
            ' does not repeat the work.
            If _alterouFormaPagamento Then
                Atualizar_Venda_Indice_FrPagto(lbl_Cod.Text)
                _alterouFormaPagamento = False
            End If

            If _alterouTabelaPreco Then
                _buscaOrcamentoServico.AtualizaValoresDescontoItens(lbl_Cod.Text)
                _alterouTabelaPreco = False
            End If

            ' When an authorizing user is recorded, the header is stamped with that user and the
            ' server's GETDATE.
            If IsNumeric(Cd_Usuario_Autorizou) Then
                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU = " & Cd_Usuario_Autorizou & ", DT_AUTORIZACAO = GETDATE() WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
            End If

            ' SP_TOTAL_ORCAMENTOS recalculates the budget totals; CLng needs txt_Codigo to hold
            ' the code, which new budgets received above.
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"EXEC SP_TOTAL_ORCAMENTOS @CD_ORCAMENTO = {CLng(txt_Codigo.Text)}")

            If txt_Codigo.Text <> "" Then
                ' Payments are recalculated, automatic payments generated and header tax totals
                ' computed only after the totals procedure has run.
                RecalcularPagamentos()

                GerarPagamentoAutomaticamente()
                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", txt_Codigo.Text, txt_Cliente.Text)

            End If


            '-Alterar a Quantidade de Volume no cabecalho da Nota Fiscal se haver alteração após a geração da Nota Fiscal entrada MEC

            Dim ObjOrc = BuscarOrcamento()

            ' When the stored volume count differs from the field, the volume quantity is pushed
            ' through _repositorioFaturamento with OrigemPagamento.Orcamento as the origin.
            If CDbl(ObjOrc.NumeroQuantidade) <> CDbl(txt_NrVolumes.Text) Then

                _repositorioFaturamento.AtualizarQuantidadeVolume(lbl_Cod.Text, Codigo_Empresa, Codigo_Filial, txt_NrVolumes.Text, OrigemPagamento.Orcamento)

            End If

            ' Localizar reloads the saved budget onto the form, then GravarMD5 runs for that row's
            ' filter on TBL_ORCAMENTOS.
            Localizar()
            Procedures.GravarMD5($"CD_ORCAMENTO = {TbOrcamentos.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS", "")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. When the recordset is open and on a row, CancelUpdate drops
            ' pending edits or an unfinished AddNew, so the shared recordset is not left in edit
            ' mode. The message and method name then go to Trata_Erros.
            If TbOrcamentos.State = 1 AndAlso Not TbOrcamentos.BOF AndAlso Not TbOrcamentos.EOF Then TbOrcamentos.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
