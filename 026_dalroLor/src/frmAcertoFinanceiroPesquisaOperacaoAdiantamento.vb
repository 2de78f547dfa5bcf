''' <summary>
''' This dialog returns the chosen advance-payment operation in codigoOperacao, or 0 when it is
''' cancelled.
''' </summary>
Public Class frmAcertoFinanceiroPesquisaOperacaoAdiantamento

    ''' <summary>
    ''' Variável disponível para ser retornada com o código de Operação selecionada.
    ''' </summary>
    Public codigoOperacao As Integer = 0

    ''' <summary>
    ''' Evento chamado a cada tecla pressionada no Formulário.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    ''' <remarks>Utilizado para realizar o mapeamento das Teclas de Atalho
    ''' para chamar os comandos de Botões.
    ''' DateTime de Criação: 02/01/2012 - Motivo da Criação: Atendimento ao Chamado #9064
    ''' </remarks>
    Private Sub frmAcertoFinanceiroPesquisaOperacaoAdiantamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Esc and F6 go through PerformClick so the same button handlers run for keys and clicks.
        If e.KeyCode = Keys.Escape Then btnCancelar.PerformClick()
        If e.KeyCode = Keys.F6 Then btnConfirmar.PerformClick()
    End Sub

    ''' <summary>
    ''' Evento chamado a cada tecla pressionada no Formulário.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    ''' <remarks>Utilizado para mapear a tecla Enter para pular para o próximo campo,
    ''' e Shift+Enter para retornar para o campo anterior.
    ''' DateTime de Criação: 02/01/2012 - Motivo da Criação: Atendimento ao Chamado #9064
    ''' </remarks>
    Private Sub frmAcertoFinanceiroPesquisaOperacaoAdiantamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Rotinas a serem Executadas assim que o Formulário é Carregado.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    Private Sub frmAcertoFinanceiroPesquisaOperacaoAdiantamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This clears the designer's placeholder text so the label only shows a looked-up
        ' operation name.
        lblOperacaoOrigem.Text = ""
    End Sub

#Region "Operação Origem"

    ''' <summary>
    ''' Evento chamado para Pesquisar a Operação.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    Private Sub btnOperacaoOrigem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOperacaoOrigem.Click
        ' The search is limited to the batch's operations, passed as a comma-separated list of
        ' codes.
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.Nenhum, String.Join(",", AcertoFinanceiro.Biblioteca.RetornarOperacoesAcertoFinanceiro(frmAcertoFinanceiro.txtLote.Text)))
        If SelecionouRegistroPesquisa = True Then
            txtOperacaoOrigem.Text = Codigo_Pesquisado
            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoOrigem, lblOperacaoOrigem, TipoMovimentacao.Nenhum, True)
        End If

        'Pula para o Próximo Campo
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Evento chamado para Verificar se o Código de Operação existe e o exibe no Campo.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    Private Sub txtOperacaoOrigem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOperacaoOrigem.Validating
        'Verifica se o Campo possui Valor Inválido
        'Caso não possua, Realiza a Verificação e Localização do Nome da Operação Informada
        If VerificarExistenciaOperacaoAcerto(txtOperacaoOrigem, lblOperacaoOrigem) = True Then
            AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacaoOrigem, lblOperacaoOrigem, TipoMovimentacao.Nenhum, True)
        Else
            lblOperacaoOrigem.Text = ""
        End If
    End Sub

#End Region

#Region "Eventos Gerais"

    ''' <summary>
    ''' Evento para chamar a rotina de Confirmação dos Dados do Formulário.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    Private Sub btnConfirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmar.Click
        ConfirmarOperacao()
    End Sub

    ''' <summary>
    ''' Evento para realizar o Cancelamento e a Saída do Formulário.
    ''' </summary>
    ''' <param name="sender">Objeto Emissor do Evento.</param>
    ''' <param name="e">Argumentos do Evento.</param>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Nothing sets the Integer to 0, the same value as the initial one, so callers can treat 0
        ' as cancelled.
        codigoOperacao = Nothing
        Close()
    End Sub

    ''' <summary>
    ''' Rotina responsável pela Confirmação dos Dados do Formulário.
    ''' </summary>
    Private Sub ConfirmarOperacao()
        ' ValidarOperacao validates the field again before reading the ErrorProvider, so F6 or
        ' Confirmar checks the current text even if Validating has not fired.
        If ValidarOperacao() = True Then
            ' The text is numeric here because confirmation only gets past an IsNumeric check. It
            ' is converted into the Integer result the caller reads.
            codigoOperacao = txtOperacaoOrigem.Text
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Rotina responsável pela Validação do Formulário.
    ''' </summary>
    Private Function ValidarOperacao() As Boolean
        'Realiza a Validação dos Campos
        ValidarOperacaoInformada()

        'Verifica se Existe Algum ErrorProvider ativo no Formulário,
        'o que indicaria que ainda existe algum campo preenchido de forma incorreta
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Rotina responsável pela Validação dos Campos do Formulário.
    ''' </summary>
    Private Sub ValidarOperacaoInformada()
        Dim Mensagem As String = ""

        If Not IsNumeric(txtOperacaoOrigem.Text) Then
            Mensagem = "Operação de origem é obrigatória"
        ElseIf VerificarExistenciaOperacaoAcerto(txtOperacaoOrigem, lblOperacaoOrigem) = False Then
            Mensagem = "Operação não pertence ao lote"
        ElseIf retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO WHERE CD_OPERACAO = {0}", txtOperacaoOrigem.Text), 0, False) = 0 Then
            Mensagem = "Operação não possui ContaCorrente"
        End If
        ' This is called even when Mensagem is empty, so the field's ErrorProvider state is set on
        ' every validation, not only on failure.
        Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoOrigem, Mensagem, ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Rotina responsável pela Verificação da Existência do Código de Operação Informado.
    ''' </summary>
    ''' <param name="campoOperacao">Parâmetro por Referência que representa o Campo onde
    ''' o Código era Informado pelo Usuário.</param>
    ''' <param name="campoNomeOperacao">Parâmetro por Referência que representa o Campo que
    ''' exibe o Nome da Operação Informada pelo Usuário.</param>
    ''' <remarks>Caso o Campo do Código de Operação esteja Vazio, os Campos são Limpos.
    ''' DateTime de Criação: 08/10/2008 - Motivo da Criação: Chamado #6414
    ''' Utiliza Registro de Chamados Técnicos TR 868.
    ''' </remarks>
    Private Function VerificarExistenciaOperacaoAcerto(ByRef campoOperacao As TextBox, ByRef campoNomeOperacao As Label) As Boolean
        'Verifica o Campo onde o Codigo é Informado Está Vazio
        If campoOperacao.Text <> "" Then
            ' Only operation codes that belong to the batch typed in frmAcertoFinanceiro.txtLote
            ' pass this check. When it fails, Validating skips the name lookup.
            Dim codigo As Integer
            Return Integer.TryParse(campoOperacao.Text, codigo) AndAlso AcertoFinanceiro.Biblioteca.RetornarOperacoesAcertoFinanceiro(frmAcertoFinanceiro.txtLote.Text).Contains(codigo)
        Else
            ' An empty code also clears the name label and returns False, so no lookup runs for a
            ' blank field.
            campoOperacao.Text = ""
            campoNomeOperacao.Text = ""

            Return False
        End If
    End Function

#End Region

End Class
