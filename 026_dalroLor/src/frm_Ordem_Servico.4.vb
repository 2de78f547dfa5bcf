' Saves a service order from the form's controls into the TBL_ORDEM_SERVICO recordset. The save
' first runs field checks, credit checks and client checks, which mostly record problems on the
' shared ErrorProvider instead of stopping at once. The pending errors are then checked in a
' single pass, and the save aborts if any remain. Only after that does it open or reuse the
' TbOrdem_Servico recordset, add a row for a new order or edit the current one, fill the columns,
' and call Update. Afterwards it copies the key into the form, refreshes foreign-currency items,
' reloads the order through Localizar, rebuilds payments and writes the hash record.
#Region "Imports"

Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports CrystalDecisions.Shared
Imports MRG.Controls.UI
Imports dalroLor.Mivorio.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Framework.Entidades
Imports SourceGrid
Imports Mivorio.Empresarial.Design.ViewModels
Imports Microsoft.Web.WebView2.WinForms

#End Region

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Sub's e Functions"

    ''' <summary>
    ''' The save button acts as the gate for this method: when the button is disabled, the method
    ''' returns without doing anything, so every path that calls it obeys the same rule.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' Sends a Tab keystroke so focus leaves the control being edited, which lets that
            ' control's leave and validation handlers run before its value is read below.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the checks run, because the checks can
            ' take a while.
            System.Windows.Forms.Application.DoEvents()

            ' These presence checks only flag the control on the ErrorProvider and then continue,
            ' so the user sees every missing field at once when the errors are checked further
            ' down.
            If Not IsNumeric(ed_Status.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEntrega.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            Verificar_Itens_Autorizados_Fr_Pgto()

            Verificar_Itens_Autorizados_Carteira()

            ' The allowed-days check needs a real date, so it runs only when the emission date
            ' parses; if the check fails, the save stops at once with no ErrorProvider entry.
            If IsDate(txt_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Limite de Crédito."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_Cliente.Text) Then
                ' When the client is over the credit limit, the user can ask for an authorization.
                ' The authorization form is told which form called it through frm_Chamou, and
                ' X_Autorizou_Credito is read right after the call, so the save depends on that
                ' flag already holding the result. Answering No, or being refused, ends the save.
                If Not Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_ORDEM_SERVICO", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.ORDEM_SERVICO, lbl_Cod.Text, txt_Status_Situacao.Text) Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        frm_Chamou = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If

            If IsNumeric(txt_Cliente.Text) Then
                If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                    Dim Libera As Boolean = False
                    ' Libera is filled by the call. A True result means the client's last sale is
                    ' past the allowed days and needs an authorization, flagged with the
                    ' _Compra_Vencida suffix so the authorization form knows the reason. A False
                    ' result still blocks the sale unless Libera came back True. The sale
                    ' therefore goes ahead only in two cases: the call returns False with Libera
                    ' True, or it returns True and the authorization is granted.
                    If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, Libera) Then
                        frm_Chamou = Me.Name & "_Compra_Vencida"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        Else
                            ' Passing an empty message clears any earlier error on txt_Cliente, so
                            ' a retry after authorization is not blocked by a stale error.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        If Not Libera Then 'Se não estiver Liberado, passa por essa validação.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False result from Get_Cliente_Bloqueado flags the client for credit sales; a
                ' True result clears the flag. The save only stops later, when pending errors are
                ' checked.
                If Not Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Ordem de Serviço Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsNumeric(txt_Cliente.Text) Then
                If X_Exibir_Pendecia_Financeira Then
                    ' The client code is put into the filter text only after the IsNumeric check
                    ' above. The filter keeps titles that still have an open balance, with
                    ' VL_SALDO above 0.
                    Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                End If
            End If

            If X_Cliente_Obrigatorio Then
                If Not IsNumeric(txt_Cliente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsNumeric(lbl_Cod.Text) Then
                ' This check runs only for an order that already exists, which is when lbl_Cod
                ' holds a number. It is checked against the CD_CLIENTE stored in the recordset.
                Verifica_Entidade_Lancamento(TbOrdem_Servico, "CD_CLIENTE", txt_Cliente, Me)
            End If

            If Not ClienteAtivo Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente Inativo.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This is the single point where all ErrorProvider entries set above are checked. If
            ' any are pending, the user is warned, focus moves to the first flagged control, and
            ' nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Dim SQL As String = ""

            'caso não esteja em modo de edição, é uma nova inclusão.
            With TbOrdem_Servico
                ' A closed recordset is opened with CD_ORDEM = 0 so that it is ready for AddNew. A
                ' dynamic cursor and pessimistic locking let the new row be updated in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then 'Está aberta, mas está sendo chamada uma nova inclusão!
                    .Close()
                    SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If


                ' AddNew happens only for a new order. CD_USUARIO and CD_ORIGEM_DADOS are
                ' therefore set once at creation, while CD_USUARIOAT is rewritten on every regular
                ' save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0 'Ordem de Servico'-'Sistema
                End If


                ' With status 2, only the transport notes change, plus DT_ATUALIZACAO below. Every
                ' other column keeps its stored value, or stays empty for a new row.
                If ed_Status.Text = "2" Then 'Só atualiza as Observações de Transporte quando a Status é 2, indicando que é um comando de Transporte.

                    If Trim(txt_Observacoes_Transporte.Text) <> "" Then
                        .Fields("DS_OBS_TRANSPORTE").Value = txt_Observacoes_Transporte.Text
                    Else
                        .Fields("DS_OBS_TRANSPORTE").Value = System.DBNull.Value
                    End If

                Else

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial

                    .Fields("CD_STATUS").Value = ed_Status.Text

                    ' The same pattern is used for each code column: numeric text is stored as the
                    ' code, and anything else becomes NULL. For example, a blank txt_Cliente saves
                    ' CD_CLIENTE as NULL.
                    If IsNumeric(txt_Cliente.Text) Then
                        .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                    Else
                        .Fields("CD_CLIENTE").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Tipo_Atendimento.Text) Then
                        .Fields("CD_TIPO_ATENDIMENTO").Value = txt_Tipo_Atendimento.Text
                    Else
                        .Fields("CD_TIPO_ATENDIMENTO").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Status_Situacao.Text) Then
                        .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
                    Else
                        .Fields("CD_STATUS_SITUACAO").Value = System.DBNull.Value
                    End If


                    If IsNumeric(txt_Terceiro.Text) Then
                        .Fields("CD_TERCEIRO").Value = txt_Terceiro.Text
                    Else
                        .Fields("CD_TERCEIRO").Value = System.DBNull.Value
                    End If

                    ' These description columns receive the text exactly as typed. An empty box
                    ' therefore stores an empty string rather than NULL, unlike NR_SERIE and
                    ' similar fields, which test Trim and store NULL when blank.
                    If Not IsDBNull(txt_Cliente_Digitado.Text) Then
                        .Fields("DS_CLIENTE").Value = txt_Cliente_Digitado.Text
                    Else
                        .Fields("DS_CLIENTE").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(txt_Contato.Text) Then
                        .Fields("DS_CONTATO").Value = txt_Contato.Text 'Contato
                    Else
                        .Fields("DS_CONTATO").Value = System.DBNull.Value 'Contato
                    End If

                    If Not IsDBNull(txt_NrTelefone.Text) Then
                        .Fields("NR_TELEFONE").Value = txt_NrTelefone.Text
                    Else
                        .Fields("NR_TELEFONE").Value = System.DBNull.Value
                    End If

                    ' Carteira, payment method and the dates were checked above, so they are
                    ' written without a fallback. CDbl raises an error on text that is not
                    ' numeric, which sends control to the Catch block.
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                    .Fields("DT_EMISSAO").Value = CDate(txt_DtEmissao.Text)
                    .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                    .Fields("NR_QUILOMETRAGEM").Value = CDbl(txt_Quilometragem.Text)


                    ' The discount, freight and quote amounts below are converted with CDbl and
                    ' have no NULL fallback, so a non-numeric value here also ends in the Catch
                    ' block.
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)

                    .Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
                    .Fields("VL_FRETE_FOB").Value = CDbl(txtValorFreteFOB.Text)

                    If IsNumeric(txt_Veiculo.Text) Then
                        .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                    Else
                        .Fields("CD_VEICULO").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Equipamento.Text) Then
                        .Fields("CD_EQUIPAMENTO").Value = txt_Equipamento.Text
                    Else
                        .Fields("CD_EQUIPAMENTO").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Vendedor.Text) Then
                        .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    Else
                        .Fields("CD_VENDEDOR").Value = System.DBNull.Value
                    End If

                    If Not IsDBNull(lbl_Equipamento.Text) Then
                        .Fields("DS_EQUIPAMENTO").Value = lbl_Equipamento.Text
                    Else
                        .Fields("DS_EQUIPAMENTO").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Marca.Text) Then
                        .Fields("CD_MARCA").Value = txt_Marca.Text
                    Else
                        .Fields("CD_MARCA").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Modelo.Text) Then
                        .Fields("CD_MODELO").Value = txt_Modelo.Text
                    Else
                        .Fields("CD_MODELO").Value = System.DBNull.Value
                    End If

                    If Trim(txt_NrSerie.Text) <> "" Then
                        .Fields("NR_SERIE").Value = txt_NrSerie.Text
                    Else
                        .Fields("NR_SERIE").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Ano_Fabricacao.Text) Then
                        .Fields("NR_ANO_FABRICACAO").Value = txt_Ano_Fabricacao.Text
                    Else
                        .Fields("NR_ANO_FABRICACAO").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Ano_Modelo.Text) Then
                        .Fields("NR_ANO_MODELO").Value = txt_Ano_Modelo.Text
                    Else
                        .Fields("NR_ANO_MODELO").Value = System.DBNull.Value
                    End If

                    If Trim(txt_NrPlaca.Text) <> "" Then
                        .Fields("NR_PLACA").Value = txt_NrPlaca.Text
                    Else
                        .Fields("NR_PLACA").Value = System.DBNull.Value
                    End If

                    If Trim(txt_NrRenavam.Text) <> "" Then
                        .Fields("NR_RENAVAM").Value = txt_NrRenavam.Text
                    Else
                        .Fields("NR_RENAVAM").Value = System.DBNull.Value
                    End If

                    If Trim(txt_Documento.Text) <> "" Then
                        .Fields("NR_DOCUMENTO_ENTRADA").Value = txt_Documento.Text
                    Else
                        .Fields("NR_DOCUMENTO_ENTRADA").Value = System.DBNull.Value
                    End If

                    .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text

                    If IsDate(txt_DtGarantia.Text) Then
                        .Fields("DT_GARANTIA").Value = txt_DtGarantia.Text
                    Else
                        .Fields("DT_GARANTIA").Value = System.DBNull.Value
                    End If

                    If IsDate(txt_HrEntrega.Text) Then
                        .Fields("HR_ENTREGA").Value = txt_HrEntrega.Text
                    Else
                        .Fields("HR_ENTREGA").Value = System.DBNull.Value
                    End If

                    If IsDate(txt_Hora_Inicio.Text) Then
                        .Fields("HR_INICIO").Value = txt_Hora_Inicio.Text
                    Else
                        .Fields("HR_INICIO").Value = System.DBNull.Value
                    End If

                    If IsDate(txt_HrChegada.Text) Then
                        .Fields("HR_CHEGADA").Value = txt_HrChegada.Text
                    Else
                        .Fields("HR_CHEGADA").Value = System.DBNull.Value
                    End If

                    If IsDate(txt_HrSaida.Text) Then
                        .Fields("HR_SAIDA").Value = txt_HrSaida.Text
                    Else
                        .Fields("HR_SAIDA").Value = System.DBNull.Value
                    End If

                    ' SelectedIndex is saved as an integer, so no selection stores -1.
                    .Fields("X_ENVIAR").Value = cmb_Enviar.SelectedIndex

                    If IsNumeric(txt_PrEntrega.Text) Then
                        .Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
                    Else
                        .Fields("CD_PRAZO_ENTREGA").Value = System.DBNull.Value
                    End If

                    ' Unlike the Trim checks, IsNullOrEmpty lets a label that holds only spaces be
                    ' saved as it is.
                    If Not String.IsNullOrEmpty(lbl_PrEntrega.Text) Then
                        .Fields("DS_PRAZO_ENTREGA").Value = lbl_PrEntrega.Text
                    Else
                        .Fields("DS_PRAZO_ENTREGA").Value = System.DBNull.Value
                    End If

                    ' DS_OBS is always written, even when it is empty.
                    .Fields("DS_OBS").Value = txt_OBS.Text

                    If Trim(txt_Observacoes_Internas.Text) <> "" Then
                        .Fields("DS_OBS_INTERNA").Value = txt_Observacoes_Internas.Text
                    Else
                        .Fields("DS_OBS_INTERNA").Value = System.DBNull.Value
                    End If

                    ' The transport notes are also saved on a regular save, not only when the
                    ' status is 2.
                    If Trim(txt_Observacoes_Transporte.Text) <> "" Then
                        .Fields("DS_OBS_TRANSPORTE").Value = txt_Observacoes_Transporte.Text
                    Else
                        .Fields("DS_OBS_TRANSPORTE").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_NrBloco.Text) Then
                        .Fields("NR_BLOCO_OS").Value = txt_NrBloco.Text
                    Else
                        .Fields("NR_BLOCO_OS").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Obra.Text) Then
                        .Fields("CD_OBRA").Value = txt_Obra.Text
                    Else
                        .Fields("CD_OBRA").Value = System.DBNull.Value
                    End If

                    If IsNumeric(txt_Tabela_Preco.Text) Then
                        .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = System.DBNull.Value
                    End If

                    'Campos referentes ao ramo Naval. Informações das Embarcações.
                    .Fields("NR_ATRACACAO").Value = If(IsNumeric(txt_Nr_Atracacao.Text), txt_Nr_Atracacao.Text, DBNull.Value)
                    ' The vessel fields follow the same rule: codes become NULL when they are not
                    ' numeric, text is copied as it is, and the LOA and cargo amounts go through
                    ' CDbl.
                    .Fields("NR_BERCO").Value = If(IsNumeric(txt_Berco.Text), txt_Berco.Text, DBNull.Value)
                    .Fields("CD_PAIS_ORIGEM").Value = If(IsNumeric(txt_Pais_De_Orgiem.Text), txt_Pais_De_Orgiem.Text, DBNull.Value)
                    .Fields("DS_PORTO_ORIGEM").Value = If(IsDBNull(txt_Porto_De_Origem.Text), DBNull.Value, txt_Porto_De_Origem.Text)
                    .Fields("CD_PAIS_DESTINO").Value = If(IsNumeric(txt_Pais_De_Destino.Text), txt_Pais_De_Destino.Text, DBNull.Value)
                    .Fields("DS_PORTO_DESTINO").Value = If(IsDBNull(txt_Porto_De_Destino.Text), DBNull.Value, txt_Porto_De_Destino.Text)
                    .Fields("VL_LOA").Value = CDbl(txt_LOA.Text)
                    .Fields("NR_IMO").Value = If(IsNumeric(txt_IMO.Text), txt_IMO.Text, DBNull.Value)
                    .Fields("DS_NACIONALIDADE").Value = If(IsDBNull(txt_Nacionalidade.Text), DBNull.Value, txt_Nacionalidade.Text)
                    .Fields("DS_NAVEGACAO").Value = If(IsDBNull(txt_Navegacao.Text), DBNull.Value, txt_Navegacao.Text)
                    .Fields("DS_TIPO_CARGA").Value = If(IsDBNull(txt_Tipo_De_Carga.Text), DBNull.Value, txt_Tipo_De_Carga.Text)
                    .Fields("DS_MATERIAL_CARGA").Value = If(IsDBNull(txt_Material_Da_Carga.Text), DBNull.Value, txt_Material_Da_Carga.Text)
                    .Fields("VL_CARREGADO").Value = CDbl(txt_Carregado.Text)
                    .Fields("VL_DESCARREGADO").Value = CDbl(txt_Descarregado.Text)
                    .Fields("DS_ARMADOR").Value = If(IsDBNull(txt_Armador.Text), DBNull.Value, txt_Armador.Text)
                    .Fields("CD_PAIS_ORIGEM_CARGA").Value = If(IsNumeric(txt_Pais_Origem_Carga.Text), txt_Pais_Origem_Carga.Text, DBNull.Value)
                    .Fields("DS_PORTO_ORIGEM_CARGA").Value = If(IsDBNull(txt_Porto_Origem_Carga.Text), DBNull.Value, txt_Porto_Origem_Carga.Text)
                    .Fields("CD_PAIS_DESTINO_CARGA").Value = If(IsNumeric(txt_Pais_Destino_Carga.Text), txt_Pais_Destino_Carga.Text, DBNull.Value)
                    .Fields("DS_PORTO_DESTINO_CARGA").Value = If(IsDBNull(txt_Porto_Destino_Carga.Text), DBNull.Value, txt_Porto_Destino_Carga.Text)

                    If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                        .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                    Else
                        .Fields("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
                    End If

                    .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)

                    ' An empty classification is stored as NULL.
                    .Fields("CD_ULTIMA_CLASSIFICACAO").Value = If(txtUltimaClassificacao.Text <> "", txtUltimaClassificacao.Text, DBNull.Value)

                    If IsNumeric(txt_Moeda.Text) Then
                        ' The currency is loaded using the quote just written to VL_COTACAO, with
                        ' 0 replaced by 1. For example, a quote of 0 loads the currency at 1.
                        MoedaCliente = Financeiro.Moedas.Moeda.CarregarMoeda(txt_Moeda.Text, CDec(If(.Fields("VL_COTACAO").Value = 0, 1, .Fields("VL_COTACAO").Value)))
                        ' A Cd_Moeda of 0 means no currency was found. In that case the order is
                        ' saved with no currency and a quote of 1.
                        If Not MoedaCliente.Cd_Moeda = 0 Then
                            .Fields("CD_MOEDA").Value = txt_Moeda.Text
                            ' AndAlso means the question is asked only when the saved quote
                            ' differs from the currency's latest one. For example, with a saved
                            ' quote of 5.1000, a latest quote of 5.2500 and the answer Yes, 5.2500
                            ' is used. When the quotes are equal, or the answer is No, the form's
                            ' Vl_Cotacao is used instead.
                            If Not MoedaCliente.Vl_Ultima_Cotacao = MoedaCliente.UltimaCotacao.Vl_Cotacao AndAlso
                               MsgBox("Existe uma nova cotação disponível!" & vbCrLf &
                                      "Deseja atualizar o valor do " & MoedaCliente.Ds_Moeda & " cotado anteriormente em:" & vbCrLf &
                                      "    R$ " & Format(MoedaCliente.Vl_Ultima_Cotacao, "#,####0.0000") & " para R$ " & Format(MoedaCliente.UltimaCotacao.Vl_Cotacao, "#,####0.0000") & "?",
                                      vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                MoedaCliente.Vl_Ultima_Cotacao = MoedaCliente.UltimaCotacao.Vl_Cotacao
                            Else
                                MoedaCliente.Vl_Ultima_Cotacao = Vl_Cotacao
                            End If
                            ' The chosen quote goes both to the column and to the form's
                            ' Vl_Cotacao, so later saves compare against it.
                            .Fields("VL_COTACAO").Value = MoedaCliente.Vl_Ultima_Cotacao
                            Vl_Cotacao = MoedaCliente.Vl_Ultima_Cotacao
                        Else
                            .Fields("CD_MOEDA").Value = DBNull.Value
                            .Fields("VL_COTACAO").Value = 1D
                        End If
                    Else
                        .Fields("CD_MOEDA").Value = DBNull.Value
                        .Fields("VL_COTACAO").Value = 1D
                    End If

                End If

                ' The update timestamp is set on every save, including the status-2 path, and
                ' comes from the server.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new order, CD_ORDEM was not set by this code, so the key the database assigned
            ' is read from the row after Update and shown on the form.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbOrdem_Servico.Fields("CD_ORDEM").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Codigo_Pesquisado is set before Localizar runs, so the reload is based on this
            ' order's key.
            Codigo_Pesquisado = lbl_Cod.Text

            '---------------------------------------------------------------------
            'Ao regravar, caso esteja alterando.
            If Not String.IsNullOrEmpty(lbl_Cod.Text) AndAlso lbl_Cod.Text = True Then
                ' Item and service lines priced in foreign currency are refreshed with the quote
                ' settled above through MoedaCliente. This runs only when a currency code is
                ' present.
                If IsNumeric(txt_Moeda.Text) Then
                    frm_Principal.st_Status.Text = "Atualizando Itens."
                    'Atualizar os Itens em Moeda Estrangeira com a Nova Cotação atualizada.
                    MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)
                    MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)
                    frm_Principal.st_Status.Text = "Pronto."
                End If
            End If
            '---------------------------------------------------------------------

            Localizar()

            ' These steps need a saved order, so they run only when a code is present after the
            ' reload. Payments are generated, then recalculated, and the hash record is written
            ' last.
            If Not txt_Codigo.Text = "" Then
                GerarPagamentoAutomaticamente()
                RecalcularPagamentos()

                'Gravar o Código Vip
                GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A state of 1 means the recordset is open. The pending edit is cancelled only when
            ' there is a current row, which means neither BOF nor EOF is true, so a failed save
            ' does not leave the half-filled row in the recordset.
            If TbOrdem_Servico.State = 1 AndAlso Not TbOrdem_Servico.BOF AndAlso Not TbOrdem_Servico.EOF Then TbOrdem_Servico.CancelUpdate()
            ' The error is passed to Trata_Erros with the name of the current method added, so the
            ' report shows where the failure happened.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
