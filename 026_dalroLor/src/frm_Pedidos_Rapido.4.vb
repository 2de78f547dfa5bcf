' Handles editing, cancelling and deleting an order on the quick-order form, and keeps the main
' form's status bar text in step. Alterar runs a chain of guards before switching the buttons to
' mode 3. Those guards are the enabled edit button, a finalized status, per-status permission and
' the company's day limit for edits. Cancelar either reloads the saved order or clears the screen.
' Excluir refuses when an invoice references the order, then deletes the child rows before the
' order header. Each method reports exceptions through Trata_Erros, naming itself via reflection.
Imports System.Reflection
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Private Sub Alterar()
        Try
            ' Returns whenever the edit button is disabled, so the button state also governs any
            ' other caller.
            If Not btn_Editar.Enabled Then Exit Sub
            'Se Existir Status Definido Verifica Finalização
            If IsNumeric(ed_Status.Text) Then
                ' The status checks run only when the status field holds a number; otherwise only
                ' the day limit below applies.
                frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
                ' Lets the status text repaint before the lookup ties up the UI thread.
                Application.DoEvents()
                'Verifica Se Status do Lançamento é de Finalização, Restringe Alteração do Lançamento
                If Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL",
                                              "CD_STATUS = " & ed_Status.Text, "", "") Then
                    ' A finalizing status blocks every user, so the permission check is never
                    ' reached.
                    MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                Else
                    'Verifica Permissao de Usuario Sobre Status Expecífico
                    If Not Funcoes.Get_Permissao_Status(Me.ed_Status.Text) Then
                        MsgBox("Usuário sem Permissão para Alterar o Pedido com [ STATUS ] Atual!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If
            'Verifica Tempo Limite Para Alteração Dos Dados Cadastrais Conforme Empresa
            If Not Procedures.Verifica_Dias_Alterar_Dados(Me, Me.lbl_DtCadastro.Text) Then
                ' Verifica_Dias_Alterar_Dados receives the form and its registration date label,
                ' and returning False ends the edit.
                Exit Sub
            End If
            Me.Controla_Botoes(3)
            If Me.txt_Cliente.Enabled Then
                Me.txt_Cliente.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
            ' Refreshes LotesIndisponiveis for the current order code only after all guards have
            ' passed.
            Funcoes.CarregarLotesQuantidadeIndisponivel(Me.txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A numeric lbl_Cod means the order is saved. For example, "125" sets
            ' Codigo_Pesquisado to 125 and Localizar reloads that order, discarding unsaved edits.
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Me.Localizar()
            Else
                'Limpa componentes na tela
                Procedures.Type_Cast(Me)
                'Habilita e desabilita os botões
                Me.Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Dim CD_LANCAMENTO As String
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric code marks a saved order to delete; otherwise the unsaved entry is only
            ' discarded after confirmation.
            If IsNumeric(Me.lbl_Cod.Text) Then 'Exclusão de Pedido de Vendas
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Pedido : " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
                'Verifica Se Existe Nota Fiscal Registra Para Afatamento Vinculado Ao Pedido Atual
                CD_LANCAMENTO = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO",
                                          "CD_PEDIDO = " & Me.lbl_Cod.Text, "", "")
                ' Any numeric launch code found in TBL_NOTAS_FATURAMENTO for this order blocks the
                ' deletion.
                If IsNumeric(CD_LANCAMENTO) Then
                    MsgBox("Existe Nota Fiscal de Venda Vinculada ao Pedido Atual!" & vbCrLf & "Impossível Excluir." & vbCrLf & "Lançamento de Venda Vinculado: " & CD_LANCAMENTO, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
                Procedures.Loading_Inicia(False)
                ' Child tables are cleared first and TBL_PEDIDOS last, so no dependent row
                ' outlives its header. The payment forms table matches the order code through its
                ' CD_LANCAMENTO column.
                Procedures.Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO", Me.lbl_Cod.Text)
                Procedures.Deleta_RegTabela("DBO.TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", Me.lbl_Cod.Text)
                Procedures.Deleta_RegTabela("DBO.TBL_PEDIDOS_ITENS", "CD_PEDIDO", Me.lbl_Cod.Text)
                Procedures.Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_PEDIDO", Me.lbl_Cod.Text)
                Procedures.Deleta_Dados("TBL_PEDIDOS_FORMAS_PAGAMENTO", $"(CD_LANCAMENTO = {Me.lbl_Cod.Text})")
                Procedures.Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", $"(CD_PEDIDO = {Me.lbl_Cod.Text})")
                Procedures.Deleta_Dados("TBL_PEDIDOS_ITENS_VOLUMES", "(CD_PEDIDO = " & Me.lbl_Cod.Text & ")")
                Procedures.Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & Me.lbl_Cod.Text & ")")
                Procedures.Deleta_Dados("TBL_PEDIDOS", "(CD_PEDIDO = " & Me.lbl_Cod.Text & ")")

                ' Recomputes unavailable lot quantities now that this order's items are gone.
                Funcoes.CarregarLotesQuantidadeIndisponivel(Me.txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

                ' Both codes go through CInt, so the customer field must hold a number here.
                Funcoes.RecalcularFcpItensPedido(CInt(Me.lbl_Cod.Text), CInt(Me.txt_Cliente.Text), False)
            Else 'Cancela Cadastro
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            'Limpa Dados Depois de Deletados
            Me.Novo(2)
            ' Novo(2) has just reset the form, and focus returns to the customer field for the
            ' next entry.
            If Me.txt_Cliente.Enabled Then
                Me.txt_Cliente.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The message carries the method name, so the log shows which action failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                     Me.Name, Nothing)
        End Try
    End Sub
End Class
