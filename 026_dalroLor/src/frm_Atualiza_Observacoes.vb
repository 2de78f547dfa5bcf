''' <summary>
''' Edits an observation text for a record owned by another open form and writes it to the database.
''' The shared frm_Nome string names the calling screen and chooses both the source of the initial
''' text in Shown and the table updated in cmd_Calcular_Click. Load clears frm_Chamou so Shown can
''' set it to frm_Nome, and FormClosed clears both shared names. Record keys are read from labels on
''' the calling forms, so those forms must still be open and loaded.
''' </summary>
Public Class frm_Atualiza_Observacoes

    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Clearing both shared names keeps a later form from acting on this one's caller.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Closes only when the exit key is pressed without Shift held.
            If e.KeyCode = Cd_Sair And e.Shift = vbFalse Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter moves focus to the next control through Enter_Tab, and Escape closes the form.
            Select Case Asc(e.KeyChar)
                Case Keys.Return
                    Call Enter_Tab(Me, e)
                Case Keys.Escape
                    Me.Close()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Emptying frm_Chamou here makes the check in Shown copy frm_Nome into it.
            frm_Chamou = ""
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' For "frm_Orcamentos_Balcao_Item" the text comes from MensagemMetrosCubicos rather
            ' than the item's own stored observation. Any unmatched name leaves the box empty.
            Select Case frm_Nome
                Case "frm_Orcamentos_Balcao"
                    txt_OBS.Text = frm_Orcamentos_Balcao.txt_OBS.Text

                Case "frm_Orcamentos_Balcao_Item"
                    txt_OBS.Text = frm_Orcamentos_Balcao.MensagemMetrosCubicos

                Case "frm_NotaFiscal_Entrada"
                    txt_OBS.Text = frm_NotaFiscal_Entrada.txt_OBS.Text

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Sends the exit key to this form so that closing goes through the same KeyDown path
            ' as pressing the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", vbEmpty)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub cmd_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click
        Try

            ' Text made up only of spaces counts as empty and aborts before any confirmation or
            ' write.
            If Trim(txt_OBS.Text) = "" Then
                MsgBox("A Observação deve ser Informada!", 48, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Atualizar Observações?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
            ' Lets the status bar repaint before the database calls block the UI thread.
            Application.DoEvents()

            Select Case frm_Nome

                Case "frm_Orcamentos_Balcao"
                    ' Each single quote is doubled so the text stays inside the SQL string
                    ' literal. For example, O'Brien is sent as O''Brien.
                    Call CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET DS_OBS = '" & txt_OBS.Text.Replace("'", "''") & "' WHERE CD_ORCAMENTO = " & frm_Orcamentos_Balcao.lbl_Cod.Text)

                    ' GravarMD5 runs after the update and is given the same WHERE condition, so it
                    ' applies to the row just changed.
                    Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", frm_Orcamentos_Balcao.lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                    frm_Orcamentos_Balcao.txt_OBS.Text = txt_OBS.Text

                Case "frm_Orcamentos_Balcao_Item"
                    Call CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS SET DS_OBS = '" & txt_OBS.Text.Replace("'", "''") & "' WHERE CD_ID = " & frm_Orcamentos_Balcao.lbl_ID.Text)

                    Call GravarMD5(String.Format("CD_ID = {0}", frm_Orcamentos_Balcao.lbl_ID.Text), "TBL_ORCAMENTOS_ITENS", "")

                    ' The item branch does not copy the text back to the calling form. Instead it
                    ' passes the budget code and item ID to Atualiza_Registro_D4.
                    Call Atualiza_Registro_D4(frm_Orcamentos_Balcao.lbl_Cod.Text, frm_Orcamentos_Balcao.lbl_ID.Text, "ORCAMENTO_ITEM", True, 1)

                Case "frm_NotaFiscal_Entrada"
                    ' This branch only updates the row. It makes no GravarMD5 call and does not
                    ' copy the text back.
                    Call CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET DS_OBS = '" & txt_OBS.Text.Replace("'", "''") & "' WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)

            End Select

            ' This message is also shown when frm_Nome matches none of the cases, in which case
            ' nothing was written. If an exception occurs, the status text stays at "Aguarde..."
            ' and the form stays open.
            MsgBox("OBSERVAÇÕES ATUALIZADAS COM SUCESSO!", 64, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
