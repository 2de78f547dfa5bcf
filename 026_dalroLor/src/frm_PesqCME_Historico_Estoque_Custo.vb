Imports System.Reflection

''' <summary>
''' The history of the stock and cost settings of the nature of operation open in frm_CME: the rows of
''' TBL_CME_LOG of its code (the log frm_CME deletes with the nature), newest first.
''' </summary>
Public Class frm_PesqCME_Historico_Estoque_Custo
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Pesquisa As DataGridView

    Public Sub New()
        Me.Name = "frm_PesqCME_Historico_Estoque_Custo"
        Me.Text = "Histórico de Estoque e Custo da Natureza de Operação"
        Me.ClientSize = New Size(900, 450)
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        Barra_Botoes(Me, btn_Sair)
    End Sub

    Private Sub frm_PesqCME_Historico_Estoque_Custo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If Not IsNumeric(frm_CME.txt_Codigo.Text) Then Exit Sub
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_CME_LOG WHERE CD_CME = ? ORDER BY 1 DESC", CLng(frm_CME.txt_Codigo.Text)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
