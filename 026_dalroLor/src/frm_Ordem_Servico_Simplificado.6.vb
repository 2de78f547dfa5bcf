' Loads one service order, chosen by Codigo_Pesquisado, from the SEL_ORDEM_SERVICO view into the
' simplified service-order form, filling its code fields, descriptive labels and linked-document
' notices. Localizar opens the shared TbOrdem_Servico recordset and copies each column into a
' control only when the value passes a numeric, date or non-null test. It then builds composite
' labels for the client, vehicle and payment forms, and runs separate single-value lookups for
' linked budgets and invoices. Last, it calls the helpers for the default wallet, totals, discount
' check, button state and service-type settings. Codigo_Pesquisado must be set before the call and
' is reset to zero once the query is opened, so a second call without a new code returns at once.
Imports dalroLor.Financeiro
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports dalroLor.CadastroPersonalizado
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports Mivorio.Empresarial.Negocios.Auxiliares
Imports System.Data.OleDb
Imports System.Security.Cryptography.X509Certificates
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_Ordem_Servico_Simplificado
#Region "Grade Geral"
    Private Sub Localizar()
        Try
            '------> Limpa o Formulario
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            ' The tax grid is rebuilt for the order code before the recordset check below, so it
            ' already refers to the new code even when the method returns there.
            Me._gradeTributariaServico = New GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, OrigemPagamento.OrdemServico, CInt(Codigo_Pesquisado))
            '-------> Muda o Status da Barra
            If TbOrdem_Servico Is Nothing Then
                ' Returning here leaves Codigo_Pesquisado unchanged, because it is only reset
                ' after the query has been opened.
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking query runs, and each later
            ' status message is followed by the same call for that reason.
            Call System.Windows.Forms.Application.DoEvents()
            '-------> Limpa o Formulario
            Call Loading_Inicia(False)
            '-------> Inicia Leitura da Tabela
            With TbOrdem_Servico
                '-------> Limpa Recordset
                If .State = 1 Then .Close()
                '-------> Muda Propriedades do Formulario
                Call Loading_Principal(True)
                '-------> Monta Instruçăo SQL
                Dim Comando As String = "SELECT * " _
                        & "FROM DBO.SEL_ORDEM_SERVICO " _
                        & "WHERE (CD_ORDEM = " & Codigo_Pesquisado & ")"
                '-------> Carrega o SQL
                .Open(Comando, , 2, 2)
                '-------> Limpa o comando
                Codigo_Pesquisado = 0
                ' The search code was cleared right after Open, so the next call returns at the
                ' first check unless a new code is set. The query was opened with ADODB cursor and
                ' lock type 2, which are the dynamic cursor and pessimistic lock.
                Comando = String.Empty
                '-------> Verifica se o Registro já foi apagado
                If .RecordCount <= 0 Then
                    '-------> Muda Propriedades do Formulario
                    Call Loading_Fim(False)
                    ' An order with no rows ends the load through Loading_Fim. On this path
                    ' Loading_Principal(False) is not reached, and the status bar keeps its
                    ' searching message.
                    Exit Sub
                End If
                '-------> Carrega Campos
                If IsNumeric(.Fields("CD_ORDEM").Value) Then txt_Codigo.Text = .Fields("CD_ORDEM").Value
                ' lbl_Cod holds the same code and is used later as the filter value in the
                ' linked-document lookups.
                If IsNumeric(.Fields("CD_ORDEM").Value) Then lbl_Cod.Text = .Fields("CD_ORDEM").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("CD_EQUIPAMENTO").Value) Then txt_Equipamento.Text = .Fields("CD_EQUIPAMENTO").Value
                If IsNumeric(.Fields("NR_ANO_FABRICACAO").Value) Then txt_Ano_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                If IsNumeric(.Fields("NR_ANO_MODELO").Value) Then txt_Ano_Modelo.Text = .Fields("NR_ANO_MODELO").Value
                If IsNumeric(.Fields("CD_MARCA").Value) Then txt_Marca.Text = .Fields("CD_MARCA").Value
                If IsNumeric(.Fields("CD_MODELO").Value) Then txt_Modelo.Text = .Fields("CD_MODELO").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_STATUS_SITUACAO").Value) Then txt_Status_Situacao.Text = .Fields("CD_STATUS_SITUACAO").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("NR_BLOCO_OS").Value) Then txt_NrBloco.Text = .Fields("NR_BLOCO_OS").Value
                If IsNumeric(.Fields("NR_PRISMA").Value) Then txt_NrPrisma.Text = .Fields("NR_PRISMA").Value
                If IsNumeric(.Fields("NR_QUILOMETRAGEM").Value) Then txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                If IsNumeric(.Fields("CD_TIPO_ATENDIMENTO").Value) Then txt_Tipo_Atendimento.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value
                If IsNumeric(.Fields("CD_TERCEIRO").Value) Then txt_Terceiro.Text = .Fields("CD_TERCEIRO").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                ' Free-text columns are tested with IsDBNull instead of IsNumeric, so an empty
                ' string still overwrites the control.
                If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then txt_NrTelefone.Text = .Fields("NR_TELEFONE").Value
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then txt_NrSerie.Text = .Fields("NR_SERIE").Value
                If Not IsDBNull(.Fields("NR_PLACA").Value) Then txt_NrPlaca.Text = .Fields("NR_PLACA").Value
                If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then txt_NrRenavam.Text = .Fields("NR_RENAVAM").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_OBS_INTERNA").Value) Then txt_Observacoes_Internas.Text = .Fields("DS_OBS_INTERNA").Value
                ' Date columns are copied only when IsDate accepts them and are shown in the
                ' value's default string form.
                If IsDate(.Fields("DT_EMISSAO").Value) = True Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) = True Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_ENTREGA").Value) = True Then txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value
                If IsDate(.Fields("DT_CHEGADA").Value) = True Then txt_DtChegada.Text = .Fields("DT_CHEGADA").Value
                ' Times are formatted on a 24-hour clock as hours, minutes and seconds, so a
                ' stored 14:05:09 shows as "14:05:09". HR_ENTREGA goes through CDate first, while
                ' HR_CHEGADA is passed straight to Format.
                If IsDate(.Fields("HR_ENTREGA").Value) = True Then txt_HrEntrega.Text = Format(CDate(.Fields("HR_ENTREGA").Value), "HH:mm:ss")
                If IsDate(.Fields("HR_CHEGADA").Value) = True Then txt_HrChegada.Text = Format(.Fields("HR_CHEGADA").Value, "HH:mm:ss")
                ' This value has no guard. It must convert to an index within cmb_Enviar's items,
                ' otherwise the exception ends the load in the Catch block.
                Me.cmb_Enviar.SelectedIndex = System.Convert.ToInt32(.Fields("X_ENVIAR").Value)
                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_AUTORIZACAO_CREDITO").Value) Then lbl_DtAutorizacao_Credito.Text = .Fields("DT_AUTORIZACAO_CREDITO").Value
                If IsDate(.Fields("DT_GARANTIA").Value) Then txt_DtGarantia.Text = .Fields("DT_GARANTIA").Value
                If Not IsDBNull(.Fields("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                If Not IsDBNull(.Fields("DS_OBS_TRANSPORTE").Value) Then txt_Observacoes_Transporte.Text = .Fields("DS_OBS_TRANSPORTE").Value
                If Not IsDBNull(.Fields("CD_PRAZO_ENTREGA").Value) Then txt_PrEntrega.Text = .Fields("CD_PRAZO_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) Then lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value

                ' CD_ORIGEM_DADOS is passed without a null test, so Set_Informacoes_Extras
                ' receives the raw field value.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Call System.Windows.Forms.Application.DoEvents()
                ' CInt(txt_Codigo.Text) depends on txt_Codigo having been filled from CD_ORDEM
                ' above. If that column was not numeric, the conversion throws and the Catch block
                ' takes over.
                Dim obj_FormasPagamento As PagamentoLancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.OrdemServico, TipoPagamento.Receber, CInt(txt_Codigo.Text))
                ' The label joins the order's own payment-form description and the descriptions of
                ' the payment entries recorded for this order as a receivable, separated by one
                ' space.
                lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value & " " & obj_FormasPagamento.ObterDescricoesTodosPagamentos
                '-------> Mostrando o Usuario
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then lbl_Usuario_Autorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value
                '-------> Mostrando os Campos
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_MODELO").Value) Then lbl_Modelo.Text = .Fields("DS_MODELO").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then lbl_Marca.Text = .Fields("DS_MARCA").Value
                If Not IsDBNull(.Fields("DS_EQUIPAMENTO").Value) Then lbl_Equipamento.Text = .Fields("DS_EQUIPAMENTO").Value
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then txt_Cliente_Digitado.Text = .Fields("DS_CLIENTE").Value
                ' The client label is built as name, "CNPJ: " with the document, "INSC. ESTADUAL:
                ' " with the registration, a dash, and city/state, with two spaces between parts.
                ' Only DS_CLIENTE is null-tested; the other columns are concatenated as they come.
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  " & "CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  " & "INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  " & "-  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value
                If Not IsDBNull(.Fields("DS_CONTATO").Value) Then txt_Contato.Text = .Fields("DS_CONTATO").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_STATUS_SITUACAO").Value) Then lbl_Status_Situacao.Text = .Fields("DS_STATUS_SITUACAO").Value
                ' When DS_VEICULO is NULL, the label keeps its earlier text and the brand, model
                ' and type parts below are appended to it.
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                If Not IsDBNull(.Fields("DS_TIPO_ATENDIMENTO").Value) Then lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then lbl_Obra.Text = .Fields("DS_OBRA").Value
                If Not IsDBNull(.Fields("DS_TERCEIRO").Value) Then lbl_Terceiro.Text = .Fields("DS_TERCEIRO").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR_INDICADOR").Value) Then lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_VENDEDOR_INDICADOR").Value
                ' The vehicle label grows in steps: DS_VEICULO, then " Marca: ", then one "
                ' Modelo: " part, then " Tipo: ". For example, vehicle "Truck", brand "B", model
                ' "M" and type "T" give "Truck Marca: B Modelo: M Tipo: T".
                If Not IsDBNull(.Fields("DS_MARCA_VEICULO").Value) Then lbl_Veiculo.Text = lbl_Veiculo.Text & " Marca: " & .Fields("DS_MARCA_VEICULO").Value
                ' DS_MODELO_VEICULO takes priority over DS_MARCA_MODELO_VEICULO, which is used
                ' only when the first is NULL, so at most one model part is appended.
                If Not IsDBNull(.Fields("DS_MODELO_VEICULO").Value) Then
                    lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MODELO_VEICULO").Value
                ElseIf Not IsDBNull(.Fields("DS_MARCA_MODELO_VEICULO").Value) Then
                    lbl_Veiculo.Text = lbl_Veiculo.Text & " Modelo: " & .Fields("DS_MARCA_MODELO_VEICULO").Value
                End If
                If Not IsDBNull(.Fields("DS_TIPO_MODELO_VEICULO").Value) Then lbl_Veiculo.Text = lbl_Veiculo.Text & " Tipo: " & .Fields("DS_TIPO_MODELO_VEICULO").Value
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                '-------> Carrega a Moeda do Cliente
                If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                    '-------> Carrega a Moeda
                    MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(.Fields("CD_MOEDA").Value, Me.Vl_Cotacao)
                    ' The rate stored with the order replaces the one given to CarregarMoeda. When
                    ' VL_COTACAO is not numeric, the rate from CarregarMoeda is kept.
                    If IsNumeric(.Fields("VL_COTACAO").Value) Then
                        MoedaCliente.Vl_Ultima_Cotacao = CDbl(.Fields("VL_COTACAO").Value)
                        Vl_Cotacao = CDbl(.Fields("VL_COTACAO").Value)
                    End If
                    ' The currency code and singular name are shown only when the order has a
                    ' CD_MOEDA; otherwise both controls keep their earlier text.
                    txt_Moeda.Text = MoedaCliente.Cd_Moeda
                    lbl_Moeda.Text = MoedaCliente.Ds_Moeda_Singular
                End If
                ' This comes after the client label is composed above, so the credit-limit text
                ' from Get_Limite_Credito_Extenso follows the client details. The limit is looked
                ' up by the client code in txt_Cliente.
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                ' A budget recorded on the order itself takes priority. Only when CD_ORCAMENTO is
                ' not numeric is TBL_ORCAMENTOS searched for a budget that points back to this
                ' order through CD_ORDEM_SERVICO.
                If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                    lbl_Orcamento.Text = "Ordem de Serviço Gerada Através do Orçamento Nr.: " & .Fields("CD_ORCAMENTO").Value
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Call System.Windows.Forms.Application.DoEvents()
                    ' Busca_Campo_Tabela receives the current method and form names, the column,
                    ' the table and a filter built from lbl_Cod. A result counts as found only
                    ' when it is numeric.
                    Dim Ds_Orcamento As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_ORCAMENTOS", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Ds_Orcamento) Then
                        lbl_Orcamento.Text = "Orçamento Vinculado Nr.: " & Ds_Orcamento
                    Else
                        ' Clearing the label here keeps a notice from a previously loaded order
                        ' from staying on screen.
                        lbl_Orcamento.Text = ""
                    End If
                End If

                ' The third-party entry lookup runs only when the order carries CD_NOTA_ENTRADA;
                ' otherwise lbl_Nota_Compra_Terceiros is not touched.
                If IsNumeric(.Fields("CD_NOTA_ENTRADA").Value) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Lançamento Vinculado."
                    Call System.Windows.Forms.Application.DoEvents()
                    Dim Ds_Documento As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DOCUMENTO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & .Fields("CD_NOTA_ENTRADA").Value, "", "")
                    If IsNumeric(Ds_Documento) Then
                        lbl_Nota_Compra_Terceiros.Text = "Entrada de Terceiros Nr.: " & Ds_Documento
                    Else
                        lbl_Nota_Compra_Terceiros.Text = ""
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Lançamento Vinculado."
                Call System.Windows.Forms.Application.DoEvents()
                ' TBL_NOTAS_EMITIDAS is searched twice: by CD_ORDEM_SERVICO for a return note, and
                ' below by CD_ORDEM_SERVICO_ENTRADA for an entry note. Both searches run for every
                ' order that reaches this point.
                Dim Ds_Documento_Saida As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DOCUMENTO", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
                If IsNumeric(Ds_Documento_Saida) Then
                    lbl_Nota_Devolucao_Outras.Text = "Devolução Nota Fiscal Nr.: " & Ds_Documento_Saida
                Else
                    lbl_Nota_Devolucao_Outras.Text = ""
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Lançamento Vinculado."
                Call System.Windows.Forms.Application.DoEvents()
                Dim Ds_Documento_Entrada As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DOCUMENTO", "TBL_NOTAS_EMITIDAS", "CD_ORDEM_SERVICO_ENTRADA = " & lbl_Cod.Text, "", "")
                If IsNumeric(Ds_Documento_Entrada) Then
                    lbl_Nota_Entrada_Outras.Text = "Entrada Nota Fiscal Nr.: " & Ds_Documento_Entrada
                Else
                    lbl_Nota_Entrada_Outras.Text = ""
                End If
                '-------> Muda Propriedades do Formulario
                Call Loading_Principal(False)
            End With
            '-------> Busca Carteira padrao caso exista
            Call Busca_Forma_Carteira_Padrao()
            ' When neither frm_Chamou nor frm_Nome equals "CHAMOU_CADASTRO", the active control's
            ' text is stored in txt_DescCampo. If either one matches, that step is skipped.
            If Not frm_Chamou = "CHAMOU_CADASTRO" And Not frm_Nome = "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' The follow-up helpers run only after every field and label is in place and the
            ' recordset block has ended. An exception in any of them skips the helpers after it
            ' and the final status text.
            Call Carrega_Totais_NF()

            Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            '-------> Controlando os Botoes
            Call Controla_Botoes(4)
            '-------> Carrega as configuraçőes do tipo de atendimento
            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                ' Service-type settings are loaded only when txt_Tipo_Atendimento holds a number,
                ' which is converted to Long.
                Call Carrega_Configuracoes_Tipo_Atendimento(CLng(txt_Tipo_Atendimento.Text))
            End If
            ' The tooltip for the seller balance on lbkSaldoVendedor is set up from the seller
            ' code in txt_Vendedor, with no numeric check first.
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)
            ' "Pronto." is shown only when every step reached here succeeded. The early returns
            ' above leave an "Aguarde..." message on the status bar.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The report appends the method name to the message and passes the form name. The load
            ' stops at the failing step without undoing what was already filled.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
