' Loads, creates and closes the PDV configuration record shown on this form, with toolbar buttons
' and keyboard shortcuts sharing one path. Each button click sends the key bound to its action,
' and the KeyDown handler maps each key code to Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar, Relatorio or Close. Localizar reads the code left in Codigo_Pesquisado after
' Centra_Pesquisa runs, opens TbConfiguracao_Compra on the SEL_PDV_CONFIGURACOES view and copies
' the row into the controls. Load must run first, because it fills TbPermissoes and binds the
' recordset to CnBanco before any query, and FormClosed closes and releases both recordsets.
Imports BibliotecaPDV
Imports Mivorio.Empresarial.Negocios
Imports System.Drawing.Imaging
Partial Public Class frm_PDV_Configuracoes
    Inherits Form

    ''' <summary>
    ''' Copies one configuration row into the form, then calls Controla_Botoes(4) for the
    ''' record-loaded button state. Codigo_Pesquisado is cleared right after the query opens, so a
    ''' second call without a new search exits at the first check.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Comparing with = Nothing is also true for the type's default value, such as 0 or an
            ' empty string, so such a code loads nothing.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracao_Compra
                Dim SQL As String = ""
                ' State 1 is ADO's adStateOpen, and the recordset must be closed before it can be
                ' reopened with new SQL. The arguments 2, 2 ask for a dynamic cursor with
                ' pessimistic locking.
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_PDV_CONFIGURACOES WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , 2, 2)
                Codigo_Pesquisado = Nothing
                SQL = String.Empty

                ' The IsNumeric and IsDate guards skip DBNull values, so the control keeps
                ' whatever text it already had.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_IMPRESSORA").Value) Then txt_Impressora.Text = .Fields("CD_IMPRESSORA").Value
                If IsNumeric(.Fields("CD_CLIENTE_PADRAO").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE_PADRAO").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO_PADRAO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO_PADRAO").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO_ADIANTAMENTO").Value) Then txt_FrPagtoAdiantamento.Text = .Fields("CD_FORMA_PAGAMENTO_ADIANTAMENTO").Value

                If IsNumeric(.Fields("NR_DIGITOS_CODBARRA_BALANCA").Value) Then txt_NrDigitos_CodBarras.Text = .Fields("NR_DIGITOS_CODBARRA_BALANCA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Each flag or mode value becomes the combo's index, e.g. a stored 1 selects the
                ' second item. These assignments have no null guard, so a null or out-of-range
                ' value throws, and the Catch stops the load at that field, leaving the later
                ' controls unfilled.
                cmb_Tipo_Pesquisa_Orcamentos.SelectedIndex = .Fields("NR_TIPO_PESQUISA_ORCAMENTOS").Value
                cmb_Permitir_Venda_Fora_UF.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_VENDA_FORA_UF").Value)
                cmb_Permancer_Tecla_Pesquisa.SelectedIndex = Convert.ToInt32(.Fields("X_PERMACER_TECLA_PESQUISA_PRODUTO").Value)
                cmb_Pesquisa_Detalhamento_Cod_Identificacao.SelectedIndex = Convert.ToInt32(.Fields("X_PESQUISAR_CODIGO_IDENTIFICACAO").Value)
                cmb_Atualizar_Situacao_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZAR_SITUACAO_ORCAMENTO").Value)
                cmb_Alterar_Forma_Pagamento_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_FORMA_PAGAMENTO_ORCAMENTO").Value)
                cmb_Modelo_Impressao_Carne.SelectedIndex = .Fields("NR_MODELO_CARNE").Value
                cmb_Avisar_Produto_Promocao_Desconto_Item.SelectedIndex = Convert.ToInt32(.Fields("X_AVISAR_PRODUTO_EM_PROMOCAO_DESCONTO_ITEM").Value)
                cmb_Utiliza_Desconto_Por_Quantidade_PDV.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_DESCONTO_POR_QUANTIDADE_PDV").Value)
                cmb_Validar_Melhor_Dia_Forma_Pagamento.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").Value)
                cmb_Exibir_Mensagem_Conferencia_PAFECF.SelectedIndex = Convert.ToInt32(.Fields("X_IMPRIMIR_MENSAGEM_REQUISITO_IX_PAFECF_RODAPE_CUPOM").Value)
                cmb_Exibir_Msg_Produto_Nao_Localizado.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_MSG_PRODUTO_NAO_LOCALIZADO").Value)
                cmb_Validar_Estoque_Venda_PDV.SelectedIndex = Convert.ToInt32(.Fields("NR_VALIDACAO_VENDA_ESTOQUE_PDV").Value)
                cmb_Impressao_Rapida_NFCE.SelectedIndex = Convert.ToInt32(.Fields("X_IMPRESSAO_RAPIDA_NFCE").Value)
                cmb_Impressao_Rapida_SATCFE.SelectedIndex = Convert.ToInt32(.Fields("X_IMPRESSAO_RAPIDA_SATCFE").Value)
                cmb_Validar_Pendencias_Financeiras_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").Value)
                cmb_UtilizaTEF.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_TEF").Value)
                cmbRatearDescontoProdutosPromocao.SelectedIndex = Convert.ToInt32(.Fields("X_RATEAR_DESCONTO_PRODUTO_PROMOCAO").Value)
                cmbModoContingencia.SelectedIndex = Convert.ToInt32(.Fields("NR_MODO_CONTINGENCIA").Value)
                ' These two modes and the freight code are checked with IsNumeric before use.
                If IsNumeric(.Fields("NR_IMPRESSAO_NFCESAT").Value) Then
                    cmbTipoImpressao.SelectedIndex = Convert.ToInt32(.Fields("NR_IMPRESSAO_NFCESAT").Value)
                End If

                If IsNumeric(.Fields("NR_TIPO_EMISSAO_NFCE").Value) Then
                    cmbTipoEmissao.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_EMISSAO_NFCE").Value)
                End If

                If IsNumeric(.Fields("CD_FRETE").Value) Then
                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    ' The freight description comes from a second query keyed by the code just
                    ' placed in txt_Frete, not from the view row.
                    lbl_Frete.Text = retornarValorConsulta(Of String)($"SELECT DS_FRETE FROM TBL_FRETES WHERE CD_FRETE = {txt_Frete.Text}", Nothing, False)
                End If

                ' Text fields are checked with IsDBNull instead of IsNumeric, since they hold
                ' descriptions rather than codes.
                If Not IsDBNull(.Fields("DS_OBS_TROCA_MERCADORIA").Value) Then txt_Mensagem_Troca_Mercadoria.Text = .Fields("DS_OBS_TROCA_MERCADORIA").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()


                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_IMPRESSORA").Value) Then lbl_Impressora.Text = .Fields("DS_IMPRESSORA").Value
                If Not IsDBNull(.Fields("DS_CLIENTE_PADRAO").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE_PADRAO").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO_PADRAO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO_PADRAO").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO_ADIANTAMENTO").Value) Then lbl_FrPagtoAdiantamento.Text = .Fields("DS_FORMA_PAGAMENTO_ADIANTAMENTO").Value

            End With

            ' Records the focused control's text only after all the fields have been filled.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Appends the failing method's name to the message so Trata_Erros can report where the
            ' error arose. Every handler here follows the same pattern.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the form for a new record. Comando 0 is the interactive path, and Novo(Nothing) from
    ''' Load and KeyDown also lands here, because Nothing converts to 0 for a Byte.
    ''' </summary>
    Private Sub Novo(ByVal Comando As System.Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled btn_Novo blocks the action, and a disabled btn_Editar is read as a
                ' record being edited, which triggers the save prompt.
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If btn_Salvar is still enabled after Gravar(0), the save did not finish,
                        ' so the form keeps the unsaved data instead of clearing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' Only Comando 2 closes the open recordset before the controls are reset.
            If Comando = 2 AndAlso TbConfiguracao_Compra.State = 1 Then TbConfiguracao_Compra.Close()

            ' Type_Cast runs before Controla_Botoes(1) switches the buttons to new-record mode.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed while still open and then set to Nothing. TbPermissoes is released
    ''' here because FormClosing reads it until the very end.
    ''' </summary>
    Private Sub frm_PDV_Configuracoes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Compra.State = 1 Then TbConfiguracao_Compra.Close()
            TbConfiguracao_Compra = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users whose permission row has X_Alterar set get the unsaved-changes prompt and the
    ''' validation check. For any other user the form closes freely.
    ''' </summary>
    Private Sub frm_PDV_Configuracoes_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try


            If TbPermissoes.Fields("X_Alterar").Value = True Then


                If Not btn_Editar.Enabled Then
                    ' Only Cancel, Yes and No are handled, so any other answer falls straight
                    ' through to the error-provider check below.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancelling the close keeps the form open with its unsaved data.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing and the user declines to save,
                                ' the form disposes itself here.
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' This runs after every branch and replaces e.Cancel, so errors still shown in
                ' ErrorProvider keep the form open. The No branch clears the provider before this
                ' check runs.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every shortcut fires only without Shift, and each sets Handled to False so the key keeps its
    ''' normal processing.
    ''' </summary>
    Private Sub frm_PDV_Configuracoes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False
                Novo(Nothing)
                If txt_Impressora.Enabled Then txt_Impressora.Focus()

            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False
                Gravar(Nothing)

            ElseIf e.KeyCode = Cd_Pesquisar And Not e.Shift Then
                e.Handled = False

                ' Before a search, a user with edit rights who is mid-edit is offered a save when
                ' Verifica_Localizar accepts the code in lbl_Cod. Declining clears the error
                ' provider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PDV_CONFIGURACOES", "CD_CONFIGURACAO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Pending validation errors stop the search before the search form opens.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name
                ' Centra_Pesquisa opens the search form, and Localizar then loads whatever code it
                ' left in Codigo_Pesquisado. When no code is left, Localizar returns at once.
                Call Centra_Pesquisa(frm_PesqPDV_Configuracoes, "frm_PDV_Configuracoes", False, False)

                Call Localizar()


            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                ' Focus moves to the printer field before Cancelar runs.
                If txt_Impressora.Enabled Then txt_Impressora.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_PDV_CONFIGURACOES", "SEL_PDV_CONFIGURACOES")

            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PDV_Configuracoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every keypress goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions must load before anything reads TbPermissoes, and the
    ''' recordset needs its connection and client-side cursor before Novo or Localizar open it.
    ''' </summary>
    Private Sub frm_PDV_Configuracoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            TbConfiguracao_Compra.ActiveConnection = CnBanco
            TbConfiguracao_Compra.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The branch-validation setting is read once, when the form loads.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Starts the form in new-record state, taking Novo's Comando 0 path.
            Call Novo(Nothing)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its shortcut key wrapped in braces, SendKeys' named-key syntax, so
            ' a click and a key press both run through the KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
