' Event handlers for the pending service orders screen. The timer and the filter button unbind the
' grid and run Pesquisar again, and selection changes load the current order's items. The client
' buttons work from the current row's CD_CLIENTE: it is checked by X_Cliente_Selecionado and
' passed to the register through Codigo_Pesquisado. The filter fields pair focus hints, key
' filters and Validating handlers, and both status filters share Valida_Filtro_Status, each with
' its own lookup SQL.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

#Region "Pesquisa"

    ''' <summary>
    ''' The automatic refresh set up in Load. The timer stops while the search runs, so a pending
    ''' warning left open does not stack further searches.
    ''' </summary>
    Private Sub tim_Pesquisa_Tick(sender As Object, e As EventArgs) Handles tim_Pesquisa.Tick
        Try
            tim_Pesquisa.Enabled = False
            ' Unbinding first leaves no stale rows while Pesquisar rebinds the grid.
            dgv_Pesquisa.DataSource = Nothing
            Call Pesquisar()
            ' Reached only when Pesquisar does not throw. After an exception the timer stays off,
            ' and the automatic refresh stops.
            tim_Pesquisa.Enabled = True
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moving through the orders loads the items of the current one, as a click does. While
    ''' Pesquisar rebinds the grid (X_Pesquisou False) nothing is loaded.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If Not X_Pesquisou Then Exit Sub
        Call dgv_Pesquisa_Click(sender, e)
    End Sub

    ''' <summary>Checked shows the typed filters; either way the list is searched again.</summary>
    Private Sub btn_Filtro_Orcamento_Pendente_Click(sender As Object, e As EventArgs) Handles btn_Filtro_Orcamento_Pendente.Click
        Try
            gb_Filtro.Visible = btn_Filtro_Orcamento_Pendente.Checked
            dgv_Pesquisa.DataSource = Nothing
            ' The search runs again whether the filters were just shown or hidden.
            Call Pesquisar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Detalhamento do Cliente"

    Private Function X_Cliente_Selecionado() As Boolean
        ' The client here is the row's CD_CLIENTE column. True only when there is a current row
        ' and that value is numeric.
        Return dgv_Pesquisa.RowCount > 0 AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value)
    End Function

    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        If X_Cliente_Selecionado() Then
            ' Codigo_Pesquisado and the "CHAMOU_CADASTRO" marker in frm_Nome must both be set
            ' before the client register opens, because that is how it learns which client to
            ' load.
            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Clientes, 0)
        End If
    End Sub

    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If X_Cliente_Selecionado() Then
            ' Only this screen's name is passed, and the opened form gets no client code here.
            frm_Chamou = Name
            Centra_Detalhamento(frm_Analise_Credito, 0)
        End If
    End Sub

    Private Sub btn_HistoricoResumido_Cliente_Click(sender As Object, e As EventArgs) Handles btn_HistoricoResumido_Cliente.Click
        If X_Cliente_Selecionado() Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub

    Private Sub btn_Historico_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Historico_Cliente.Click
        If X_Cliente_Selecionado() Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes, 0)
        End If
    End Sub

    ''' <summary>Opens the receivables report by client, the form made for it on Load.</summary>
    Private Sub btn_Contas_AReceber_Click(sender As Object, e As EventArgs) Handles btn_Contas_AReceber.Click
        ' A disposed or never-created report form is replaced by a new one. No client selection is
        ' needed for this button.
        If frm_Rel_Financeiro_Contas_Receber_Cliente Is Nothing OrElse frm_Rel_Financeiro_Contas_Receber_Cliente.IsDisposed Then frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(frm_Principal, frm_Rel_Financeiro_Contas_Receber_Cliente, "frm_Rel_Financeiro_Contas_Receber_Cliente", "Relatório de Contas a Receber Cliente", "Contas a Receber", "Cliente", 2)
    End Sub

#End Region

#Region "Filtros"

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_Datas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress, txt_DtEmissao_Final.KeyPress
        ' The character is swapped for whatever Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>An empty date leaves the period out of the search; a typed one must be a date.</summary>
    Private Sub txt_Datas_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating, txt_DtEmissao_Final.Validating
        Try
            Dim Campo As TextBox = CType(sender, TextBox)
            ' An empty date is accepted: the error mark is cleared and validation is not
            ' cancelled.
            If Trim(Campo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Cancelling keeps the focus in the field while Format_Data rejects the text.
            If Format_Data(Campo, Campo.Text) = False Then e.Cancel = True
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ComFocus(Me, txt_VlInicial, "Valor Inicial.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        ComFocus(Me, txt_VlFinal, "Valor Final.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_Valores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress, txt_VlFinal.KeyPress
        ' NumerosD sees the active field's text, so what is already typed can change how the key
        ' is treated.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Valores_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating, txt_VlFinal.Validating
        ' Formata_Campos runs for either value field. No value field ever cancels validation.
        Call Formata_Campos()
    End Sub

    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        ComFocus(Me, txt_Status, "Código do Status.", 1)
    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        SemFocus(Me, txt_Status, 1)
    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Several codes are taken, separated by ';'.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        ' The search key opens the status lookup directly from the field.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Status_Click(sender, e)
    End Sub

    Private Sub txt_Status_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status.Validating
        ' Status codes are checked against TBL_STATUS; situation codes are checked against
        ' TBL_STATUS_ORDEM_SERVICO at txt_Status_Situacao_Validating.
        Call Valida_Filtro_Status(txt_Status, lbl_Status, "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = ?", e)
    End Sub

    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            ' frm_PesqPadrao is shared by both lookups, so the suffix in frm_Nome is what
            ' separates them.
            frm_Nome = Me.Name & "_Status"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Status_Situacao_Click(sender, e)
    End Sub

    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Call Valida_Filtro_Status(txt_Status_Situacao, lbl_Status_Situacao, "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = ?", e)
    End Sub

    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            frm_Nome = Me.Name & "_Status_Situacao_OS"
            ' The situation lookup also passes "frm_Status_Situacao" to Centra_Pesquisa, which the
            ' status lookup leaves empty.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One code is looked up (Sql takes it as its '?') and a miss keeps the focus; a ';' list, which
    ''' Pesquisar turns into OR terms, shows "SELEÇÃO MULTIPLA"; an empty field clears the label.
    ''' </summary>
    Private Sub Valida_Filtro_Status(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Sql As String, ByVal e As CancelEventArgs)
        Try
            ' A non-empty text equal to txt_DescCampo skips everything below, including clearing
            ' the error mark.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub

            ' A list such as "1;2" is not numeric, so only a single code is looked up.
            If IsNumeric(Campo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim Descricao As Object = Busca_Valor_Parametros(Sql, CLng(Campo.Text))
                ' With no description returned, the field gets the error mark and Cancel keeps the
                ' focus there.
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If
                Rotulo.Text = Descricao
            ElseIf Campo.Text.Contains(";") Then
                Rotulo.Text = "SELEÇÃO MULTIPLA"
            Else
                Rotulo.Text = ""
            End If

            ' Each branch that reaches here removes the error mark, so a corrected field loses its
            ' earlier error.
            Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
