' Two button handlers on a pending-quote search form change the status of the quote selected in
' dgv_Pesquisa. Advancing shows the entity's note, may check the customer's open receivables and
' ask for credit authorization, then updates the status. It then records the authorizing user,
' calls Procedures.GravarMD5 for that quote and reloads the grid through Pesquisar. Reverting
' calls Procedures.Voltar_Situacao_Orcamento and reloads the grid the same way.
Imports ADODB

Imports System.Linq

Partial Public Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form


    Private Sub btn_Atualiza_Status_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Status.Click

        Try

            ' With an empty grid CurrentRow would be Nothing, so every later cell read depends on
            ' this guard.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim X_Mensagem As String

            X_Mensagem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ENTIDADES", "CD_ENTIDADE = " & dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value, "", "")

            ' Any non-blank DS_OBS note for the entity is shown before the status change goes
            ' ahead.
            If X_Mensagem <> "" Then MsgBox(X_Mensagem, MsgBoxStyle.Information, My.Application.Info.Title)

            ' And does not short-circuit, so both sides are always evaluated.
            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value) And X_Exibir_Pendecia_Financeira = True Then

                'Antes de exibir pendências, devemos verificar se o cliente tem crédito disponível para faturar

                If Funcoes.Get_Pendencias_Cliente(dgv_Pesquisa.CurrentRow.Cells("CD_FORMA_PAGAMENTO").Value, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value, "CD_CLIENTE = " & dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value & " And VL_SALDO > 0", True, True, dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value) = True Then

                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Variaveis.frm_Chamou = Me.Name
                        ' frm_Chamou is set before the authorization form opens; its outcome is
                        ' then read from Variaveis.X_Autorizou_Credito.
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        If Variaveis.X_Autorizou_Credito = False Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub

                    End If

                End If

            End If

            ' The position is saved now because rebinding the grid replaces CurrentRow.
            Dim X_Index As Long = dgv_Pesquisa.CurrentRow.Index
            Dim X_CD_ORCAMENTO As Long = dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value

            ' The user update, the GravarMD5 call and the reload run only when the status update
            ' returns True.
            If Procedures.AtualizarSituacaoOrcamento(Me.Name, dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value, dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value) = True Then

                'Atualiza o usuário que autorizou a transação.
                ConexaoBd.CnBanco.Execute("UPDATE TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU = " & Codigo_Usuario & " WHERE CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value)

                Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                ' All CurrentRow reads must come before this line, since clearing DataSource drops
                ' the current row.
                dgv_Pesquisa.DataSource = Nothing
                Call Pesquisar()

            Else
                Exit Sub
            End If

            Dim x_bindingsource As BindingSource = dgv_Pesquisa.DataSource

            ' Moves forward from the first row once per saved index: a saved index of 3 takes
            ' three MoveNext calls and lands on row 3.
            If dgv_Pesquisa.RowCount >= X_Index Then
                For i = 0 To X_Index - 1
                    x_bindingsource.MoveNext()
                Next
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

    Private Sub btn_Voltar_Status_Click(sender As Object, e As EventArgs) Handles btn_Voltar_Status.Click

        Try

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' The grid is reloaded only when the revert returns True.
            If Procedures.Voltar_Situacao_Orcamento(dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value, dgv_Pesquisa.CurrentRow.Cells("CD_STATUS_SITUACAO").Value, dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value, Me.Name) = True Then

                dgv_Pesquisa.DataSource = Nothing
                Call Pesquisar()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

End Class
