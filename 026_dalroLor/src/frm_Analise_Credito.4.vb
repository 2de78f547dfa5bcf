' Runs the credit-analysis screen for one entity. On load it works out the entity code from
' whichever form opened it, inserts a TBL_ANALISE_CREDITO row if none exists, and then loads it
' through Localizar. Every action (save, edit, delete, cancel, print, info, exit) goes through the
' KeyDown handler: the toolbar buttons only send the matching shortcut key with SendKeys, so
' clicks and shortcuts share one path. TbPermissoes is filled on load and read again on closing to
' decide whether to ask about unsaved changes. The value fields share focus hints, a keystroke
' filter through Numeros, and reformatting through Formata_Campos.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Analise_Credito
    Inherits System.Windows.Forms.Form

#Region "Declarações do Form"

#Region "Grid Housekeeping"

    ''' <summary>
    ''' Fills the change-history grid for the entity whose code is in lbl_Cod.Text. It queries the
    ''' history view ordered by CD_HISTORICO and binds the result through a BindingSource.
    ''' lbl_Cod.Text goes unquoted into the WHERE clause, so the query only parses when the label
    ''' holds a numeric code.
    ''' </summary>
    Private Sub Carrega_Grid_Historico()
        Try
            Dim TbHistorico As New DataSet
            Dim MostraHistorico As New BindingSource
            Dim strsql As String
            Dim Tempo As String
            strsql = "SELECT * FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") ORDER BY CD_HISTORICO"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            ' Lets the status bar repaint with the waiting message before the blocking query runs.
            Application.DoEvents()
            Call Loading_Inicia()
            ' The table name passed here must match the one read back on the DataMember line; a
            ' different name would make Tables(...) return Nothing and the binding throw.
            Call Set_Data_Pesquisa(strsql, TbHistorico, "SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO")
            MostraHistorico.DataSource = TbHistorico
            MostraHistorico.DataMember = TbHistorico.Tables("SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO").TableName
            dgv_Historico_Alteracoes.DataSource = MostraHistorico
            ' With no rows there is nothing to select; otherwise the first row is highlighted so
            ' the grid opens on the earliest history entry.
            If dgv_Historico_Alteracoes.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Dim Linha As Integer = 0
                dgv_Historico_Alteracoes.Rows(Linha).Selected = True
            End If
            Call Loading_Fim()
            Tempo = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are not rethrown. Trata_Erros receives the message, the current method's name
            ' from reflection and the form name. Every handler in this form follows the same
            ' pattern.
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

#End Region

