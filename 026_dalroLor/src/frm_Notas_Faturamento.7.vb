' Gravar validates the billing-invoice header typed into this form and then writes it to
' TBL_NOTAS_FATURAMENTO through the ADODB recordset TbNotaFaturamento. Most checks do not stop the
' save when they fail. They attach a message to a control through Provider_Erro on the shared
' frm_Principal.ErrorProvider, and Verifica_ErrorProvider tests them all together before anything
' is written. A few checks leave at once instead: the date-permission, fiscal-period and
' last-purchase checks. After Update, the launch code read back from the recordset drives a fixed
' chain of tax, payment and total recalculations. The method then copies that code into lbl_Cod
' and calls Localizar, so the form shows the saved row.
Imports System.Windows.Forms
Imports System.Windows.Forms.ErrorProvider
Imports ADODB
Imports dalroLor.frm_Principal
Imports Mivorio.Empresarial.BD.ConexaoBd
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum
Imports Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico
Imports Mivorio.Empresarial.Repositorio.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.Abstrato
Imports Mivorio.Empresarial.Servico.Faturamento
Imports Mivorio.Empresarial.Servico.PagamentoServico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Servico.ReportingServico
Imports Mivorio.Empresarial.Utilitarios.UtilitarioTexto

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "PROCEDUREST"

    ' Rotina para Gravar os Dados
    Private Sub Gravar(ByVal Comando As Byte)
        ' The whole save runs inside this Try. Any exception, including a CDbl or CInt on text
        ' that is not numeric, ends in the Catch at the bottom. There the pending recordset
        ' changes are cancelled and the message goes to Trata_Erros.
        Try
            ' The method does nothing when the save button is disabled, so callers other than the
            ' button get the same rule as a click.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Queues a TAB keystroke for the active window. The Application.DoEvents call below
            ' gives it a chance to be processed, so focus leaves the control being edited before
            ' the fields are read.
            SendKeys.Send("{TAB}")

            'Formata Campos
            Formata_Campos()

            ' Testa Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint and lets queued window messages run before the
            ' validation queries start.
            Application.DoEvents()

            ' A failed check does not return. It only marks the control, so one save attempt
            ' collects every problem. IsNumeric on empty text is False, so a blank code field is
            ' flagged here.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' The filial code is checked here, but the later CInt(ed_Filial.Text) in the
            ' fiscal-period check runs whether or not this check passed.
            If Not IsNumeric(ed_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Tipo_NFe.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo de NF-e é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Frete.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' IsDate on empty or malformed text is False, so the emission date must hold a
            ' parseable date.
            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Numero Série
            If Not IsNumeric(txt_SerieNF.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs even when the series failed the numeric check above, so txt_SerieNF can receive
            ' more than one message in the same attempt.
            If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Only index 1 of the marketplace combo makes the intermediary entity and payer codes
            ' mandatory. Any other index skips both checks. The same SelectedIndex is stored in
            ' X_INTERMEDIADOR_MARKETPLACE further down.
            If cmbIntermediadorMarketplace.SelectedIndex = 1 AndAlso txtEntidadeIntermediador.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeIntermediador,
                              "Código da Entidade Intermediadora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If cmbIntermediadorMarketplace.SelectedIndex = 1 AndAlso txtIntermediadorPagador.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtIntermediadorPagador,
                              "Código do Intermediador Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'VALIDANDO ITENS LIBERADOS PARA USO NA FORMA DE PGTO
            Call Verificar_Itens_Autorizados_Fr_Pgto()

            'VALIDANDO ITENS LIBERADOS PARA USO NA CARTEIRA
            Call Verificar_Itens_Autorizados_Carteira()


            ' Runs after the two authorisation checks above. It rejects a payment-method code that
            ' is not linked to the chosen carteira, and the message is attached to the payment
            ' field.
            If Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto,
                              "Código da Forma de Pagamento Não Vinculado à Carteira.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Verificando se o Lançamento Pode Ser Alterado
            If IsDate(txt_DtEmissao.Text) Then
                ' Verifica Permissão de Acesso a Lançamentos por Data
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    ' Returns without saving and without reaching the error summary. This method
                    ' shows no message of its own at this point.
                    Exit Sub
                End If
            End If

            ' Verificando Situação Período Contábil Fiscal
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtEmissao.Text) Then
                ' A True result from the fiscal-period check ends the save at once. If ed_Filial
                ' is not numeric, the CInt in the call throws, and the Catch reports the error
                ' instead.
                Exit Sub
            End If

            ' The discount is compared only when products plus services is above zero, and a
            ' discount equal to the total also fails. Example: products 100 and services 50 give
            ' 150. A discount of 150 is flagged, while 149.99 passes.
            If (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text) > 0) AndAlso
               CDbl(txt_VlDesconto.Text) >= CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto,
                              "Valor do Desconto não pode ser Maior que o Valor Total.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' With the exit date/time option on, empty or invalid exit fields are filled from the
            ' server clock rather than flagged. Argument 1 is used for the date field and 3 for
            ' the hour field.
            If X_Data_Hora_Saida_NF Then
                If Not IsDate(txt_DtSaida.Text) Then
                    txt_DtSaida.Text = CStr(Busca_DataHora_Servidor(1))
                End If

                If Not IsDate(txt_Hora_Saida.Text) Then
                    txt_Hora_Saida.Text = CStr(Busca_DataHora_Servidor(3))
                End If
            End If

            ' Comprovando Tipo NFe
            If Cod_Tipo_Empresa = 5 Then
                ' For company type 5, transporter and vehicle are required no matter the
                ' X_Transportador_Obrigatorio and X_Veiculo_Obrigatorio settings checked below.
                ' Both blocks can mark the same control.
                If Not IsNumeric(txt_Transportador.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Código do Transportador é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsNumeric(txt_Veiculo.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Código do Veículo é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Valida Transportador
            If X_Transportador_Obrigatorio Then
                If Not IsNumeric(txt_Transportador.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador,
                                  "Código do Transportador é Obrigatório de Acordo com as Configurações.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Valida Veículo
            If X_Veiculo_Obrigatorio Then
                If Not IsNumeric(txt_Veiculo.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo,
                                  "Código do Veículo é Obrigatório de Acordo com as Configurações.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Ente Governamental
            If VerificaConfiguracaoEntidadePublica() Then
                ' When the public-entity configuration is active, the operation type is required.
                ' Otherwise the control's error is cleared by passing an empty message, the same
                ' way other blocks here clear an error.
                If Not IsNumeric(txtTipoOperacao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código Tipo Operação é Obrigatório.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "", ErrorIconAlignment.MiddleLeft)
            End If


            ' Both fields must be numeric first because the series is concatenated into the WHERE
            ' clause and the NF-e type is compared with 3.
            If IsNumeric(txt_Tipo_NFe.Text) And IsNumeric(txt_SerieNF.Text) Then
                'Valida Série Contingência SCAN
                If txt_Tipo_NFe.Text = 3 Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Série Contingência SCAN."
                    Application.DoEvents()

                    ' For NF-e type 3, X_CONTINGENCIA_SCAN is read from the series row, and a
                    ' series without that flag is rejected.
                    If Not CBool(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Name, "X_CONTINGENCIA_SCAN",
                                                "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & txt_SerieNF.Text, "",
                                                "")) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF,
                                      "Código da Série da NF não pode ser Utilizada para Contingêcia SCAN.",
                                      ErrorIconAlignment.MiddleLeft)

                    End If
                End If
            End If

            'Verifica Percentual de Desconto Max
            If (Pr_Maximo_Desconto_Usuario > 0) AndAlso (Pr_Desconto > Pr_Maximo_Desconto_Usuario) Then
                ' Reached only when the user has a positive limit, so a limit of 0 disables this
                ' check. Example: a limit of 5 and a Pr_Desconto of 8 open the prompt. Answering
                ' No marks the discount field.
                If MsgBox(
                        "DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine &
                        vbNewLine & "DESEJA AUTORIZAR DESCONTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                        My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' The suffixed frm_Chamou value is set before the authorisation form opens.
                    ' X_Autorizou_Credito is read right after Centra_Pesquisa_Sem_Maximizar
                    ' returns to decide whether the error is set or cleared.
                    frm_Chamou = Name & "_Desconto_Maximo"

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto,
                                      "Percentual de Desconto Superior ao Permitido para o Usuário Atual.",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto,
                                  "Percentual de Desconto Superior ao Permitido para o Usuário Atual.",
                                  ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Verificando Exibição Pendência
            If IsNumeric(txt_Cliente.Text) Then
                ' Pending receivables are shown only when X_Exibir_Pendecia_Financeira is on. The
                ' filter limits them to this client's titles with a balance above zero.
                If X_Exibir_Pendecia_Financeira Then
                    Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                           txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0",
                                           True, True, "")
                End If

                ' Exige Ordem Compra
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()
                ' When the client row in TBL_ENTIDADES demands a purchase order, a blank order
                ' number is flagged. In every other case the error on that field is cleared, so a
                ' message left from an earlier attempt does not linger.
                If CBool(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Name, "X_EXIGE_ORDEM_COMPRA",
                                            "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra,
                                      "Número da Ordem de Compra é Obrigatório de Acordo com as Configurações.",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Bloqueia Faturamento para Cliente que Comprou Dias
            If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                ' TemVenda starts False and is handed to Bloqueia_Ultima_Venda_Entidade. It is
                ' read only when that call returns False.
                Dim TemVenda As Boolean = False

                ' A True result asks for authorisation, and a refusal leaves the method at once
                ' rather than at the error summary. A False result with TemVenda still False also
                ' leaves at once.
                If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, TemVenda) Then
                    frm_Chamou = Name & "_Compra_Vencida"

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.",
                                      ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    If Not TemVenda Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.",
                                      ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                End If
            End If

            ' Validando Faturamento por Pendencia
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' Get_Cliente_Bloqueado returning False marks the client as blocked for credit
                ' sales. A True result clears the client field's error.
                If Not Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente,
                                  "Faturamento Bloqueado para esse Cliente nas Vendas a Prazo.",
                                  ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Valida Inclusão NR_Ordem de Compra
            Verifica_Ordem_Compra()

            ' Verificando Entidade Lancamento
            If IsNumeric(lbl_Cod.Text) Then
                ' Runs only for an existing launch (lbl_Cod numeric), comparing against the row
                ' currently held in TbNotaFaturamento.
                Verifica_Entidade_Lancamento(TbNotaFaturamento, "CD_CLIENTE", txt_Cliente, Me)
            End If

            ' Valida Entidade Ativa
            If Not ClienteAtivo Then
                ' ClienteAtivo is a form-level value read as it stands here; this method does not
                ' set it.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica se Possui Algum Campo Provider Erro
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' This is the single gate for every non-fatal check above. If any control still
                ' carries a message, the user is warned and focus moves to a control with an
                ' error. Nothing is written to the database.
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' Armazenamento SIPROQUIM
            If Cod_Tipo_Empresa = 3 AndAlso lbl_Cod.Text <> "" Then
                ' SIPROQUIM storage runs only for company type 3, only for an already-saved
                ' launch, and only when the repository reports at least one item.
                If _repositorioFaturamento.QuantidadeItens(CInt(lbl_Cod.Text)) > 0 Then
                    ArmazenagemSiproquim()
                End If
            End If

            'ATOS GOVERNAMENTAIS
            If tipoEnteGovernamental > 0 And (txtTipoOperacao.Text = "2" Or txtTipoOperacao.Text = "3") And IsNumeric(lbl_Cod.Text) _
                AndAlso Busca_Count("TBL_NOTAS_REFERENCIADAS_GOVERNAMENTAL", $"CD_LANCAMENTO = {lbl_Cod.Text} AND DS_ORIGEM = 'FATURAMENTO'") < 1 Then
                ' This only warns. The save continues even when no referenced government document
                ' exists for operation types 2 and 3.
                MsgBox(" Para os lançamentos com o(s) Tipos de Op. Ente Público = 2 e 3 deverá referenciar o(s) documento(s) fiscal(is) anterior(ers) para transmitir esta nota fiscal." & vbNewLine &
                    "Detalhamento > Referenciar DF-e Ente Governamental", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' Gravando Registro
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Loading_Inicia is called with False as the write phase begins.
            Loading_Inicia(False)

            ' Receives the client code and the last classification before the header is written.
            ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            Dim Comando_Sql As String = ""

            ' State 1 means the recordset is open. It must be closed before it can be reopened
            ' with a different SELECT.
            If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.Close()

            ' An existing launch reselects its own row and resets X_IMPRIMIU_ROMANEIO to 0 with a
            ' separate command, so every edit clears that flag. A new launch selects CD_LANCAMENTO
            ' = 0 and uses the result only as the target of AddNew.
            If IsNumeric(lbl_Cod.Text) Then
                Comando_Sql = "SELECT * FROM TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_IMPRIMIU_ROMANEIO = 0 WHERE CD_LANCAMENTO = {lbl_Cod.Text}")
            Else
                Comando_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
            End If

            ' Opened with a dynamic cursor and pessimistic locking, so the row is locked while
            ' fields are assigned until Update or CancelUpdate.
            TbNotaFaturamento.Open(Comando_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            '### == LIMPA COMANDO_SQL
            Comando_Sql = String.Empty

            ' Verificando se Tem Lancamento
            If Not IsNumeric(lbl_Cod.Text) Then
                ' CD_USUARIO and CD_ORIGEM_DADOS are set only on insert, so later edits keep the
                ' creator. CD_USUARIOAT is rewritten on every save.
                TbNotaFaturamento.AddNew()

                ' Campos Usados Apenas na Inclusão
                TbNotaFaturamento.Fields("CD_USUARIO").Value = Codigo_Usuario

                TbNotaFaturamento.Fields("CD_ORIGEM_DADOS").Value = 0
            End If

            ' Campos Usados Para Alteração
            TbNotaFaturamento.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            ' The current launch status is stored as its integer value.
            TbNotaFaturamento.Fields("CD_STATUS").Value = CInt(_statusLancamento)
            TbNotaFaturamento.Fields("CD_EMPRESA").Value = Codigo_Empresa

            TbNotaFaturamento.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            TbNotaFaturamento.Fields("CD_FILIAL").Value = ed_Filial.Text
            TbNotaFaturamento.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            TbNotaFaturamento.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            TbNotaFaturamento.Fields("CD_SERIE_NF").Value = txt_SerieNF.Text

            ' Optional foreign keys follow one pattern: a numeric code is stored, and anything
            ' else becomes DBNull. Clearing the text box on an edit therefore clears the column.
            If IsNumeric(txt_Transportador.Text) Then
                TbNotaFaturamento.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                TbNotaFaturamento.Fields("CD_TRANSPORTADOR").Value = DBNull.Value
            End If

            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                TbNotaFaturamento.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = txt_Transportador_Redespacho.Text
            Else
                TbNotaFaturamento.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Veiculo.Text) Then
                TbNotaFaturamento.Fields("CD_VEICULO").Value = txt_Veiculo.Text
            Else
                TbNotaFaturamento.Fields("CD_VEICULO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Veiculo.Text) Then
                TbNotaFaturamento.Fields("CD_VEICULO").Value = txt_Veiculo.Text
            Else
                TbNotaFaturamento.Fields("CD_VEICULO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Moeda.Text) Then
                TbNotaFaturamento.Fields("CD_MOEDA").Value = txt_Moeda.Text
            Else
                TbNotaFaturamento.Fields("CD_MOEDA").Value = DBNull.Value
            End If

            If IsNumeric(txt_OBSSped.Text) Then
                TbNotaFaturamento.Fields("CD_MENSAGEM").Value = txt_OBSSped.Text
            Else
                TbNotaFaturamento.Fields("CD_MENSAGEM").Value = DBNull.Value
            End If

            If IsNumeric(txtEntidadeIntermediador.Text) Then
                TbNotaFaturamento.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = txtEntidadeIntermediador.Text
            Else
                TbNotaFaturamento.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = DBNull.Value
            End If


            If IsNumeric(txtIntermediadorPagador.Text) Then
                TbNotaFaturamento.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = txtIntermediadorPagador.Text
            Else
                TbNotaFaturamento.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = DBNull.Value
            End If

            If IsNumeric(txt_tomador_Frete.Text) Then
                TbNotaFaturamento.Fields("CD_TOMADOR_FRETE").Value = txt_tomador_Frete.Text
            Else
                TbNotaFaturamento.Fields("CD_TOMADOR_FRETE").Value = DBNull.Value
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                TbNotaFaturamento.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
            Else
                TbNotaFaturamento.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
            End If

            If IsNumeric(lbl_Convenio.Text) Then
                TbNotaFaturamento.Fields("CD_CONVENIO").Value = lbl_Convenio.Text
            Else
                TbNotaFaturamento.Fields("CD_CONVENIO").Value = DBNull.Value
            End If

            TbNotaFaturamento.Fields("CD_FRETE").Value = txt_Frete.Text
            TbNotaFaturamento.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
            ' Same pattern for the expected delivery date, using IsDate: a valid date is stored
            ' and anything else becomes DBNull.
            If IsDate(txtDtPrevisaoEntrega.Text) Then TbNotaFaturamento.Fields("DT_PREVISAO_ENTREGA").Value = txtDtPrevisaoEntrega.Text Else TbNotaFaturamento.Fields("DT_PREVISAO_ENTREGA").Value = DBNull.Value

            If IsDate(txt_Hora_Saida.Text) Then
                TbNotaFaturamento.Fields("HR_SAIDA").Value = txt_Hora_Saida.Text
            Else
                TbNotaFaturamento.Fields("HR_SAIDA").Value = DBNull.Value
            End If

            If IsDate(txt_DtSaida.Text) Then
                TbNotaFaturamento.Fields("DT_SAIDA").Value = txt_DtSaida.Text
            Else
                TbNotaFaturamento.Fields("DT_SAIDA").Value = DBNull.Value
            End If

            ' CDbl throws on text that is not numeric, and the Catch then cancels the pending
            ' changes.
            TbNotaFaturamento.Fields("VL_FRETE_FOB").Value = CDbl(txt_VlFrete_FOB.Text)

            TbNotaFaturamento.Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
            TbNotaFaturamento.Fields("PR_DESCONTO_FINANCEIRO").Value = CDbl(txt_PrDesconto_Financeiro.Text)

            If (IsNumeric(txtCidade.Text)) Then
                TbNotaFaturamento.Fields("CD_MUNICIPIO_SERVICO").Value = txtCidade.Text
            Else
                TbNotaFaturamento.Fields("CD_MUNICIPIO_SERVICO").Value = DBNull.Value
            End If

            ' If() mixes a String and DBNull, so the value is typed as Object. Non-empty text is
            ' stored as typed, and empty text becomes NULL.
            TbNotaFaturamento.Fields("CD_INTERMEDIARIO_SERVICO").Value = If(txt_IntermediarioServico.Text <> "",
                txt_IntermediarioServico.Text, DBNull.Value)

            If (IsNumeric(txtTipoOperacao.Text)) Then
                TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = txtTipoOperacao.Text
            Else
                TbNotaFaturamento.Fields("NR_TIPO_OPERACAO_PUBLICO").Value = DBNull.Value
            End If

            ' The productive unit is assigned only when the control is enabled and not empty.
            ' Otherwise the column is not touched, so an edit keeps its stored value.
            If txtUnidadeProdutiva.Enabled AndAlso Not String.IsNullOrEmpty(txtUnidadeProdutiva.Text) Then
                TbNotaFaturamento.Fields("CD_UNIDADE_PRODUTIVA").Value = CDbl(txtUnidadeProdutiva.Text)
            End If

            If txt_SerieNF.Text <> "" Then

                ' CD_SINTEGRA is copied from the series when the service finds one. When it
                ' returns Nothing, the column is left as it was.
                Dim serie = _buscaFaturamentoServico.ObterCodigoSintegraSerieNota(CInt(txt_SerieNF.Text))
                If serie IsNot Nothing Then
                    TbNotaFaturamento.Fields("CD_SINTEGRA").Value = serie.CodigoSintegra
                End If

            End If

            If txt_DtCompetencia.Text <> "" Then

                ' The competence text is prefixed with 01/ so Convert.ToDateTime, under the
                ' current culture, parses it as day 1 of the entered period. An empty field leaves
                ' the column unchanged.
                TbNotaFaturamento.Fields("DT_COMPETENCIA").Value = Convert.ToDateTime($"01/{txt_DtCompetencia.Text}")

            End If

            TbNotaFaturamento.Fields("CD_ULTIMA_CLASSIFICACAO").Value = If(txtUltimaClassificacao.Text <> "",
               txtUltimaClassificacao.Text, DBNull.Value)

            TbNotaFaturamento.Fields("CD_OBRA").Value = If(txtObra.Text <> "",
               txtObra.Text, DBNull.Value)

            ' Digitação Retroativa
            If X_Digitacao_Retroativa Then
                ' In retroactive mode the document number and NF-e key are written only when
                ' numeric. Non-numeric text leaves the stored values unchanged instead of clearing
                ' them.
                If IsNumeric(ed_Documento.Text) Then
                    TbNotaFaturamento.Fields("NR_DOCUMENTO").Value = ed_Documento.Text
                End If

                If IsNumeric(ed_NFE.Text) Then
                    TbNotaFaturamento.Fields("NR_CHAVE_NFE").Value = ed_NFE.Text
                End If
            End If

            ' Free-text fields are trimmed only for the emptiness test. Non-blank text is stored
            ' untrimmed, and blank text becomes NULL.
            If Trim(txt_Especie.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_ESPECIE").Value = txt_Especie.Text
            Else
                TbNotaFaturamento.Fields("DS_ESPECIE").Value = DBNull.Value
            End If

            If Trim(txt_Marca.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_MARCA").Value = txt_Marca.Text
            Else
                TbNotaFaturamento.Fields("DS_MARCA").Value = DBNull.Value
            End If

            If Trim(txt_Lacres.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_LACRES").Value = txt_Lacres.Text
            Else
                TbNotaFaturamento.Fields("DS_LACRES").Value = DBNull.Value
            End If

            If Trim(txt_NrOrdemCompra.Text) <> "" Then
                TbNotaFaturamento.Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
            Else
                TbNotaFaturamento.Fields("NR_ORDEM_COMPRA").Value = DBNull.Value
            End If

            If Trim(txt_CdOrdemServico.Text) <> "" Then
                TbNotaFaturamento.Fields("CD_ORDEM_SERVICO").Value = txt_CdOrdemServico.Text
            Else
                TbNotaFaturamento.Fields("CD_ORDEM_SERVICO").Value = DBNull.Value
            End If

            ' Exportação
            If Trim(txt_Local_Embarque.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value = txt_Local_Embarque.Text
            Else
                TbNotaFaturamento.Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value = DBNull.Value
            End If

            If Trim(txt_UF_Embarque.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_UF_EMBARQUE_EXPORTACAO").Value = txt_UF_Embarque.Text
            Else
                TbNotaFaturamento.Fields("DS_UF_EMBARQUE_EXPORTACAO").Value = DBNull.Value
            End If

            If Trim(txt_NrVolumes.Text) <> "" Then
                TbNotaFaturamento.Fields("DS_NUMERACAO_VOLUMES").Value = txt_NrVolumes.Text
            Else
                TbNotaFaturamento.Fields("DS_NUMERACAO_VOLUMES").Value = DBNull.Value
            End If

            If Trim(txt_NrOrdemCarregamento.Text) <> "" Then
                TbNotaFaturamento.Fields("NR_ORDEM_CARREGAMENTO").Value = txt_NrOrdemCarregamento.Text
            Else
                TbNotaFaturamento.Fields("NR_ORDEM_CARREGAMENTO").Value = DBNull.Value
            End If

            ' Only the first character of each combo's text is stored. Empty combo text makes
            ' Substring throw, which ends in the Catch.
            TbNotaFaturamento.Fields("NR_DESTINO_OPERACAO").Value = cmb_Nr_Destino_Operacao.Text.Substring(0, 1)
            TbNotaFaturamento.Fields("NR_IND_PRES").Value = cmb_Nr_Ind_Pres.Text.Substring(0, 1)
            TbNotaFaturamento.Fields("X_INTERMEDIADOR_MARKETPLACE").Value = cmbIntermediadorMarketplace.SelectedIndex


            TbNotaFaturamento.Fields("NR_TIPO_NFE").Value = txt_Tipo_NFe.Text
            TbNotaFaturamento.Fields("DS_OBS").Value = RemoverAcentos(txt_OBS.Text, "-"c, ":"c)


            ' Ent Governamental
            If IsNumeric(txt_TabelaContabil.Text) Then
                TbNotaFaturamento.Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
            Else
                TbNotaFaturamento.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
            End If

            ' A non-numeric delivery-address item is not assigned, unlike the pickup address
            ' below, which is set to DBNull. An edit therefore keeps the previous delivery item.
            If IsNumeric(txtEnderecoEntrega.Text) Then
                TbNotaFaturamento.Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = txtEnderecoEntrega.Text
            End If

            If IsNumeric(txtLocalRetirada.Text) Then
                TbNotaFaturamento.Fields("NR_ITEM_ENDERECO_RETIRADA_NF").Value = txtLocalRetirada.Text
            Else
                TbNotaFaturamento.Fields("NR_ITEM_ENDERECO_RETIRADA_NF").Value = DBNull.Value
            End If

            'tem de carregar com os valores originais para gravar pois essa variável irá mudar após cálculo de impostos
            If X_Alterou_Valores Then
                ' When X_Alterou_Valores is False, none of these freight, insurance, discount,
                ' quantity or weight columns are written, and their stored values stay.
                TbNotaFaturamento.Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
                TbNotaFaturamento.Fields("VL_SEGURO").Value = CDbl(txt_VlSeguro.Text)
                TbNotaFaturamento.Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                TbNotaFaturamento.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                TbNotaFaturamento.Fields("NR_QUANTIDADE").Value = CDbl(txt_QtdeVolumes.Text)
                TbNotaFaturamento.Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
                TbNotaFaturamento.Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
            End If

            If IsNumeric(txt_Tabela_Preco.Text) Then
                TbNotaFaturamento.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
            Else
                TbNotaFaturamento.Fields("CD_TABELA_PRECO").Value = DBNull.Value
            End If


            ' The combo's authorisation choice is kept only when ValidaAutorizacaoFaturamento
            ' accepts the series. Otherwise 0 is forced.
            If ValidaAutorizacaoFaturamento(txt_SerieNF.Text) Then
                TbNotaFaturamento.Fields("X_FATURAMENTO_AUTORIZADO").Value = cmb_Aut_Fat.SelectedIndex
            Else
                TbNotaFaturamento.Fields("X_FATURAMENTO_AUTORIZADO").Value = 0
            End If


            TbNotaFaturamento.Fields("X_DISPENSADO_LICITACAO").Value = cmbDispensadoLicicacao.SelectedIndex

            ' Armazenando Inscrição ST Filial
            frm_Principal.st_Status.Text = "Aguarde.. Pesquisando se Filial Possui Inscrição ST."
            Application.DoEvents()
            ' NR_IE_ST is refreshed on every save from the client, company and filial, so a change
            ' to any of them updates it.
            TbNotaFaturamento.Fields("NR_IE_ST").Value = Get_IE_ST_Entidade(txt_Cliente.Text, Codigo_Empresa _
                    , ed_Filial.Text, Me)

            ' The update timestamp comes from the server clock (argument 4), not the workstation.
            TbNotaFaturamento.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            ' Commits the row and releases the pessimistic lock. Every later step reads
            ' CD_LANCAMENTO back from the recordset, which for a new row is the code assigned on
            ' insert.
            TbNotaFaturamento.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            'VERIFICAR REGRA
            Verifica_Regra_Impostos(Me, TbNotaFaturamento.Fields("CD_LANCAMENTO").Value, 1)

            ' The post-save chain runs in order: tax-rule check, service tax base, automatic
            ' payment, delivery address, FCP recalculation, header totals and tax recalculation.
            ' Each step uses the saved CD_LANCAMENTO, with LongValue falling back to 0.
            Dim lancamentoImpostoServico As New LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)

            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0))

            ' Gerando Pagamento Automatico
            If txt_Codigo.Text <> "" Then
                ' Automatic payment depends on txt_Codigo. For a new launch, txt_Codigo is filled
                ' from lbl_Cod only further down, after this check.
                GerarPagamentoAutomaticamente(True, False)
            End If

            ' The If() picks either 0 or the client text, so an empty client passes 0 to the
            ' delivery-address display.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            RecalcularFcpItensNota(LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0).ToString, txt_Cliente.Text, True)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0).ToString, txt_Cliente.Text)

            _notaFiscalVendaServico.RecalcularImpostos(CType(LongValue(TbNotaFaturamento.Fields("CD_LANCAMENTO"), 0), Integer))

            ' Only a new launch reaches here with a non-numeric lbl_Cod. The code assigned on
            ' insert is copied into both lbl_Cod and txt_Codigo.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Item Incluso Pegando CODE Atribuído.
                lbl_Cod.Text = TbNotaFaturamento.Fields("CD_LANCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Posicionando Devido Item Alterado/Incluso
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            ' Localizar uses Codigo_Pesquisado, set just above, to reload the form from the row
            ' just saved.
            Localizar()

            ' Resets the delivery-address item so it is not carried into the next launch.
            Nr_Item_Endereco_Entrega_NF = 0

            ' For company type 3, the transporter is validated against the SIPROQUIM outbound note
            ' type only when a transporter code was entered.
            If Cod_Tipo_Empresa = 3 Then
                If txt_Transportador.Text <> "" Then
                    ValidarTransportador(lbl_Cod.Text, txt_Cliente.Text, Me.Name, Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota.Saida)
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Runs only when the recordset is open, and discards a pending AddNew or field edits
            ' so no half-filled row is committed.
            If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try
    End Sub

#End Region

End Class
