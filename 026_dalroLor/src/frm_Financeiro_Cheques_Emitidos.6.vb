' Handles the transfer current account field and the cheque print menus of the issued cheques
' form. The account code typed in is checked against transitory accounts in the database, and its
' description is shown in the label beside it. The copy print path first makes sure the record has
' a saved code, then filters the copy report to that entry.
Imports ADODB
Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a numeric code is looked up. Non-numeric text clears the label and the error mark
    ''' without cancelling, so focus can leave the field.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Transferencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Transferencia.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_Conta_Corrente_Transferencia.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente_Transferencia.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()
                Dim TbPesquisa As New Recordset
                Dim SQLAuxiliar As String
                With TbPesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount, which the not-found test
                    ' below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                SQLAuxiliar = "SELECT DS_CONTA_CORRENTE " &
                                "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE " &
                               "WHERE X_TRANSITORIA = 1 And CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Transferencia.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, SQLAuxiliar)
                SQLAuxiliar = String.Empty
                If TbPesquisa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a matching code is entered.
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente_Transferencia.Text = TbPesquisa.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbPesquisa.Close()
                TbPesquisa = Nothing
            Else
                lbl_Conta_Corrente_Transferencia.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Transferencia, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Transferencia_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Transferencia.Click
        ' frm_Nome is set before the search form opens.
        frm_Nome = Me.Name & "_Transferencia"
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    Private Sub mnu_Cheques_Click(sender As Object, e As EventArgs) Handles mnu_Cheques.Click
        Try
            ' The braces make SendKeys treat the looked-up key name as a special key, so this menu
            ' acts like pressing the print key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Copia_Cheques_Click(sender As Object, e As EventArgs) Handles mnu_Copia_Cheques.Click
        ' An unsaved record has no numeric code, so it is saved first. If saving still yields no
        ' code, the report is not opened.
        If IsNumeric(lbl_Cod.Text) = False Then
            Call Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
            ' Saving is offered only to users with alter permission, and only while btn_Editar is
            ' disabled.
            If btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If
        End If

        frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
        Application.DoEvents()

        Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
        ' Restricts the copy report to the entry whose code is in lbl_Cod.
        Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_EMITIDOS.CD_LANCAMENTO} = " & lbl_Cod.Text
        frm_Chamou = Me.Name & "_Copia"
        Call Centra_Relatorio("rel_Cheque_Copia.lay", "IMPRESSÃO DE CHEQUES - CÓPIA.", "Impressão de Cópia de Cheque", Nothing, "", 0)
    End Sub
End Class