#Region "Declarações de Fechamento do Form"

    ''' <summary>
    ''' Releases the form's two recordsets after the window has closed. Each one is closed only
    ''' while its State equals 1 and is then set to Nothing, before Libera_Form unregisters the
    ''' form.
    ''' </summary>
    Private Sub frm_Analise_Credito_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbAnalise_Credito.State = 1 Then TbAnalise_Credito.Close()
            TbAnalise_Credito = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

#End Region

#Region "KeyDown/KeyPress/KeyUp"

    ''' <summary>
    ''' Central shortcut dispatcher. The pressed key is compared with the configurable Cd_ key
    ''' codes, and an action runs only when Shift is not held. e.Handled stays False, so the key
    ''' still reaches the focused control. Changing a Cd_ value rebinds both the shortcut and the
    ''' matching toolbar button.
    ''' </summary>
    Private Sub frm_Analise_Credito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False : Call Gravar(False)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False : Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False : Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                ' On cancel, focus moves to the annual-revenue field first (only if it is enabled)
                ' and Cancelar runs afterwards.
                e.Handled = False : If txt_VlFaturamento_Anual.Enabled = True Then txt_VlFaturamento_Anual.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False : Call Relatorio()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False : Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False : If txt_VlFaturamento_Anual.Enabled = True Then txt_VlFaturamento_Anual.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                ' Opens the table-information view, passing the base table name and the view the
                ' form reads from.
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_ANALISE_CREDITO", "SEL_ANALISE_CREDITO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                ' Closing here raises FormClosing, so the unsaved-changes prompt still applies.
                e.Handled = False : Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Hands every key press on the form to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Analise_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

#End Region

#Region "Click dos Botões"

    ''' <summary>
    ''' Converts the click into the Cd_Editar key. Busca_Descricao_Tecla returns the key's name, and
    ''' the braces give SendKeys' named-key syntax, for example {F5}. The action then runs through
    ''' the KeyDown handler.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the delete shortcut, so deletion follows the same KeyDown branch as the keyboard.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the print shortcut, which KeyDown turns into a call to Relatorio.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the save shortcut, which KeyDown turns into Gravar(False).
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the cancel shortcut, which moves focus to the revenue field before Cancelar runs.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key configured in Cd_Ajuda, using the same SendKeys pattern as the other buttons.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the table-information shortcut handled in KeyDown.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the exit shortcut; KeyDown closes the form, which triggers the closing checks.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

#End Region

#End Region

#Region "Declarações do Load do Form"


    ''' <summary>
    ''' Loads permissions into TbPermissoes first, because FormClosing reads its X_Alterar field.
    ''' Menu hints, images, saved form settings and focus helpers follow. Then the recordset is
    ''' attached to CnBanco with CursorLocation 3, before Localizar can use it.
    ''' </summary>
    Private Sub frm_Analise_Credito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            TbAnalise_Credito.ActiveConnection = CnBanco
            TbAnalise_Credito.CursorLocation = 3

            ' frm_Chamou holds the name of the opening form. Each case reads the entity code and
            ' description from that form's label and text box, or from its grid's current row. The
            ' column names differ per caller (CD_CLIENTE, CD_ENTIDADE, CD_SACADO). A grid caller
            ' needs a CurrentRow, or the exception ends the load. An unlisted caller leaves
            ' Cod_Entidade as it was.
            Select Case Variaveis.frm_Chamou
                Case "frm_Clientes"
                    Cod_Entidade = frm_Clientes.lbl_Cod.Text
                    Desc_Entidade = frm_Clientes.txt_Entidade.Text
                Case "frm_Fornecedor"
                    Cod_Entidade = frm_Fornecedor.lbl_Cod.Text
                    Desc_Entidade = frm_Fornecedor.txt_Entidade.Text
                    ' Suppliers only see the remaining tabs: six are removed here. The
                    ' bank-account grid is loaded and the DDA combo starts on its first item.
                    tab_Acessos.TabPages.Remove(tab_Socios)
                    tab_Acessos.TabPages.Remove(tab_Bens)
                    tab_Acessos.TabPages.Remove(tab_Referencias)
                    tab_Acessos.TabPages.Remove(tab_Consultas)
                    tab_Acessos.TabPages.Remove(tab_Historicos)
                    tab_Acessos.TabPages.Remove(Tab_Garantia)
                    Call Alinha_Header()
                    Call Carrega_Grid_Contas()
                    cmb_Utiliza_DDA.SelectedIndex = 0
                Case "frm_Busca_Pedidos_Pendentes"
                    Cod_Entidade = frm_Busca_Pedidos_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value
                    Desc_Entidade = frm_Busca_Pedidos_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("DS_CLIENTE").Value
                Case "frm_Busca_Orcamentos_Pendentes"
                    Cod_Entidade = frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("CD_ENTIDADE").Value
                    Desc_Entidade = frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("DS_ENTIDADE").Value
                Case "frm_Financeiro_Boletos_Impressao_Coletiva"
                    Cod_Entidade = frm_Financeiro_Boletos_Impressao_Coletiva.dgv_Titulos.CurrentRow.Cells.Item("CD_SACADO").Value
                    Desc_Entidade = frm_Financeiro_Boletos_Impressao_Coletiva.dgv_Titulos.CurrentRow.Cells.Item("DS_SACADO").Value
                Case "frm_Busca_Requisicao_Pendentes"
                    Cod_Entidade = frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("CD_ENTIDADE").Value
                    Desc_Entidade = frm_Busca_Requisicao_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("DS_ENTIDADE").Value
                Case "frm_Financeiro_Boletos_Arquivo_Remessa"
                    Cod_Entidade = frm_Financeiro_Boletos_Arquivo_Remessa.dgv_Titulos.CurrentRow.Cells.Item("CD_ENTIDADE").Value
                    Desc_Entidade = frm_Financeiro_Boletos_Arquivo_Remessa.dgv_Titulos.CurrentRow.Cells.Item("DS_ENTIDADE").Value
                Case "frm_Busca_Ordem_Servico_Pendentes"
                    Cod_Entidade = frm_Busca_Ordem_Servico_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value
                    Desc_Entidade = frm_Busca_Ordem_Servico_Pendentes.dgv_Pesquisa.CurrentRow.Cells.Item("DS_CLIENTE").Value
            End Select

            Dim Dt As New DataSet
            ' Reads the user's settings. The limit-edit permission comes from the first row only,
            ' converted with CBool from its string form, so "True" gives True. With no table or no
            ' row, X_Altera_VlLimite_Credito keeps its previous value.
            Dt = Get_Configuracoes_Usuario()

            If Dt.Tables.Count > 0 Then
                If Dt.Tables(0).Rows.Count > 0 Then
                    X_Altera_VlLimite_Credito = CBool(Dt.Tables(0).Rows(0).Item("X_PERMITE_ALTERAR_VALOR_LIMITE_CREDITO").ToString)
                End If
            End If

            ' Ensures an analysis row exists for the entity. When the count is zero, a row is
            ' inserted with the current user as creator and updater and GETDATE() as DT_FUNDACAO.
            ' Both branches then set Codigo_Pesquisado and call Localizar, so Localizar is reached
            ' with a row present either way.
            If Busca_Count("TBL_ANALISE_CREDITO", "CD_ENTIDADE = " & Cod_Entidade) > 0 Then
                Codigo_Pesquisado = Cod_Entidade
                Call Localizar()
            Else
                frm_Principal.st_Status.Text = "Aguarde... Gravando Análise de Crédito."
                Application.DoEvents()
                CnBanco.Execute("INSERT INTO DBO.TBL_ANALISE_CREDITO (" & _
                                 "    CD_USUARIO," & _
                                 "             CD_USUARIOAT," & _
                                 "           CD_ENTIDADE," & _
                                 "      DT_FUNDACAO)" & _
                                 "VALUES                              (" & Codigo_Usuario _
                                                                        & ", " & Codigo_Usuario _
                                                                        & ", " & Cod_Entidade _
                                                                        & ", GETDATE())")

                Codigo_Pesquisado = Cod_Entidade
                Call Localizar()
            End If
            ' Resolves the database context from the IoC kernel after the record has been located.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            Call Alinha_Header()
            Call Carrega_Grid_Socios()
            ' Starts with the standard-account panel shown and the savings panel hidden.
            Call AjustaCamposContaPadrao(True)
            ' SelectedIndex 0 requires both combos to already hold at least one item; an empty
            ' combo throws, and Trata_Erros reports it.
            cmb_Tipo_Bem.SelectedIndex = 0
            cmb_OrgaoConsulta.SelectedIndex = 0

            ' Formats the value fields last, once Localizar has filled them.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows exactly one of the two account panels: True shows the standard panel and False shows
    ''' the savings panel.
    ''' </summary>
    Private Sub AjustaCamposContaPadrao(contaPadrao As Boolean)
        If contaPadrao Then
            PanelContaPadrao.Visible = True
            PanelContaPoupanca.Visible = False
        Else
            PanelContaPadrao.Visible = False
            PanelContaPoupanca.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike AjustaCamposContaPadrao, this shows or hides both panels together.
    ''' </summary>
    Private Sub ExibirCamposContaPadraoEContaPoupanca(contaPadrao As Boolean)
        If contaPadrao Then
            PanelContaPadrao.Visible = True
            PanelContaPoupanca.Visible = True
        Else
            PanelContaPadrao.Visible = False
            PanelContaPoupanca.Visible = False
        End If
    End Sub

#End Region

#Region "Declarações de Fechamento do Form"
    ''' <summary>
    ''' The save prompt is only considered when the user's X_Alterar permission is True. A disabled
    ''' Edit button is read as being in edit mode with unsaved data. OkCancel (1) Or
    ''' AbortRetryIgnore (2) gives 3, the YesNoCancel style, so the dialog shows Yes, No and Cancel,
    ''' with Cancel as the default button.
    ''' </summary>
    Private Sub frm_Analise_Credito_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Verifica Permissão de Alterar
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Verifica se Botão Gravar está Habilitado para Gravar
                If btn_Editar.Enabled = False Then
                    'Verifica Fechamento do Form e Faz Load do Conteúdo de Acordo com a Opção Selecionada
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or _
                    MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error-provider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves before closing continues.
                            Call Gravar(False)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' No discards the edit. When the MDI parent itself is closing, the
                            ' form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                frm_Principal.ErrorProvider.Clear()

                ' Closing is blocked whenever Verifica_ErrorProvider returns True for this form,
                ' so field errors can hold the form open after either answer.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub
#End Region


#Region "Shown do Form"

    ''' <summary>
    ''' Maximizes once the form is first displayed, after Load has finished.
    ''' </summary>
    Private Sub frm_Analise_Credito_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        WindowState = FormWindowState.Maximized
    End Sub

