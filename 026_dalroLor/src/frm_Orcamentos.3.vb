' Sets the toolbar icons and switches the quote form between its working modes, turning fields and
' buttons on or off from the user's permissions in TbPermissoes. Controla_Botoes takes a command:
' 1 prepares a new quote with defaults, 3 opens the loaded record for editing, and 4 returns to a
' locked view. Modes 1 and 4 share Vetor_Dados_Atual and Vetor_Dados_Anterior: mode 1 empties
' them, and mode 4 snapshots the screen and writes a change history against the earlier snapshot.
' Set_Registro_Bloqueado is called with 0, 1 or 2 depending on the mode, and mode 3 stops early
' when that call returns True.
Partial Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' Each button takes a fixed position in the main form's shared image list, so
            ' reordering that list changes these icons. An index past the end throws, and the
            ' buttons after it keep no image.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Nota.Image = frm_Principal.img_Menus.Images.Item(21)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
            btn_Gerar_Pedido.Image = frm_Principal.img_Menus.Images.Item(116)
            btn_Gerar_Ordem_Servico.Image = frm_Principal.img_Menus.Images.Item(115)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_CancelaNF.Image = frm_Principal.img_Menus.Images.Item(22)
            btn_Importar_Dados.Image = frm_Principal.img_Menus.Images.Item(71)
        Catch ex As Exception
            ' Failures are passed to Trata_Erros with the running method's name added, rather than
            ' raised to the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the mode: 1 is new, 3 is edit, 4 is view. Any other value only runs the
    ''' permission check and the closing lines.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text paint before the slower setup work below.
            Application.DoEvents()

            'Testa o acesso do Funcionário
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1
                        ' In new mode, saving and deleting depend only on the include right.
                        ' Habilita_Campo gets 1 in this branch and 2 when the right is missing.
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                            permiteEditarCotacao()
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)
                        Set_Registro_Bloqueado(True, 0, TbOrcamentos, Me)
                        ' Both vectors shrink to one element, so the Length > 1 test in mode 4
                        ' fails on the first view after a new quote, and no history is written for
                        ' it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        txt_Status_Situacao.Text = Cd_Situacao
                        lbl_Status_Situacao.Text = Ds_Situacao
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Totals and the payment-form index are reset so nothing from the last
                        ' record shows in the new quote.
                        Vl_Desconto_Itens = ""
                        ed_VlICMS.Text = 0
                        ed_VlIPI.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotal.Text = 0
                        ed_NrItens.Text = 0
                        ed_VlICMS_Subst.Text = 0
                        ed_VlFcpSt.Text = 0
                        ed_VlFcpSt.Text = 0
                        _percentualIndiceFormaPagamento = 0
                        ' A non-numeric default freight becomes "0", so the freight box always
                        ' gets a number.
                        If Not IsNumeric(Vl_Frete) Then
                            Vl_Frete = "0"
                        End If
                        txt_VlFrete_NF.Text = Vl_Frete
                        If IsNumeric(Cod_Tipo_Orcamento_Padrao) Then
                            txt_Tipo_Orcamento.Text = Cod_Tipo_Orcamento_Padrao
                            lbl_Tipo_Orcamento.Text = Ds_Tipo_Orcamento_Padrao
                        End If
                        Call Get_Cotacao_Moeda()
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ed_Filial.Text = Codigo_Filial
                        ' The Validating handler is called directly to fill the branch data, just
                        ' as if the user had typed the code.
                        ed_Filial_Validating(Me, e)
                        frm_Principal.st_Status.Text = "Validando Status."
                        If IsNumeric(Cod_Status_Padrao) Then
                            ed_Status.Text = Cod_Status_Padrao
                            lbl_Status.Text = Ds_Status_Padrao
                        Else
                            ' With no numeric default status, status 1 is used and its handler
                            ' fills the label.
                            ed_Status.Text = 1
                            ed_Status_Validating(Me, e)
                        End If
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
                        btn_Abrir_Ordem_Servico.Enabled = False
                        ' The emission date comes from the server clock. The delivery date starts
                        ' equal to it.
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        txt_DtEntrega.Text = txt_DtEmissao.Text
                        If X_Validar_Vencimento Then
                            ' The due date is the emission date plus Nr_Dias_Validar_Vencimento
                            ' days, so 15 days gives a due date 15 days after emission.
                            txt_DtVencimento.Text = CDate(txt_DtEmissao.Text).AddDays(Nr_Dias_Validar_Vencimento)
                        End If
                        If Not X_Altera_Orcamento_Vencido Then
                            txt_DtVencimento.Enabled = False 'No Incluir não há como Bloquear o Vencimento do Orçamento
                        Else
                            txt_DtVencimento.Enabled = True
                        End If

                        ' Each Validating handler gets its own CancelEventArgs, so the payment and
                        ' wallet checks don't share a Cancel flag.
                        Dim cancel As New System.ComponentModel.CancelEventArgs
                        Dim cancelCarteira As New System.ComponentModel.CancelEventArgs

                        If IsNumeric(Cd_FrPagamento) Then
                            txt_FrPagto.Text = Cd_FrPagamento
                            txt_FrPagto_Validating(Me.Name, cancel)

                            ' The flag is True when at least one discount row exists for the
                            ' chosen payment form. If Cd_FrPagamento isn't numeric, the flag keeps
                            ' whatever value it had.
                            If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                                X_Usa_Desconto_Valor = True
                            Else
                                X_Usa_Desconto_Valor = False
                            End If
                        End If

                        If IsNumeric(Cd_Carteira) Then
                            txt_Carteira.Text = Cd_Carteira
                            txt_Carteira_Validating(Me.Name, cancelCarteira)
                        End If

                        Formata_Campos()
                        ' The salesperson balance label and tooltip are refreshed for the
                        ' salesperson now on screen.
                        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without the alter right, edit mode changes nothing, and the form stays
                        ' as it was.
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            ' When the lock call returns True, the method leaves before enabling
                            ' anything. The status text then keeps its "Aguarde" message.
                            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) Then Exit Sub
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            ' In edit mode, deleting needs the delete right as well as alter.
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If Not X_Altera_Orcamento_Vencido Then
                                txt_DtVencimento.Enabled = False 'No Editar há como Bloquear o Vencimento do Orçamento
                            Else
                                txt_DtVencimento.Enabled = True
                            End If

                            permiteEditarCotacao()
                        End If
                    Case 4
                        ' View mode locks the fields and calls the lock routine with 2. Novo and
                        ' Editar then follow the include and alter rights.
                        Habilita_Campo(2, Me)
                        Set_Registro_Bloqueado(True, 2, TbOrcamentos, Me)
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        ' CDbl throws on an empty or non-numeric status, and the catch block
                        ' reports it. Status 2 turns Cancelar on and Finalizar off, and every
                        ' other status does the reverse.
                        If CDbl(ed_Status.Text) = 2 Then
                            btn_Cancelar.Enabled = True
                        Else
                            btn_Cancelar.Enabled = False
                        End If
                        If CDbl(ed_Status.Text) <> 2 Then
                            btn_Finalizar.Enabled = True
                        Else
                            btn_Finalizar.Enabled = False
                        End If
                        frm_Principal.ErrorProvider.Clear()
                        If Trim(lbl_Dav_Impresso_PDV.Text) <> "" Then
                            btn_Editar.Enabled = False 'Se já imprimiu DAV desta proposta não oferece edição
                            btn_Excluir.Enabled = False
                        End If
                        'Monta o Vetor de Dados Atual
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' History is written only when an earlier snapshot with more than one
                        ' element exists. This is so after a load or save, but not right after a
                        ' new quote.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORCAMENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison in
                        ' mode 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            ' The FCP ST field stays read-only in every mode, even after Habilita_Campo(1) enables
            ' the other fields.
            ed_VlFcpSt.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The quotation value box follows permiteEditarValorUnitario exactly. It is only called in new
    ''' mode with the include right and in edit mode.
    ''' </summary>
    Private Sub permiteEditarCotacao()
        If permiteEditarValorUnitario Then
            txt_VlCotacao.Enabled = True
        Else
            txt_VlCotacao.Enabled = False
        End If
    End Sub

End Class
