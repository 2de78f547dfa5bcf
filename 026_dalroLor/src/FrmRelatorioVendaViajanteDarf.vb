' Checks that both typed dates parse, then builds a record selection formula on DT_VENCIMENTO. It
' assigns that formula to the shared Ds_Formula_Relatorio just before calling Centra_Relatorio
' with the layout and titles. Errors go to Trata_Erros.
Imports System.Reflection

''' <summary>
''' Report of the DARFs of the traveller sales (TBL_NOTAS_FATURAMENTO_TALROLIX_DARF) due in a period,
''' through the program's report plumbing.
''' </summary>
Public Class FrmRelatorioVendaViajanteDarf
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Imprimir As New ToolStripButton With {.Name = "btn_Imprimir", .Text = "Imprimir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_DtInicial As New TextBox With {.Name = "txt_DtInicial", .Width = 90}
    Friend WithEvents txt_DtFinal As New TextBox With {.Name = "txt_DtFinal", .Width = 90}

    Public Sub New()
        Me.Name = "FrmRelatorioVendaViajanteDarf"
        Me.Text = "Relatório Venda Viajante - DARF"
        Me.ClientSize = New Size(420, 140)
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Vencimento Inicial", txt_DtInicial)
        Linha_Tela(Campos, "Vencimento Final", txt_DtFinal)
        Barra_Botoes(Me, btn_Imprimir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Both fields only need to parse as dates. A blank or invalid one stops here with a
            ' message.
            If Not IsDate(txt_DtInicial.Text) OrElse Not IsDate(txt_DtFinal.Text) Then
                MsgBox("Informe o Período!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim Inicio As Date = CDate(txt_DtInicial.Text)
            Dim Fim As Date = CDate(txt_DtFinal.Text)

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The doubled braces escape String.Format, giving a literal
            ' "{TBL_NOTAS_FATURAMENTO_TALROLIX_DARF.DT_VENCIMENTO}". Each Date(year,month,day)
            ' gets unpadded numbers, so month 3 becomes "3" and not "03", and the range includes
            ' both ends.
            Ds_Formula_Relatorio = String.Format("{{TBL_NOTAS_FATURAMENTO_TALROLIX_DARF.DT_VENCIMENTO}} in Date({0},{1},{2}) to Date({3},{4},{5})",
                                                 Inicio.Year, Inicio.Month, Inicio.Day, Fim.Year, Fim.Month, Fim.Day)
            ' The formula must already be in Ds_Formula_Relatorio when this call runs, which is
            ' why it is assigned on the line above.
            Centra_Relatorio("rel_Venda_Viajante_Darf.lay", "VENDA VIAJANTE - DARF.", "Relatório Venda Viajante - DARF", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
