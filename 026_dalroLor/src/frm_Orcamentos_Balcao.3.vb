' Drives the sales quote form's state and printing. Controla_Botoes switches buttons, field access
' and defaults between a new quote (Comando 1), editing (3) and the state after saving (4).
' Relatorio and Relatorio_DAV both treat a disabled btn_Editar as the cue to call Gravar(0) before
' opening a report filtered to the quote code, so they depend on the button state Controla_Botoes
' leaves behind. The routines share form-level variables such as Vetor_Dados_Anterior, frm_Chamou,
' Ds_Formula_Relatorio and Me.Tag with code outside them. BuscarValorProdutoSemPromocao works out
' a product's unit price from several sources applied in turn. Errors go to Trata_Erros tagged
' with the current method name, which is read through System.Reflection.
Imports System.Reflection

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the form up for one mode. 1 prepares a blank quote with defaults, 3 enables saving for
    ''' an existing quote, and 4 enables Novo and Editar by permission, disables Salvar and
    ''' Cancelar, and records the change log. Any other value, including 2, matches no Case and runs
    ''' only the common tail at Nao_Altera. Every path reads X_INCLUIR, X_EXCLUIR and X_ALTERAR from
    ''' TbPermissoes, so that recordset must have a current row before the call.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower setup below starts.
            Application.DoEvents()

            ' Me.Tag is cleared on every call, so the marker that Relatorio stores there only
            ' lasts until the next mode change.
            Me.Tag = ""

            ' A user with none of the three rights gets Novo, Salvar, Editar and Excluir disabled
            ' and jumps straight to Nao_Altera, skipping the mode setup whatever Comando was
            ' passed. Holding any one right is enough to reach the Select.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                GoTo Nao_Altera

            End If

            Select Case Comando
                Case 1 '--> Novo Registro

                    ' The X_EXCLUIR block below overwrites the delete buttons set in either branch
                    ' here. Only this branch's effect on Habilita_Campo and btn_Salvar lasts.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                        btn_Excluir_Item.Enabled = True
                        btn_Excluir_Multiplos.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Excluir_Item.Enabled = False
                        btn_Excluir_Multiplos.Enabled = True
                    End If

                    Configura_Campos(Me)

                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                        btn_Excluir.Enabled = True
                        btn_Excluir_Item.Enabled = True
                        btn_Excluir_Multiplos.Enabled = True
                    Else
                        btn_Excluir.Enabled = False
                        btn_Excluir_Item.Enabled = False
                        btn_Excluir_Multiplos.Enabled = False
                    End If


                    ' Mode 0 is used for a new quote and its result is ignored, unlike the edit
                    ' case, where a True result aborts the routine.
                    Set_Registro_Bloqueado(True, 0, TbCabecalho, Me)

                    ' ReDim(0) leaves both snapshots with Length 1. The Length > 1 test in mode 4
                    ' therefore writes no change log for the first save of a new quote; that save
                    ' only seeds Vetor_Dados_Anterior.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    ' Any non-numeric freight default is replaced by "0" before it is shown.
                    If IsNumeric(Vl_Frete) = False Then Vl_Frete = "0"

                    txt_VlFrete.Text = Vl_Frete

                    ' Shared defaults are copied only when their code is numeric; otherwise the
                    ' field keeps whatever it already held.
                    If IsNumeric(Cod_Tipo_Orcamento_Padrao) Then

                        txt_Tipo_Orcamento.Text = Cod_Tipo_Orcamento_Padrao
                        lbl_Tipo_Orcamento.Text = Ds_Tipo_Orcamento_Padrao

                    End If

                    If X_Permitir_Desconto_Item = True Then

                        txt_VlDesconto_Item.Enabled = True : lab_VlDesconto_Item.Enabled = True
                        txt_PrDesconto_Item.Enabled = True : lab_PrDesconto_Item.Enabled = True

                    Else

                        txt_VlDesconto_Item.Enabled = False : lab_VlDesconto_Item.Enabled = False
                        txt_PrDesconto_Item.Enabled = False : lab_PrDesconto_Item.Enabled = False

                    End If

                    If X_Utiliza_Custo_Digitado = True Then

                        txt_VlCusto.Visible = True : lab_VlCusto.Visible = True

                    Else

                        txt_VlCusto.Visible = False : lab_VlCusto.Visible = False

                    End If

                    If X_Habilitar_Comissao = True Then

                        txt_PrComissao.Visible = True : lab_PrComissao.Visible = True

                    Else

                        txt_PrComissao.Visible = False : lab_PrComissao.Visible = False

                    End If


                    If Usa_Tipo_Embalagem = 1 Then

                        txt_Tipo_Embalagem.Enabled = True
                        lbl_Tipo_Embalagem.Enabled = True
                        btn_Tipo_Embalagem.Enabled = True
                        lab_Tipo_Embalagem.Enabled = True

                    Else

                        txt_Tipo_Embalagem.Enabled = False
                        lbl_Tipo_Embalagem.Enabled = False
                        btn_Tipo_Embalagem.Enabled = False
                        lab_Tipo_Embalagem.Enabled = False

                    End If

                    ' This flag works in reverse: when X_Fluxograma_Situacoes is on, the situation
                    ' field, label and lookup button are disabled, so the situation can't be typed
                    ' or picked here.
                    If X_Fluxograma_Situacoes = True Then

                        txt_Status_Situacao.Enabled = False
                        lbl_Status_Situacao.Enabled = False
                        btn_Status_Situacao.Enabled = False
                        lab_Status_Situacao.Enabled = False

                    Else

                        txt_Status_Situacao.Enabled = True
                        lbl_Status_Situacao.Enabled = True
                        btn_Status_Situacao.Enabled = True
                        lab_Status_Situacao.Enabled = True

                    End If

                    If IsNumeric(Cd_Situacao) Then

                        txt_Status_Situacao.Text = Cd_Situacao
                        lbl_Status_Situacao.Text = Ds_Situacao

                    End If

                    btn_Abrir_Ordem_Servico.Enabled = False

                    ' Pricing state left over from the previous quote is reset, so the promotion,
                    ' special-condition flag, discount text and payment index don't carry into the
                    ' new one.
                    X_Produto_Condicao_Especial = False
                    Promocao = Nothing
                    Ds_Mensagem_Promocao = ""
                    Vl_Desconto_Itens = ""
                    Pr_Indice_Forma_Pagamento = 0
                    lbl_Estoque.Text = ""

                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    lbl_Unidade.Text = ""

                    ' Trim makes a default made only of spaces count as missing, so "   " falls
                    ' back to "A COMBINAR". Validity below falls back to "30 DIAS" in the same
                    ' way.
                    If Trim(Ds_Impostos_Padrao) <> "" Then

                        txt_Impostos.Text = Ds_Impostos_Padrao

                    Else

                        txt_Impostos.Text = "A COMBINAR"

                    End If

                    If Trim(Ds_Validade_Padrao) <> "" Then

                        txt_Validade.Text = Ds_Validade_Padrao

                    Else

                        txt_Validade.Text = "30 DIAS"

                    End If

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ed_VlTotal_Media_Lucro.Text = 0
                    ed_VlTotal_Media_Margem.Text = 0
                    ed_PrTotal_Media_Margem.Text = 0

                    ed_VlTotal_Qtde.Text = 0
                    ed_VlTotalNF.Text = 0
                    ed_VlProdutos.Text = 0
                    edVlFcpSt.Text = 0
                    ed_VlTotal_Desconto.Text = 0
                    ed_VlICMS_Subst.Text = 0
                    ed_VlICMS.Text = 0
                    ed_VlServicos.Text = 0
                    ed_NrItens.Text = 0
                    ed_VlIPI.Text = 0

                    txt_Motivo_VlUnitario.Text = ""
                    txt_VlCusto.Text = ""
                    txt_PrComissao.Text = ""

                    ' Emission and delivery dates both come from Busca_DataHora_Servidor(1).
                    txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                    txt_DtEntrega.Text = Busca_DataHora_Servidor(1)
                    If X_Validar_Vencimento Then
                        ' The due date is emission plus Nr_Dias_Validar_Vencimento days; a setting
                        ' of 15 gives the day 15 days after emission. CDate parses the text just
                        ' written, so this depends on the format that call returns.
                        txt_DtVencimento.Text = CDate(txt_DtEmissao.Text).AddDays(Nr_Dias_Validar_Vencimento)
                    End If

                    ' The due date can be typed only when X_Altera_Orcamento_Vencido is set; any
                    ' value computed above stays either way.
                    If X_Altera_Orcamento_Vencido = False Then

                        txt_DtVencimento.Enabled = False

                    Else

                        txt_DtVencimento.Enabled = True

                    End If

                    ' Without a numeric default status the code falls back to 1 and runs
                    ' ed_Status_Validating on it, since no default description is available for
                    ' lbl_Status in that case.
                    If IsNumeric(Cod_Status_Padrao) Then

                        ed_Status.Text = Cod_Status_Padrao
                        lbl_Status.Text = Ds_Status_Padrao

                    Else

                        ed_Status.Text = 1 'ABERTO
                        ed_Status_Validating(Me, e)

                    End If

                    txt_DescCampo = ""

                    ' When unit prices may not be changed, the box is also painted ButtonFace so
                    ' it looks read-only, and Window restores the normal look.
                    If X_Altera_Valor_Orcamento = False Then

                        txt_VlUnitario.Enabled = False
                        txt_VlUnitario.BackColor = SystemColors.ButtonFace

                    Else

                        txt_VlUnitario.Enabled = True
                        txt_VlUnitario.BackColor = SystemColors.Window

                    End If

                    ' One CancelEventArgs is shared by both Validating calls below, and its Cancel
                    ' flag is not checked afterwards.
                    Dim e_Cancel As New System.ComponentModel.CancelEventArgs

                    ' The payment description comes straight from TBL_FINANCEIRO_FORMA_PAGAMENTO.
                    ' X_Usa_Desconto_Valor records whether any discount rows exist for that code,
                    ' so a count of 3 sets it True and 0 sets it False. Both branches call
                    ' Usar_Desconto_Vinculado_Forma_Pagamento, so the flag is the only thing that
                    ' differs between them.
                    If IsNumeric(Cd_FrPagamento) Then

                        txt_FrPagto.Text = Cd_FrPagamento
                        lbl_FrPagto.Text = retornarValorConsulta(Of String)($"SELECT DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMA_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {txt_FrPagto.Text}", Nothing, False)
                        If (Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text)) > 0 Then

                            X_Usa_Desconto_Valor = True

                            Usar_Desconto_Vinculado_Forma_Pagamento()

                        Else

                            X_Usa_Desconto_Valor = False

                            Usar_Desconto_Vinculado_Forma_Pagamento()

                        End If

                    End If

                    ' txt_DescCampo is reset before each Validating handler below, and each
                    ' handler is called directly with the form name as sender.
                    txt_DescCampo = ""

                    If IsNumeric(Cd_Carteira) Then

                        txt_Carteira.Text = Cd_Carteira
                        txt_Carteira_Validating(Me.Name, e_Cancel)

                    End If

                    ' The payment Validating handler runs after the carteira one, so it sees
                    ' txt_Carteira already filled from the default.
                    If IsNumeric(Cd_FrPagamento) Then
                        txt_DescCampo = ""
                        txt_FrPagto_Validating(Me.Name, e_Cancel)
                    End If

                    If X_Comissao_Orcamento = True Then

                        txt_PrComissao.Enabled = True
                        lab_PrComissao.Enabled = True

                    Else

                        txt_PrComissao.Enabled = False
                        lab_PrComissao.Enabled = False

                    End If

                    Formata_Campos()

                    lbl_PrDesconto_Cascata.Text = ""

                    frm_Principal.ErrorProvider.Clear()

                    ' The seller balance label is refreshed from whatever txt_Vendedor holds at
                    ' this point of the setup.
                    ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)


                    Exit Select
                Case 3 '--> Alterar Registro


                    ' Without X_ALTERAR this case changes nothing, and control goes on to the
                    ' common tail.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                        ' When mode 1 returns True the routine exits at once. It skips the rest of
                        ' the edit setup and the common tail, so the status bar keeps the
                        ' "Aguarde..." text.
                        If Set_Registro_Bloqueado(True, 1, TbCabecalho, Me) = True Then

                            Exit Sub

                        End If

                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        Configura_Campos(Me)

                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                            btn_Excluir_Item.Enabled = True
                            btn_Excluir_Multiplos.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                            btn_Excluir_Item.Enabled = False
                            btn_Excluir_Multiplos.Enabled = False
                        End If

                        Habilita_Campo(1, Me)

                        btn_Cancelar.Enabled = True
                        ' X_Alterou_Valores starts False for each edit session.
                        X_Alterou_Valores = False

                        'Permite alterar o campo valor
                        If X_Permitir_Desconto_Item = True Then

                            txt_VlDesconto_Item.Enabled = True : lab_VlDesconto_Item.Enabled = True
                            txt_PrDesconto_Item.Enabled = True : lab_PrDesconto_Item.Enabled = True

                        Else

                            txt_VlDesconto_Item.Enabled = False : lab_VlDesconto_Item.Enabled = False
                            txt_PrDesconto_Item.Enabled = False : lab_PrDesconto_Item.Enabled = False

                        End If

                        If X_Utiliza_Custo_Digitado = True Then

                            txt_VlCusto.Visible = True : lab_VlCusto.Visible = True

                        Else

                            txt_VlCusto.Visible = False : lab_VlCusto.Visible = False

                        End If

                        If X_Habilitar_Comissao = True Then

                            txt_PrComissao.Visible = True : lab_PrComissao.Visible = True

                        Else

                            txt_PrComissao.Visible = False : lab_PrComissao.Visible = False

                        End If

                        If Usa_Tipo_Embalagem = 1 Then

                            txt_Tipo_Embalagem.Enabled = True
                            lbl_Tipo_Embalagem.Enabled = True
                            btn_Tipo_Embalagem.Enabled = True
                            lab_Tipo_Embalagem.Enabled = True

                        Else

                            txt_Tipo_Embalagem.Enabled = False
                            lbl_Tipo_Embalagem.Enabled = False
                            btn_Tipo_Embalagem.Enabled = False
                            lab_Tipo_Embalagem.Enabled = False

                        End If

                        If X_Fluxograma_Situacoes = True Then

                            txt_Status_Situacao.Enabled = False
                            lbl_Status_Situacao.Enabled = False
                            btn_Status_Situacao.Enabled = False
                            lab_Status_Situacao.Enabled = False

                        Else

                            txt_Status_Situacao.Enabled = True
                            lbl_Status_Situacao.Enabled = True
                            btn_Status_Situacao.Enabled = True
                            lab_Status_Situacao.Enabled = True

                        End If

                        If X_Altera_Valor_Orcamento = False Then

                            txt_VlUnitario.Enabled = False
                            txt_VlUnitario.BackColor = SystemColors.ButtonFace

                        Else

                            txt_VlUnitario.Enabled = True
                            txt_VlUnitario.BackColor = SystemColors.Window

                        End If

                        If X_Comissao_Orcamento = True Then

                            txt_PrComissao.Enabled = True
                            lab_PrComissao.Enabled = True

                        Else

                            txt_PrComissao.Enabled = False
                            lab_PrComissao.Enabled = False

                        End If

                        ' Val turns a blank payment code into 0, so the count query still receives
                        ' a number. Unlike mode 1, this check runs whatever the payment field
                        ' holds.
                        If (Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text))) > 0 Then

                            X_Usa_Desconto_Valor = True

                            Usar_Desconto_Vinculado_Forma_Pagamento()

                        Else

                            X_Usa_Desconto_Valor = False

                            Usar_Desconto_Vinculado_Forma_Pagamento()

                        End If

                        If X_Altera_Orcamento_Vencido = False Then

                            txt_DtVencimento.Enabled = False

                        Else

                            txt_DtVencimento.Enabled = True

                        End If

                    End If

                    Exit Select
                Case 4

                    Habilita_Campo(2, Me)
                    ' Mode 2 of Set_Registro_Bloqueado is called here without checking its result.
                    Set_Registro_Bloqueado(True, 2, TbCabecalho, Me)

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If

                    btn_Salvar.Enabled = False

                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If

                    btn_Excluir.Enabled = False

                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                        btn_Excluir.Enabled = True
                        btn_Excluir_Item.Enabled = True
                        btn_Excluir_Multiplos.Enabled = True
                    Else
                        btn_Excluir.Enabled = False
                        btn_Excluir_Item.Enabled = False
                        btn_Excluir_Multiplos.Enabled = False
                    End If

                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' This runs after the permission checks, so a non-blank lbl_Dav_Impresso_PDV
                    ' overrides them and disables Editar and Excluir even for users who hold those
                    ' rights. The item-delete buttons keep their permission state.
                    If Trim(lbl_Dav_Impresso_PDV.Text) <> "" Then

                        btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False

                    End If

                    'GRAVA LOG DE ALTERAÇÕES
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' A log is written only when a previous snapshot with more than one element
                    ' exists. After a new quote the one-element array from mode 1 fails this test,
                    ' so no log is written.
                    If Vetor_Dados_Anterior.Length > 1 Then

                        Call Grava_Vetor_Dados_Tela(Me, "TBL_ORCAMENTOS", lbl_Cod.Text, Vetor_Dados_Atual,
                                                         Vetor_Dados_Anterior)

                    End If

                    ' Arrays are reference types, so Vetor_Dados_Anterior now points at the
                    ' snapshot just taken, and the next mode-4 call compares against this state.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

