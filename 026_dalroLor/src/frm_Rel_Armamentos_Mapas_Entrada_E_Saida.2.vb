' Event handling for a report form that collects company, branch, product, caliber, group, entity
' and a date range, then runs ArmamentoMapaEntradaSaida to build the entry and exit report. Load
' runs permission, menu, image and configuration setup in a fixed sequence. The print key and
' btn_Executar both run the report. The exit button feeds a key back into the form's KeyDown
' handler, which closes the form. Each code field shares one pattern: focus hints, a KeyChar
' filter, and a search key that opens the same lookup as its button. Most handlers send exceptions
' to Trata_Erros with the failing handler's name.
Imports ADODB

Partial Public Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

#Region " VARIÁVEIS GERAIS "

#End Region

#Region " EVENTOS "

    ''' <summary>
    ''' Runs the setup calls in sequence inside one Try, so an exception in any step skips every
    ''' later step and is reported instead. For example, if the permission load fails, the initial
    ''' configuration never runs.
    ''' </summary>
    Private Sub frm_Rel_Materiais_Load(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded into _permissoes against this form before any other setup
            ' runs.
            Call Get_Permissao_Usuario(_permissoes, Me)

            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call CarregarImagensMenu()

            '___ Carrega as Configurações do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            Call CarregarConfiguracoesIniciais()

        Catch ex As Exception
            ' GetCurrentMethod.Name resolves to this handler's own name, so the reported text ends
            ' with "Natureza do Evento: frm_Rel_Materiais_Load" and identifies the source event.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Form-level shortcuts. Holding Shift disables all three actions. Cd_Imprimir runs the same
    ''' report routine as btn_Executar. Cd_Sair and Escape both close the form.
    ''' </summary>
    Private Sub frm_Rel_Materiais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            e.Handled = False

            If Not e.Shift Then
                Select Case e.KeyCode
                    Case Cd_Imprimir
                        Call ArmamentoMapaEntradaSaida()
                    Case Cd_Sair
                        Me.Close()
                    Case Keys.Escape
                        Me.Close()
                End Select
            End If

            ' Runs after every key, matched or not. It resets the cursor to default and lets
            ' pending window messages run before the handler returns.
            Cursor.Current = Cursors.Default
            Application.DoEvents()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab, together with the form itself.
    ''' </summary>
    Private Sub frm_Rel_Materiais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The lookup buttons each delegate to one lookup routine and report its exceptions. The
    ''' search-key handlers on the matching fields reuse these click handlers.
    ''' </summary>
    Private Sub btn_empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_empresa.Click
        Try
            Call BuscarRegistroEmpresa()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_filial.Click
        Try
            Call BuscarRegistroFilial()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_produto.Click
        Try
            Call BuscaRegistroProduto()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_calibre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_calibre.Click
        Try
            Call BuscarRegistroCalibre()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_grupo_mapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_grupo_mapa.Click
        Try
            Call BuscarRegistroGrupo()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_entidade.Click
        Try
            Call BuscarRegistroEntidade()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the form, the table name TMP_MAPA_ARMAMENTO_ENTRADA_SAIDA and an empty string to
    ''' Informacao_Tabelas.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call Informacao_Tabelas(Me, "TMP_MAPA_ARMAMENTO_ENTRADA_SAIDA", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Does not close the form directly. It wraps the key name returned by
            ' Busca_Descricao_Tecla in braces and sends it with SendKeys. That keystroke reaches
            ' the form's KeyDown, where the Cd_Sair case calls Close, so exiting stays defined in
            ' one place. If Shift were held, the KeyDown guard would skip it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same report routine as the Cd_Imprimir shortcut in KeyDown.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            Call ArmamentoMapaEntradaSaida()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the entity field gains focus, ComFocus receives the form, the field and a hint text.
    ''' The last argument is Nothing here, while the company and branch fields pass 1.
    ''' </summary>
    Private Sub field_entidade_GotFocus(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles field_entidade.GotFocus
        Call ComFocus(Me, field_entidade, "Código da Entidade.", Nothing)
    End Sub
    Private Sub field_entidade_LostFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles field_entidade.LostFocus
        ' Each field's LostFocus calls SemFocus with the form, the field and 1.
        Call SemFocus(Me, field_entidade, 1)
    End Sub
    Private Sub field_entidade_KeyPress(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_entidade.KeyPress
        ' The typed character is replaced by whatever Letras returns for it with False, so the
        ' filter decides what actually reaches the text box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub field_entidade_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_entidade.KeyDown
        ' The search key opens the same lookup as the button. No local Try is needed, because
        ' btn_entidade_Click already catches and reports its own exceptions.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call Me.btn_entidade_Click(sender, e)
    End Sub

    Private Sub field_calibre_GotFocus(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles field_calibre.GotFocus
        Call ComFocus(Me, field_calibre, "Código do Calibre.", Nothing)
    End Sub
    Private Sub field_calibre_LostFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles field_calibre.LostFocus
        Call SemFocus(Me, field_calibre, 1)
    End Sub
    Private Sub field_calibre_KeyPress(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_calibre.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub field_calibre_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_calibre.KeyDown
        ' Same search-key pattern as the entity field, routed to the caliber lookup button.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call Me.btn_calibre_Click(sender, e)
    End Sub

    Private Sub field_grupo_mapa_GotFocus(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles field_grupo_mapa.GotFocus
        Call ComFocus(Me, field_grupo_mapa, "Código do Grupo.", Nothing)
    End Sub
    Private Sub field_grupo_mapa_LostFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles field_grupo_mapa.LostFocus
        Call SemFocus(Me, field_grupo_mapa, 1)
    End Sub
    Private Sub field_grupo_mapa_KeyPress(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_grupo_mapa.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub field_grupo_mapa_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_grupo_mapa.KeyDown
        ' Same search-key pattern, routed to the group lookup button.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call Me.btn_grupo_mapa_Click(sender, e)
    End Sub

    Private Sub field_produto_GotFocus(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) Handles field_produto.GotFocus
        Call ComFocus(Me, field_produto, "Código do Produto.", Nothing)
    End Sub
    Private Sub field_produto_LostFocus(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles field_produto.LostFocus
        Call SemFocus(Me, field_produto, 1)
    End Sub
    Private Sub field_produto_KeyDown(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_produto.KeyDown
        Try
            ' The outer Try wraps a call that already handles its own errors, so this Catch only
            ' sees failures in the key comparison itself.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_produto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub field_produto_KeyPress(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The date fields have focus, lost-focus and key-filter handlers but no search key. Their
    ''' checks run in the Validating handlers below.
    ''' </summary>
    Private Sub field_data_inicial_GotFocus(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles field_data_inicial.GotFocus
        Call ComFocus(Me, field_data_inicial, "Data Inicial.", Nothing)
    End Sub
    Private Sub field_data_inicial_LostFocus(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) Handles field_data_inicial.LostFocus
        Call SemFocus(Me, field_data_inicial, 1)
    End Sub
    Private Sub field_data_inicial_KeyPress(ByVal sender As Object, _
                                            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_data_inicial.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub field_data_final_GotFocus(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles field_data_final.GotFocus
        Call ComFocus(Me, field_data_final, "Data Final.", Nothing)
    End Sub
    Private Sub field_data_final_LostFocus(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles field_data_final.LostFocus
        Call SemFocus(Me, field_data_final, 1)
    End Sub
    Private Sub field_data_final_KeyPress(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_data_final.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub field_empresa_GotFocus(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles field_empresa.GotFocus
        ' Unlike the other fields, company and branch pass 1 as the final ComFocus argument.
        Call ComFocus(Me, field_empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub field_empresa_LostFocus(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles field_empresa.LostFocus
        Call SemFocus(Me, field_empresa, 1)
    End Sub
    Private Sub field_empresa_KeyPress(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_empresa.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub field_empresa_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_empresa.KeyDown
        Try
            ' The search key on the company field opens the company lookup through
            ' btn_empresa_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub field_filial_GotFocus(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) Handles field_filial.GotFocus
        Call ComFocus(Me, field_filial, "Código da Filial.", 1)
    End Sub
    Private Sub field_filial_LostFocus(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) Handles field_filial.LostFocus
        Call SemFocus(Me, field_filial, 1)
    End Sub
    Private Sub field_filial_KeyPress(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles field_filial.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub field_filial_KeyDown(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.KeyEventArgs) Handles field_filial.KeyDown
        Try
            ' The search key on the branch field opens the branch lookup through btn_filial_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub field_data_inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_data_inicial.Validating
        Try
            ' An empty field only shows the ErrorProvider message and does not set e.Cancel, so
            ' focus can still leave. The Return also skips the copy to the final date below.
            If field_data_inicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, field_data_inicial, "A Data Inicial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Return
            ElseIf Trim(field_data_inicial.Text) <> "" Then
                ' If Format_Data returns False, Cancel keeps focus in the field, and Return leaves
                ' the final date untouched.
                If Not Format_Data(Me.field_data_inicial, field_data_inicial.Text) Then
                    e.Cancel = True

                    Return
                End If
            End If

            ' For the Inventário report, the final date is forced to equal the initial date, so
            ' the range covers a single day. Other report types leave the final date as typed.
            Select Case Me.cmb_relatorio.Text
                Case "Inventário"
                    Me.field_data_final.Text = field_data_inicial.Text

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the initial-date check without the Return statements or the report-type copy. An
    ''' empty value shows the error but allows leaving. A value that Format_Data rejects cancels
    ''' validation and holds focus.
    ''' </summary>
    Private Sub field_data_final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles field_data_final.Validating
        Try
            If field_data_final.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, field_data_final, "A Data Final é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(field_data_final.Text) <> "" Then
                If Not Format_Data(Me.field_data_final, field_data_final.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
