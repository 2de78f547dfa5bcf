''' <summary>
''' A dialog that records a change ("troco") entry for one financial settlement by choosing an
''' origin and a destination operation. The origin must be one of the operations listed for the lot
''' on frmAcertoFinanceiro, and its change limit is checked against that form's balance and total.
''' The destination must have accounting accounts and history configured and must differ from the
''' origin. F5 buttons open a search form whose result comes back through Variaveis. Gravar runs
''' both validators against the shared error provider on frm_Principal, inserts the row, sets
''' trocoGravado and closes the form.
''' </summary>
Public Class frmAcertoFinanceiroPesquisaOperacoesTroco
    ''' <summary>
    ''' Settlement key given at construction and written as CD_ACERTO_FINANCEIRO in the inserted
    ''' row.
    ''' </summary>
    Dim _codigoAcertoFinanceiro As Integer
    ''' <summary>
    ''' Callers read this after the form closes; it becomes True only when the insert succeeds and
    ''' stays False on cancel or on a failed insert.
    ''' </summary>
    Public trocoGravado As Boolean = False
    Sub New(codigoAcertoFinanceiro As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim tabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        tabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

        ' Labels start empty so no operation name shows until a code has been looked up.
        Me.lblOperacaoDestino.Text = ""
        Me.lblOperacaoOrigem.Text = ""
        Me._codigoAcertoFinanceiro = codigoAcertoFinanceiro
    End Sub
    Private Sub frmAcertoFinanceiroPesquisaOperacoesTroco_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts go through PerformClick so the same button handlers run as for a mouse click.
        If e.KeyCode = Keys.Escape Then
            btnCancelar.PerformClick()
        ElseIf e.KeyCode = Keys.F6 Then
            btnConfirmar.PerformClick()
        End If
    End Sub
    Private Sub frmAcertoFinanceiroPesquisaOperacoesTroco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub
    Private Sub txtOperacaoOrigem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacaoOrigem.Validating
        ' If the origin is empty or not among the lot's operations,
        ' VerificarExistenciaOperacaoAcerto clears both the field and the label and the lookup is
        ' skipped.
        If VerificarExistenciaOperacaoAcerto(txtOperacaoOrigem, lblOperacaoOrigem) = True Then
            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoOrigem, lblOperacaoOrigem, TipoMovimentacao.Nenhum, True)
        End If
    End Sub
    Private Sub txtOperacaoDestino_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacaoDestino.Validating
        ' The destination has no lot membership check here; its stricter checks run only in
        ' ValidarDadosOperacaoDestino when saving.
        AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoDestino, lblOperacaoDestino, TipoMovimentacao.Nenhum, True)
    End Sub
    Private Sub txtOperacaoOrigem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperacaoOrigem.KeyPress, txtOperacaoDestino.KeyPress
        ' This handles both operation fields: the typed character's code is passed to Numeros, and
        ' the value it returns replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtOperacaoOrigem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacaoOrigem.KeyDown
        If e.KeyCode = Keys.F5 Then
            btnOperacaoOrigem.PerformClick()
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter in the origin field only moves focus, while Enter in the destination field
            ' saves (see the destination KeyDown handler).
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtOperacaoDestino_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacaoDestino.KeyDown
        If e.KeyCode = Keys.F5 Then
            btnOperacaoDestino.PerformClick()
        ElseIf e.KeyCode = Keys.Enter Then
            Call Gravar()
        End If
    End Sub
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Call Gravar()
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
    Private Sub btnOperacaoOrigem_Click(sender As Object, e As EventArgs) Handles btnOperacaoOrigem.Click
        ' The origin search is limited to the lot's operations, joined into a comma-separated
        ' list; the destination search passes "" and applies no such list.
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.Nenhum, String.Join(",", AcertoFinanceiro.Biblioteca.RetornarOperacoesAcertoFinanceiro(frmAcertoFinanceiro.txtLote.Text)))

        ' The field is filled only when the search form reports a selection, but focus still moves
        ' on either way.
        If Variaveis.SelecionouRegistroPesquisa Then
            txtOperacaoOrigem.Text = Variaveis.Codigo_Pesquisado

            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoOrigem, lblOperacaoOrigem, TipoMovimentacao.Nenhum, True)
        End If

        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btnOperacaoDestino_Click(sender As Object, e As EventArgs) Handles btnOperacaoDestino.Click
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.Nenhum, "")

        If Variaveis.SelecionouRegistroPesquisa Then
            txtOperacaoDestino.Text = Variaveis.Codigo_Pesquisado

            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoDestino, lblOperacaoDestino, TipoMovimentacao.Nenhum, True)
        End If

        SendKeys.Send("{TAB}")
    End Sub

    Private Sub Gravar()
        If ValidarDadosInformados() Then
            ' The text fields go into Integer parameters and so are converted implicitly;
            ' ValidarDadosInformados has already required both to be numeric. The form closes even
            ' when the insert fails.
            trocoGravado = GravarOperacaoTroco(Me._codigoAcertoFinanceiro, txtOperacaoOrigem.Text, txtOperacaoDestino.Text)
            Me.Close()
        End If
    End Sub
    Private Function VerificarExistenciaOperacaoAcerto(ByRef campoOperacao As TextBox, ByRef campoNomeOperacao As Label) As Boolean
        ' An empty code is rejected before the lot's operation list is fetched and searched.
        If campoOperacao.Text <> "" AndAlso AcertoFinanceiro.Biblioteca.RetornarOperacoesAcertoFinanceiro(frmAcertoFinanceiro.txtLote.Text).Contains(campoOperacao.Text) Then
            Return True
        Else
            campoOperacao.Text = ""
            campoNomeOperacao.Text = ""
            Return False
        End If
    End Function
    Private Function ValidarDadosInformados() As Boolean
        ' Both validators run before the check, so errors on both fields are set at once rather
        ' than only the first.
        Call ValidarDadosOperacaoOrigem()
        Call ValidarDadosOperacaoDestino()

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function
    Private Function GravarOperacaoTroco(codigoAcerto As Integer, operacaoOrigem As Integer, operacaoDestino As Integer) As Boolean
        Dim sql As New System.Text.StringBuilder

        Try
            sql.AppendLine("INSERT INTO TBL_FINANCEIRO_ACERTO_FINANCEIRO_TROCO(CD_ACERTO_FINANCEIRO,CD_OPERACAO_ORIGEM,CD_OPERACAO_DESTINO,VL_TROCO) ")
            ' The change amount stored is the main form's current balance, formatted by
            ' FormatDecimalValue.
            sql.AppendLine(String.Format("                                           VALUES({0}      ,{1}  ,{2}  ,{3})", codigoAcerto, operacaoOrigem, operacaoDestino, FormatDecimalValue(frmAcertoFinanceiro.ed_valorSaldo.Text)))
            ConexaoBd.CnBanco.Execute(sql.ToString())

            Return True
        Catch ex As Exception
            MsgBox(String.Format("Ocorreu um problema ao salvar os dados da operação de saldo troco.{0}Erro :{1}", vbNewLine, ex.Message))
            Return False
        End Try
    End Function
    Private Sub ValidarDadosOperacaoOrigem()
        Dim msgErro As String = ""

        ' The limit check runs only for a numeric code; msgErro stays empty when both checks pass.
        If IsNumeric(txtOperacaoOrigem.Text) = False Then
            msgErro = "Operação origem obrigatória"
        ElseIf VerificarLimiteDeTroco(txtOperacaoOrigem.Text) = False Then
            msgErro = "Valor de troco excede o valor limite da operação selecionada"
        End If

        Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoOrigem, msgErro, ErrorIconAlignment.MiddleLeft)
    End Sub
    Private Function VerificarLimiteDeTroco(codigoOperacao As Integer) As Boolean
        ' VL_LIMITE_TROCO is used as a percentage of the total receivable.
        Dim limiteTroco As Decimal = retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_LIMITE_TROCO from TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO WHERE CD_OPERACAO = {0}", codigoOperacao), 0.00D, False)
        Dim valorTotal As Decimal = Funcoes.ToDecimal(frmAcertoFinanceiro.ed_valorTotalReceber.Text, 0D)
        Dim valorSaldo As Decimal = Funcoes.ToDecimal(frmAcertoFinanceiro.ed_valorSaldo.Text, 0D)

        ' For example, a total of 200 and a limit of 5 allow 200 / 100 * 5 = 10, so a balance of 8
        ' passes and 12 fails.
        If valorTotal / 100.0 * limiteTroco >= valorSaldo Then
            Return True
        End If

        Return False
    End Function
    Private Sub ValidarDadosOperacaoDestino()
        Dim msgErro As String = ""
        Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase

        If IsNumeric(txtOperacaoDestino.Text) = False Then
            msgErro = "Operação destino é obrigatória"
        Else
            ' ISNULL in the query turns each missing configuration value into 0, so a 0 below
            ' means the operation lacks that setting.
            Dim result = repositorio.BuscarPorQuery(RetornarSqlPesquisaOperacaoDestino())

            ' Only one message is kept, and the order of these checks decides which one it is; the
            ' comparison with the origin is last and compares the raw text.
            If result.contaContabilEntrada = 0 Then
                msgErro = "Operação não possui conta contabil de entrada"
            ElseIf result.contaContabilSaida = 0 Then
                msgErro = "Operação não possui conta contabil de saida"
            ElseIf result.historicoContabil = 0 Then
                msgErro = "Operação não possui historico contabil"
            ElseIf txtOperacaoDestino.Text = txtOperacaoOrigem.Text Then
                msgErro = "Operação de destino não pode ser a mesma que a operação de origem"
            End If
        End If

        Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoDestino, msgErro, ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Builds the lookup from the destination field's current text; it is called only after that
    ''' text has passed IsNumeric.
    ''' </summary>
    Private Function RetornarSqlPesquisaOperacaoDestino()
        Dim sql As New Text.StringBuilder
        sql.AppendLine("SELECT ISNULL(CD_CONTA_CONTABIL_TROCO,0) as contaContabilEntrada,")
        sql.AppendLine("       ISNULL(CD_HISTORICO_CONTABIL_TROCO,0) as historicoContabil,")
        sql.AppendLine("	   ISNULL(CD_CONTA_CONTABIL_TROCO_SAIDA,0) as contaContabilSaida")
        sql.AppendLine("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO")
        sql.AppendLine(String.Format("WHERE CD_OPERACAO = {0}", txtOperacaoDestino.Text))

        Return sql.ToString()
    End Function
End Class
