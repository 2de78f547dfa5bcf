' Blocks edits to notes whose status forbids changes, reverts the form on cancel, and deletes a
' note together with its dependent rows. ValidacoesPermitirComum turns the launch and NF-e status
' fields into a situation word, and IsPermitirValido shows a message built from that word and
' returns whether it was blank. Excluir first checks the fiscal accounting period and asks for
' confirmation. It then reloads the record through Localizar to read its current status, removes
' child and linked rows before the header row in TBL_NOTAS_EMITIDAS, and resets the form with
' Novo(2).
Imports dalroLor.Classes
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Comuns.CalculoTributario
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Enums

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when no blocking situation was found; otherwise the user sees a message naming
    ''' the situation and the result is False.
    ''' </summary>
    Public Function IsPermitirInformarEstornarChegadaMercadoria() As Boolean
        Dim complemento As String = ValidacoesPermitirComum()
        Return IsPermitirValido("Não é possível Alterar uma Nota Fiscal '{0}'!", complemento)
    End Function

    Private Function ValidacoesPermitirComum() As String
        Dim situacao As String = ""
        ' The checks run in a fixed order, so Inutilizada wins over Cancelada and Cancelada wins
        ' over Denegada. For example, an NF-e status of Denegada302 on a launch that is not
        ' Inutilizada yields "Denegada".
        If _statusLancamentoFicticio = Faturamento.EStatusLancamento.Inutilizada Then
            situacao = "Inutilizada"
        ElseIf _statusNfe = Faturamento.EStatusNfe.Cancelada Then
            situacao = "Cancelada"
        ElseIf {Faturamento.EStatusNfe.Denegada301, Faturamento.EStatusNfe.Denegada302}.Contains(_statusNfe) Then
            situacao = "Denegada"
        End If
        Return situacao
    End Function

    Private Function IsPermitirValido(mensagem As String, complemento As String) As Boolean
        ' A complemento that is empty or only whitespace counts as valid and shows no message.
        If Not String.IsNullOrWhiteSpace(complemento) Then
            MsgBoxExclamation(String.Format(mensagem, complemento))
        End If
        Return String.IsNullOrWhiteSpace(complemento)
    End Function

    Private Sub Cancelar()
        Try
            ' A numeric code label means the record is already saved, so reloading it through
            ' Localizar discards unsaved edits. Otherwise the fields are cleared and the buttons
            ' are set to mode 1.
            If IsNumeric(lbl_Cod.Text) Then

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Localizar()
            Else
                Type_Cast(Me)

                Controla_Botoes(1)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' Leaves without doing anything while the delete button is disabled.
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' Lets the status bar repaint before the database work starts.
            Application.DoEvents()


            ' Nr_Metodo_Periodo_Contabil selects the date checked against the accounting period: 0
            ' uses the emission date, any other value uses the launch date. A True result from the
            ' check stops the deletion.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtEmissao.Text) Then
                    Exit Sub
                End If
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtLancamento.Text) Then
                    Exit Sub
                End If
            End If

            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Lançamento : " & txt_Codigo.Text & "?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                ' The record is reloaded so that _statusLancamento reflects the stored status
                ' before the status check below runs.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)

                Localizar()

                ' Finalized or partially finalized launches cannot be deleted unless
                ' CD_ORIGEM_DADOS is 2.
                If {Faturamento.EStatusLancamento.Finalizado, Faturamento.EStatusLancamento.FinalizadoParcial}.Contains(_statusLancamento) And (Not CD_ORIGEM_DADOS = 2) Then
                    MsgBox("ATENÇÃO! STATUS DO LANÇAMENTO NÃO PERMITE EXCLUSÃO!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' Child tables keyed by CD_NOTA are cleared first so that the header row in
                ' TBL_NOTAS_EMITIDAS is deleted last.
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_SERVICOS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS_ITENS", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_MENSAGENS", "CD_NOTA", lbl_Cod.Text)

                ' Runs only when the finalidade combo is at index 6 and the finalidade field also
                ' holds 6. The advance-payment rows are found through the transfer linked to this
                ' note, so they must be deleted before the transfer rows below, or the subquery
                ' would no longer match them.
                If cmbTipoNotaFinalidade.SelectedIndex = 6 Then
                    If CDbl(txt_Finalidade_NFe.Text) = 6 Then
                        If Busca_Count("TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS", $"CD_LCTO_TRANSFERENCIA = (SELECT CD_TRANSFERENCIA FROM TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE CD_NOTA = {lbl_Cod.Text})") > 0 Then
                            CnBanco.Execute($" DELETE FROM TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS  WHERE CD_LCTO_TRANSFERENCIA = (SELECT CD_TRANSFERENCIA FROM TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE CD_NOTA = {lbl_Cod.Text})")
                        End If
                    End If
                End If

                Deleta_RegTabela("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_NOTA", lbl_Cod.Text)

                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "CD_NOTA", lbl_Cod.Text)
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", "CD_NOTA", lbl_Cod.Text)

                ' This table is keyed by CD_LANCAMENTO rather than CD_NOTA, but it receives the
                ' same note code.
                Deleta_RegTabela("TBL_NOTAS_EMITIDAS_FORMAS_PAGAMENTO", "CD_LANCAMENTO", lbl_Cod.Text)

                ' When the note references a cereal movement, that movement's status is set back
                ' to 1 before the note that pointed to it is removed.
                Dim LancamentoCereal As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CEREAIS", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " + lbl_Cod.Text, "", "")
                If IsNumeric(LancamentoCereal) Then CnBanco.Execute($"UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET CD_STATUS = {1} WHERE CD_LANCAMENTO = {LancamentoCereal}")

                ' Attached library documents are matched by both the form name and the note code.
                Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" + Me.Name + "' AND CD_REFERENCIA = " + lbl_Cod.Text + ")")

                Deleta_Dados("TBL_NOTAS_EMITIDAS_MENSAGENS", "(CD_NOTA = " + lbl_Cod.Text + ")")

                Deleta_Dados("TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", "(CD_NOTA = " + lbl_Cod.Text + ")")
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ORIGEM = 7)")
                Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF", "(CD_LANCAMENTO_OUTRAS_NF = " & lbl_Cod.Text & ")")

                Deleta_Dados("TBL_VINCULO_DEVOLUCAO_ENTRADAS_REFERENCIADAS", "(CD_NOTA_SAIDA = " & lbl_Cod.Text & ")")

                Deleta_Dados("TBL_NOTAS_EMITIDAS", "(CD_NOTA = " + lbl_Cod.Text + ")")



            Else

                ' An unsaved record has nothing stored, so only confirmation is needed before the
                ' form is reset.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            ' Both paths end here. After the reset, the delivery address is shown again if an
            ' entity code remains in txt_Entidade.
            Novo(2)

            If txt_Entidade.Text <> "" Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, CInt(txt_Entidade.Text), False, Nothing)
            End If

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

End Class
