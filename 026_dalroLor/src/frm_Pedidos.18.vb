' Partial order-form code that checks a typed discount against limits stored for the chosen
' payment method, routes keyboard shortcuts to the record commands, frees the shared recordsets on
' close and checks company/branch configuration when the form is shown. Each toolbar button only
' re-sends its shortcut key with SendKeys, so every command runs through the KeyDown handler. The
' discount routine reads one payment-method row and may fill in a suggested percentage. It may
' zero the discount fields or open the authorization form and then read the shared
' X_Autorizou_Credito flag. It reformats the fields through Formata_Campos afterwards.
Imports System.Windows.Forms
Imports ADODB

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Funcoes"

    ''' <summary>
    ''' Pass origem = 1 to copy the method's suggested percentage into the form. X_Verifica_Valor
    ''' and X_Verifica_Percentual choose which maximum is enforced; with both False only the
    ''' minimum-sale rule and the suggestion apply.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False,
                                    Optional X_Verifica_Percentual As Boolean = False,
                                    Optional origem As Integer = 0)
        '10/09/2022 desconto por forma de pagamento query
        '17/01/2025 alterada a chamada para exibir no topo do form pai
        Dim TbForma_Pagamento As New ADODB.Recordset, Sql As String = ""
        Try
            ' The payment code is concatenated straight into the WHERE clause, so a non-numeric
            ' entry leaves before any query and without touching the status bar.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            ' Lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbForma_Pagamento
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount, which the test below relies on;
                ' server-side ADO cursors can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                ' Only methods flagged X_SOMENTE_VENDA = 1 match; with no row, RecordCount is 0,
                ' no field changes and the status simply returns to "Pronto."
                Sql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO " &
                      "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                      "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbForma_Pagamento, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' The minimum-sale rule runs only when a minimum is configured and some
                    ' discount was entered. Example: minimum 500, products 300 plus services 150
                    ' gives 450 < 500, so the discount is refused.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 AndAlso (CDbl(txt_PrDesconto.Text) > 0 Or CDbl(txt_VlDesconto.Text) > 0) Then
                        If CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbCrLf &
                                   "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbCrLf &
                                   "Total Produtos/Serviços: " & Format(CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text), "Standard") & vbCrLf &
                                   "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            ' Both discount fields are cleared together so percentage and value
                            ' never disagree. The early exit skips the common cleanup below, so
                            ' the recordset is closed and the status reset here.
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            Formata_Campos()
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        End If
                    End If

                    ' The suggestion overwrites whatever percentage was typed and recomputes the
                    ' value from the totals. Example: 5% on products 400 plus services 100 gives
                    ' 25. A suggested 0 leaves both fields as they were.
                    If origem = 1 Then
                        If CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                            txt_PrDesconto.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                            If CDbl(txt_PrDesconto.Text) > 0 Then
                                txt_VlDesconto.Text = (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (CDbl(txt_PrDesconto.Text) / 100)
                            Else
                                txt_VlDesconto.Text = 0
                            End If
                        End If
                    End If

                    ' Once credit has been authorized, neither maximum is checked.
                    If Not X_Autorizou_Credito Then
                        If X_Verifica_Valor Then
                            ' A maximum of 0 means no cap on the discount value.
                            If CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                                If CDbl(txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    ' The caller name gets a _Desconto suffix before the
                                    ' authorization form opens. The outcome is read from
                                    ' X_Autorizou_Credito right after it returns.
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    ' When refused, the error icon marks the field, both discounts
                                    ' are zeroed and focus returns for a new entry. When granted,
                                    ' the icon is cleared.
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_VlDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If

                        ' The outer X_Autorizou_Credito test was evaluated once, so an
                        ' authorization granted in the value check does not skip this block. If
                        ' that check zeroed the fields, a 0 percentage cannot exceed a positive
                        ' maximum.
                        If X_Verifica_Percentual Then
                            ' As with the value, a maximum percentage of 0 means unlimited.
                            If CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                                If CDbl(txt_PrDesconto.Text) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) Then
                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    frm_Chamou = Me.Name & "_Desconto"
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Not X_Autorizou_Credito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0
                                        txt_PrDesconto.Focus()
                                    Else
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Reformats after any of the changes above, including when nothing changed.
                    Formata_Campos()
                End If
                .Close()
            End With
            TbForma_Pagamento = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            ' On failure the recordset is released and the error reported. The status text is not
            ' reset on this path.
            Fechar_Recordset(TbForma_Pagamento)
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes / Menus"

    Private Sub frm_Pedidos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The lock helper receives TbPedidos, so it must run before that recordset is closed
            ' and set to Nothing.
            Set_Registro_Bloqueado(True, 0, TbPedidos, Me)
            If TbPedidos.State = 1 Then TbPedidos.Close()
            TbPedidos = Nothing
            If TbPedidos_Total.State = 1 Then TbPedidos_Total.Close()
            TbPedidos_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            ' Clears this shared value so it does not carry over to the next opening of the form.
            Vl_Pre_Emprego = 0
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every shortcut acts only without Shift, and e.Handled stays False so the key still
            ' reaches other handlers.
            If (e.KeyCode = Cd_Novo And (e.Shift = False)) Then 'Novo
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Exit Sub
            ElseIf (e.KeyCode = Cd_Salvar And (e.Shift = False)) Then 'Salvar
                e.Handled = False
                ' Saving is refused when the order minimum check fails.
                If Not Verifica_Minimo_Pedido() Then Exit Sub
                Gravar(0)
            ElseIf (e.KeyCode = Cd_Pesquisar And (e.Shift = False)) Then 'FAZ A PESQUISA NO REGISTRO
                e.Handled = False
                ' With alter permission, in edit mode (the edit button is disabled) and with a
                ' located record, the user is offered a save before searching. The default button
                ' is No, which drops the pending errors.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PEDIDOS", "CD_PEDIDO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then 'Salva as informações do regitro.
                                If Not Verifica_Minimo_Pedido() Then Exit Sub
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                'Verifica se há erros
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' Reached only when no error remains on the form. frm_Nome records this form as
                ' the caller before the search form opens, and Localizar then loads the chosen
                ' order.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos", False, False) 'PESQUISA O REGITRO.
                Localizar()
                Exit Sub

            ElseIf (e.KeyCode = Cd_Editar And (e.Shift = False)) Then 'Altera o registro.
                e.Handled = False
                Alterar()
                Exit Sub
            ElseIf (e.KeyCode = Cd_Excluir And (e.Shift = False)) Then 'Excluir
                e.Handled = False
                Excluir()
                Exit Sub
            ElseIf (e.KeyCode = Cd_Cancelar And (e.Shift = False)) Then 'Cancelar
                e.Handled = False
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
                Exit Sub
            ElseIf (e.KeyCode = Cd_InfoTab And (e.Shift = False)) Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_PEDIDOS", "SEL_PEDIDOS")
                Exit Sub
            ElseIf (e.KeyCode = Cd_Sair And (e.Shift = False)) Then 'Sair
                e.Handled = False
                Me.Close() 'Fecha o Formulário
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends the key named by Busca_Descricao_Tecla, so "new" follows the same
            ' path as the keyboard. Send does not wait for the key to be handled, so the seller
            ' balance label is set from txt_Vendedor as it is before Novo runs.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            '15/01/2025 chamado exibição saldo flex segue rotina
            Procedures.ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, Me.lbkSaldoVendedor, Me.toolTipParaLabel)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Like every button below, this only replays its shortcut key into KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The caller is recorded before the search key is sent, because the search path
            ' depends on frm_Chamou and frm_Nome.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub frm_Pedidos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '05/01/2022 removido controle de compartilhamento de pedidos 
        Try
            ' Without a pedidos configuration row for the current company and branch, the form
            ' warns and disposes itself instead of opening.
            If Busca_Count("TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Configuração dos Pedidos não Configurado para a Filial Atual!" & vbCrLf & "Verifique as Configurações [Menu / Faturamento / Pedidos / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                MyBase.Dispose()
                Exit Sub
            End If
            ' Only a form opened from a registration screen with a positive Codigo_Pesquisado
            ' loads a record directly. Any other value of frm_Nome opens empty.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" 'Verifica se chamou do cadastro
                    If Codigo_Pesquisado > 0 Then 'Verifica se registro foi localizado
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
