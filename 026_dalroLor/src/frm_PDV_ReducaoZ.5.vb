' Runs the edit screen for records of table TBL_PDV_REDUCAO_Z, with numeric counter and value text
' boxes, a printer code box and a notes box. The toolbar buttons do no work themselves: each one
' sends its shortcut key with SendKeys, so every record action (Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar, Relatorio) runs through the form's KeyDown handler. Load fills TbPermissoes
' and binds TbRecibo to CnBanco before calling Novo. FormClosing and the search shortcut read
' TbPermissoes' X_ALTERAR flag and treat a disabled btn_Editar as edit mode. FormClosed closes
' both recordsets. Most handlers send exceptions to Trata_Erros, tagged with the form name and the
' failing method's name.
Imports ADODB
Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes. First, any counter or value box whose text is not numeric is reset to
    ''' 0. Second, only the value boxes (the Vl and OPNF ones) are reformatted with the "Standard"
    ''' named format; the counters keep their plain digits. Because zeroing runs first, every value
    ''' box holds numeric text by the time Format sees it. Standard adds thousands grouping and two
    ''' decimals, so 1234.5 shows as 1,234.50 under a culture that groups with commas and uses a
    ''' point for decimals.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' The status text is set before DoEvents so the main form's status bar can repaint and
            ' show the wait message while the boxes are processed.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents handles pending window messages here, so other queued UI events may also
            ' run before formatting continues.
            System.Windows.Forms.Application.DoEvents()

            ' Assigning the integer 0 to Text stores the string "0". That keeps the Format calls
            ' below working with numeric text.
            If Not IsNumeric(txt_Contador_Operacao_Nao_Fiscal.Text) Then txt_Contador_Operacao_Nao_Fiscal.Text = 0
            If Not IsNumeric(txt_Contador_Reinicio_Operacao.Text) Then txt_Contador_Reinicio_Operacao.Text = 0
            If Not IsNumeric(txt_Contador_ReducaoZ.Text) Then txt_Contador_ReducaoZ.Text = 0
            If Not IsNumeric(txt_Contador_Cupom_Fiscal.Text) Then txt_Contador_Cupom_Fiscal.Text = 0
            If Not IsNumeric(txt_Contador_Fita_Detalhe.Text) Then txt_Contador_Fita_Detalhe.Text = 0
            If Not IsNumeric(txt_Contador_Credito_Debito.Text) Then txt_Contador_Credito_Debito.Text = 0
            If Not IsNumeric(txt_Contador_Relatorio_Gerencial.Text) Then txt_Contador_Relatorio_Gerencial.Text = 0
            If Not IsNumeric(txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text) Then txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text = 0
            If Not IsNumeric(txt_Contador_Cupom_Fiscal_Cancelado.Text) Then txt_Contador_Cupom_Fiscal_Cancelado.Text = 0

            If Not IsNumeric(txt_VlVenda_Bruta_Diaria.Text) Then txt_VlVenda_Bruta_Diaria.Text = 0
            If Not IsNumeric(txt_VlTotalizador_Geral.Text) Then txt_VlTotalizador_Geral.Text = 0
            If Not IsNumeric(txt_VlCancelamento_ICMS.Text) Then txt_VlCancelamento_ICMS.Text = 0
            If Not IsNumeric(txt_VlDesconto_ICMS.Text) Then txt_VlDesconto_ICMS.Text = 0
            If Not IsNumeric(txt_VlTotal_ISSQN.Text) Then txt_VlTotal_ISSQN.Text = 0
            If Not IsNumeric(txt_VlCancelamento_ISSQN.Text) Then txt_VlCancelamento_ISSQN.Text = 0
            If Not IsNumeric(txt_VlDesconto_ISSQN.Text) Then txt_VlDesconto_ISSQN.Text = 0
            If Not IsNumeric(txt_VlVenda_Liquida.Text) Then txt_VlVenda_Liquida.Text = 0
            If Not IsNumeric(txt_VlAcrescimo_ICMS.Text) Then txt_VlAcrescimo_ICMS.Text = 0
            If Not IsNumeric(txt_VlAcrescimo_ISSQN.Text) Then txt_VlAcrescimo_ISSQN.Text = 0
            If Not IsNumeric(txt_VlICMS_Substitucao_Tributaria.Text) Then txt_VlICMS_Substitucao_Tributaria.Text = 0
            If Not IsNumeric(txt_VlICMS_Isento.Text) Then txt_VlICMS_Isento.Text = 0
            If Not IsNumeric(txt_VlICMS_Nao_Incidencia.Text) Then txt_VlICMS_Nao_Incidencia.Text = 0
            If Not IsNumeric(txt_VlISSQN_Substituicao_Tributaria.Text) Then txt_VlISSQN_Substituicao_Tributaria.Text = 0
            If Not IsNumeric(txt_VlISSQN_Isento.Text) Then txt_VlISSQN_Isento.Text = 0
            If Not IsNumeric(txt_VlISSQN_Nao_Incidencia.Text) Then txt_VlISSQN_Nao_Incidencia.Text = 0

            If Not IsNumeric(txt_OPNF_VlTotal.Text) Then txt_OPNF_VlTotal.Text = 0
            If Not IsNumeric(txt_OPNF_VlAcrescimos.Text) Then txt_OPNF_VlAcrescimos.Text = 0
            If Not IsNumeric(txt_OPNF_VlDescontos.Text) Then txt_OPNF_VlDescontos.Text = 0
            If Not IsNumeric(txt_OPNF_VlCancelamentos.Text) Then txt_OPNF_VlCancelamentos.Text = 0
            ' Formatting pass. It covers the value boxes only and leaves the counter boxes
            ' unchanged.
            txt_VlTotalizador_Geral.Text = Format(txt_VlTotalizador_Geral.Text, "Standard")
            txt_VlVenda_Bruta_Diaria.Text = Format(txt_VlVenda_Bruta_Diaria.Text, "Standard")
            txt_VlCancelamento_ICMS.Text = Format(txt_VlCancelamento_ICMS.Text, "Standard")
            txt_VlDesconto_ICMS.Text = Format(txt_VlDesconto_ICMS.Text, "Standard")
            txt_VlTotal_ISSQN.Text = Format(txt_VlTotal_ISSQN.Text, "Standard")
            txt_VlTotal_ISSQN.Text = Format(txt_VlTotal_ISSQN.Text, "Standard")
            txt_VlCancelamento_ISSQN.Text = Format(txt_VlCancelamento_ISSQN.Text, "Standard")
            txt_VlDesconto_ISSQN.Text = Format(txt_VlDesconto_ISSQN.Text, "Standard")
            txt_VlVenda_Liquida.Text = Format(txt_VlVenda_Liquida.Text, "Standard")
            txt_VlAcrescimo_ICMS.Text = Format(txt_VlAcrescimo_ICMS.Text, "Standard")
            txt_VlAcrescimo_ISSQN.Text = Format(txt_VlAcrescimo_ISSQN.Text, "Standard")
            txt_VlICMS_Substitucao_Tributaria.Text = Format(txt_VlICMS_Substitucao_Tributaria.Text, "Standard")
            txt_VlICMS_Isento.Text = Format(txt_VlICMS_Isento.Text, "Standard")
            txt_VlICMS_Nao_Incidencia.Text = Format(txt_VlICMS_Nao_Incidencia.Text, "Standard")
            txt_VlISSQN_Substituicao_Tributaria.Text = Format(txt_VlISSQN_Substituicao_Tributaria.Text, "Standard")
            txt_VlISSQN_Isento.Text = Format(txt_VlISSQN_Isento.Text, "Standard")
            txt_VlISSQN_Nao_Incidencia.Text = Format(txt_VlISSQN_Nao_Incidencia.Text, "Standard")
            txt_OPNF_VlTotal.Text = Format(txt_OPNF_VlTotal.Text, "Standard")
            txt_OPNF_VlAcrescimos.Text = Format(txt_OPNF_VlAcrescimos.Text, "Standard")
            txt_OPNF_VlDescontos.Text = Format(txt_OPNF_VlDescontos.Text, "Standard")
            txt_OPNF_VlCancelamentos.Text = Format(txt_OPNF_VlCancelamentos.Text, "Standard")
            ' Reached only on success. If an exception is raised, the catch block leaves the wait
            ' message showing.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod.Name adds the name of the method that failed, and Me.Name
            ' identifies the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The State = 1 check closes each ADO recordset only while it is open, because calling Close
    ''' on a recordset that is already closed raises an error. Both references are then cleared
    ''' before Libera_Form receives the form.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbRecibo.State = 1 Then TbRecibo.Close()
            TbRecibo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only for users whose permission row has X_Alterar set, and only
    ''' while btn_Editar is disabled (edit mode). Other users close without any prompt or
    ''' error-provider check.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
                    ' form open instead of saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel stops the close and exits before the error-provider check
                            ' below, so that check cannot undo this choice.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' The form is disposed explicitly only when the MDI parent is closing.
                            ' On an ordinary close, the normal close sequence continues.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Runs after both Yes and No. After Yes, any errors that Gravar leaves on the
                ' provider can still keep the form open. After No, the provider has just been
                ' cleared.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut branch requires Shift to be up (e.Shift compared with 0 means False), so the
    ''' same keys with Shift do nothing here. The Cd_ values are compared with KeyCode, and
    ''' e.Handled = False leaves each key available to later handlers.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                ' Focus moves to the printer box after Novo only when that box is enabled.
                If txt_Impressora.Enabled Then txt_Impressora.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Search shortcut. In edit mode, for a user who may edit, when Verifica_Localizar
                ' returns True for the code in lbl_Cod against CD_LANCAMENTO, the user is offered
                ' a save; the default is No. A No clears the error provider. If errors remain on
                ' the provider afterwards, the search is abandoned.
                e.Handled = False
                '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                '| Verifica se esta no Modo de Edição.                                                                          |
                '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PDV_REDUCAO_Z", "CD_LANCAMENTO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                '| Verifica se algo foi inserido de forma errada no cadastro.                                                                          |
                '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome is shared state that the search form and this form's Shown handler
                ' read. It is set before the search form is centred and shown.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPDV_ReducaoZ, "frm_PDV_ReducaoZ", False, False)
                ' Localizar runs after Centra_Pesquisa returns, so it sees whatever that search
                ' step left behind.
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the printer box before Cancelar runs, not after.
                If txt_Impressora.Enabled Then txt_Impressora.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and the SEL_ name for Informacao_Tabelas to use.
                Call Informacao_Tabelas(Me, "TBL_PDV_REDUCAO_Z", "SEL_PDV_REDUCAO_Z")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Me.Close raises FormClosing, so the unsaved-changes prompt still applies to this
                ' shortcut.
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PDV_ReducaoZ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: TbPermissoes is filled first because FormClosing and the search shortcut read
    ''' its X_ALTERAR field. TbRecibo gets its connection and a client-side cursor before Novo(0)
    ''' runs at the end.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens() ' Carrega as Imagens do Cadastro
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbRecibo.ActiveConnection = CnBanco
            TbRecibo.CursorLocation = CursorLocationEnum.adUseClient
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The description from Busca_Descricao_Tecla is wrapped in braces, which is SendKeys' syntax
    ''' for a named key. The simulated press is then handled by the form's KeyDown handler, so the
    ''' button and the keyboard share one code path.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set to this form's name before the search key is sent, so it is already in
    ''' place when the search runs.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key configured as Cd_Ajuda, in the same way as the other buttons.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cd_InfoTab key, which the KeyDown handler maps to Informacao_Tabelas for this
    ''' form's table.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cd_Sair key, which leads to Me.Close and therefore through FormClosing.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only when frm_Nome equals "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero does showing
    ''' the form reload a record through Localizar. With any other frm_Nome, or a code of zero or
    ''' less, showing the form does nothing.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    '| Chama o cadastro pq algum campo nao foi preenchido e ao apertar no botao Salvar, foi solicitado que o ususario cadastrasse na hora e depois retornasse |
                    '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint text and the trailing number are passed to ComFocus, paired with the SemFocus call
    ''' when focus leaves.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Same ComFocus pattern as the notes box, but with a different trailing number (1 instead of
    ''' 0).
    ''' </summary>
    Private Sub txt_Impressora_GotFocus(sender As Object, e As EventArgs) Handles txt_Impressora.GotFocus
        Call ComFocus(Me, txt_Impressora, "Código da Impressora.", 1)
    End Sub

    Private Sub txt_Impressora_LostFocus(sender As Object, e As EventArgs) Handles txt_Impressora.LostFocus
        Call SemFocus(Me, txt_Impressora, 1)
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key calls btn_Impressora_Click directly rather than through SendKeys,
    ''' passing the KeyEventArgs in as its EventArgs.
    ''' </summary>
    Private Sub txt_Impressora_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Impressora.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Impressora_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impressora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Impressora.KeyPress
        ' The typed character's code goes through Numeros, and the result is converted back to a
        ' Char that replaces the key the user pressed. There is no Try block here, so any
        ' exception from the conversion is not sent to Trata_Erros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
