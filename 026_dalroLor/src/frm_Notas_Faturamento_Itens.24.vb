' Handles item-level work on an outgoing invoice form: a holder for per-product tax parameters, a
' quantity discount applied to invoice items, IBS/CBS credit-reversal fields that appear or hide
' depending on the CME, and the release of advance payments linked to the current launch. The
' methods share the form's text boxes together with _bancoContexto for reads and ConexaoBd.CnBanco
' for direct SQL writes. Conversion or database errors in the discount and field handlers go to
' Trata_Erros.
#Region "[IMPORTS]"

Imports Agendamento_Entregas_Motorista_Gerencia_Cargas
Imports Mivorio.Empresarial.BD.Tabelas

Imports Excel = Microsoft.Office.Interop.Excel

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD.Tabelas.Armamento
Imports Mivorio.Empresarial.DBO
Imports System.ComponentModel
Imports System.Globalization
Imports Mivorio.Empresarial.BD.Tabelas.Comercial

#End Region

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tax parameters keyed by launch, product, entity and UF. The ICMS fields are strings set from
    ''' numeric zero by implicit conversion, so they start as "0", except Pr_Reducao_ICMS_ST, which
    ''' starts empty.
    ''' </summary>
    Public Class Impostos_Produtos
        Public Cod_Lancamento As String = ""
        Public Produto As String = ""
        Public Entidade As String = ""
        Public UF As String = ""
        Public Cod_CME As String = ""
        Public Ds_CME As String = ""
        Public Aliquota_ICMS As String = 0
        Public Aliquota_ICMS_ST As String = 0
        Public Aliquota_Margem_ST As String = 0
        Public Pr_Reducao_ICMS As String = 0
        Public Pr_Reducao_ICMS_ST As String = ""
        Public Pr_Aliquota_Ipi As Decimal
        Sub New()

        End Sub
        ''' <summary>
        ''' Sets the four keys and resets the tax values. Unlike the field initializers, this leaves
        ''' Pr_Reducao_ICMS_ST as "0".
        ''' </summary>
        Sub New(pCod_Lancamento As String, pProduto As String, pEntidade As String, pUF As String)

            Me.Cod_Lancamento = pCod_Lancamento
            Me.Produto = pProduto
            Me.Entidade = pEntidade
            Me.UF = pUF

            Me.Cod_CME = ""
            Me.Ds_CME = ""
            Me.Aliquota_ICMS = 0
            Me.Aliquota_ICMS_ST = 0
            Me.Aliquota_Margem_ST = 0
            Me.Pr_Reducao_ICMS = 0
            Me.Pr_Reducao_ICMS_ST = 0
        End Sub
    End Class

    Public Sub ValidarAplicarDescontoQuantidadeNota(cdNota As String, cdMaterial As String)
        Try
            ' Codes are compared through CDbl, so "0012" matches "12". Non-numeric text throws and
            ' lands in the Catch.
            Dim qdItens = _bancoContexto.BuscarTodosRegistros(Of NotaFiscalItens) _
                (Function(x) CDbl(x.CodigoLancamento) = CDbl(cdNota) AndAlso
                             CDbl(x.CodigoMaterial) = CDbl(cdMaterial))

            ' With no items, or a total quantity of zero or less, it returns without touching
            ' txt_PrDesconto.
            If qdItens Is Nothing OrElse Not qdItens.Any() Then Return

            Dim qtdItensNota = qdItens.Sum(Function(x) x.Quantidade)

            If qtdItensNota <= 0 Then Return

            Dim qdDescontoPorQuantidade = _bancoContexto.BuscarTodosRegistros(Of Materiais.MaterialDescontoQuantidade) _
                (Function(x) CDbl(x.CodigoMaterial) = CDbl(cdMaterial))

            If qdDescontoPorQuantidade Is Nothing OrElse Not qdDescontoPorQuantidade.Any() Then Return

            ' The tier is picked by the quantity typed in txt_NrQuantidade, inclusive at both
            ' ends. For example, with tiers 1–9 and 10–49 and 10 typed, the second tier is chosen.
            ' If tiers overlap, the first one returned wins.
            Dim descontoPorQuantidade = qdDescontoPorQuantidade.
                FirstOrDefault(Function(x) CDec(txt_NrQuantidade.Text) >= x.NumeroQuantidade _
                                           AndAlso CDec(txt_NrQuantidade.Text) <= x.NumeroQuantidadeFinal)

            If descontoPorQuantidade Is Nothing OrElse descontoPorQuantidade.PorcentagemDesconto <= 0 Then
                txt_PrDesconto.Text = "0"

                Return
            End If

            ' A second check uses the summed note quantity. If 10 typed selects the tier starting
            ' at 10 but the note's items add up to 8, the discount is reset to 0.
            If qtdItensNota < descontoPorQuantidade.NumeroQuantidade Then
                txt_PrDesconto.Text = "0"

                Return
            End If

            Dim porcentagemDesconto = descontoPorQuantidade.PorcentagemDesconto

            txt_PrDesconto.Text = porcentagemDesconto.ToString("F2")

            For Each item In qdItens.Where(Function(i) CDbl(i.CodigoMaterial) = CDbl(cdMaterial) _
                                                       AndAlso i.ValorTotal > 0)

                ' For example, a ValorTotal of 250.00 at 4% gives 10.00. Rounding to two places
                ' keeps it consistent with the F2 text sent to SQL.
                item.ValorDesconto = Math.Round((item.ValorTotal * (porcentagemDesconto / 100)), 2)

                ' The comma is replaced with a dot, and the keys use invariant culture, so the SQL
                ' literal always has a dot as the decimal separator, whatever the machine's
                ' locale.
                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_DESCONTO_ITEM = {item.ValorDesconto.ToString("F2").Replace(",", ".")} " &
                                          $"WHERE CD_LANCAMENTO = {CDbl(cdNota).ToString(CultureInfo.InvariantCulture)} AND CD_MATERIAL = {CDbl(cdMaterial).ToString(CultureInfo.InvariantCulture)}")
            Next
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: ValidarAplicarDescontoQuantidadeNota", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Panels show only when the CME typed in txt_CME maps to a tax classification flagged for
    ''' credit reversal. Otherwise the panels are hidden and their values cleared, so no hidden
    ''' amount remains.
    ''' </summary>
    Private Sub ValidarCamposEstornoCredito()
        If Not String.IsNullOrWhiteSpace(txt_CME.Text) Then
            Dim qdCme = _bancoContexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Contabilidade.Cme)(Function(x) CDbl(x.CodigoCme) = CDbl(txt_CME.Text)) _
                .Select(Function(x) x.CodigoClassificacaoTributariaIbsCbs)

            Dim qsClassificacaoTributaria = _bancoContexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria)(Function(x) True)

            ' Joins the CME's classification code to the classification id. FirstOrDefault yields
            ' False when nothing matches, which hides the panels.
            Dim dataResult = (From a In qdCme
                              Join b In qsClassificacaoTributaria
                              On a Equals b.CodigoId
                              Select b.BoolEstornoCredito).FirstOrDefault()

            If dataResult Then
                pnlEstornoCBS.Visible = True
                pnlEstornoIBS.Visible = True
            Else
                pnlEstornoIBS.Visible = False
                pnlEstornoCBS.Visible = False

                txtEstornoIBS.Text = String.Empty
                txtEstornoCBS.Text = String.Empty
            End If
        Else
            pnlEstornoIBS.Visible = False
            pnlEstornoCBS.Visible = False

            txtEstornoIBS.Text = String.Empty
            txtEstornoCBS.Text = String.Empty
        End If
    End Sub

    Private Sub txtEstornoIBS_Validating(sender As Object, e As CancelEventArgs) Handles txtEstornoIBS.Validating
        Try
            ' Skips formatting when the field holds the placeholder text in
            ' Variaveis.txt_DescCampo.
            If txtEstornoIBS.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtEstornoIBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEstornoIBS.KeyPress
        ' Each keystroke is passed through Funcoes.NumerosD along with the active control's
        ' current text, and the key is replaced by whatever character it returns.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtEstornoCBS_Validating(sender As Object, e As CancelEventArgs) Handles txtEstornoCBS.Validating
        Try
            If txtEstornoCBS.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtEstornoCBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEstornoCBS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Unlinks advance payments from the launch in ed_Lancamento.
    ''' </summary>
    Private Sub ExcluirPagamentosAntecipados()
        ' COALESCE returns 0 when no rows match, so the update and message run only when the
        ' linked amounts sum above zero.
        Dim valorAntecipado = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(
            $"SELECT COALESCE(SUM(VL_ENTRADA), 0) FROM SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS " &
            $"WHERE CD_LCTO_SAIDA = {CDbl(ed_Lancamento.Text).ToString(CultureInfo.InvariantCulture)}")

        If valorAntecipado > 0 Then
            ' Clearing CD_LCTO_SAIDA and X_BAIXADO frees these entries to be linked again.
            ConexaoBd.CnBanco.Execute($" UPDATE DBO.TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS SET CD_LCTO_SAIDA = NULL, X_BAIXADO = 0 " &
                                      $"WHERE CD_LCTO_SAIDA = {CDbl(ed_Lancamento.Text).ToString(CultureInfo.InvariantCulture)} ")

            ' Shown after the update has already run. It tells the user the advances must be added
            ' again before billing.
            MsgBox("Os valores antecipados informados serão excluídos sendo necessário adiciona-los novamente antes do faturamento!",
                   vbOKCancel + vbInformation + vbDefaultButton2, My.Application.Info.Title)
        End If
    End Sub

End Class
