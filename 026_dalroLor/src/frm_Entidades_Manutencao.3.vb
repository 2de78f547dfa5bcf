' Copies each grid row's X_ATUALIZAR checkbox into the current user's rows of
' TMP_ENTIDADES_MANUTENCAO, one UPDATE per row, then calls Update_Entidade unless X_Lista_Preco is
' True.
Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub Atualiza_Tabela_Temporaria(Optional X_Lista_Preco As Boolean = False)
        Try
            Dim Cmd_Atualiza As OleDb.OleDbCommandBuilder

            ' With an empty grid the method returns before touching the status bar or calling
            ' Update_Entidade.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If dgv_Pesquisa.IsCurrentCellDirty = True Or Ds_Pesquisa.HasChanges = True Then
                ' Commits a checkbox still being edited so its new value is the one read in the
                ' loop.
                dgv_Pesquisa.EndEdit()

                Cmd_Atualiza = New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Ds_Pesquisa.Tables(0).GetChanges()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."

            Application.DoEvents()

            For Contador As Integer = 0 To dgv_Pesquisa.RowCount - 1
                ' Selecting each row in turn and then clearing it shows progress, and DoEvents
                ' keeps the form repainting.
                dgv_Pesquisa.Rows(Contador).Selected = True

                Application.DoEvents()

                ' A checked cell writes 1 and anything else writes 0; CD_USUARIO limits the change
                ' to this user's rows.
                If dgv_Pesquisa.Rows(Contador).Cells("X_ATUALIZAR").Value = True Then
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_ENTIDADES_MANUTENCAO SET X_ATUALIZAR = 1 WHERE CD_ENTIDADE = " & CLng(dgv_Pesquisa.Rows(Contador).Cells("CD_ENTIDADE").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)

                Else
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_ENTIDADES_MANUTENCAO SET X_ATUALIZAR = 0 WHERE CD_ENTIDADE = " & CLng(dgv_Pesquisa.Rows(Contador).Cells("CD_ENTIDADE").Value) & " AND CD_USUARIO  = " & Codigo_Usuario)
                End If
                dgv_Pesquisa.Rows(Contador).Selected = False

                Application.DoEvents()
            Next

            If Not X_Lista_Preco Then
                Update_Entidade()
            End If

            dgv_Pesquisa.Focus()
        Catch Ex As Exception
            ' The failing method's name is added to the message sent to Trata_Erros.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
