' Builds a Crystal Reports selection formula from the cheque grid rows whose X_BAIXAR box is
' ticked, then prints the cheque mirror report for them. Each ticked row adds an equality on
' CD_LANCAMENTO, joined by OR, to the shared Ds_Formula_Relatorio, and the result is then limited
' to the current user's CD_USUARIO. frm_Chamou is set and the print settings form is shown before
' Centra_Relatorio is called, so the formula is complete by then.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

    Private Sub btn_Imprimir_Espelho_Selecionados_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Espelho_Selecionados.Click
        Try
            Dim V_XBAIXAR As Boolean = False
            Dim X As Int32 = 0
            If dgv_Cheques.RowCount <= 0 Then Exit Sub
            Ds_Formula_Relatorio = ""
            ' Commits a checkbox edit still in progress so that a box just clicked is read with
            ' its new value.
            dgv_Cheques.EndEdit()
            Ds_Cheques.Tables(0).GetChanges()
            For X = 0 To dgv_Cheques.RowCount - 1
                ' Cells that were never touched may hold DBNull, and those rows count as unticked.
                If Not IsDBNull(dgv_Cheques.Rows(X).Cells("X_BAIXAR").Value) Then
                    If dgv_Cheques.Rows(X).Cells("X_BAIXAR").Value = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                        Application.DoEvents()
                        If Ds_Formula_Relatorio = "" Then
                            Ds_Formula_Relatorio = "{TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR.CD_LANCAMENTO} = " & dgv_Cheques.Rows(X).Cells("CD_LANCAMENTO").Value
                        Else
                            ' Example: ticked rows with codes 5 and 9 give "...CD_LANCAMENTO} = 5
                            ' OR ...CD_LANCAMENTO} = 9".
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR.CD_LANCAMENTO} = " & dgv_Cheques.Rows(X).Cells("CD_LANCAMENTO").Value
                        End If
                    End If
                End If
            Next X
            ' An empty formula means no row was ticked, so nothing is printed.
            If Trim(Ds_Formula_Relatorio) = "" Then
                MsgBox("Nenhum Espelho Selecionado a Imprimir.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            dgv_Cheques.EndEdit()
            Ds_Cheques.Tables(0).GetChanges()
            For X = 0 To dgv_Cheques.RowCount - 1
                If Not IsDBNull(dgv_Cheques.Rows(X).Cells("X_BAIXAR").Value) Then
                    If dgv_Cheques.Rows(X).Cells("X_BAIXAR").Value = True Then
                        V_XBAIXAR = True
                    End If
                End If
            Next
            If V_XBAIXAR = True Then
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ' The parentheses make the user filter apply to every OR term, as in
                ' (CD_LANCAMENTO = 5 OR CD_LANCAMENTO = 9) AND CD_USUARIO = code. Without them,
                ' only the last term would be limited to the user.
                Ds_Formula_Relatorio = "(" & Ds_Formula_Relatorio & ") AND " & "{TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR.CD_USUARIO} = " & Codigo_Usuario
                Call Centra_Relatorio("rel_Cheque_Recebido_Espelho.lay", "CHEQUES RECEBIDOS.", "Relatório de Cheques Recebidos", Nothing, "", 0)
            Else
                MsgBox("Nenhum Registro a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
