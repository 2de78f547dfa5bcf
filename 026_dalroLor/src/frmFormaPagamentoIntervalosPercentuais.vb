Imports System.Reflection

''' <summary>
''' The percentage intervals of the payment method open in frm_Forma_Pagamento
''' (TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTERVALOS_PERCENTUAIS): from and to a number of days, the
''' percentage. An interval is added with its three values and the selected one removed.
''' </summary>
Public Class frmFormaPagamentoIntervalosPercentuais
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Adicionar As New ToolStripButton With {.Name = "btn_Adicionar", .Text = "Adicionar"}
    Friend WithEvents btn_Remover As New ToolStripButton With {.Name = "btn_Remover", .Text = "Remover"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_DiasInicial As New TextBox With {.Name = "txt_DiasInicial", .Width = 70}
    Friend WithEvents txt_DiasFinal As New TextBox With {.Name = "txt_DiasFinal", .Width = 70}
    Friend WithEvents txt_Percentual As New TextBox With {.Name = "txt_Percentual", .Width = 90}
    Friend WithEvents dgv_Intervalos As DataGridView

    Public Sub New()
        Me.Name = "frmFormaPagamentoIntervalosPercentuais"
        Me.Text = "Intervalos Percentuais da Forma de Pagamento"
        Me.ClientSize = New Size(620, 420)
        dgv_Intervalos = Grade(Me, "dgv_Intervalos")
        Dim Campos = Painel_Campos(Me, 100)
        Linha_Tela(Campos, "Dias (de / até)", txt_DiasInicial, txt_DiasFinal)
        Linha_Tela(Campos, "Percentual", txt_Percentual)
        Barra_Botoes(Me, btn_Adicionar, btn_Remover, New ToolStripSeparator, btn_Sair)
    End Sub

    Private ReadOnly Property Forma_Pagamento As Long
        Get
            Return CLng(Val(frm_Forma_Pagamento.lbl_Cod.Text))
        End Get
    End Property

    Private Sub Carregar() Handles Me.Shown
        Try
            dgv_Intervalos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_ID, NR_DIAS_INICIAL, NR_DIAS_FINAL, PR_PERCENTUAL FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTERVALOS_PERCENTUAIS " &
                                                                           "WHERE CD_FORMA_PAGAMENTO = ? ORDER BY NR_DIAS_INICIAL", Forma_Pagamento))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Click(sender As Object, e As EventArgs) Handles btn_Adicionar.Click
        Try
            If Not IsNumeric(txt_DiasInicial.Text) OrElse Not IsNumeric(txt_DiasFinal.Text) OrElse CLng(txt_DiasFinal.Text) < CLng(txt_DiasInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DiasFinal, "Intervalo de Dias Inválido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Not IsNumeric(txt_Percentual.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Percentual, "Percentual Inválido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DiasFinal, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Percentual, "", ErrorIconAlignment.MiddleLeft)
            Executar_Consulta("INSERT INTO DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTERVALOS_PERCENTUAIS (CD_FORMA_PAGAMENTO, NR_DIAS_INICIAL, NR_DIAS_FINAL, PR_PERCENTUAL, CD_USUARIO, DT_CADASTRO) " &
                              "VALUES (?, ?, ?, ?, ?, GETDATE())",
                              Forma_Pagamento, CLng(txt_DiasInicial.Text), CLng(txt_DiasFinal.Text), CDbl(txt_Percentual.Text), CLng(Codigo_Usuario))
            txt_DiasInicial.Text = "" : txt_DiasFinal.Text = "" : txt_Percentual.Text = ""
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Remover_Click(sender As Object, e As EventArgs) Handles btn_Remover.Click
        Try
            If dgv_Intervalos.CurrentRow Is Nothing Then Exit Sub
            If MsgBox("Confirma a Exclusão do Intervalo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Executar_Consulta("DELETE FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_INTERVALOS_PERCENTUAIS WHERE CD_ID = ?", CLng(dgv_Intervalos.CurrentRow.Cells("CD_ID").Value))
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
