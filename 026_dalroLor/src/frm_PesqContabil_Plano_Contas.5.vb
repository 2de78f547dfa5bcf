' Account-chart lookup form: when shown, it reads a system setting, restores the default search
' field and method, and, depending on which caller opened it, may copy that caller's account text
' box into the search box and run Pesquisar at once. The caller is identified by the shared
' frm_Chamou string, which falls back to frm_Nome when empty, so callers must set these before
' showing the form. A grid double-click, the Enter key and the multi-select button all lead to
' Selecionar. Most handlers send exceptions to Trata_Erros with the failing method's name
' appended.
Partial Public Class frm_PesqContabil_Plano_Contas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only inside a Select Case branch of the Shown handler, when the caller's box
    ''' holds non-numeric, non-blank text; when True at the end of that handler, a search starts
    ''' without user action.
    ''' </summary>
    Private X_Pesquisa_Nome_Digitado As Boolean

    ''' <summary>
    ''' Members take the implicit values 0 to 4, so Conta is 1, the same number the Shown branches
    ''' put into cmb_Campos.SelectedIndex.
    ''' </summary>
    Public Enum FiltroCampos
        Codigo
        Conta
        CpfCnpj
        Classificacao
        ContaVinculada
    End Enum

    ''' <summary>
    ''' Runs on first display rather than on Load, so the caller's controls and the shared variables
    ''' are read after the caller has finished preparing them. Any exception stops the remaining
    ''' steps and goes to Trata_Erros.
    ''' </summary>
    Private Sub frm_PesqContabil_Plano_Contas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            Dim Dt_OPB = New DataSet
            ' The returned DataSet replaces the empty one created on the line above.
            Dt_OPB = Get_Configuracoes_Padrao_Sistema()
            ' Both checks keep an empty result from throwing; in that case
            ' X_Mostra_Conta_Dependente keeps whatever value it already had. If the column name is
            ' missing from the row, the lookup throws and the rest of this handler is skipped.
            If Dt_OPB.Tables.Count > 0 Then
                If Dt_OPB.Tables(0).Rows.Count > 0 Then
                    X_Mostra_Conta_Dependente = Dt_OPB.Tables(0).Rows(0)("X_EXIBIR_CONTAS_DEPENDENTES_PESQUISA_CTB").ToString
                End If
            End If
            ' With no caller name recorded, frm_Nome is used instead, so a lookup with no recorded
            ' caller still has a name to match in the Select Case below.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            ' The stored defaults are applied first so that any Select Case branch below can
            ' override them.
            Me.cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = X_Metodo

            ' Each case reads one account box on the calling form. For example, with the debit box
            ' holding "Caixa", IsNumeric is False and the trimmed text is not empty, so field and
            ' method become index 1, txt_Texto gets "Caixa" and the search runs. With "1105" or "
            ' ", nothing changes and the defaults stay.
            Select Case frm_Chamou
                Case "frm_Financeiro_Titulos_AReceber_Debito"
                    ' An empty Then branch: numeric text (a code) and blank text are both left
                    ' alone; only the Else path acts.
                    If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Conta_Debito.Text) Then
                    ElseIf Trim(frm_Financeiro_Titulos_AReceber.txt_Conta_Debito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Titulos_AReceber.txt_Conta_Debito.Text
                    End If
                Case "frm_Financeiro_Titulos_AReceber_Credito"
                    If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Conta_Credito.Text) Then
                    ElseIf Trim(frm_Financeiro_Titulos_AReceber.txt_Conta_Credito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Titulos_AReceber.txt_Conta_Credito.Text
                    End If
                Case "frm_Financeiro_Titulos_APagar_Debito"
                    If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Conta_Debito.Text) Then
                    ElseIf Trim(frm_Financeiro_Titulos_APagar.txt_Conta_Debito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Titulos_APagar.txt_Conta_Debito.Text
                    End If
                Case "frm_Financeiro_Titulos_APagar_Credito"
                    If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Conta_Credito.Text) Then
                    ElseIf Trim(frm_Financeiro_Titulos_APagar.txt_Conta_Credito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Titulos_APagar.txt_Conta_Credito.Text
                    End If
                ' This case label names a boletos caller, but the text is read from
                ' frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB.
                Case "frm_Financeiro_Boletos_Arquivo_Retorno"
                    If IsNumeric(frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB.Text) Then
                    ElseIf Trim(frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB.Text
                    End If
                Case "frm_Financeiro_Lancamentos_Diarios_Entrada"
                    If IsNumeric(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Entrada.Text) Then
                    ElseIf Trim(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Entrada.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Entrada.Text
                    End If
                Case "frm_Financeiro_Lancamentos_Diarios_Saida"
                    If IsNumeric(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Saida.Text) Then
                    ElseIf Trim(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Saida.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Saida.Text
                    End If
                Case "frm_Importar_Folha_Pagamento_Debito"
                    If IsNumeric(frm_Importar_Folha_Pagamento.txt_Conta_Debito.Text) Then
                    ElseIf Trim(frm_Importar_Folha_Pagamento.txt_Conta_Debito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Importar_Folha_Pagamento.txt_Conta_Debito.Text
                    End If
                Case "frm_Importar_Folha_Pagamento_Credito"
                    If IsNumeric(frm_Importar_Folha_Pagamento.txt_Conta_Credito.Text) Then
                    ElseIf Trim(frm_Importar_Folha_Pagamento.txt_Conta_Credito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Importar_Folha_Pagamento.txt_Conta_Credito.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB.Text) Then
                    ElseIf Trim(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Conta_CTB.Text) Then
                    ElseIf Trim(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Conta_CTB.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Conta_CTB.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_CTB.Text) Then
                    ElseIf Trim(frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_CTB.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_CTB.Text
                    End If
                ' Only a debit variant exists for frm_Plano_Contas_Gerencial, reading
                ' txt_Cta_Ctb_Debito.
                Case "frm_Plano_Contas_Gerencial_Debito"
                    If IsNumeric(frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Debito.Text) Then
                    ElseIf Trim(frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Debito.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Debito.Text
                    End If
                ' The four frm_Fornecedor cases read four different boxes of the same form
                ' (expenses, interest, discount, fine), so the caller name suffix decides which
                ' box supplies the text.
                Case "frm_Fornecedor_Despesas"
                    If IsNumeric(frm_Fornecedor.txt_ContaCtb_Depesas.Text) Then
                    ElseIf Trim(frm_Fornecedor.txt_ContaCtb_Depesas.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txt_ContaCtb_Depesas.Text
                    End If
                Case "frm_Fornecedor_Juros"
                    If IsNumeric(frm_Fornecedor.txtContaContabilJuros.Text) Then
                    ElseIf Trim(frm_Fornecedor.txtContaContabilJuros.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContaContabilJuros.Text
                    End If
                Case "frm_Fornecedor_Desconto"
                    If IsNumeric(frm_Fornecedor.txtContaContabilDesconto.Text) Then
                    ElseIf Trim(frm_Fornecedor.txtContaContabilDesconto.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContaContabilDesconto.Text
                    End If
                Case "frm_Fornecedor_Multa"
                    If IsNumeric(frm_Fornecedor.txtContaContabilMulta.Text) Then
                    ElseIf Trim(frm_Fornecedor.txtContaContabilMulta.Text) = ""
                    Else
                        X_Pesquisa_Nome_Digitado = True
                        Me.cmb_Campos.SelectedIndex = 1
                        Me.cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContaContabilMulta.Text
                    End If
            End Select
            ' Pesquisar runs last, after txt_Texto, cmb_Campos and cmb_Metodo hold their final
            ' values.
            If (X_Pesquisa_Nome_Digitado) Then
                Pesquisar()
            End If
        Catch ex As Exception
            ' The method name from reflection is appended to the message so the error report shows
            ' which handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Instead of calling Pesquisar, this simulates the key returned by
            ' Busca_Descricao_Tecla(Cd_Pesquisar); the braces are the SendKeys syntax for a named
            ' key. The search therefore runs through whatever handles that key while this form has
            ' focus.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            ' Same path as a grid double-click or Enter, so every way of choosing a row goes
            ' through Selecionar.
            Selecionar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing goes through the normal form close events; nothing is selected or returned
            ' here.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        ' No Try block here, so an exception from Selecionar is not passed to Trata_Erros as it is
        ' in the other handlers.
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            ' Only Enter acts; e.Handled is not set, so the grid still gets its own Enter
            ' handling.
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every header click, whichever column was clicked, and reapplies the ButtonFace back
    ''' color to rows marked "S" in X_TIPO_CONTA.
    ''' </summary>
    Private Sub dgv_Pesquisa_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.ColumnHeaderMouseClick
        If dgv_Pesquisa.RowCount > 0 Then
            For i = 0 To dgv_Pesquisa.RowCount - 1
                ' The cell Value is compared loosely with the string "S"; rows with any other
                ' value are not restyled by this loop.
                If dgv_Pesquisa.Rows(i).Cells("X_TIPO_CONTA").Value = "S" Then
                    dgv_Pesquisa.Rows(i).DefaultCellStyle.BackColor = SystemColors.ButtonFace
                End If
            Next i
        End If

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes this form plus the table name and the SEL_ name as strings to
            ' Informacao_Tabelas.
            Informacao_Tabelas(Me, "TBL_CONTABIL_PLANO_CONTAS", "SEL_CONTABIL_PLANO_CONTAS")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_Pesquisa.RowHeaderMouseClick
    End Sub
End Class
