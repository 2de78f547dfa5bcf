' Loads one service order, chosen by the code in Codigo_Pesquisado, from the SEL_ORDEM_SERVICO
' view into the form's controls, then refreshes everything that depends on that record. The order
' is read through the shared ADODB recordset TbOrdem_Servico, which is left open after the load.
' The loaded values flow onward into several places: a tax grid service, the payment description,
' the currency and quotation state, the linked budget label and the client line. Once the controls
' are filled, totals, discount checks, button state and service-type settings are recomputed from
' them, so those calls must come after the fields are populated.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports MRG.Controls.UI
Imports nMivorio.Faturamento.Nfe
Imports dalroLor.frm_Ordem_Servico_Situacao_Desconto_Acrescimo
Imports dalroLor.Financeiro.Moedas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Constantes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Servicos
Imports Mivorio.Empresarial.Interfaces
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Repositorios
Imports Mivorio.Empresarial.Repositorio.Interface
Imports Mivorio.Empresarial.UI.Interfaces
Imports Mivorio.SuporteOnline

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns quietly when no code is pending; any exception is routed to Trata_Erros, which
    ''' leaves the status bar on its last "Aguarde..." text, because "Pronto." is only set on the
    ''' success path.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means nothing was selected, so the form is left untouched.
            If Codigo_Pesquisado = 0 Then
                Return
            End If

            Call Type_Cast(Me)

            ' The tax grid is rebuilt from the searched code before that code is cleared below.
            ' This is why it is created ahead of the query.
            _gradeTributariaServico = New GradeTributariaServico(RepositorioBaseEmpresarial.ObterInstancia(), OrigemPagamento.OrdemServico, CInt(Codigo_Pesquisado))

            If TbOrdem_Servico Is Nothing Then Return

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbOrdem_Servico
                ' A State of 1 is ADO's open state. An open recordset must be closed before Open
                ' can be called on it again.
                If .State = 1 Then .Close()

                Call Loading_Principal(True)

                Dim SQL As String = "SELECT * FROM SEL_ORDEM_SERVICO WHERE (CD_ORDEM = " & (Codigo_Pesquisado) & ")"
                ' A dynamic cursor with pessimistic locking lets the same recordset be edited and
                ' saved later, with rows locked while they are being edited.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the code makes a later call return at the zero check until a new code
                ' is assigned.
                Codigo_Pesquisado = Nothing
                SQL = String.Empty

                ' This treats both 0 and ADO's -1 (count not known) as "no record", and ends the
                ' loading state without filling any control.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Return
                End If

                ' Each numeric column is copied only when it holds a number. A null or non-numeric
                ' value leaves the control with whatever text it already had, rather than blanking
                ' it.
                If IsNumeric(.Fields("CD_ORDEM").Value) Then txt_Codigo.Text = .Fields("CD_ORDEM").Value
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

                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                If IsNumeric(.Fields("VL_FRETE_FOB").Value) Then txtValorFreteFOB.Text = .Fields("VL_FRETE_FOB").Value

                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_STATUS_SITUACAO").Value) Then txt_Status_Situacao.Text = .Fields("CD_STATUS_SITUACAO").Value
                If IsNumeric(.Fields("CD_TERCEIRO").Value) Then txt_Terceiro.Text = .Fields("CD_TERCEIRO").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("NR_BLOCO_OS").Value) Then txt_NrBloco.Text = .Fields("NR_BLOCO_OS").Value
                If IsNumeric(.Fields("NR_QUILOMETRAGEM").Value) Then txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                If IsNumeric(.Fields("CD_TIPO_ATENDIMENTO").Value) Then txt_Tipo_Atendimento.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value

                ' Text columns are guarded only against database nulls. Any non-null value,
                ' including an empty string, overwrites the control.
                If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then txt_NrTelefone.Text = .Fields("NR_TELEFONE").Value
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then txt_NrSerie.Text = .Fields("NR_SERIE").Value
                If Not IsDBNull(.Fields("NR_PLACA").Value) Then txt_NrPlaca.Text = .Fields("NR_PLACA").Value
                If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then txt_NrRenavam.Text = .Fields("NR_RENAVAM").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("NR_DOCUMENTO_ENTRADA").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO_ENTRADA").Value
                If Not IsDBNull(.Fields("NR_DOCUMENTO_DEVOLUCAO").Value) Then txt_Documento_Devolucao.Text = .Fields("NR_DOCUMENTO_DEVOLUCAO").Value
                If Not IsDBNull(.Fields("DS_OBS_INTERNA").Value) Then txt_Observacoes_Internas.Text = .Fields("DS_OBS_INTERNA").Value
                If Not IsDBNull(.Fields("DS_OBS_TRANSPORTE").Value) Then txt_Observacoes_Transporte.Text = .Fields("DS_OBS_TRANSPORTE").Value

                ' Date columns are copied only when they parse as dates, with the same rule of
                ' leaving the control as it was otherwise.
                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_GARANTIA").Value) Then txt_DtGarantia.Text = .Fields("DT_GARANTIA").Value
                If IsDate(.Fields("DT_ENTREGA").Value) Then txt_DtEntrega.Text = .Fields("DT_ENTREGA").Value
                ' Times are shown on a 24-hour clock with seconds; for example, a stored 2:05:09
                ' PM becomes "14:05:09".
                If IsDate(.Fields("HR_ENTREGA").Value) Then txt_HrEntrega.Text = Format(CDate(.Fields("HR_ENTREGA").Value), "HH:mm:ss")
                If IsDate(.Fields("HR_INICIO").Value) Then txt_Hora_Inicio.Text = Format(.Fields("HR_INICIO").Value, "HH:mm:ss")
                If IsDate(.Fields("HR_CHEGADA").Value) Then txt_HrChegada.Text = Format(.Fields("HR_CHEGADA").Value, "HH:mm:ss")
                If IsDate(.Fields("HR_SAIDA").Value) Then txt_HrSaida.Text = Format(.Fields("HR_SAIDA").Value, "HH:mm:ss")

                ' Unlike its neighbours, X_ENVIAR is not guarded. Its value must convert to an
                ' integer that is a valid index into cmb_Enviar's items.
                cmb_Enviar.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR").Value)

                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_AUTORIZACAO_CREDITO").Value) Then lbl_DtAutorizacao_Credito.Text = .Fields("DT_AUTORIZACAO_CREDITO").Value

                If Not IsDBNull(.Fields("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value

                ' The CD_ORIGEM_DADOS value of the record is passed on to fill the
                ' extra-information part of the form.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' This relies on txt_Codigo having been filled from CD_ORDEM above. It has to stay
                ' after that assignment, or the payments of the wrong order would be described.
                Dim pagamentoLancamento As New PagamentoLancamentoServico(OrigemPagamento.OrdemServico,
                                                                          TipoPagamento.Receber,
                                                                          txt_Codigo.Text)
                ' The label joins the stored payment-form description, a space, and the
                ' descriptions of every payment entry recorded for this order.
                lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value & " " & pagamentoLancamento.ObterDescricoesTodosPagamentos

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then lbl_Usuario_Autorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_MODELO").Value) Then lbl_Modelo.Text = .Fields("DS_MODELO").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then lbl_Marca.Text = .Fields("DS_MARCA").Value
                If Not IsDBNull(.Fields("DS_EQUIPAMENTO").Value) Then lbl_Equipamento.Text = .Fields("DS_EQUIPAMENTO").Value

                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then txt_Cliente_Digitado.Text = .Fields("DS_CLIENTE").Value

                ' The client line is assembled as name, CNPJ, state registration and city/UF.
                ' Lines further down append to it, so this assignment must come first.
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value

                If Not IsDBNull(.Fields("DS_CONTATO").Value) Then txt_Contato.Text = .Fields("DS_CONTATO").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_STATUS_SITUACAO").Value) Then lbl_Status_Situacao.Text = .Fields("DS_STATUS_SITUACAO").Value
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                If Not IsDBNull(.Fields("DS_TIPO_ATENDIMENTO").Value) Then lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then lbl_Obra.Text = .Fields("DS_OBRA").Value
                If Not IsDBNull(.Fields("DS_TERCEIRO").Value) Then lbl_Terceiro.Text = .Fields("DS_TERCEIRO").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR_INDICADOR").Value) Then lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_VENDEDOR_INDICADOR").Value
                If Not IsDBNull(.Fields("CD_PRAZO_ENTREGA").Value) Then txt_PrEntrega.Text = .Fields("CD_PRAZO_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) Then lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value

                ' The credit-limit text for the client code is appended to the client line built
                ' just above.
                lbl_Cliente.Text &= Get_Limite_Credito_Extenso(txt_Cliente.Text)

                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value

                ' Unlike the blocks above, these fields are always overwritten. A null becomes 0
                ' for numeric fields and "" for text fields, so no value from a previous record
                ' survives.
                txt_Nr_Atracacao.Text = If(IsDBNull(.Fields("NR_ATRACACAO").Value), 0, .Fields("NR_ATRACACAO").Value)
                txt_Berco.Text = If(IsDBNull(.Fields("NR_BERCO").Value), 0, .Fields("NR_BERCO").Value)
                txt_Pais_De_Orgiem.Text = If(IsDBNull(.Fields("CD_PAIS_ORIGEM").Value), "", .Fields("CD_PAIS_ORIGEM").Value)
                lbl_Pais_De_Orgiem.Text = If(IsDBNull(.Fields("DS_PAIS_ORIGEM").Value), "", .Fields("DS_PAIS_ORIGEM").Value)
                txt_Porto_De_Origem.Text = If(IsDBNull(.Fields("DS_PORTO_ORIGEM").Value), "", .Fields("DS_PORTO_ORIGEM").Value)
                txt_Pais_De_Destino.Text = If(IsDBNull(.Fields("CD_PAIS_DESTINO").Value), "", .Fields("CD_PAIS_DESTINO").Value)
                lbl_Pais_De_Destino.Text = If(IsDBNull(.Fields("DS_PAIS_DESTINO").Value), "", .Fields("DS_PAIS_DESTINO").Value)
                txt_Porto_De_Destino.Text = If(IsDBNull(.Fields("DS_PORTO_DESTINO").Value), "", .Fields("DS_PORTO_DESTINO").Value)

                txt_LOA.Text = If(IsDBNull(.Fields("VL_LOA").Value), "", .Fields("VL_LOA").Value)
                txt_IMO.Text = If(IsDBNull(.Fields("NR_IMO").Value), 0, .Fields("NR_IMO").Value)
                txt_Nacionalidade.Text = If(IsDBNull(.Fields("DS_NACIONALIDADE").Value), "", .Fields("DS_NACIONALIDADE").Value)
                txt_Navegacao.Text = If(IsDBNull(.Fields("DS_NAVEGACAO").Value), "", .Fields("DS_NAVEGACAO").Value)

                txt_Tipo_De_Carga.Text = If(IsDBNull(.Fields("DS_TIPO_CARGA").Value), "", .Fields("DS_TIPO_CARGA").Value)
                txt_Material_Da_Carga.Text = If(IsDBNull(.Fields("DS_MATERIAL_CARGA").Value), "", .Fields("DS_MATERIAL_CARGA").Value)
                txt_Carregado.Text = If(IsDBNull(.Fields("VL_CARREGADO").Value), "", .Fields("VL_CARREGADO").Value)
                txt_Descarregado.Text = If(IsDBNull(.Fields("VL_DESCARREGADO").Value), "", .Fields("VL_DESCARREGADO").Value)
                txt_Armador.Text = If(IsDBNull(.Fields("DS_ARMADOR").Value), "", .Fields("DS_ARMADOR").Value)

                txt_Pais_Origem_Carga.Text = If(IsDBNull(.Fields("CD_PAIS_ORIGEM_CARGA").Value), "", .Fields("CD_PAIS_ORIGEM_CARGA").Value)
                lbl_Pais_Origem_Carga.Text = If(IsDBNull(.Fields("DS_PAIS_ORIGEM_CARGA").Value), "", .Fields("DS_PAIS_ORIGEM_CARGA").Value)
                txt_Porto_Origem_Carga.Text = If(IsDBNull(.Fields("DS_PORTO_ORIGEM_CARGA").Value), "", .Fields("DS_PORTO_ORIGEM_CARGA").Value)

                txt_Pais_Destino_Carga.Text = If(IsDBNull(.Fields("CD_PAIS_DESTINO_CARGA").Value), "", .Fields("CD_PAIS_DESTINO_CARGA").Value)
                lbl_Pais_Destino_Carga.Text = If(IsDBNull(.Fields("DS_PAIS_DESTINO_CARGA").Value), "", .Fields("DS_PAIS_DESTINO_CARGA").Value)
                txt_Porto_Destino_Carga.Text = If(IsDBNull(.Fields("DS_PORTO_DESTINO_CARGA").Value), "", .Fields("DS_PORTO_DESTINO_CARGA").Value)

                txtUltimaClassificacao.Text = If(IsDBNull(.Fields("CD_ULTIMA_CLASSIFICACAO").Value), "", .Fields("CD_ULTIMA_CLASSIFICACAO").Value)
                ' When a last classification code exists, its description is looked up and
                ' appended to the client line. For example, a matching description "Ouro" adds " -
                ' Ouro". If no classification matches, FirstOrDefault yields Nothing and only " -
                ' " is added.
                If Not String.IsNullOrEmpty(txtUltimaClassificacao.Text) Then
                    lbl_Cliente.Text &= String.Format(
                        " - {0}",
                        _entidadeRepositorio.
                            ObterMultiplasClassificacoes().
                            Where(Function(x) x.CodigoClassificacao = txtUltimaClassificacao.Text).
                            Select(Function(y) y.DescricaoClassificacao).
                            FirstOrDefault)
                End If

                ' Currency state is changed only when the record has a currency code. Otherwise
                ' MoedaCliente, Vl_Cotacao and the currency controls keep their previous values.
                If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                    MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(.Fields("CD_MOEDA").Value, .Fields("VL_COTACAO").Value)
                    ' A zero quotation is stored as 1, so the rate is never zero. For example, 0
                    ' becomes 1, while 5.25 stays 5.25.
                    Vl_Cotacao = If(CDbl(.Fields("VL_COTACAO").Value) = 0, 1, CDbl(.Fields("VL_COTACAO").Value))
                    txt_Moeda.Text = MoedaCliente.Cd_Moeda
                    lbl_Moeda.Text = MoedaCliente.Ds_Moeda_Singular
                End If

                ' A numeric CD_ORCAMENTO means the order was generated from that budget. Otherwise
                ' TBL_ORCAMENTOS is searched for a budget pointing back to this order.
                If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                    Me.lbl_Orcamento.Text = "Ordem de Serviço Gerada Através do Orçamento Nr.: " & .Fields("CD_ORCAMENTO").Value
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Application.DoEvents()

                    Dim Codigo As String
                    ' The filter is built from the loaded order code. For example, lbl_Cod "152"
                    ' gives "CD_ORDEM_SERVICO = 152", and only a numeric result is shown as a
                    ' linked budget.
                    Codigo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ORCAMENTO", "TBL_ORCAMENTOS", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Codigo) Then
                        Me.lbl_Orcamento.Text = "Orçamento Vinculado Nr.: " & Codigo
                    Else
                        Me.lbl_Orcamento.Text = ""
                    End If
                End If

                Call Loading_Principal(False)
            End With

            ' Both caller markers must differ from "CHAMOU_CADASTRO" before the focused control's
            ' text is remembered in txt_DescCampo.
            If Frm_Chamou <> "CHAMOU_CADASTRO" And Frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The follow-up steps below read the controls just filled, so they run only after the
            ' recordset block has completed.
            BuscaConfiguracaoPorSituacao()

            Call Carrega_Totais_NF()
            Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            ' The argument 4 selects the button state used once a record has been loaded.
            Call Controla_Botoes(4)
            ' Service-type settings are applied only when the record supplied a numeric service
            ' type.
            If IsNumeric(txt_Tipo_Atendimento.Text) Then Call Carrega_Configuracoes_Tipo_Atendimento(txt_Tipo_Atendimento.Text)

            ' The salesperson's flex balance is shown on the label and its tooltip, using the
            ' salesperson code loaded above.
            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error message is combined with this method's name and the form name before being
            ' handed to the shared error handler.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
