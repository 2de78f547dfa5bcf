' Maintains the list of financial settlement operations that one user may use, stored as (user,
' operation) pairs in TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO. The constructor resolves
' the user into txtCodigo/lblUsuario, fills the grid with the pairs already stored and puts the
' form in add mode. The operator types an operation code or picks one through the search form, and
' Gravar inserts the pair after validation and a duplicate check against the grid, then resets and
' reloads. Double-clicking a grid row runs Localizar, which switches to view mode, from which
' Excluir deletes the pair. ControlarBotoes sets buttons and controls from the permission
' recordset, and codigoAtual records which operation is currently located.
Imports System.Text
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.FuncoesPraticagem

Public Class frmUsuariosOperacoesAcertoFinanceiro
    ''' <summary>
    ''' Permission flags of the logged user for this form, filled by Get_Permissao_Usuario in the
    ''' constructor; X_Alterar, X_INCLUIR and X_EXCLUIR are read by FormClosing and ControlarBotoes,
    ''' and LiberarRecursos closes it and sets it to Nothing, so it cannot be read after the form
    ''' has closed.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Operation code of the pair loaded by the last successful Localizar; Novo sets it back to 0,
    ''' and VerificarDuplicidade compares against it.
    ''' </summary>
    Private codigoAtual As Object = 0
    ''' <summary>
    ''' Command codes for ControlarBotoes; its Select has no case for ALTERAR_REGISTRO, which only
    ''' takes part in the no-permission test.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
