' When the form is first shown, it closes itself if no orçamentos configuration exists for the
' current company and branch; otherwise it either runs Localizar or prepares the form for entry.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities


Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub frm_Orcamentos_Balcao_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações Orçamentos."
            ' DoEvents lets the status text repaint before the configuration count runs.
            Application.DoEvents()

            ' A count of zero or less means there is no configuration row for this company and
            ' branch.
            If Busca_Count("TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Configuração dos Orçamentos não Configurado para a Filial Atual!" & vbNewLine & "Verifique as Configurações [Menu / Faturamento / Orçamentos / Configurações].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Dispose()
                Exit Sub
            End If

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' A positive code runs Localizar and returns early, so the focus and tab
                    ' hiding below are skipped.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            If txt_Cliente.Enabled = True Then
                txt_Cliente.Focus()
            End If

            tab_Principal.Visible = False


        Catch ex As Exception
            ' The current method's name is appended to the error message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
