' Protects and copies the counter quote's records. Before an item is saved, it refuses a quote
' already tied to a fiscal coupon or already printed on the ECF. It can copy the quote's link and
' delivery fields onto a billing invoice. It can also duplicate a quote with its items inside one
' transaction. The copy runs in a fixed order: header insert, identity lookup, item insert, then
' the totals procedure. The items need the new code and the totals need the items, so that order
' matters. An exception at any step cancels the transaction before the error is reported.
Imports System.Reflection

Partial Public Class frm_Orcamentos_Balcao

    ''' <summary>
    ''' Saves the item typed, as Enter on the item's last fields does: a quote already linked to a
    ''' fiscal coupon (TBL_PDV.NR_CUPOM_FISCAL) is refused and reloaded, and on a PAF-ECF PDV a quote
    ''' already printed on the ECF is refused too.
    ''' </summary>
    Private Sub ValidarCupomFiscalOrcamento()
        Try
            Formata_Campos()
            ' Only a saved quote, with a numeric code in lbl_Cod, is checked against coupons and
            ' the ECF; an unsaved quote goes straight to Gravar_Itens.
            If IsNumeric(lbl_Cod.Text) Then
                Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT NR_CUPOM_FISCAL FROM DBO.TBL_PDV WHERE CD_DAV = ?", CLng(lbl_Cod.Text))
                ' A quote with no TBL_PDV row gives an empty string, and so does a null coupon
                ' number. Neither counts as linked; only a numeric coupon number blocks the save.
                Dim Cupom_Fiscal_Vinculado As String = If(Rs.EOF, "", Convert.ToString(Rs.Fields("NR_CUPOM_FISCAL").Value))
                Rs.Close()
                If IsNumeric(Cupom_Fiscal_Vinculado) Then
                    MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbCrLf & "Cupom Fiscal Nr.: " & Cupom_Fiscal_Vinculado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' The current code is handed to Localizar through Codigo_Pesquisado, so the
                    ' stored quote is shown again instead of the edit being saved.
                    Codigo_Pesquisado = lbl_Cod.Text
                    Localizar()
                    Exit Sub
                End If
                ' The ECF checks apply only on a PDV whose state profile meets the PAF-ECF
                ' requirements. Either check returning True ends here without writing the item.
                If X_PDV And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                    If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                    If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub
                End If
            End If
            ' The second argument is False here; the lot-spreading loop in ValidarEstoque calls
            ' Gravar_Itens with True.
            Gravar_Itens(0, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Brings to the sales invoice generated from the quote the quote's link and its delivery data
    ''' (carrier, freight, work, delivery address item).
    ''' </summary>
    Private Sub AtualizarCabecalhoNota(ByVal Cod_Orcamento As String, ByVal Cod_Lancamento_Nota As String)
        ' Both codes must be numeric, otherwise nothing is written; this also keeps the CLng
        ' conversions below from throwing.
        If Not IsNumeric(Cod_Orcamento) OrElse Not IsNumeric(Cod_Lancamento_Nota) Then Exit Sub

        ' The join is on the quote code passed in, not on a stored link. In one statement the
        ' invoice row gets the quote's code, carrier, freight, work and delivery address item.
        Executar_Consulta("UPDATE N SET N.CD_ORCAMENTO = O.CD_ORCAMENTO, N.CD_TRANSPORTADOR = O.CD_TRANSPORTADOR, N.CD_FRETE = O.CD_FRETE, N.CD_OBRA = O.CD_OBRA, " &
                          "N.NR_ITEM_ENDERECO_ENTREGA_NF = O.NR_ITEM_ENDERECO_ENTREGA_NF FROM DBO.TBL_NOTAS_FATURAMENTO AS N " &
                          "INNER JOIN DBO.TBL_ORCAMENTOS AS O ON O.CD_ORCAMENTO = ? WHERE N.CD_LANCAMENTO = ?", CLng(Cod_Orcamento), CLng(Cod_Lancamento_Nota))
        ' The invoice row's MD5 record is rewritten after the update, keyed by the same
        ' CD_LANCAMENTO.
        GravarMD5($"CD_LANCAMENTO = {CLng(Cod_Lancamento_Nota)}", "TBL_NOTAS_FATURAMENTO", "")
    End Sub

    ''' <summary>
    ''' Copies the quote on screen as a new open quote (status 1, current user and dates, origin 1)
    ''' with its items, as frm_Orcamentos copies its own, and loads the copy.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' A quote must be loaded, which here means lbl_Cod holds a number.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' If the transaction cannot start, nothing is written and nothing needs cancelling.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' DoEvents lets the status bar repaint before the inserts block the interface.
            Application.DoEvents()

            ' In the new header, status 1, origin 1, the logged user as creator and updater, and
            ' today's date for emission and delivery replace the source's values. Every other
            ' listed column is copied as it is. Codigo_Usuario fills both user parameters.
            Executar_Consulta("INSERT INTO DBO.TBL_ORCAMENTOS (CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_OBRA, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, " &
                              "CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, " &
                              "VL_DESCONTO, PR_DESCONTO, DS_ENTIDADE_DIGITADA, CD_ORIGEM_DADOS, CD_VENDEDOR_INDICADOR, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF) " &
                              "SELECT CD_EMPRESA, CD_FILIAL, 1, CD_OBRA, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, ?, ?, " &
                              "DS_OBS, GETDATE(), GETDATE(), CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, " &
                              "DS_ENTIDADE_DIGITADA, 1, CD_VENDEDOR_INDICADOR, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF FROM DBO.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = ?",
                              CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(lbl_Cod.Text))
            ' The identity must be read right after the header insert and before the items are
            ' copied, because the item rows need the new code as CD_ORCAMENTO.
            Dim Novo_Codigo As Long = Busca_Identity("TBL_ORCAMENTOS")
            GravarMD5("CD_ORCAMENTO = " & Novo_Codigo, "TBL_ORCAMENTOS", "")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            ' Items keep their CD_ITEM numbers, prices and taxes; only the quote code, users and
            ' dates are new. A source quote with no items inserts nothing, and the copy still
            ' completes.
            Executar_Consulta("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, CD_CME, DS_CME, " &
                              "CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, " &
                              "VL_DESCONTO, PR_DESCONTO, DS_OBS, X_PROMOCAO, CD_TABELA_PRECO, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, PR_REDUCAO, PR_REDUCAO_ST, PR_COMISSAO, " &
                              "CD_VENDEDOR, CD_ALMOXARIFADO, CD_OBRA, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) " &
                              "SELECT ?, CD_ITEM, CD_MATERIAL, ?, ?, DS_MATERIAL, DS_UNIDADE, CD_CME, DS_CME, CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, GETDATE(), GETDATE(), NR_QUANTIDADE, " &
                              "VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, X_PROMOCAO, CD_TABELA_PRECO, Al_ICMS_SUBST, " &
                              "AL_MARGEM_SUBST, AL_PIS, AL_COFINS, PR_REDUCAO, PR_REDUCAO_ST, PR_COMISSAO, CD_VENDEDOR, CD_ALMOXARIFADO, CD_OBRA, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS " &
                              "FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = ?",
                              Novo_Codigo, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(lbl_Cod.Text))

            ' The totals procedure runs after the items exist, so the new header's totals come
            ' from the copied lines.
            Executar_Consulta("EXEC DBO.SP_TOTAL_ORCAMENTOS ?", Novo_Codigo)

            ' If the commit fails, the method ends without the success message and without loading
            ' the copy.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Pointing Codigo_Pesquisado at the new code makes Localizar open the copy rather than
            ' the source.
            Codigo_Pesquisado = Novo_Codigo
            Call Localizar()
        Catch ex As Exception
            ' The cancel has its own Try, so a failing rollback does not replace the original
            ' error passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
