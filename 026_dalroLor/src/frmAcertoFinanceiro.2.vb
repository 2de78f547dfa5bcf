' Event wiring for the financial settlement form: it handles the form lifecycle, the action
' toolbar, the status buttons, the tabs for cheques to receive, cheques received, receipts, titles
' and third-party titles, and the fields of the main tab. Most handlers only pass control to
' methods defined elsewhere in the partial class. The titles tab also has logic here: adding or
' editing opens a modal dialog, then the grid and totals are reloaded between Loading_Inicia and
' Loading_Fim, and the button state is refreshed last. The shared field operacaoAtual chooses
' between the payment and receipt variants of the dialog, the SQL and the totals. lbl_Cod must
' hold a number before a grid double-click opens an editor.
Imports Microsoft.VisualBasic.CompilerServices
Imports Mivorio.Empresarial.Entities


Imports System.ComponentModel
Imports Mivorio.Empresarial.DAO

Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

#Region " Eventos Form "

    ''' <summary>
    ''' FormClosed only follows a FormClosing that was not cancelled, so resources are released only
    ''' once the form is really going away.
    ''' </summary>
    Private Sub frmAcertoFinanceiro_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' ValidarFecharFormulario's result goes straight into e.Cancel, so a True return keeps the
    ''' form open.
    ''' </summary>
    Private Sub frmAcertoFinanceiro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = ValidarFecharFormulario()

        ' Grid column settings are saved only when the close goes ahead, so a refused close leaves
        ' the stored layout untouched.
        If Not e.Cancel Then
            SalvarConfiguracaoColunasGrids()
        End If
    End Sub

    Private Sub frmAcertoFinanceiro_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only the key code and the Shift state reach the shortcut logic, so Ctrl and Alt
        ' combinations are not told apart here.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmAcertoFinanceiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Grid configurations are loaded in Load, before the form is first painted, while the data
    ''' itself waits for Shown.
    ''' </summary>
    Private Sub frmAcertoFinanceiro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarConfiguracoesGrids()
    End Sub

    Private Sub frmAcertoFinanceiro_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' CarregarFormulario runs on Shown, after the window is first displayed, so the form is
        ' visible while its data loads.
        CarregarFormulario()
    End Sub

#End Region

#Region "Botões da Barra de Ações"

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Cancelar()
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Alterar()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Excluir()
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Relatorio()
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Informacao()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Novo(True)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        ' Close raises FormClosing, so this button can still be refused by
        ' ValidarFecharFormulario.
        Close()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Gravar(True)
    End Sub

#End Region

#Region "Botões Gerais"

    Private Sub btnAvancarStatus_Click(sender As System.Object, e As System.EventArgs) Handles btnAvancarStatus.Click
        AvancarStatus()
    End Sub

    Private Sub btnCancelarAcertoFinanceiro_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelarAcertoFinanceiro.Click
        CancelarAcertoFinanceiro()
    End Sub

    Private Sub btnVoltarStatus_Click(sender As System.Object, e As System.EventArgs) Handles btnVoltarStatus.Click
        VoltarStatus()
    End Sub

#End Region

#Region "Aba Chequess Receber"

    Private Sub btnAdicionarChequesReceber_Click(sender As Object, e As EventArgs) Handles btnAdicionarChequesReceber.Click
        AdicionarCheques()
    End Sub

    Private Sub btnConfigurarColunasGridChequesReceber_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGridChequesReceber.Click
        ' Column settings are keyed by the form name plus the grid, and every grid on this form
        ' passes False as the third argument.
        ConfigurarColunasGrid(Me.Name, dgvChequesReceber, False)
    End Sub

    Private Sub btnEditarChequeReceber_Click(sender As Object, e As EventArgs) Handles btnEditarChequeReceber.Click
        EditarChequeReceber()
    End Sub

    Private Sub btnExcluirChequeReceber_Click(sender As Object, e As EventArgs) Handles btnExcluirChequeReceber.Click
        ExcluirChequeReceber()
    End Sub

    Private Sub dgvChequesReceber_DoubleClick(sender As Object, e As EventArgs) Handles dgvChequesReceber.DoubleClick
        ' The editor opens only when lbl_Cod holds a number, so double-clicking before a record
        ' code is loaded does nothing.
        If (IsNumeric(lbl_Cod.Text)) Then
            EditarChequeReceber()
        End If
    End Sub

    Private Sub dgvChequesReceber_SelectionChanged(sender As Object, e As EventArgs) Handles dgvChequesReceber.SelectionChanged
        ' Button availability on this tab depends on the current row selection, so it is
        ' recalculated each time the selection moves.
        ControlarBotoesAbaChequesReceber()
    End Sub

