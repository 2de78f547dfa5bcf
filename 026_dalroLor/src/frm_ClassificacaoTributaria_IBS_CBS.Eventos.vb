' Event handlers of the IBS/CBS tax classification register. They cover loading permissions and
' settings, the new/save/search/edit/cancel cycle driven by buttons and shortcut keys, closing
' with a save prompt, and the text fields' focus, key and validation handlers. Edit mode is read
' from the buttons: a disabled btn_Editar means a record is being edited, and both Novo and
' FormClosing offer to save in that state. The search and the cancel key both end in Localizar
' through the shared Codigo_Pesquisado. FormClosed closes the two recordsets the form holds before
' calling Libera_Form.
Imports System.ComponentModel

Partial Public Class frm_ClassificacaoTributaria_IBS_CBS
    Inherits System.Windows.Forms.Form

    Private Sub frm_ClassificacaoTributaria_IBS_CBS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because FormClosing later reads X_Alterar from
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The form opens on a blank record through the same path as the New button, including
            ' that button's btn_Novo check.
            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>A blank screen for a new classification: Comando 0 from the screen (offers to save an edit), as the other registers' Novo; Controla_Botoes(1) clears the fields and Gravar inserts while txtCodigo holds no code.</summary>
    Private Sub Novo(ByVal Comando As Byte)
        ' Any Comando other than 0 skips both button checks and goes straight to the reset.
        If Comando = 0 Then
            If btn_Novo.Enabled = False Then Exit Sub
            If btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
        End If
        txtCodigo.Text = ""
        Call Controla_Botoes(1)
        ' Controla_Botoes decides whether txtCST is enabled, so focus moves there only when it is.
        If txtCST.Enabled Then txtCST.Focus()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_ClassificacaoTributaria_IBS_CBS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADODB's open state. Each recordset is closed only when open and then
            ' released.
            If TabelaClassificacaoTributaria.State = 1 Then TabelaClassificacaoTributaria.Close()
            TabelaClassificacaoTributaria = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_ClassificacaoTributaria_IBS_CBS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without change permission close the form with no save prompt and no error
            ' check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, pending error icons are cleared. When the MDI parent is the
                            ' one closing, the form is also disposed here.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' This also runs after Yes or No. Whatever Verifica_ErrorProvider returns for this
                ' form decides whether the close is cancelled, so errors left after a save keep
                ' the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>The shortcut keys of the routines the screen has (new, save, search, edit, cancel, table info, exit).</summary>
    Private Sub frm_ClassificacaoTributaria_IBS_CBS_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only without Shift and exits after running its routine, so one
            ' key press runs one routine. e.Handled stays False, leaving the key unmarked.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                ' Saving is guarded by btn_Salvar.Enabled, as the button itself is. Novo checks
                ' btn_Novo on its own.
                If btn_Salvar.Enabled Then Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Call Pesquisar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' With a code in txtCodigo, cancel reloads the stored record through Localizar,
                ' discarding the edits. Without a code it resets the screen through
                ' Controla_Botoes(1).
                If IsNumeric(txtCodigo.Text) Then
                    Codigo_Pesquisado = CLng(txtCodigo.Text)
                    Call Localizar()
                Else
                    Call Controla_Botoes(1)
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>The classifications in the screen's generic search (CD_ID, class code and description); the one picked is loaded.</summary>
    Private Sub Pesquisar()
        ' Nothing sets the code to its default, so a search closed without a pick leaves no
        ' earlier code to load.
        Codigo_Pesquisado = Nothing

        Dim Parametros As New ParametrosPesquisa
        Parametros.tituloFormulario = "Pesquisa de Classificação Tributária IBS/CBS"
        Parametros.AdicionarColunaGrid("Código", "CD_ID", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("CST", "CD_CST_IBS_CBS", True, 100, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Classificação", "CD_CLASSIFICACAO_TRIBUTARIA", True, 150, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Descrição", "DS_CLASSIFICACAO_TRIBUTARIA", True, 600, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.tabelaPesquisa = "TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS"
        Parametros.sqlPesquisa = "SELECT CD_ID, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA, DS_CLASSIFICACAO_TRIBUTARIA FROM TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS"

        Dim Tela As New frmPesquisaPadraoPraticagem(Parametros, 0)
        Tela.ShowDialog()

        ' Only a positive code loads a record. Otherwise the screen stays as it was before the
        ' search.
        If Codigo_Pesquisado > 0 Then Call Localizar()
    End Sub

    Private Sub frm_ClassificacaoTributaria_IBS_CBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press that reaches the form's KeyPress is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtDescricao_GotFocus(sender As Object, e As EventArgs) Handles txtDescricao.GotFocus
        Call ComFocus(Me, txtDescricao, "Descrição do CST IBS/CBS.", 0)
    End Sub
    Private Sub txtDescricao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescricao.KeyPress
        ' The same Letras filter, with False, is applied to all four text fields.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtDescricao_LostFocus(sender As Object, e As EventArgs) Handles txtDescricao.LostFocus
        Call SemFocus(Me, txtDescricao, 1)
    End Sub
    Private Sub txtDescricao_Validating(sender As Object, e As CancelEventArgs) Handles txtDescricao.Validating
        ' While the box holds txt_DescCampo the check is skipped.
        If txtDescricao.Text = txt_DescCampo Then Exit Sub
        ' Validation is never cancelled here. The message only marks the box, and FormClosing's
        ' ErrorProvider check is what stops a close.
        If Trim(txtDescricao.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricao, "Descrição do CST IBS/CBS é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricao, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtDescricaoClassTrib_GotFocus(sender As Object, e As EventArgs) Handles txtDescricaoClassTrib.GotFocus
        Call ComFocus(Me, txtDescricaoClassTrib, "Descrição da Classificação Tributária.", 0)
    End Sub
    Private Sub txtDescricaoClassTrib_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescricaoClassTrib.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtDescricaoClassTrib_LostFocus(sender As Object, e As EventArgs) Handles txtDescricaoClassTrib.LostFocus
        Call SemFocus(Me, txtDescricaoClassTrib, 1)
    End Sub
    Private Sub txtDescricaoClassTrib_Validating(sender As Object, e As CancelEventArgs) Handles txtDescricaoClassTrib.Validating
        ' The same rule as the CST description, with its own message.
        If txtDescricaoClassTrib.Text = txt_DescCampo Then Exit Sub
        If Trim(txtDescricaoClassTrib.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricaoClassTrib, "Descrição da Classificação Tributária é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDescricaoClassTrib, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtLeiComplementar_GotFocus(sender As Object, e As EventArgs) Handles txtLeiComplementar.GotFocus
        Call ComFocus(Me, txtLeiComplementar, "Lei Complementar.", 0)
    End Sub
    Private Sub txtLeiComplementar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLeiComplementar.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtLeiComplementar_LostFocus(sender As Object, e As EventArgs) Handles txtLeiComplementar.LostFocus
        Call SemFocus(Me, txtLeiComplementar, 1)
    End Sub
    ''' <summary>Gravar stores the text trimmed, a blank one as NULL.</summary>
    Private Sub txtLeiComplementar_Validating(sender As Object, e As CancelEventArgs) Handles txtLeiComplementar.Validating
        txtLeiComplementar.Text = Trim(txtLeiComplementar.Text)
    End Sub

    Private Sub txtLeiComplementarRedacao_GotFocus(sender As Object, e As EventArgs) Handles txtLeiComplementarRedacao.GotFocus
        Call ComFocus(Me, txtLeiComplementarRedacao, "Redação da Lei Complementar.", 0)
    End Sub
    Private Sub txtLeiComplementarRedacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLeiComplementarRedacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtLeiComplementarRedacao_LostFocus(sender As Object, e As EventArgs) Handles txtLeiComplementarRedacao.LostFocus
        Call SemFocus(Me, txtLeiComplementarRedacao, 1)
    End Sub
    ''' <summary>Gravar stores the text trimmed, a blank one as NULL.</summary>
    Private Sub txtLeiComplementarRedacao_Validating(sender As Object, e As CancelEventArgs) Handles txtLeiComplementarRedacao.Validating
        txtLeiComplementarRedacao.Text = Trim(txtLeiComplementarRedacao.Text)
    End Sub

End Class
