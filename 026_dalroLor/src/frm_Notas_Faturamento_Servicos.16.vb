' Event handlers for this part of the service invoice form. Text boxes either show a focus hint,
' filter keystrokes, or call Formata_Campos when they lose focus. Two actions open detail forms
' through Centra_Detalhamento after setting the shared Variaveis.frm_Chamou. A nested class holds
' a pair of strings.
Imports adodb
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Threading.Thread
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub txt_TabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.GotFocus
        ComFocus(Me, Me.txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub

    Private Sub txtOutrasRetencoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutrasRetencoes.KeyPress
        ' The key's character code and the text of the focused control (ActiveControl, not sender)
        ' go to NumerosD, and the code it returns replaces the typed key.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    ''' <summary>
    ''' None of the Validating handlers set e.Cancel, so focus always moves on after Formata_Campos
    ''' runs.
    ''' </summary>
    Private Sub txtOutrasRetencoes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOutrasRetencoes.Validating
        Formata_Campos()
    End Sub
    Private Sub txt_VlCusto_Alimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCusto_Alimentacao.Validating
        Formata_Campos()
    End Sub
    Private Sub txt_VlTransporte_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTransporte.Validating
        Formata_Campos()
    End Sub
    Private Sub txt_VlSubContratado_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSubContratado.Validating
        Formata_Campos()
    End Sub
    Private Sub btnCustos_Click(sender As Object, e As EventArgs) Handles btnCustos.Click
        ' The costs form opens only when txt_Servico holds numeric text; otherwise the click does
        ' nothing.
        If IsNumeric(Me.txt_Servico.Text) = True Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Detalhamento(My.Forms.frm_Custos_Desdobramentos, 0)
        End If
    End Sub
    Private Sub txtValorAssistenciaMedica_Validating(sender As Object, e As CancelEventArgs) Handles txtValorAssistenciaMedica.Validating
        Formata_Campos()
    End Sub
    Private Sub txtValorMateriais_Validating(sender As Object, e As CancelEventArgs) Handles txtValorMateriais.Validating
        Formata_Campos()
    End Sub
    Private Sub ComissaoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComissaoToolStripMenuItem.Click
        ' frm_Chamou changes only when frm_Nome matches this string; otherwise it keeps its
        ' earlier value.
        If Variaveis.frm_Nome = "frm_Notas_Faturamento_NFSe" Then
            Variaveis.frm_Chamou = Variaveis.frm_Nome
        End If
        ' Any non-empty text is enough here, unlike the numeric check in btnCustos_Click.
        If Me.txt_Servico.Text <> "" Then
            'Vendedor.
            Centra_Detalhamento(New frm_Notas_Faturamento_Servicos_Comissao(), 0)
        End If
    End Sub

    ''' <summary>
    ''' Both fields start as Nothing until assigned.
    ''' </summary>
    Friend NotInheritable Class ParTexto
        Public Primeiro As String
        Public Segundo As String

        Public Sub New()
        End Sub
    End Class
End Class