#Region " Construtores "
    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo, because ControlarBotoes reads
    ''' _tbPermissoes, and txtCodigo must be filled before PesquisarDadosGrid, whose query filters
    ''' on Val(txtCodigo.Text), which gives 0 when the box is empty.
    ''' </summary>
    Public Sub New(ByVal codigoUsuario As String)
        InitializeComponent()
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        ' Lets the form-level KeyDown see shortcut keys before the focused control handles them.
        Me.KeyPreview = True
        Dim _SetTabIndex As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            _SetTabIndex.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            lblOperacao.Text = ""
            BuscaNomePesquisaSecundaria(codigoUsuario, "TBL_USUARIOS", lblUsuario, txtCodigo, "DS_USUARIO", "CD_CODUSUARIO", "", True, False)
            PesquisarDadosGrid()
            Novo()
        Catch ex As Exception
            ' An exception stops the remaining steps, so the form can open with an empty grid or
            ' without add mode set.
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Eventos de Formulário "

    Private Sub frmUsuariosOperacoesAcertoFinanceiro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmUsuariosOperacoesAcertoFinanceiro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmUsuariosOperacoesAcertoFinanceiro_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' The prompt only appears for users with X_Alterar while Salvar is enabled, which is add mode.
    ''' Cancel keeps the form open, Yes runs Gravar, and No clears the error marks and disposes the
    ''' form when the MDI parent is closing.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnSalvar.Enabled = True Then
                    Select Case MsgBox(Me.Text + " não salvo." & vbCr & "Salvar Registro?", vbOKCancel + vbQuestion + vbDefaultButton3 + vbAbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar()
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Overwrites e.Cancel after the prompt, so any error mark left on this form by the
                ' shared ErrorProvider, for example after a failed Gravar, keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Eventos de Barra de Menu "

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

#End Region

#Region " Eventos de Componentes "

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' The row-count guard keeps CurrentRow from being read on an empty grid.
        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_OPERACAO").Value)
        End If
    End Sub

    ''' <summary>
    ''' A mouse click on the search button sends a Tab so focus leaves the button.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnOperacao.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnOperacao_Click(sender As Object, e As EventArgs) Handles btnOperacao.Click
        ' SelecionouRegistroPesquisa and Codigo_Pesquisado are shared with the search form; the
        ' flag is reset first so an earlier search's selection is not reused when the operator
        ' closes the search without choosing anything.
        SelecionouRegistroPesquisa = False
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.Nenhum, "")
        If SelecionouRegistroPesquisa Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", lblOperacao, txtOperacao, "DS_DESCRICAO", "CD_OPERACAO", "", True, False)
        End If
        ' The error mark on txtOperacao is cleared whether or not a record was picked.
        Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacao.KeyDown
        ' Enter saves at once, but only when the code is not already in the grid; Gravar then
        ' repeats the duplicate check together with validation.
        If e.KeyCode = Keys.Enter AndAlso VerificarDuplicidade() Then
            Gravar()
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOperacao.KeyPress
        ' Every typed character passes through Numeros, and whatever code it returns becomes the
        ' character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacao.Validating
        ' When the operator leaves the box, the typed code is looked up and its description is
        ' written to lblOperacao.
        BuscaNomePesquisaSecundaria(txtOperacao.Text, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", lblOperacao, txtOperacao, "DS_DESCRICAO", "CD_OPERACAO", "", True, False)
    End Sub
#End Region

#Region " Implementação "
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape on the menu bar runs the closing prompt with made-up event args that are
            ' already cancelled, so the prompt and save can run but the form itself does not close
            ' here.
            Dim eventclosing As New FormClosingEventArgs(CloseReason.FormOwnerClosing, True)
            Me.Evento_FormClosing(Me, eventclosing)
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Indexes are positions in the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts act only without Shift; Cd_* are shared key codes, and F5 opens the operation
        ' search only while txtOperacao has focus.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()
                Case Cd_Excluir
                    Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", "")
                Case Cd_Novo
                    Novo()
                Case Cd_Sair
                    Close()
                Case Cd_Salvar
                    Gravar()
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

#End Region

#Region " Metodos Privados "
    ''' <summary>
    ''' Loads the pair (codigoOperacao, current user) into the tagged controls of pnlOrdem. Val
    ''' turns the text into a number, so "12a" becomes 12 and "" becomes 0. Found gives view mode
    ''' and sets codigoAtual; not found clears the code and returns to add mode.
    ''' </summary>
    Private Sub Localizar(codigoOperacao As String)
        Dim _sSQL As New StringBuilder(502)
        _sSQL.AppendLine("SELECT TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO,")
        _sSQL.AppendLine("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.DS_DESCRICAO")
        _sSQL.AppendLine("FROM TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO")
        _sSQL.AppendLine("INNER JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO")
        _sSQL.AppendLine($"WHERE TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO = {Val(codigoOperacao)}  AND TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_USUARIO = {Val(txtCodigo.Text)}")

        If LocalizarDadosPorTag(pnlOrdem.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", _sSQL.ToString) Then
            ' 3 is LOCALIZAR_REGISTRO, which locks the panel and enables Excluir.
            ControlarBotoes(3)
            codigoAtual = codigoOperacao
        Else
            If txtOperacao.Enabled Then
                txtOperacao.Focus()
            End If
            txtOperacao.Text = ""
            Novo()
            Exit Sub
        End If
        ' Focus moves to the menu bar only when this form is the active MDI child, so a form in
        ' the background does not take focus.
        If frm_Principal.ActiveMdiChild Is Me Then
            bar_Menu.Focus()
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' Saving only happens in add mode, where Salvar is enabled. OrElse stops at the first
        ' failing check, so the duplicate check only runs after validation passes.
        If btnSalvar.Enabled = False OrElse Not ValidarDadosInformados() OrElse Not VerificarDuplicidade() Then
            Return False
        Else
            Try
                ' Values are given by position, so the table's column order must be user, then
                ' operation.
                CnBanco.Execute($"INSERT INTO TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO VALUES({Val(txtCodigo.Text)},{Val(txtOperacao.Text)})")
                Novo()
                ' Reloading the grid makes the new pair visible to the next VerificarDuplicidade
                ' call, which reads only the grid rows.
                PesquisarDadosGrid()
                Return True
            Catch ex As Exception
                ' On error the function leaves the Try without Return, so it yields False and the
                ' form stays in add mode with the typed code.
                Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            End Try
        End If
    End Function

    Private Sub Excluir()
        ' Deletion is only possible in view mode, where Localizar has disabled txtOperacao; in
        ' every other state the Else branch asks whether to discard the entry.
        If btnExcluir.Enabled = True And txtOperacao.Enabled = False Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If txtOperacao.Text = "" Then
                MsgBox("Selecione uma operação para excluir", MsgBoxStyle.Exclamation)
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If
            ' Any answer other than No goes ahead; the default button is No.
            If MsgBox($"Confirma Exclusão da operação {txtOperacao.Text}?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Loading_Inicia(False)
                Try
                    Deleta_Dados("TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", $"CD_OPERACAO = {Val(txtOperacao.Text)} and CD_USUARIO = {Val(txtCodigo.Text)}")
                Catch ex As Exception
                    Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
                End Try

                ' Reset and reload run even when Deleta_Dados raised an error, so the grid shows
                ' what is actually stored.
                Novo()
                PesquisarDadosGrid()
                txtOperacao.Focus()
            End If
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Novo()
            End If
        End If
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()
        ' The only check is that the operation code is numeric; a blank or non-numeric code gets
        ' the "Campo não informado" mark.
        Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, If(IsNumeric(txtOperacao.Text), "", "Campo não informado"), ErrorIconAlignment.MiddleLeft)
        frm_Principal.st_Status.Text = "Pronto."
        ' Looks at every error mark on the form, not only the one just set, and puts focus on the
        ' first control that has one.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns to add mode; codigoAtual goes back to 0 because no stored pair is shown.
    ''' </summary>
    Private Sub Novo()
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()
        ControlarBotoes(ADICIONAR_REGISTRO)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub Cancelar()
        ' A numeric code is reloaded through Localizar, which itself falls back to Novo when the
        ' pair is not stored, so cancelling an unsaved new code clears it.
        If IsNumeric(txtOperacao.Text) Then
            Localizar(txtOperacao.Text)
            Exit Sub
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the include, delete or alter permissions, Novo/Salvar/Excluir are
            ' disabled and the method calls itself with LOCALIZAR_REGISTRO; that call skips this
            ' test, so the recursion stops after one level.
            If Not Comando = ALTERAR_REGISTRO AndAlso Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value AndAlso Not Comando = LOCALIZAR_REGISTRO Then
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnExcluir.Enabled = False
                ControlarBotoes(LOCALIZAR_REGISTRO)
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' Without X_INCLUIR, add mode changes nothing and the buttons keep their
                        ' previous state.
                        If _tbPermissoes.Fields("X_INCLUIR").Value Then
                            btnCancelar.Enabled = True
                            btnExcluir.Enabled = False
                            btnNovo.Enabled = False
                            btnSalvar.Enabled = True
                            btnOperacao.Enabled = True
                            txtOperacao.Text = ""
                            lblOperacao.Text = ""
                            txtOperacao.Enabled = True
                            txtOperacao.Focus()
                            frm_Principal.ErrorProvider.Clear()
                            Loading_Fim(False)
                        End If

                    Case LOCALIZAR_REGISTRO
                        ' Locking the panel disables txtOperacao, which is the condition Excluir
                        ' checks for view mode.
                        DesabilitarControles(pnlOrdem.Controls, False)
                        btnCancelar.Enabled = False
                        btnExcluir.Enabled = True
                        btnNovo.Enabled = True
                        btnSalvar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADO's open state; a recordset that is already closed is only released.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub
    ''' <summary>
    ''' Lists the user's permitted operations with company and a readable movement type; an
    ''' NR_TIPO_MOVIMENTACAO outside 0–3 gives NULL in DS_TIPO_MOVIMENTACAO. The row count is
    ''' converted to the Boolean result, so one or more rows gives True and no rows gives False; an
    ''' error also gives False.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Try
            Dim _sSQL As New StringBuilder
            _sSQL.AppendLine("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO, ")
            _sSQL.AppendLine("       DS_DESCRICAO,")
            _sSQL.AppendLine("	   CD_EMPRESA,")
            _sSQL.AppendLine("	   CASE")
            _sSQL.AppendLine("	      WHEN NR_TIPO_MOVIMENTACAO = 0 THEN 'Resgate de Cheque'")
            _sSQL.AppendLine("		  WHEN NR_TIPO_MOVIMENTACAO = 1 THEN 'Caixa/Conta Corrente'")
            _sSQL.AppendLine("		  WHEN NR_TIPO_MOVIMENTACAO = 2 THEN 'Cheques Recebidos'")
            _sSQL.AppendLine("		  WHEN NR_TIPO_MOVIMENTACAO = 3 THEN 'Titulos de Terceiros'		  ")
            _sSQL.AppendLine("	   END as DS_TIPO_MOVIMENTACAO")
            _sSQL.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO")
            _sSQL.AppendLine("INNER JOIN TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO ON TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_OPERACAO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO")
            _sSQL.AppendLine($"WHERE TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO.CD_USUARIO = {Val(txtCodigo.Text)}")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Dim _Ds As New DataSet
            Dim _Bd As New BindingSource
            Set_Data_Pesquisa(_sSQL.ToString, _Ds, "TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO", 0)
            _Bd = New BindingSource() With {
                .DataSource = _Ds,
                .DataMember = "TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO"
            }
            ' The user's saved sort is applied to the BindingSource before it is bound to the
            ' grid.
            Ordenar_Dados_Configuracao_Usuario(_Bd)
            dgvDetalhamento.DataSource = _Bd
            frm_Principal.st_Status.Text = "Pronto."
            Return _Bd.Count
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Function

    Private Sub ChamarPesquisasSecundariosDigitacao()
        If txtOperacao.Focused Then
            btnOperacao.PerformClick()
        End If
    End Sub

    Private Function VerificarDuplicidade() As Boolean
        ' Rejects a numeric code when a grid row already has the same CD_OPERACAO, unless
        ' txtCodigo.Text equals codigoAtual. Non-numeric text passes here and is stopped by
        ' ValidarDadosInformados. For example, code 7 with a grid row for 7 warns and returns
        ' False.
        If IsNumeric(Me.txtOperacao.Text) AndAlso Not ((From coluna As DataGridViewRow In dgvDetalhamento.Rows Where coluna.Cells("CD_OPERACAO").Value = txtOperacao.Text).Count = 0 OrElse txtCodigo.Text = codigoAtual) Then
            MsgBox("Operação já cadastrada para esse usuário", MsgBoxStyle.Exclamation, "Erro ao salvar")
            Return False
        End If
        Return True
    End Function
#End Region

End Class
