' Holds the record-maintenance actions of the CME form: tidying the numeric fields for display,
' printing the listing report, entering edit mode, cancelling edits and deleting a record. Each
' action shows progress in the main form's status bar and passes exceptions to Trata_Erros with
' the current method's name. Relatorio, Cancelar and Excluir all use a numeric txt_Codigo to tell
' a stored record from an unsaved one. Excluir removes log rows before the main row inside a
' single transaction on CnBanco.
Imports ADODB

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text, including an empty box, is replaced with 0 first, so the CDbl
            ' conversions below cannot throw on these fields.
            If Not IsNumeric(txt_PrDiferimento.Text) Then txt_PrDiferimento.Text = 0

            If Not IsNumeric(txt_PrCSLLProduto.Text) Then txt_PrCSLLProduto.Text = 0

            If Not IsNumeric(txtPercentualFust.Text) Then txtPercentualFust.Text = 0
            If Not IsNumeric(txtPercentualFuntel.Text) Then txtPercentualFuntel.Text = 0

            If Not IsNumeric(txt_PrIRRFProduto.Text) Then txt_PrIRRFProduto.Text = 0

            If Not IsNumeric(txt_NrAliquota_Tributo_NF_Importacao.Text) Then txt_NrAliquota_Tributo_NF_Importacao.Text = 0
            If Not IsNumeric(txt_NrAliquota_Tributo_NF.Text) Then txt_NrAliquota_Tributo_NF.Text = 0


            ' These three fields get five decimal places, while Fust and Funtel below get two; for
            ' example, 0 becomes 0 followed by five decimal zeros.
            txt_PrDiferimento.Text = Format(CDbl(txt_PrDiferimento.Text), "#,######0.00000")

            txt_PrIRRFProduto.Text = Format(CDbl(txt_PrIRRFProduto.Text), "#,######0.00000")
            txt_PrCSLLProduto.Text = Format(CDbl(txt_PrCSLLProduto.Text), "#,######0.00000")

            txtPercentualFust.Text = Format(CDbl(txtPercentualFust.Text), "#,##0.00")
            txtPercentualFuntel.Text = Format(CDbl(txtPercentualFuntel.Text), "#,##0.00")

            ' The named "Standard" format is applied to the text as it stands, without the CDbl
            ' conversion used for the fields above.
            txt_NrAliquota_Tributo_NF_Importacao.Text = Format(txt_NrAliquota_Tributo_NF_Importacao.Text, "Standard")
            txt_NrAliquota_Tributo_NF.Text = Format(txt_NrAliquota_Tributo_NF.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' A non-numeric code marks an unsaved record, so Gravar(0) is tried first; if the code
            ' is still not numeric afterwards, no record exists and the report is skipped.
            If Not IsNumeric(txt_Codigo.Text) Then

                Gravar(0)
                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            Else

                ' Pending changes are offered for saving only when the user may alter records and
                ' the form is in edit mode, which is shown by the edit button being disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula keeps every row with a positive code.
            Ds_Formula_Relatorio = "{SEL_CME.CD_CME} > 0"

            Call Centra_Relatorio("rel_Natureza_Estoque.lay", "RELAÇÃO DE NATUREZADAS CADASTRADAS.", "Relatório de Naturezadas Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()

        Try

            ' A disabled edit button means editing is not available in the current state, so
            ' nothing changes.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' With a numeric code, the stored record is reloaded through Localizar, which discards
            ' the edits; otherwise the form is reset and the buttons return to state 1.
            If IsNumeric(txt_Codigo.Text) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Only a record with a numeric code exists in the database; for an unsaved entry, the
            ' user is only asked to confirm abandoning it.
            If IsNumeric(txt_Codigo.Text) Then

                If MsgBox("Confirma Exclusão da Natureza : " & txt_Natureza.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' Log rows are deleted before the main row. A failure in either statement rolls
                ' both back and rethrows the error to the outer handler. CLng makes sure only a
                ' number is concatenated into the SQL.
                CnBanco.BeginTrans()
                Try
                    CnBanco.Execute("DELETE FROM DBO.TBL_CME_LOG WHERE CD_CME = " & CLng(txt_Codigo.Text))
                    CnBanco.Execute("DELETE FROM DBO.TBL_CME WHERE CD_CME = " & CLng(txt_Codigo.Text))
                    CnBanco.CommitTrans()
                Catch
                    CnBanco.RollbackTrans()
                    Throw
                End Try

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Both paths end by resetting the form with Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
