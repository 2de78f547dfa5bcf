' Runs the edit, cancel and delete actions of the counter quote form and validates a quote's
' credit before it is saved, all keyed on the quote code in lbl_Cod. Alterar reloads the record
' and runs a chain of gates (overdue date, per-user status permissions, the status's edit flag,
' printed ECF documents under the PDV profile, linked documents, merge, day limit), leaving on the
' first failure and entering edit mode only when all pass. Excluir runs similar gates, deletes the
' child rows before the quote header and resets the form with Novo(2), while Cancelar reloads or
' resets without deleting. ValidarCredito returns False only for a client blocked on term sales or
' a failed credit limit that is not authorized. The three Subs send exceptions to
' Procedures.Trata_Erros, but ValidarCredito has no handler, so its errors reach the caller.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Alterar()

        Try
            ' The record is reloaded by its code first, so every check below reads the form fields
            ' as Localizar left them rather than stale values.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            ' The enabled state of btn_Editar after the reload is the first gate, and it ends the
            ' edit silently with no message.
            If Not btn_Editar.Enabled Then Exit Sub

            ' A True result stops the edit, and any message is left to Get_Lancamento_Vencido,
            ' which receives the form.
            If Funcoes.Get_Lancamento_Vencido(txt_DtVencimento.Text, Me, True, False) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Permissões Situação."
            ' DoEvents lets the status bar repaint before the database lookup blocks the UI
            ' thread.
            Application.DoEvents()

            ' Only users with rows in this table are restricted. For example, a user with rows for
            ' statuses 1 and 3 who opens a quote at status 2 gets a count of 0 below and is
            ' refused, while a user with no rows skips the block.
            If Funcoes.Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões Situação."
                Application.DoEvents()

                ' OrElse refuses a non-numeric status before its text is concatenated into the
                ' filter, so the query never runs with a blank status.
                If Not IsNumeric(txt_Status_Situacao.Text) OrElse
                   Funcoes.Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_STATUS = " & txt_Status_Situacao.Text & " AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario) <= 0 Then
                    MsgBox("Usuário sem Permissão Alterar Orçamento de Acordo com a Situação Atual.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' With no numeric status the check is skipped, and otherwise the status row's
            ' X_PERMITE_ALTERAR_DADOS value, converted by CBool, decides.
            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Editar Dados."
                Application.DoEvents()
                If Not CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PERMITE_ALTERAR_DADOS", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) Then
                    MsgBox("Situação do Lançamento não Permite Editar/Alterar Dados!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Under the PDV profile a True from either the non-fiscal or the fiscal
            ' printed-document check ends the edit.
            If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                If Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                    Exit Sub
                End If
                If Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                    Exit Sub
                End If
            End If

            ' Linked documents are searched only when ed_Status equals 2, in this order: order,
            ' sales invoice, production order, service order, fiscal coupon. The first one found
            ' is shown with its number and ends the edit.
            If ed_Status.Text = 2 Then
                Dim documentoVinculado As String = ""
                documentoVinculado = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_PEDIDO",
                                                                "TBL_PEDIDOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                ' A numeric lookup result counts as a linked document, and anything else is
                ' treated as no link.
                If IsNumeric(documentoVinculado) Then
                    MsgBox("Existe Pedido Vinculado ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Pedido Nr.: " + documentoVinculado, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                documentoVinculado = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO",
                                                                "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If IsNumeric(documentoVinculado) Then
                    MsgBox("Existe Nota de Venda Vinculada ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Lançamento de Venda Nr.: " + documentoVinculado, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                documentoVinculado = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ENTRADA",
                                                                "TBL_ORDEM_PRODUCAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If IsNumeric(documentoVinculado) Then
                    MsgBox("Existe Ordem de Produção Vinculada ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Ordem de Produção Nr.: " + documentoVinculado, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                documentoVinculado = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ORDEM",
                                                                "TBL_ORDEM_SERVICO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If IsNumeric(documentoVinculado) Then
                    MsgBox("Existe Ordem de Serviço Vinculado ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Ordem de Serviço Nr.: " + documentoVinculado, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' TBL_PDV links by CD_DAV, so the quote code is matched against that column
                ' instead of CD_ORCAMENTO.
                documentoVinculado = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL",
                                                                "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                If IsNumeric(documentoVinculado) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Cupom Fiscal Nr.: " + documentoVinculado, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Alterar.", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Passes the registration date shown on the form, and a False result ends the edit.
            If Not Procedures.Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            ' The unit price is recomputed from the price without promotion, wrapped in a
            ' temporary TextBox for Get_Produto_Promocao, which also receives this form's
            ' promotion fields.
            Dim vlPadraoProduto As Decimal = BuscarValorProdutoSemPromocao()
            Dim txtVlProduto As New TextBox With {.Text = vlPadraoProduto}
            txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text,
                                                           txtVlProduto, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

            ' The button layout for mode 3 is applied only after every gate above has passed.
            Controla_Botoes(3)
            If txt_Cliente.Enabled Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name is taken by reflection so the error report shows which action
            ' failed.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved quote is reloaded from the database, discarding edits, while an unsaved one
            ' is reset with Type_Cast and the layout for mode 1.
            If IsNumeric(lbl_Cod.Text) Then
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Uses the same enabled-button gate as Alterar, leaving silently when deletion is not
            ' allowed.
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Dados."
            Application.DoEvents()

            ' A saved quote goes through the checks and is deleted, while an unsaved one only asks
            ' to cancel, and both paths end in Novo(2).
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Orçamento : " & lbl_Cod.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                'Confere se Existe Nota Fiscal de Faturamento
                Dim CODIGO_LANCAMENTO As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                         "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                ' A numeric invoice code means a sales invoice already uses this quote, so
                ' deletion is refused and the invoice shown.
                If IsNumeric(CODIGO_LANCAMENTO) Then
                    MsgBox("Existe Nota Fiscal de Venda Vinculada ao Orçamento Atual!" + vbNewLine &
                           "Impossível Excluir." + vbNewLine &
                           "Lançamento de Venda Vinculado: " + CODIGO_LANCAMENTO, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Under the PDV profile a DAV already printed on the ECF, fiscal or not, blocks
                ' the deletion.
                If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                    frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                    Application.DoEvents()
                    If Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                        Exit Sub
                    End If
                    If Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                        Exit Sub
                    End If
                End If

                ' The same variable is reused to hold the fiscal coupon number found for this DAV.
                CODIGO_LANCAMENTO = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL",
                                                                         "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                If IsNumeric(CODIGO_LANCAMENTO) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." + vbNewLine &
                           "Cupom Fiscal Nr.: " + CODIGO_LANCAMENTO, vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If X_PDV And Variaveis.X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True Then
                    frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                    Application.DoEvents()
                    If Funcoes.Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) = True Then
                        Exit Sub
                    End If
                    If Funcoes.Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) = True Then
                        Exit Sub
                    End If
                End If

                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. Impossível Excluir.", vbInformation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Child tables are cleared before the TBL_ORCAMENTOS header, so no child row is
                ' left pointing at a removed quote. The payment-forms table is filtered by
                ' CD_LANCAMENTO holding the quote code.
                Procedures.Loading_Inicia(False)
                Procedures.Deleta_RegTabela("DBO.TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO", lbl_Cod.Text)
                Procedures.Deleta_RegTabela("DBO.TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO", lbl_Cod.Text)
                Procedures.Deleta_RegTabela("DBO.TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO", lbl_Cod.Text)
                Procedures.Deleta_Dados("DBO.TBL_ORCAMENTOS_FORMAS_PAGAMENTO", $"(CD_LANCAMENTO = {lbl_Cod.Text})")
                Procedures.Deleta_Dados("TBL_ORCAMENTOS", "(CD_ORCAMENTO = " & lbl_Cod.Text & ")")
                ' The items grid is reloaded so it no longer shows the deleted rows.
                Carrega_Grid_Itens()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Both paths reach Novo(2), which leaves the form ready for a new entry.
            Novo(2)
            If txt_Cliente.Enabled Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The purchase-order and pending-balance steps only mark fields or show data and never return
    ''' False, and Convert.ToInt32 on a non-numeric, non-empty lbl_Cod throws out of this function.
    ''' </summary>
    Private Function ValidarCredito() As Boolean
        If IsNumeric(txt_Cliente.Text) Then
            ' When the _exibirPendenciaFinanceira field is set, the client's receivables with
            ' VL_SALDO > 0 are shown through Get_Pendencias_Cliente.
            If _exibirPendenciaFinanceira Then
                Funcoes.Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
            End If

            ' A client that requires a purchase order but has none typed only gets an
            ' ErrorProvider mark here, and the field's message is cleared otherwise.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) _
                AndAlso txt_NrOrdemCompra.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Número da Ordem de Compra é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        ' This global flag is set to True before the blocking check and is left set when the
        ' function returns.
        Variaveis.X_Validar_Vendas_APrazo_Orcamento = True

        ' Get_Cliente_Bloqueado runs only when both codes are numeric, and a False from it means
        ' blocked. For example, client 15 with payment 3 returning False marks txt_Cliente and
        ' returns False.
        If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) _
            AndAlso Not Funcoes.Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Orçamento Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
            Return False
        Else
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' The limit is checked only when the status row's X_VALIDA_LIMITE_CREDITO is true and the
        ' client is numeric, with code 0 passed for an unsaved quote.
        If IsNumeric(txt_Status_Situacao.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Limite de Crédito."
            Application.DoEvents()
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_VALIDA_LIMITE_CREDITO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) _
                AndAlso IsNumeric(txt_Cliente.Text) Then
                If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text,
                                                       "TBL_ORCAMENTOS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
                                                       If(lbl_Cod.Text = "", 0, Convert.ToInt32(lbl_Cod.Text)), txt_Status_Situacao.Text) Then
                    ' After a failed limit check the user may open the authorization form, and its
                    ' outcome is read back from Variaveis.X_Autorizou_Credito, while answering No
                    ' returns False.
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Variaveis.frm_Chamou = Me.Name
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not Variaveis.X_Autorizou_Credito Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        ' Reached when no blocking or credit check has failed, or when the credit was authorized.
        Return True
    End Function

End Class
