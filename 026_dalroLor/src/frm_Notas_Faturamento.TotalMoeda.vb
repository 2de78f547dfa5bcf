' Recomputes the total in foreign currency as the invoice total divided by the quote rate, shown
' with two decimals. A total or rate that is not positive shows 0,00.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub CalcularTotalMoeda()
        If Me.ed_vlTotalNf.Text > 0 Then
            If ToDecimal(Me.txt_VlCotacao.Text, 0) > 0 Then
                ' A total of 1000 at a rate of 5 gives 200,00, formatted under the current
                ' culture.
                Me.txtTotalMoeda.Text = Format(Me.ed_vlTotalNf.Text / ToDecimal(Me.txt_VlCotacao.Text, 0), "Standard")
            Else
                Me.txtTotalMoeda.Text = "0,00"
            End If
        Else
            Me.txtTotalMoeda.Text = "0,00"
        End If
    End Sub
End Class
