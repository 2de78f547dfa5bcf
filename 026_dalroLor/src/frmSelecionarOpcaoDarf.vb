' Dialog acting on one launch code given to its constructor, which builds a single
' IntegracaoTalroLix client from company, branch and user codes and a certificate; both action
' buttons pass the stored code to that client.
Imports Mivorio.Empresarial.IntegracaoTalroLix

Public Class frmSelecionarOpcaoDarf

    Private _integracaoApi As IntegracaoTalroLix

    Private _codigoLancamento As Integer

    Public Sub New(codigoLancamento As Integer)

        InitializeComponent()

        _integracaoApi = New IntegracaoTalroLix(
            Codigo_Empresa,
            Codigo_Filial,
            Codigo_Usuario,
            ObterCertificado())

        _codigoLancamento = codigoLancamento

    End Sub

    Private Sub btnImprimirDARF_Click(sender As Object, e As EventArgs) Handles btnImprimirDARF.Click

        _integracaoApi.ImprimirBoletoDarf(_codigoLancamento)

    End Sub

    Private Sub btnEntregarMercadoria_Click(sender As Object, e As EventArgs) Handles btnEntregarMercadoria.Click

        Dim dataEntregue = _integracaoApi.EntregarVenda(_codigoLancamento)

        ' A Nothing result shows no message; otherwise the returned date appears on its own line.
        If dataEntregue IsNot Nothing Then
            MsgBox(String.Format("Venda entregue na data:{0}{1}", vbNewLine, dataEntregue.Value), vbInformation, "TalroLix - Entrega da venda")
        End If

    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click

        Me.Close()

    End Sub

End Class
