' When the form is shown, it reads the customer code from frm_Clientes.lbl_Cod and binds that
' customer's PEFIN occurrences to the grid. The form keeps no state of its own.
Imports System.Reflection

''' <summary>
''' The financial pending items (PEFIN occurrences sent to Serasa, SEL_FINANCEIRO_PEFIN_OCORRENCIAS)
''' of the customer open in frm_Clientes, newest first.
''' </summary>
Public Class frm_Consulta_Pendencias_Serasa
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Pendencias As DataGridView

    Public Sub New()
        Me.Name = "frm_Consulta_Pendencias_Serasa"
        Me.Text = "Consulta de Pendências Serasa (PEFIN)"
        Me.ClientSize = New Size(900, 420)
        dgv_Pendencias = Grade(Me, "dgv_Pendencias")
        Barra_Botoes(Me, btn_Sair)
    End Sub

    Private Sub frm_Consulta_Pendencias_Serasa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' A blank or non-numeric code on the customer screen leaves the grid empty without any
            ' message.
            If Not IsNumeric(frm_Clientes.lbl_Cod.Text) Then Exit Sub
            ' The query returns only these eight columns, for the one customer code passed as the
            ' single parameter.
            dgv_Pendencias.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_PEFIN, DT_OCORRENCIA, DS_NATUREZA, NR_CONTRATO, CD_LANCAMENTO_CR, DT_COMPROMISSO, DS_MOTIVO_BAIXA, DS_ERROS_RETORNO " &
                                                                           "FROM DBO.SEL_FINANCEIRO_PEFIN_OCORRENCIAS WHERE CD_ENTIDADE = ? ORDER BY DT_OCORRENCIA DESC",
                                                                           CLng(frm_Clientes.lbl_Cod.Text)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
