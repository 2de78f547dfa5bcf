' Deletes the payment entries tied to the billing record whose code is in txt_Codigo. It builds a
' receivable payment service for that code, keeps it in the form's _lancamentoServico field and
' asks it to delete the payments. Any failure goes to Trata_Erros along with this method's name.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms
Imports System.Math
Imports System.Data
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub ExcluirPagamento()

        Try
            ' Convert.ToInt32 throws on a blank or non-numeric code, so that case lands in the
            ' Catch without reaching the service.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Faturamento, TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirPagamento()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