#End Region

#Region "Aba Chequess Recebidos"

    Private Sub btnAdicionarChequeRecebido_Click(sender As Object, e As EventArgs) Handles btnAdicionarChequeRecebido.Click
        AdicionarChequeRecebido()
    End Sub

    Private Sub btnConfigurarColunasGridChequesRecebidos_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGridChequesRecebidos.Click
        ConfigurarColunasGrid(Me.Name, dgvChequesRecebidos, False)
    End Sub

    Private Sub btnEditarChequeRecebido_Click(sender As Object, e As EventArgs) Handles btnEditarChequeRecebido.Click
        EditarChequeRecebido()
    End Sub

    Private Sub btnExcluirChequeRecebido_Click(sender As Object, e As EventArgs) Handles btnExcluirChequeRecebido.Click
        ExcluirChequeRecebido()
    End Sub


    Private Sub dgvChequesRecebidos_DoubleClick(sender As Object, e As EventArgs) Handles dgvChequesRecebidos.DoubleClick
        If (IsNumeric(lbl_Cod.Text)) Then
            EditarChequeRecebido()
        End If
    End Sub

    Private Sub dgvChequesRecebidos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvChequesRecebidos.SelectionChanged
        ControlarBotoesAbaChequesRecebidos()
    End Sub

#End Region

#Region "Aba Recebimentos"

    Private Sub btnAdicionarRecebimentos_Click(sender As Object, e As EventArgs) Handles btnAdicionarRecebimentos.Click
        AdicionarContaCaixa()
    End Sub

    Private Sub btnConfigurarColunasGridRecebimentos_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGridRecebimentos.Click
        ConfigurarColunasGrid(Me.Name, dgvRecebimentos, False)
    End Sub

    Private Sub btnEditarRecebimento_Click(sender As Object, e As EventArgs) Handles btnEditarRecebimento.Click
        EditarContaCaixa()
    End Sub

    Private Sub btnExcluirRecebimento_Click(sender As Object, e As EventArgs) Handles btnExcluirRecebimento.Click
        ExcluirCaixaConta()
    End Sub

    Private Sub dgvRecebimentos_DoubleClick(sender As Object, e As EventArgs) Handles dgvRecebimentos.DoubleClick
        If (IsNumeric(lbl_Cod.Text)) Then
            EditarContaCaixa()
        End If
    End Sub

    Private Sub dgvRecebimentos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvRecebimentos.SelectionChanged
        ControlarBotoesAbaRecebimentos()
    End Sub

#End Region

