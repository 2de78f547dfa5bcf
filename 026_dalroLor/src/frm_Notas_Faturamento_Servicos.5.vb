' Handles permission checks, cancel, delete and apportionment resets for a service line of an
' invoice entry, reading header state from Dados_Cabecalho and keys from ed_Lancamento, ed_Item
' and lbl_ID. IsPermitirAlterar runs the shared status checks and then the header-only checks, and
' IsPermitirValido turns the first reason found into a warning and a Boolean. Excluir deletes the
' line, zeroes the header apportionment values through Zerar_Valores_Rateio, steps Linha_Atual
' back, refreshes items, may reprocess IRRF, then reloads totals and resets the form for a new
' line.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.FormBase.Core.Interfaces

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum UcBase As Byte
        Novo = 1
    End Enum

    ''' <summary>
    ''' Header statuses are checked only when the shared checks find nothing, so the first reason
    ''' wins. For example, a cancelled NF-e whose entry is also Faturada reports "Cancelada".
    ''' </summary>
    Public Function IsPermitirAlterar() As Boolean

        Dim mensagemInvalido = ValidacoesPermitirComum()
        If String.IsNullOrWhiteSpace(mensagemInvalido) Then

            If Me.Dados_Cabecalho.Cod_Status = Faturamento.EStatusLancamento.Faturada Then

                mensagemInvalido = "Faturada"

            ElseIf Me.Dados_Cabecalho.Cod_Status = Faturamento.EStatusLancamento.Importada Then

                mensagemInvalido = "Importada"

            End If

        End If

        ' Returns True only when no reason was found. Otherwise the reason fills the {0}
        ' placeholder.
        Return IsPermitirValido("Não é possível Alterar uma Nota Fiscal '{0}'!", mensagemInvalido)

    End Function

    ''' <summary>
    ''' Returns an empty string when nothing blocks. Checks run in order: fictitious status
    ''' Inutilizada, then a cancelled NF-e, then either denial code.
    ''' </summary>
    Private Function ValidacoesPermitirComum() As String

        Dim mensagemInvalido As String = ""

        If Me.Dados_Cabecalho.Cod_Status_Ficticio = Faturamento.EStatusLancamento.Inutilizada Then

            mensagemInvalido = "Inutilizada"

        ElseIf Me.Dados_Cabecalho.Cod_Status_NFE = Faturamento.EStatusNfe.Cancelada Then

            mensagemInvalido = "Cancelada"

        ElseIf {Faturamento.EStatusNfe.Denegada301, Faturamento.EStatusNfe.Denegada302}.Contains(Me.Dados_Cabecalho.Cod_Status_NFE) Then

            mensagemInvalido = "Denegada"

        End If

        Return mensagemInvalido

    End Function

    ''' <summary>
    ''' An empty or whitespace complemento means allowed, with no message. Anything else is shown
    ''' and yields False.
    ''' </summary>
    Private Function IsPermitirValido(mensagem As String, complemento As String) As Boolean

        If Not String.IsNullOrWhiteSpace(complemento) Then

            Call Funcoes.MsgBoxExclamation(String.Format(mensagem, complemento))

        End If

        Return String.IsNullOrWhiteSpace(complemento)

    End Function

    Private Sub Cancelar()

        Try

            ' A numeric lbl_ID means a saved line is on screen, so it is reloaded by its item code
            ' instead of cleared.
            If IsNumeric(lbl_ID.Text) = True Then

                Variaveis.Codigo_Pesquisado = CLng(ed_Item.Text)

                Localizar()

            Else

                ' With no saved line, the controls are cleared and the buttons are set to
                ' new-entry mode.
                Call Procedures.Type_Cast(Me)

                Call Controla_Botoes(UcBase.Novo)

                Variaveis.txt_DescCampo = Nothing

            End If

        Catch Exc As Exception

            Call Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()

        Dim Resp As MsgBoxResult

        Try

            ' Exits before any prompt or status change when deletion is not currently enabled.
            If btn_Excluir.Enabled = False Then Return

            st_Status.Text = "Aguarde... Excluíndo Dados."

            ' Lets the status text repaint before the blocking prompt and database work.
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then

                Resp = MsgBox("Confirma Exclusão do Serviço de Saída : " & lbl_Servico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If Resp = MsgBoxResult.No Then Exit Sub

                Call Procedures.Loading_Inicia(False)

                ' The row is keyed by both entry and item. CLng on non-numeric text throws, and
                ' the Catch below reports it.
                Call Procedures.Deleta_Dados("TBL_NOTAS_FATURAMENTO_SERVICOS", "(CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND " & "(CD_ITEM = " & CLng(ed_Item.Text) & ")")

                ' False skips the confirmation, so freight, insurance, other values and discount
                ' are zeroed without asking.
                Call Zerar_Valores_Rateio(False)

                ' Moves the current-line pointer back one because a row was removed, before
                ' Atualiza_Item refreshes the items.
                Linha_Atual = Linha_Atual - 1

                Call Atualiza_Item()

                If Me.X_Reprocessar_IRRF_NF Then

                    ' IRRF withheld values are reset for every line of the entry before the whole
                    ' entry is recalculated.
                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_IRRF_RETIDO = 0, VL_IRRF_RETIDO_CALCULADO = 0 WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))

                    Call Procedures.Reprocessar_IRRF_Retido(ed_Lancamento.Text)

                End If

            Else

                Resp = MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If Resp = MsgBoxResult.No Then Exit Sub

            End If

            ' Both branches end here: the totals are recomputed, the form is reset for a new line,
            ' and payments are regenerated.
            Call Carrega_Totais_Itens()

            Call Novo(2)

            Call GerarPagamentoAutomaticamente()

            If txt_Servico.Enabled = True Then txt_Servico.Focus()

            Variaveis.txt_DescCampo = Nothing

            st_Status.Text = "Pronto."

        Catch Exc As Exception

            Call Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The result starts as True and becomes False only when the user declines. When Verifica_Frete
    ''' is False, or an exception is caught, nothing changes and True is returned.
    ''' </summary>
    Private Function Zerar_Valores_Rateio(X_Mensagem As Boolean) As Boolean

        Dim Resp As MsgBoxResult

        Zerar_Valores_Rateio = True

        Try

            If Verifica_Frete() = True Then

                If X_Mensagem = True Then

                    Resp = MsgBox("Os Valores de Frete, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & Chr(13) & "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                    If Resp = MsgBoxResult.No Then Zerar_Valores_Rateio = False

                End If

                If Zerar_Valores_Rateio = True Then

                    ConexaoBd.CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO SET VL_FRETE = 0, VL_SEGURO = 0, VL_OUTRAS = 0, VL_DESCONTO = 0 WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))

                    Call Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(ed_Lancamento.Text)), "TBL_NOTAS_FATURAMENTO", "")

                    Me.Dados_Cabecalho.Vl_Frete.Text = "0,00"

                    Me.Dados_Cabecalho.Vl_Outras.Text = "0,00"

                    Me.Dados_Cabecalho.Vl_Seguro.Text = "0,00"

                    Dados_Cabecalho.Vl_Desconto.Text = "0,00"

                    ' ADODB state 1 is open. The recordset is requeried only then, so it reflects
                    ' the zeroed header values.
                    If TbNotaFaturamentoServicos.State = 1 Then TbNotaFaturamentoServicos.Requery()

                End If

            End If

        Catch Exc As Exception

            Call Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Function

End Class
