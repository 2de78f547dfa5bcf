Imports Mivorio.Empresarial.Utilitarios.Enums

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After the NF-e is sent, the agronomic prescriptions of the invoice's items go to the Siga
    ''' integration, when the branch has it configured. A failed integration is reported by
    ''' Funcoes.IntegrarReceituarioSiga and does not undo the invoice.
    ''' </summary>
    Private Async Function TransmitirIntegracoesApiSiga() As Task
        If Not IsNumeric(lbl_Cod.Text) Then Return
        If Not IsIntegrarSiga() Then Return

        Await IntegrarReceituarioSiga(EOrigemNotaFiscalIntegracaoReceituario.NotaFaturamento, CInt(lbl_Cod.Text))
    End Function

End Class