#Region "Aba Títulos a Receber"

    ''' <summary>
    ''' Nothing happens unless IsGravado returns True. After the modal search dialog closes, the
    ''' grid and totals are rebuilt from the database, and the tab buttons are refreshed last so
    ''' they reflect the reloaded rows.
    ''' </summary>
    Private Sub AdicionarTitulos()
        If (IsGravado()) Then
            ' A payment operation searches titles to pay; any other operation searches titles to
            ' receive.
            ChamarFormularioPesquisaChequeTitulos(If(operacaoAtual = TipoOperacao.Pagamento, TipoMovimentacao.TitulosPagar, TipoMovimentacao.TitulosReceber), operacaoAtual)
            Loading_Inicia(False)

            ' CarregarGridTitulos already recomputes this tab's totals, and CarregarTotais then
            ' updates the form-wide totals.
            CarregarGridTitulos()
            CarregarTotais()

            Loading_Fim(False)

            ControlarBotoesAbaTitulos()
        End If
    End Sub

    Private Sub btnAdicionarTitulos_Click(sender As Object, e As EventArgs) Handles btnAdicionarTitulos.Click
        AdicionarTitulos()
    End Sub

    ''' <summary>
    ''' A new dialog instance is built on each call with the movement type and operation set through
    ''' the object initializer. ShowDialog blocks until it closes, and its DialogResult is not
    ''' checked, so callers reload data whatever the user did.
    ''' </summary>
    Private Sub ChamarFormularioPesquisaChequeTitulos(tipoMovimentacao As TipoMovimentacao, tipoOperacao As TipoOperacao)
        Dim frm = New frmAcertoFinanceiroPesquisaTitulosCheques() With {.tipoMovimentacao = tipoMovimentacao,
                                                                        .tipoOperacao = tipoOperacao}
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sums the value columns across every row currently in dgvTitulos and writes the formatted
    ''' results to the total fields. Deductions and extra additions are read only for payments; for
    ''' receipts they stay 0 but are still written out. Total = balance + additions + interest +
    ''' fine - discount - deductions. For example, a receipt row with balance 100, discount 5,
    ''' interest 2 and fine 1 gives 100 + 0 + 2 + 1 - 5 - 0 = 98.
    ''' </summary>
    Private Sub CarregarTotaisTitulos()
        Dim _valorDescontosTitulos As Double = 0
        Dim _valorOutrasDeducoesTitulos As Double = 0
        Dim _valorOutrosAcrescimos As Double = 0
        Dim _valorTitulos As Double = 0

        ' Interest and fine are form-level fields rather than locals, so they are reset first;
        ' otherwise repeated reloads would keep adding to the previous sums. Other code can read
        ' them after this method runs.
        _valorJurosTitulosReceber = 0
        _valorMultaTitulosReceber = 0

        For Each _row As DataGridViewRow In dgvTitulos.Rows
            If operacaoAtual = TipoOperacao.Pagamento Then
                ' Cell values are Object and are added to Double through late binding, which
                ' relies on the CompilerServices conversions imported above.
                _valorOutrasDeducoesTitulos += _row.Cells("_VL_OUTRAS_DEDUCOES").Value
                _valorOutrosAcrescimos += _row.Cells("_VL_OUTROS_ACRESCIMOS").Value
            End If
            _valorTitulos += _row.Cells("VL_SALDO").Value
            _valorDescontosTitulos += _row.Cells("VL_DESCONTO").Value
            _valorJurosTitulosReceber += _row.Cells("VL_JUROS_MENSAL").Value
            _valorMultaTitulosReceber += _row.Cells("VL_MULTA_MENSAL").Value
        Next

        ' The "Standard" format uses thousands separators and two decimals in the current culture.
        ed_valorDescontos.Text = Format(_valorDescontosTitulos, "Standard")
        ed_valorOutrasDeducoesTitulos.Text = Format(_valorOutrasDeducoesTitulos, "Standard")
        ed_valorOutrosAcrescimosTitulos.Text = Format(_valorOutrosAcrescimos, "Standard")
        ed_valorTitulos.Text = Format(_valorTitulos, "Standard")
        ed_valorTotalTitulos.Text = Format(_valorTitulos + _valorOutrosAcrescimos + _valorJurosTitulosReceber + _valorMultaTitulosReceber - _valorDescontosTitulos - _valorOutrasDeducoesTitulos, "Standard")
    End Sub

    Private Sub CarregarGridTitulos()
        Try
            ' The SQL text depends on operacaoAtual, so that field must be set before the grid is
            ' loaded.
            Dim sql As String = If(operacaoAtual = TipoOperacao.Pagamento, RetornarSqlCOnsultaTitulosPagar(), RetornarSqlConsultaTitulosReceber())
            CarregarDadosGrid(sql, dgvTitulos, navTitulos)
            ' Rows are highlighted from the NR_DIAS_ATRASO column, so that column must be in both
            ' queries.
            DestacarLinhasRegistrosAtrasados(dgvTitulos, "NR_DIAS_ATRASO")
            CarregarTotaisTitulos()
        Catch ex As Exception
            ' Any failure while loading, highlighting or totalling is reported through Trata_Erros
            ' with the method name appended; the grid may then hold partial data and the totals
            ' may be stale.
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ConfigurarGridTitulos()
        ConfigurarExibicaoColunasGrid(Me.Name, dgvTitulos, False)

        ' The column configuration button and its separator show only when
        ' Variaveis.X_Permitir_Configurar_Colunas is set.
        SeparadorBotaoEdicaoColunasGridTitulosReceber.Visible = Variaveis.X_Permitir_Configurar_Colunas
        btnConfigurarColunasGridTitulos.Visible = Variaveis.X_Permitir_Configurar_Colunas
    End Sub

    Private Sub EditarTitulo()
        ' Editing needs exactly one selected row; zero or several selected rows leave the method
        ' at once.
        If dgvTitulos.SelectedRows.Count <> 1 Then
            Exit Sub
        End If

        ' The title id goes into the shared Variaveis.Codigo_Pesquisado rather than a parameter,
        ' so it must be set before the dialog opens. CLng throws if the cell is not convertible.
        Variaveis.Codigo_Pesquisado = CLng(dgvTitulos.SelectedRows(0).Cells("_CD_ID_TITULO").Value)

        ' frmAcertoFinanceiroTitulos is used as the VB default form instance. Disposing it after
        ' the dialog closes means the next access creates a fresh instance instead of reusing old
        ' state.
        frmAcertoFinanceiroTitulos.Icon = frm_Principal.Icon
        frmAcertoFinanceiroTitulos.ShowDialog()
        frmAcertoFinanceiroTitulos.Dispose()

        ' The grid is reloaded after the dialog closes whether or not anything changed, and the
        ' loading indicator wraps the reload.
        Loading_Inicia(False)
        CarregarGridTitulos()
        CarregarTotais()
        Loading_Fim(False)

        ControlarBotoesAbaTitulos()
    End Sub

    Private Sub btnConfigurarColunasGridTitulos_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGridTitulos.Click
        ConfigurarColunasGrid(Me.Name, dgvTitulos, False)
    End Sub

    Private Sub btnEditarTitulo_Click(sender As Object, e As EventArgs) Handles btnEditarTitulo.Click
        EditarTitulo()
    End Sub

    Private Sub btnExcluirTitulo_Click(sender As Object, e As EventArgs) Handles btnExcluirTitulo.Click
        ExcluirTitulo()
    End Sub

    Private Sub dgvTitulos_DoubleClick(sender As Object, e As EventArgs) Handles dgvTitulos.DoubleClick
        If (IsNumeric(lbl_Cod.Text)) Then
            EditarTitulo()
        End If
    End Sub

    Private Sub dgvTitulos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvTitulos.SelectionChanged
        ControlarBotoesAbaTitulos()
    End Sub

#End Region

#Region "Aba Títulos Terceiros"

    Private Sub btnAdicionarTitulosTerceiros_Click(sender As Object, e As EventArgs) Handles btnAdicionarTitulosTerceiros.Click
        AdicionarTitulosTerceiros()
    End Sub

    Private Sub btnConfigurarColunasGridTitulosTerceiros_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGridTitulosTerceiros.Click
        ConfigurarColunasGrid(Me.Name, dgvTitulosTerceiros, False)
    End Sub

    Private Sub btnEditarTituloTerceiro_Click(sender As Object, e As EventArgs) Handles btnEditarTituloTerceiro.Click
        EditarTituloTerceiro()
    End Sub

    Private Sub btnExcluirTituloTerceiro_Click(sender As Object, e As EventArgs) Handles btnExcluirTituloTerceiro.Click
        ExcluirTituloTerceiro()
    End Sub

    Private Sub dgvTitulosTerceiros_DoubleClick(sender As Object, e As EventArgs) Handles dgvTitulosTerceiros.DoubleClick
        If (IsNumeric(lbl_Cod.Text)) Then
            EditarTituloTerceiro()
        End If
    End Sub

    Private Sub dgvTitulosTerceiros_SelectionChanged(sender As Object, e As EventArgs) Handles dgvTitulosTerceiros.SelectionChanged
        ControlarBotoesAbaTitulosTerceiros()
    End Sub

#End Region

#Region "Aba Principal"

#Region "Aba Principal > Botões"

    Private Sub btnAdiantamento_Click(sender As System.Object, e As System.EventArgs) Handles btnAdiantamento.Click
        ExibirFormularioAdiantamentoClientes()
    End Sub

    Private Sub btnCliente_Click(sender As Object, e As System.EventArgs) Handles btnCliente.Click
        PesquisarEntidade()
    End Sub

    Private Sub btnFilial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        PesquisarFilial()
        ' After the branch lookup, a Tab keystroke is sent to move focus on as if the user had
        ' pressed Tab.
        SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region "Aba Principal > Outros"

    Private Sub cmbTipoOperacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoOperacao.SelectedIndexChanged
        ' SelectedIndex is passed as is, so the combo's item order must match what
        ' ControlarGridsPorOperacao expects, and it is -1 when nothing is selected.
        ControlarGridsPorOperacao(cmbTipoOperacao.SelectedIndex)
    End Sub

#End Region

#Region "Aba Principal > Camps"

    Private Sub txtAdiantamento_GotFocus(sender As Object, e As EventArgs) Handles txtAdiantamento.GotFocus
        ComFocus(Me, txtAdiantamento, "Valor de Adiantamento.", 1)
    End Sub

    Private Sub txtAdiantamento_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAdiantamento.KeyDown
        ' The lookup key Cd_Campo_Pesq opens the advance form from the field as well as from the
        ' button.
        If (e.KeyCode = Cd_Campo_Pesq) Then
            ExibirFormularioAdiantamentoClientes()
        End If
    End Sub

    Private Sub txtAdiantamento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAdiantamento.KeyPress
        ' Each typed character goes through Funcoes.NumerosD together with the field's current
        ' text, and the returned code replaces the character. ActiveControl is this text box while
        ' it has focus.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtAdiantamento_LostFocus(sender As Object, e As EventArgs) Handles txtAdiantamento.LostFocus
        SemFocus(Me, txtAdiantamento, 2)
    End Sub

    Private Sub txtAdiantamento_Validating(sender As System.Object, e As CancelEventArgs) Handles txtAdiantamento.Validating
        ' Assigning the negated result to e.Cancel keeps focus in the field while
        ' ValidarAdiantamento returns False.
        e.Cancel = Not ValidarAdiantamento()
    End Sub


    Private Sub txtEntidade_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtEntidade.GotFocus
        ComFocus(Me, txtEntidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txtEntidade_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtEntidade.KeyDown
        If (e.KeyCode = Cd_Campo_Pesq) Then
            PesquisarEntidade()
        End If
    End Sub

    Private Sub txtEntidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtEntidade.KeyPress
        ' Unlike the advance field, the filter here gets only the character, not the current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtEntidade_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtEntidade.LostFocus
        SemFocus(Me, txtEntidade, 1)
    End Sub

    Private Sub txtEntidade_Validating(sender As System.Object, e As CancelEventArgs) Handles txtEntidade.Validating
        ' A failed entity check keeps focus in the field until a valid code is entered or the
        ' form's validation is bypassed.
        e.Cancel = Not ValidarEntidade()
    End Sub


    Private Sub txtDataRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txtDataRecebimento.GotFocus
        ComFocus(Me, txtDataRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txtDataRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataRecebimento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txtDataRecebimento.LostFocus
        SemFocus(Me, txtDataRecebimento, 1)
    End Sub

    Private Sub txtDataRecebimento_Validating(sender As Object, e As CancelEventArgs) Handles txtDataRecebimento.Validating
        ' Focus cannot leave the date field while ValidarDataRecebimento returns False.
        e.Cancel = Not ValidarDataRecebimento()
    End Sub


    Private Sub txtFilial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilial.GotFocus
        ComFocus(Me, txtFilial, "Código da Filial.", 1)
    End Sub

    Private Sub txtFilial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFilial.KeyDown
        If (e.KeyCode = Cd_Campo_Pesq) Then
            PesquisarFilial()
        End If
    End Sub

    Private Sub txtFilial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFilial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFilial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilial.LostFocus
        SemFocus(Me, txtFilial, 1)
    End Sub

    Private Sub txtFilial_Validating(sender As System.Object, e As CancelEventArgs) Handles txtFilial.Validating
        ' As with the entity field, an invalid branch code holds focus here.
        e.Cancel = Not ValidarFilial()
    End Sub


    Private Sub txtLote_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtLote.GotFocus
        ComFocus(Me, txtLote, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txtLote_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLote.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtLote_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtLote.LostFocus
        SemFocus(Me, txtLote, 1)
    End Sub

    Private Sub txtLote_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLote.Validating
        ' Unlike the other fields, ValidarLote's outcome is not assigned to e.Cancel, so this
        ' handler never stops focus from leaving the lot field.
        ValidarLote()
    End Sub


    Private Sub txtObservacao_GotFocus(sender As Object, e As EventArgs) Handles txtObservacao.GotFocus
        ComFocus(Me, txtObservacao, "Observações.", 0)
    End Sub

    Private Sub txtObservacao_LostFocus(sender As Object, e As EventArgs) Handles txtObservacao.LostFocus
        ' Leaving the observation field calls SemFocus with 2, the same value the advance field
        ' uses.
        SemFocus(Me, txtObservacao, 2)
    End Sub
#End Region

#Region "Aba Principal > Links"

    Private Sub lkbCliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbCliente.LinkClicked
        ' The link opens the client registration form from the main tab.
        ExibirFormularioCadastroClientes()
    End Sub

    Private Sub lkbFilial_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkbFilial.LinkClicked
        ' The link opens the branch registration form from the main tab.
        ExibirFormularioCadastroFiliais()
    End Sub

#End Region

#End Region

End Class