#End Region

#Region "Códigos dos Componentes"

    ''' <summary>
    ''' Shows the limit field's hint text while it has focus; SemFocus undoes this on leaving.
    ''' </summary>
    Private Sub txt_VlLimite_Credito_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlLimite_Credito.GotFocus
        Call ComFocus(Me, txt_VlLimite_Credito, "Valor do Limite de Crédito.")
    End Sub

    Private Sub txt_VlLimite_Credito_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlLimite_Credito.LostFocus
        Call SemFocus(Me, txt_VlLimite_Credito)
    End Sub

    Private Sub txt_VlLimite_Credito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlLimite_Credito.KeyPress
        ' Replaces each typed character with whatever Numeros returns for its character code. A
        ' character Numeros changes never reaches the text box as typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_VlLimite_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlLimite_Credito.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo. Otherwise Formata_Campos
            ' reformats all value fields, not only this one.
            If txt_VlLimite_Credito.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the annual-revenue field its hint on focus; SemFocus clears it on leaving.
    ''' </summary>
    Private Sub txt_VlFaturamento_Anual_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFaturamento_Anual.GotFocus
        Call ComFocus(Me, txt_VlFaturamento_Anual, "Valor do Faturamento Anual.")
    End Sub

    Private Sub txt_VlFaturamento_Anual_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFaturamento_Anual.LostFocus
        Call SemFocus(Me, txt_VlFaturamento_Anual)
    End Sub

    Private Sub txt_VlFaturamento_Anual_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFaturamento_Anual.KeyPress
        ' Same keystroke filter as the credit-limit field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_VlFaturamento_Anual_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFaturamento_Anual.Validating
        Try
            ' Same rule as the credit-limit field: text equal to txt_DescCampo skips the full
            ' reformat.
            If txt_VlFaturamento_Anual.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    Private Sub txt_Valor_Bem_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Valor_Bem.GotFocus
        ' Hint for the asset-value field on the assets tab.
        Call ComFocus(Me, txt_Valor_Bem, "Valor do Bem/Propriedade.")
    End Sub

    Private Sub txt_Valor_Bem_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Valor_Bem.LostFocus
        Call SemFocus(Me, txt_Valor_Bem)
    End Sub

    Private Sub txt_Valor_Bem_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Valor_Bem.KeyPress
        ' Asset values pass through the same Numeros filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Valor_Bem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Valor_Bem.Validating
        Try
            ' Leaves the field untouched when it holds txt_DescCampo; otherwise reformats all
            ' value fields.
            If txt_Valor_Bem.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFundacao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFundacao.GotFocus
        ' Hint for the company's founding date, the column that a newly inserted record gets from
        ' GETDATE().
        Call ComFocus(Me, txt_DtFundacao, "Data de Constituição da Empresa.")
    End Sub

    Private Sub txt_DtFundacao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFundacao.LostFocus
        Call SemFocus(Me, txt_DtFundacao)
    End Sub

    Private Sub txt_DtFundacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFundacao.KeyPress
        ' Date entry uses the same character filter as the value fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFundacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFundacao.Validating
        Try
            ' A blank date is accepted. A non-blank one that Format_Data rejects sets e.Cancel, so
            ' focus stays in the field until it is fixed or cleared.
            If Trim(txt_DtFundacao.Text) <> "" Then
                If Not Format_Data(txt_DtFundacao, txt_DtFundacao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros("" & ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & "", Me.Name)
        End Try
    End Sub

    Private Sub txt_DtSociedade_Socio_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtSociedade_Socio.GotFocus
        ' Hint for the partner's start date on the partners tab.
        Call ComFocus(Me, txt_DtSociedade_Socio, "Data de Início na Sociedade.")
    End Sub

    Private Sub txt_DtSociedade_Socio_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtSociedade_Socio.LostFocus
        Call SemFocus(Me, txt_DtSociedade_Socio)
    End Sub

    Private Sub txt_DtSociedade_Socio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSociedade_Socio.KeyPress
        ' The partner date uses the same Numeros keystroke filter as the other date and value
        ' fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


End Class
