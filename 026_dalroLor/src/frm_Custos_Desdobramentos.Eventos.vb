' Event handlers for the cost-split form. Origin searches store the origin number in Me.Tag and
' rerun Pesquisa, and a double-click on the grid loads a line through Localizar. Other handlers
' delete every listed line, prompt about unsaved edits on closing, and manage the account link,
' the branch and the notes. Deleting and closing check the permission row in TbPermissoes whenever
' it is open. The shared values frm_Nome, frm_Chamou and Codigo_Pesquisado carry the caller and
' the code to the search and register screens.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

#Region "Pesquisa da Origem"

    ''' <summary>
    ''' The search runs first and then origin 5 is stored in Tag for Pesquisa; Tag is set even when
    ''' the search is closed without a pick.
    ''' </summary>
    Private Sub btn_Pesq_CaixaDiario_Click(sender As Object, e As EventArgs) Handles btn_Pesq_CaixaDiario.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Lancamentos_Diarios, "frm_Financeiro_Lancamentos_Diarios", False, False)
        Me.Tag = "5"
        Call Pesquisa()
    End Sub

    Private Sub btn_Pesq_ContasReceber_Click(sender As Object, e As EventArgs) Handles btn_Pesq_ContasReceber.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Titulos_AReceber, "frm_Financeiro_Titulos_AReceber", False, False)
        ' This is the same sequence with origin 4, used for receivable titles.
        Me.Tag = "4"
        Call Pesquisa()
    End Sub

#End Region

#Region "Itens"

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Nothing is loaded when the grid has no rows or no current row.
            If dgv_Detalhamento.RowCount <= 0 OrElse dgv_Detalhamento.CurrentRow Is Nothing Then Exit Sub
            ' The line's CD_ID and row index are stored before Localizar runs.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every split line listed for the origin, under the same accounting-period check as
    ''' Excluir.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' State 1 is an open ADO recordset (adStateOpen); a user without delete permission
            ' gets no message, and the button simply does nothing.
            If TbPermissoes.State = 1 AndAlso TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub
            ' Nr_Metodo_Periodo_Contabil chooses the date to check: 0 uses the emission date and
            ' any other value uses the launch date. A True result stops the deletion.
            If Variaveis.Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, ed_DtEmissao.Text) = True Then Exit Sub
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, txt_DtLancamento.Text) = True Then Exit Sub
            End If
            ' DefaultButton2 makes No the default, so a stray Enter does not delete anything.
            If MsgBox("Confirma Exclusão de Todos os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Loading_Inicia(False)
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' Each row is deleted by its own call, and rows whose CD_ID is not numeric, such as an
            ' empty new row, are skipped.
            For Each Linha As DataGridViewRow In dgv_Detalhamento.Rows
                If IsNumeric(Linha.Cells("CD_ID").Value) Then Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_ID = " & CLng(Linha.Cells("CD_ID").Value) & ")")
            Next
            ' Loading_Fim is also called in the Catch, so the loading indicator does not stay on
            ' after an error.
            Loading_Fim(False)

            ' After deleting, the totals are recomputed and the form is reset to type a new line.
            Linha_Atual = 0
            Carrega_Totais_Itens()
            Novo(2)
            Me.AtribuirFocoPrimeiroCampoHabilitado()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' While a line is being edited (Edit disabled) the user is offered to save it before closing.
    ''' </summary>
    Private Sub frm_Custos_Desdobramentos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When _isFecharFormulario is set, the form closes without the prompt.
            If _isFecharFormulario Then Exit Sub
            ' The prompt appears only when permissions are loaded, the user may alter records, and
            ' an edit is in progress (Edit disabled, Save enabled).
            If TbPermissoes.State = 1 AndAlso TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso btn_Salvar.Enabled Then
                ' vbDefaultButton3 makes Cancel the default answer.
                Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    Case vbCancel
                        e.Cancel = True
                        Exit Sub
                    Case vbYes
                        ' Gravar(0) can leave errors on the provider, and the check after the
                        ' Select then cancels the close.
                        Call Gravar(0)
                    Case vbNo
                        frm_Principal.ErrorProvider.Clear()
                        ' When the MDI parent is closing, the form is disposed right away after
                        ' its errors are discarded.
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End Select
                ' This check runs after Yes and No alike: any error still on the provider keeps
                ' the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos"

    ''' <summary>
    ''' Opens the managerial chart of accounts on the typed account, as the other links of the form
    ''' open their registers.
    ''' </summary>
    Private Sub labelContaGerencial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles labelContaGerencial.LinkClicked
        Try
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            ' A non-numeric account leaves Codigo_Pesquisado holding whatever code it had before.
            If IsNumeric(txt_Conta_Gerencial.Text) Then Codigo_Pesquisado = CLng(txt_Conta_Gerencial.Text)
            ' The chart of accounts opens as a modal window, not as an MDI child.
            CentraMDIFilho_Modal(frm_Plano_Contas_Gerencial)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The branch the split is charged to (Localizar defaults it to the session branch); it must
    ''' be a branch of the company.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' When the text equals txt_DescCampo, the lookup is skipped.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                ' The code is checked against the branches of the session's company, so a branch
                ' of another company is rejected.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(txt_Filial.Text), CLng(Codigo_Empresa))
                If Descricao Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = CStr(Descricao)
                    ' CodigoFilial changes only when the branch is found, so an unknown code
                    ' leaves the previous value in place.
                    CodigoFilial = txt_Filial.Text
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the notes offers to save the line; Ctrl+Enter breaks the line.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Any Ctrl combination returns here, so Ctrl+Enter is left to the text box.
        If e.Modifiers = Keys.Control Then Return
        ' Enter brings up the prompt only while Save is enabled; outside editing no prompt
        ' appears.
        If e.KeyCode = Keys.Enter AndAlso btn_Salvar.Enabled Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

#End Region

End Class
