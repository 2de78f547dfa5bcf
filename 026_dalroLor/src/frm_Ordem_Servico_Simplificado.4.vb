' Validates and saves a simplified service order from the form's fields into TBL_ORDEM_SERVICO
' through the TbOrdem_Servico recordset. Gravar first marks every invalid field on the main form's
' ErrorProvider and only stops once all marks are collected, except for the date-permission and
' overdue-debt checks, which leave at once. It then inserts a new row when lbl_Cod holds no
' number, or updates the current one when it does, copying each field and writing DBNull for
' optional codes that aren't numeric. After the update it settles the currency quote, refreshes
' item prices, reloads the order, generates payments and records an MD5 for the row.
Imports dalroLor.MRG.Controls.UI
Imports nMivorio.Global.Math

Imports Microsoft.Web.WebView2.Core
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports Mivorio.FormBase
Imports dalroLor.Financeiro.Moedas
Imports Mivorio.SuporteOnline

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region " Rotina de Gravação "

    ''' <summary>
    ''' Entry point for saving; whether the order is new or existing is decided by lbl_Cod, not by
    ''' any argument.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try

            ' The save is gated on the same button state the user sees, so shortcut or
            ' programmatic calls do nothing while saving is disabled.
            If Not btn_Salvar.Enabled Then
                Return
            End If

            'Necessario devido ao bug do mes e dia trocado
            SendKeys.Send("{TAB}")

            ' Runs before any check reads the text boxes, so both the validation and the values
            ' written below see its result.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint before the checks, which may query the database.
            Application.DoEvents()

            If Not IsNumeric(txt_Tipo_Atendimento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Código do Tipo de Atendimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '== Verifica se Usário tem Autorização para Gravar Lançamentos com Estas Datas
            If IsDate(txt_DtEmissao.Text) Then
                ' Only runs when the emission date parses; a refusal aborts the whole save before
                ' any other field is checked or marked.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If
            '== Fim

            Dim ds_OS As New DataSet()
            If (Not String.IsNullOrEmpty(txt_Tipo_Atendimento.Text)) Then
                ' The plate becomes mandatory only when the attendance type's configuration row
                ' has X_VALIDAR_PLACA set; with no table or no row, the plate is not checked.
                ds_OS = Get_Configuracoes_OS_Tipo_Atendimento(txt_Tipo_Atendimento.Text)
                If ds_OS.Tables.Count > 0 Then
                    If ds_OS.Tables(0).Rows.Count > 0 Then
                        If ds_OS.Tables(0).Rows(0).Item("X_VALIDAR_PLACA").ToString Then
                            If Trim(txt_NrPlaca.Text) = "" Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrPlaca, "Placa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If
                    End If
                End If
            End If

            ' Status, wallet, payment form and the three dates are required; each failure only
            ' adds a mark, so the user sees all problems at once at the sweep further down.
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

            ' Both authorization checks run before the ErrorProvider sweep, so they take effect
            ' before anything is written.
            Verificar_Itens_Autorizados_Fr_Pgto()
            Verificar_Itens_Autorizados_Carteira()


            '== Verifica se Cliente Está com Divida Vencida e se Pode Vender a Prazo
            Dim digitar_senha As Boolean
            If IsNumeric(txt_Cliente.Text) Then
                ' Overdue-debt block, active only by configuration and only when a client code is
                ' given. digitar_senha is reset to False so that afterwards it can only be True if
                ' the call set it.
                If X_Bloquear_Lcto_Dias_Venda_Vencido Then
                    digitar_senha = False
                    If Bloqueia_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda, digitar_senha) Then
                        ' Tags this form as the caller before the credit authorization dialog is
                        ' shown.
                        frm_Chamou = Me.Name & "_Compra_Vencida"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        ' X_Autorizou_Credito decides the outcome: granted clears the client mark
                        ' with an empty message, refused marks it and stops the save.
                        If X_Autorizou_Credito Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    Else
                        ' When no block is reported, the save still stops unless digitar_senha
                        ' came back True.
                        If Not digitar_senha Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Venda para o Cliente NÃO AUTORIZADA!.", ErrorIconAlignment.MiddleLeft) : Exit Sub
                    End If
                End If
            End If
            '== Fim

            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                ' A False result means this client may not buy on this payment form; True clears
                ' the mark with an empty message.
                If Not Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Ordem de Serviço Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsNumeric(txt_Cliente.Text) Then
                If X_Exibir_Pendecia_Financeira Then
                    ' Shows the client's open receivables; for client 57 the filter is "CD_CLIENTE
                    ' = 57 AND VL_SALDO > 0". Its result is not used here, so it does not stop the
                    ' save by itself.
                    Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                End If
            End If

            ' Checked after the client-based checks above, which are all skipped when no numeric
            ' client is given.
            If X_Cliente_Obrigatorio Then
                If Not IsNumeric(txt_Cliente.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Only for an existing order, where the client on the stored row can be compared with
            ' the form.
            If IsNumeric(lbl_Cod.Text) Then
                Verifica_Entidade_Lancamento(TbOrdem_Servico, "CD_CLIENTE", txt_Cliente, Me)
            End If

            ' Single sweep of all marks set above; any mark aborts the save and puts focus on the
            ' first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Sql As String = ""
            With TbOrdem_Servico
                ' With a closed recordset, or a new order while the recordset still holds an
                ' earlier one, it is reopened on a query filtered on CD_ORDEM = 0, which serves as
                ' the base for AddNew.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = ""
                ElseIf Not ((IsNumeric(lbl_Cod.Text))) Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = ""
                End If

                ' Only an insert records the creating user and origin 0; CD_USUARIOAT below is
                ' overwritten on every save.
                If Not ((IsNumeric(lbl_Cod.Text))) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                ' Fields that passed validation are written directly; optional code fields follow
                ' the pattern of writing DBNull whenever their text isn't numeric.
                .Fields("CD_STATUS").Value = ed_Status.Text
                If IsNumeric(txt_Cliente.Text) Then
                    .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                Else
                    .Fields("CD_CLIENTE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Tipo_Atendimento.Text) Then
                    .Fields("CD_TIPO_ATENDIMENTO").Value = txt_Tipo_Atendimento.Text
                Else
                    .Fields("CD_TIPO_ATENDIMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Status_Situacao.Text) Then
                    .Fields("CD_STATUS_SITUACAO").Value = txt_Status_Situacao.Text
                Else
                    .Fields("CD_STATUS_SITUACAO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Terceiro.Text) Then
                    .Fields("CD_TERCEIRO").Value = txt_Terceiro.Text
                Else
                    .Fields("CD_TERCEIRO").Value = DBNull.Value
                End If
                If Not IsDBNull(txt_Cliente_Digitado.Text) Then
                    .Fields("DS_CLIENTE").Value = txt_Cliente_Digitado.Text
                Else
                    .Fields("DS_CLIENTE").Value = DBNull.Value
                End If
                If Not IsDBNull(txt_Contato.Text) Then
                    .Fields("DS_CONTATO").Value = txt_Contato.Text
                Else
                    .Fields("DS_CONTATO").Value = DBNull.Value
                End If
                If Not IsDBNull(txt_NrTelefone.Text) Then
                    .Fields("NR_TELEFONE").Value = txt_NrTelefone.Text
                Else
                    .Fields("NR_TELEFONE").Value = DBNull.Value
                End If
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                ' CDbl throws on empty or non-numeric text, which lands in the Catch below and
                ' cancels the pending edit.
                .Fields("NR_QUILOMETRAGEM").Value = CDbl(txt_Quilometragem.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                If IsNumeric(txt_Veiculo.Text) Then
                    .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                Else
                    .Fields("CD_VEICULO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Equipamento.Text) Then
                    .Fields("CD_EQUIPAMENTO").Value = txt_Equipamento.Text
                Else
                    .Fields("CD_EQUIPAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                If Not IsDBNull(lbl_Equipamento.Text) Then
                    .Fields("DS_EQUIPAMENTO").Value = lbl_Equipamento.Text
                Else
                    .Fields("DS_EQUIPAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Marca.Text) Then
                    .Fields("CD_MARCA").Value = txt_Marca.Text
                Else
                    .Fields("CD_MARCA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Modelo.Text) Then
                    .Fields("CD_MODELO").Value = txt_Modelo.Text
                Else
                    .Fields("CD_MODELO").Value = DBNull.Value
                End If
                If Not Trim(txt_NrSerie.Text) = "" Then
                    .Fields("NR_SERIE").Value = txt_NrSerie.Text
                Else
                    .Fields("NR_SERIE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Ano_Fabricacao.Text) Then
                    .Fields("NR_ANO_FABRICACAO").Value = txt_Ano_Fabricacao.Text
                Else
                    .Fields("NR_ANO_FABRICACAO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Ano_Modelo.Text) Then
                    .Fields("NR_ANO_MODELO").Value = txt_Ano_Modelo.Text
                Else
                    .Fields("NR_ANO_MODELO").Value = DBNull.Value
                End If
                ' The plate is stored as typed, even blank, because it is only required when the
                ' attendance type asks for it.
                .Fields("NR_PLACA").Value = txt_NrPlaca.Text
                If Not Trim(txt_NrRenavam.Text) = "" Then
                    .Fields("NR_RENAVAM").Value = txt_NrRenavam.Text
                Else
                    .Fields("NR_RENAVAM").Value = DBNull.Value
                End If
                ' Delivery date is required above, while arrival date and both times are optional
                ' and become DBNull when they don't parse.
                .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                If IsDate(txt_DtChegada.Text) Then
                    .Fields("DT_CHEGADA").Value = txt_DtChegada.Text
                Else
                    .Fields("DT_CHEGADA").Value = DBNull.Value
                End If
                If IsDate(txt_HrEntrega.Text) Then
                    .Fields("HR_ENTREGA").Value = txt_HrEntrega.Text
                Else
                    .Fields("HR_ENTREGA").Value = DBNull.Value
                End If
                If IsDate(txt_HrChegada.Text) Then
                    .Fields("HR_CHEGADA").Value = txt_HrChegada.Text
                Else
                    .Fields("HR_CHEGADA").Value = DBNull.Value
                End If
                ' Stores the combo's position rather than its text, so -1 is saved when nothing is
                ' selected.
                .Fields("X_ENVIAR").Value = cmb_Enviar.SelectedIndex

                If IsNumeric(txt_PrEntrega.Text) Then
                    .Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
                Else
                    .Fields("CD_PRAZO_ENTREGA").Value = DBNull.Value
                End If

                If Not String.IsNullOrEmpty(lbl_PrEntrega.Text) Then
                    .Fields("DS_PRAZO_ENTREGA").Value = lbl_PrEntrega.Text
                Else
                    .Fields("DS_PRAZO_ENTREGA").Value = DBNull.Value
                End If

                ' Unlike the internal and transport notes, the general note is stored as typed
                ' even when blank.
                .Fields("DS_OBS").Value = txt_OBS.Text

                If Not Trim(txt_Observacoes_Internas.Text) = "" Then
                    .Fields("DS_OBS_INTERNA").Value = txt_Observacoes_Internas.Text
                Else
                    .Fields("DS_OBS_INTERNA").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrBloco.Text) Then
                    .Fields("NR_BLOCO_OS").Value = txt_NrBloco.Text
                Else
                    .Fields("NR_BLOCO_OS").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrPrisma.Text) Then
                    .Fields("NR_PRISMA").Value = txt_NrPrisma.Text
                Else
                    .Fields("NR_PRISMA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If

                If Not Trim(txt_Observacoes_Transporte.Text) = "" Then
                    .Fields("DS_OBS_TRANSPORTE").Value = txt_Observacoes_Transporte.Text
                Else
                    .Fields("DS_OBS_TRANSPORTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                Else
                    .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If

                ' The typed quote is written first so the currency load below can reuse it; a
                ' quote of 0 is passed as 1.
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)

                If IsNumeric(txt_Moeda.Text) Then
                    MoedaCliente = Moeda.CarregarMoeda(txt_Moeda.Text, If(.Fields("VL_COTACAO").Value = 0, 1, .Fields("VL_COTACAO").Value))

                    ' A currency code of 0 means none was found, and the order is then saved with
                    ' no currency and a quote of 1.
                    If Not MoedaCliente.Cd_Moeda = 0 Then
                        .Fields("CD_MOEDA").Value = txt_Moeda.Text
                        ' When the stored quote differs from the latest one the user chooses: with
                        ' a stored 5.1000 and a latest 5.2500, Yes saves 5.2500 and No keeps the
                        ' form's previous Vl_Cotacao.
                        If MoedaCliente.Vl_Ultima_Cotacao <> MoedaCliente.UltimaCotacao.Vl_Cotacao Then
                            If MsgBox("Existe uma nova cotação disponível!" & vbNewLine & "Deseja atualizar o valor do " & MoedaCliente.Ds_Moeda & " cotado anteriormente em:" & vbNewLine & "    R$ " & Format(MoedaCliente.Vl_Ultima_Cotacao, "#,####0.0000") & " para R$ " & Format(MoedaCliente.UltimaCotacao.Vl_Cotacao, "#,####0.0000") & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                MoedaCliente.Vl_Ultima_Cotacao = MoedaCliente.UltimaCotacao.Vl_Cotacao
                            Else
                                MoedaCliente.Vl_Ultima_Cotacao = Vl_Cotacao
                            End If
                        End If
                        .Fields("VL_COTACAO").Value = MoedaCliente.Vl_Ultima_Cotacao
                        ' Keeps the form-level quote in step with what was saved, so a later save
                        ' compares against this value.
                        Vl_Cotacao = MoedaCliente.Vl_Ultima_Cotacao
                    Else
                        .Fields("CD_MOEDA").Value = DBNull.Value
                        .Fields("VL_COTACAO").Value = 1D
                    End If
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                    .Fields("VL_COTACAO").Value = 1D
                End If

                If IsDate(txt_DtGarantia.Text) Then
                    .Fields("DT_GARANTIA").Value = txt_DtGarantia.Text
                Else
                    .Fields("DT_GARANTIA").Value = DBNull.Value
                End If

                ' Update time comes from the server clock rather than the workstation.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                ' Commits the insert or update; the key of a new order is only readable after
                ' this.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new order takes its generated CD_ORDEM, so a second save of the same form
                ' updates instead of inserting again.
                lbl_Cod.Text = TbOrdem_Servico.Fields("CD_ORDEM").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            If Not String.IsNullOrEmpty(lbl_Cod.Text) Then
                If lbl_Cod.Text Then
                    If IsNumeric(txt_Moeda.Text) Then
                        frm_Principal.st_Status.Text = "Atualizando Itens."
                        ' Item and service lines are repriced with the saved quote only when a
                        ' currency code is given.
                        MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)
                        MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)
                        frm_Principal.st_Status.Text = "Pronto."
                    End If
                End If
            End If

            ' Reloads the saved order, then payments are generated and the MD5 is recorded, for
            ' order 123 with the filter "CD_ORDEM = 123".
            Localizar()

            GerarPagamentoAutomaticamente()

            GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO", "")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open and positioned on a row,
            ' so the error report below always runs.
            If TbOrdem_Servico.State = 1 AndAlso Not TbOrdem_Servico.BOF AndAlso Not TbOrdem_Servico.EOF Then TbOrdem_Servico.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
End Class
