' Lists in a grid the current company's launches that are dated within a typed period. The
' constructor builds the grid, a period row and a toolbar through the shared layout helpers.
' Pesquisar checks both dates, runs the parameterized query and binds its rows to the grid, and
' any error goes to Trata_Erros.
Imports System.Reflection

''' <summary>
''' Check of the integrated accounting launches (menu "Conferência Lançamentos AGCO"): the launches of
''' the period whose debits and credits differ, from SEL_CONTABIL_DIFERENCAS_LANCAMENTOS.
''' </summary>
Public Class frm_Diferencas_Contabeis
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_DtInicial As New TextBox With {.Name = "txt_DtInicial", .Width = 90}
    Friend WithEvents txt_DtFinal As New TextBox With {.Name = "txt_DtFinal", .Width = 90}
    Friend WithEvents dgv_Diferencas As DataGridView

    Public Sub New()
        Me.Name = "frm_Diferencas_Contabeis"
        Me.Text = "Conferência de Lançamentos Contábeis"
        Me.ClientSize = New Size(900, 500)
        dgv_Diferencas = Grade(Me, "dgv_Diferencas")
        Linha_Tela(Painel_Campos(Me, 40), "Período", txt_DtInicial, txt_DtFinal)
        Barra_Botoes(Me, btn_Pesquisar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Both dates must parse before the query runs. A blank or invalid date only shows a
            ' warning and leaves the grid as it was.
            If Not IsDate(txt_DtInicial.Text) OrElse Not IsDate(txt_DtFinal.Text) Then
                MsgBox("Informe o Período!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The values fill the "?" placeholders in order: company, start date, end date.
            ' BETWEEN includes both ends of the period.
            dgv_Diferencas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_CONTABIL_DIFERENCAS_LANCAMENTOS WHERE CD_EMPRESA = ? AND DT_LANCAMENTO BETWEEN ? AND ? ORDER BY DT_LANCAMENTO",
                                                                           CLng(Codigo_Empresa), CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text)))
        Catch ex As Exception
            ' The method name is appended so that the error report shows which action failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
