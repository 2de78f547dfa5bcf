' Shows one billing note with its TalroLix processing status and DARF details, and lets the user
' print the DARF slip and confirm its payment. The constructor stores the note code, passes False
' to DesabilitarControles for the header, DARF and identification group boxes, and calls
' Localizar. Localizar fills the controls by tag from the query in RetornarSqlPesquisaDados and
' enables the two action buttons from the status it returns. The financial repository is created
' only in Load, so payment confirmation needs Load to have run. Confirming payment stamps the
' payment date, may create a cash entry, and reloads the form.
Imports System.Text
Imports Mivorio.Empresarial.BD.Repositorios.DBO
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Enumeracoes.NotaFaturamentoTalroLix
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.Financeiro
Imports Mivorio.Empresarial.Design.ViewModels.NotaFaturamentoTalroLix
Imports Mivorio.Empresarial.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Servicos

Public Class frmNotasFaturamentoTalroLix

#Region "Declarações"
    ''' <summary>
    ''' Code of the note to load; when it is zero, the query uses the number typed in txtLancamento
    ''' instead.
    ''' </summary>
    Private _codigoLancamento As Integer = 0

    Private _repositorioFinanceiro As FinanceiroRepositorio
#End Region

#Region "Construtores"
    Sub New(ByVal codigoLancamento As Integer)

        InitializeComponent()

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        Me.AutoScroll = True

        ' KeyPreview makes the form get KeyDown before the focused child control, so Escape and F9
        ' work from any field.
        Me.KeyPreview = True

        _codigoLancamento = codigoLancamento

        DesabilitarControles(gpxCabecalho.Controls, False)
        DesabilitarControles(gbxDarf.Controls, False)
        DesabilitarControles(gbxIdentificacao.Controls, False)

        CarregarIconeBotoes()
        ' Localizar runs here, before Load, which works because it does not use
        ' _repositorioFinanceiro.
        Localizar()

    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' F9 shows the same table information as the information button.
    ''' </summary>
    Private Sub frmNotasFaturamentoCotaViajante_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Call Me.Close()
        ElseIf e.KeyCode = Keys.F9 Then
            Call Informacao_Tabelas(Me,
                                    $"TBL_NOTAS_FATURAMENTO_TALROLIX{vbCrLf}TBL_NOTAS_FATURAMENTO_TALROLIX_DARF",
                                    "")
        End If
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Call Me.Close()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me,
                                $"TBL_NOTAS_FATURAMENTO_TALROLIX{vbCrLf}TBL_NOTAS_FATURAMENTO_TALROLIX_DARF",
                                "")
    End Sub

    Private Sub btnImprimirBoleto_Click(sender As Object, e As EventArgs) Handles btnImprimirBoleto.Click

        ' The slip is chosen by the note number in txtLancamento, not by _codigoLancamento.
        Dim integracao = New IntegracaoTalroLix(Codigo_Empresa, Codigo_Filial, Codigo_Usuario, ObterCertificado)
        integracao.ImprimirBoletoDarf(txtLancamento.Text)

    End Sub
#End Region

#Region "Metodos"
    Private Sub CarregarIconeBotoes()

        ' Indexes 8 and 9 pick the information and exit icons from the main form's shared image
        ' list.
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

    End Sub

    Public Sub Localizar()

        LocalizarDadosPorTag(Me.Controls, "TBL_NOTAS_FATURAMENTO", RetornarSqlPesquisaDados(_codigoLancamento))

        ' Payment and printing are allowed only for ENTREGUE or PROCESSADO notes that have a DARF
        ' number. For example, once a note becomes PAGO, both buttons are disabled on the next
        ' load.
        btnConfirmarPagamento.Enabled = (lblStatus.Text = "ENTREGUE" Or lblStatus.Text = "PROCESSADO") AndAlso txtNumeroDarf.Text <> ""
        btnImprimirBoleto.Enabled = (lblStatus.Text = "ENTREGUE" Or lblStatus.Text = "PROCESSADO") AndAlso txtNumeroDarf.Text <> ""

    End Sub

    Private Function RetornarSqlPesquisaDados(Optional codigoLancamento As Integer = 0) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        sql.AppendLine("       TBL_NOTAS_FATURAMENTO.CD_CLIENTE as CD_ENTIDADE,")
        sql.AppendLine("	   TBL_ENTIDADES.DS_FANTASIA,")
        sql.AppendLine("	   DS_ID_VENDA,")
        ' The branches are tested in order, so a date earlier in the list wins. A note with both a
        ' delivery date and a payment date shows PAGO, and a cancelled note shows CANCELADO
        ' whatever else is set.
        sql.AppendLine("       CASE")
        sql.AppendLine("         WHEN DT_CANCELAMENTO IS NOT NULL THEN 'CANCELADO'")
        sql.AppendLine("         WHEN DT_PAGAMENTO IS NOT NULL THEN 'PAGO'")
        sql.AppendLine("         WHEN DT_ENTREGA IS NOT NULL THEN 'ENTREGUE'")
        sql.AppendLine("         WHEN DT_ULTIMA_DEVOLUCAO IS NOT NULL THEN 'DEVOLVIDO'")
        sql.AppendLine("         WHEN TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO_TALROLIX IS NOT NULL THEN 'PROCESSADO'")
        sql.AppendLine("       ELSE")
        sql.AppendLine("         'PENDENTE'")
        sql.AppendLine("       END DS_STATUS,")
        sql.AppendLine("	   CONVERT(DATE,DT_VENDA) as DT_VENDA,")
        sql.AppendLine("	   DS_NUMERO_DARF,")
        sql.AppendLine("	   CONVERT(DATE, TBL_NOTAS_FATURAMENTO_TALROLIX_DARF.DT_VENCIMENTO) as DT_VENCIMENTO,")
        sql.AppendLine("	   CD_RECEITA,")
        sql.AppendLine("	   VL_DARF,")
        sql.AppendLine("      CONVERT(DATE, DT_CANCELAMENTO) as DT_CANCELAMENTO,")
        sql.AppendLine("      CONVERT(DATE,DT_ENTREGA) as DT_ENTREGA,")
        sql.AppendLine("      CONVERT(DATE,DT_ULTIMA_DEVOLUCAO) as DT_DEVOLUCAO")

        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO")
        ' The LEFT JOINs keep notes that have no TalroLix row or no DARF, and their DARF columns
        ' come back null. The INNER JOIN drops notes whose client has no row in TBL_ENTIDADES.
        sql.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_TALROLIX ON TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
        sql.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_TALROLIX_DARF ON TBL_NOTAS_FATURAMENTO_TALROLIX_DARF.CD_LANCAMENTO_TALROLIX = TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO_TALROLIX")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        ' Val reads the leading digits of the text box, so "123abc" gives 123 and an empty box
        ' gives 0.
        sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {If(codigoLancamento > 0, codigoLancamento, CLng(Val(txtLancamento.Text)))}")

        Return sql.ToString


    End Function

    ''' <summary>
    ''' Returns the note's code only when its TalroLix row is neither cancelled nor returned.
    ''' </summary>
    Private Function RetornarSqlVerificacaoParaPagamento() As String

        Dim sql = New StringBuilder

        sql.AppendLine("SELECT CD_LANCAMENTO ")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX ")
        sql.AppendLine($"WHERE CD_LANCAMENTO = {CLng(Val(txtLancamento.Text))} AND ")
        sql.AppendLine("      DT_CANCELAMENTO IS NULL AND ")
        sql.AppendLine("	   DT_ULTIMA_DEVOLUCAO IS NULL")

        Return sql.ToString()

    End Function

    Private Sub btnConfirmarPagamento_Click(sender As Object, e As EventArgs) Handles btnConfirmarPagamento.Click

        ' The result is Nothing when no row matches. In that case nothing is updated and no cash
        ' entry is offered.
        Dim codigoLancamentoTalroLix = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer?)(RetornarSqlVerificacaoParaPagamento)

        If codigoLancamentoTalroLix.HasValue Then
            ' The "s" format writes the current time as yyyy-MM-ddTHH:mm:ss, which SQL Server
            ' reads the same way regardless of language settings.
            RepositorioBaseEmpresarial.ObterInstancia.Query($"UPDATE TBL_NOTAS_FATURAMENTO_TALROLIX SET DT_PAGAMENTO = '{Date.Now().ToString("s")}' WHERE CD_LANCAMENTO = {CLng(Val(txtLancamento.Text))}")
        End If

        ' The configuration is read even when no payment was recorded, because it is needed for
        ' the condition below.
        Dim configuracoesFinanceiroFaturamento = _repositorioFinanceiro.ObterConfiguracoesFaturamento(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        ' The cash-book prompt appears only when the payment was written and a DARF current
        ' account code above zero is configured.
        If codigoLancamentoTalroLix.HasValue AndAlso (configuracoesFinanceiroFaturamento.CodigoContaCorrenteDarf > 0) AndAlso (MsgBox("Gerar Lançamento em Caixa?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, Microsoft.VisualBasic.MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes) Then
            ' The value text is converted implicitly to the Decimal parameter, so a non-numeric
            ' amount raises an exception here.
            GerarLançamentoCaixa(txtLancamento.Text, txtNumeroDarf.Text, txtValor.Text)
        End If

        ' Reloading recomputes the status, and after a payment it becomes PAGO, which disables
        ' both buttons.
        Call Localizar()

    End Sub

    ''' <summary>
    ''' Passes the note, the current branch, the DARF number and the amount to the journal-entry
    ''' service.
    ''' </summary>
    Private Sub GerarLançamentoCaixa(codigoLancamento As String, numeroDarf As String, valor As Decimal)


        Dim servicoGeracaoCaixa = New GeracaoLancamentoDiarioServico(RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        servicoGeracaoCaixa.Gerar(codigoLancamento, Variaveis.Codigo_Filial, numeroDarf, valor)

    End Sub

#End Region

    Private Sub frmNotasFaturamentoTalroLix_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try

            ' If creating the repository fails, the error and this method's name go to Trata_Erros
            ' and the field stays Nothing.
            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
End Class