' The common tail is reached after every Case, after the no-permission jump and for unlisted
' Comando values, but not after the early Exit Sub in mode 3.
Nao_Altera:

            ControlaPainelComLabel()

            ' edVlFcpSt ends up disabled on every path through the tail, whatever the mode set
            ' before.
            edVlFcpSt.Enabled = False


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Errors are reported with the method name instead of being rethrown, so the caller
            ' carries on as if the call had finished.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the quote has a code, runs the credit checks when they apply, then prints the
    ''' layout chosen by Comando. 0, 1, 2 and 4 are quote models, 5 is the romaneio and 6 is a
    ''' commission preview. Comando 3 or any other value matches no Case, so nothing prints,
    ''' although the log entry and the print-settings form have already run.
    ''' </summary>
    Private Sub Relatorio(Comando As Long)

        Try

            ' A non-numeric lbl_Cod means there is no quote code to filter on yet. Gravar(0) is
            ' tried once, and printing stops if the code is still missing afterwards.
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' Users without X_ALTERAR skip both saving and the credit checks and go straight
                ' to printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' Controla_Botoes disables btn_Editar in modes 1 and 3, and in mode 4 when
                    ' lbl_Dav_Impresso_PDV is non-blank, so each of those states saves before
                    ' printing.
                    If btn_Editar.Enabled = False Then

                        Gravar(0)

                    Else

                        ' Credit checks run only for a quote in view state whose status is not
                        ' "2". Outstanding receivables are checked first and the credit limit
                        ' second, and each gate needs a Yes answer and X_Autorizou_Credito = True
                        ' to continue.
                        If ed_Status.Text <> "2" Then

                            ' The filter limits the search to this client's titles with a positive
                            ' balance; client 42 gives "CD_CLIENTE = 42 AND VL_SALDO > 0". A True
                            ' result triggers the authorization prompt.
                            If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO",
                                                      "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                                                      txt_Cliente.Text,
                                                                      ("CD_CLIENTE = " & Val(txt_Cliente.Text) & " AND " &
                                                                       "VL_SALDO > 0"),
                                                       True,
                                                       True,
                                                       txt_Status_Situacao.Text) = True Then
                                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question +
                                          MsgBoxStyle.YesNo,
                                          My.Application.Info.Title) = MsgBoxResult.Yes Then

                                    ' frm_Chamou is set to this form's name before each form is
                                    ' opened from here.
                                    frm_Chamou = Me.Name

                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    ' The Then branch is empty on purpose as a pass-through: only
                                    ' a False X_Autorizou_Credito stops printing.
                                    If X_Autorizou_Credito = True Then

                                    Else

                                        Exit Sub

                                    End If

                                Else

                                    Exit Sub

                                End If

                            End If

                            ' The limit check gets the current total from ed_VlTotalNF, the quote
                            ' code and the Orcamento origin. A False result leads to the same
                            ' authorization prompt as the receivables check.
                            If Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_ORCAMENTOS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, lbl_Cod.Text, txt_Status_Situacao.Text) = False Then

                                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                          My.Application.Info.Title) = MsgBoxResult.Yes Then

                                    frm_Chamou = Me.Name

                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If X_Autorizou_Credito = True Then

                                    Else

                                        Exit Sub

                                    End If

                                Else

                                    Exit Sub

                                End If

                            End If

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Seta a variávelfrm_Chamou global com o valor do formulario atual
            frm_Chamou = Me.Name

            ' The log entry is written before printer settings are chosen, so it records the
            ' attempt even when no report is produced.
            Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "",
                              "GEROU RELATORIO" & " - " & "FUNCAO: " & MethodInfo.GetCurrentMethod.Name, "", Me)

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' This record-selection formula restricts the report to this quote; code 152 gives
            ' "{SEL_ORCAMENTOS.CD_ORCAMENTO} = 152".
            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " & lbl_Cod.Text

            ' Me.Tag keeps this marker until the next Controla_Botoes call clears it.
            Me.Tag = "frm_Orcamentos_Balcao_DAV"

            Select Case Comando
                Case 0

                    Centra_Relatorio("rel_Orcamento.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas", Nothing, "", 0)


                Case 1

                    Centra_Relatorio("rel_Orcamento_Mod2.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 2", Nothing, "", 0)

                Case 2

                    Centra_Relatorio("rel_Orcamento_Mod3.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 3", Nothing, "", 0)

                Case 4

                    Centra_Relatorio("rel_Orcamento_Mod4.lay", "DADOS DO ORÇAMENTOS.", "Relatório de Orçamento de Vendas Modelo 4", Nothing, "", 0)

                Case 5

                    Centra_Relatorio("rel_Orcamento_Romaneio.lay", "ROMANEIO - ORÇAMENTOS.", "Relatório Romaneio de Orçamento", Nothing, "", 0)

                Case 6

                    ' Only case 6 changes frm_Chamou, adding "_Comissao" to the name set above. It
                    ' reuses the romaneio heading text.
                    frm_Chamou = Me.Name & "_Comissao"

                    Centra_Relatorio("rel_Orcamento_Comissoes.lay", "ROMANEIO - ORÇAMENTOS.", "Relatório Pré-Visualização de Comissões do Orçamento", Nothing, "", 0)

            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the DAV layout for the current quote. It saves the same way as Relatorio but has no
    ''' credit checks. When btn_Editar is enabled it prints without saving.
    ''' </summary>
    Private Sub Relatorio_DAV()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        Gravar(0)

                    End If

                End If

            End If

            ' Here the log is written before the status text and the print settings. frm_Chamou
            ' gets its "_DAV" suffix only after the settings form has been used.
            Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "",
                              "GEROU RELATORIO" & " - " & "FUNCAO: " & MethodInfo.GetCurrentMethod.Name, "", Me)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Chamou = Me.Name & "_DAV"

            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS.CD_ORCAMENTO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_DAV.lay", "DAV.", "DAV - Documento Auxiliar de Venda", Nothing, "", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Declared without As, so the Decimal is returned as Object. Each price source that applies
    ''' replaces the previous value rather than adjusting it, in this order: carteira price column,
    ''' branch price table, header price table when txt_Tabela_Preco is numeric, then average cost
    ''' when X_Preco_Venda_Custo_Medio is set. Only the final table variation builds on the value it
    ''' finds.
    ''' </summary>
    Private Function BuscarValorProdutoSemPromocao()

        Dim Vl_Produto_Padrao As Decimal = 0

        ' A result of 2 selects VL_VENDA_DOIS, and any other result uses VL_VENDA. Val keeps the
        ' query numeric, turning a blank product into CD_MATERIAL = 0.
        If Get_Valor_Venda_Carteira(2) = 2 Then

            Vl_Produto_Padrao = retornarValorConsulta(Of Decimal)($"SELECT VL_VENDA_DOIS FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Val(txt_Produto.Text)}", Nothing, False)

        Else

            Vl_Produto_Padrao = retornarValorConsulta(Of Decimal)($"SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Val(txt_Produto.Text)}", Nothing, False)

        End If

        ' Get_Tabela_Preco_Filial receives the current unit price text and the table label, and
        ' its result is the value used from here on.
        Vl_Produto_Padrao = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "")

        If IsNumeric(txt_Tabela_Preco.Text) Then

            Vl_Produto_Padrao = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text,
                                                                txt_VlUnitario.Text,
                                                                txt_Tabela_Preco.Text,
                                                                txt_FrPagto.Text,
                                                                txt_DtEmissao.Text,
                                                                "",
                                                                txt_Carteira.Text,
                                                                "")

        End If

        ' Average cost for Codigo_Filial replaces whatever the price tables produced.
        If X_Preco_Venda_Custo_Medio = True Then

            Vl_Produto_Padrao = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)

        End If


        If Trim(lbl_Tabela_Preco.Text) <> "" Then

            Dim Pr_Variacao_Tabela As String = "0"

            Pr_Variacao_Tabela = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

            ' Pr_Variacao_Tabela is a String that VB converts implicitly for the comparison and
            ' the division. A zero variation leaves the value as it is.
            If Pr_Variacao_Tabela <> 0 Then

                ' The variation is a percentage of the value reached so far: 100.00 with 10 gives
                ' 110.00, and with -5 gives 95.00.
                Vl_Produto_Padrao = (Vl_Produto_Padrao + (Vl_Produto_Padrao * (Pr_Variacao_Tabela / 100)))

            End If

        End If

        Return Vl_Produto_Padrao
    End Function

End Class
