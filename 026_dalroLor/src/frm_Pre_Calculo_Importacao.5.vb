' Fills the import pre-calculation form from one database row, chosen by the code held in
' Codigo_Pesquisado. Localizar reads that code, queries the SEL_PRE_CALCULO_IMPORTACAO view
' through the form-level ADODB recordset TbPreCalculo, and copies each column into its text box or
' label. It also sets Cod_Item_Ordem_Compra and txt_DescCampo, which are shared with the rest of
' the form. A caller must set Codigo_Pesquisado before each call, because the routine sets it back
' to zero once the query is opened. The main form's status bar reports progress, and
' Controla_Botoes(4) runs once the fields have been filled.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Rotina de Localizar"

    ''' <summary>
    ''' Does nothing unless Codigo_Pesquisado is non-zero. Each column is copied only when it passes
    ''' a type check: IsNumeric for codes and amounts, IsDate for dates, and not DBNull for text. A
    ''' column that fails its check leaves its control untouched, so the control keeps whatever it
    ''' showed before this call instead of being cleared.
    ''' </summary>
    Private Sub Localizar()

        ' Any exception raised inside this block, including one from the query or a missing column
        ' name, is routed to Trata_Erros at the end.
        Try

            ' A zero code means no record was chosen, so the routine leaves before the status bar
            ' or recordset are touched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            Loading_Inicia(False)

            ' TbBusca is a second reference to the form's shared recordset TbPreCalculo, not a new
            ' object, so opening and reading through it acts on TbPreCalculo itself.
            Dim TbBusca As ADODB.Recordset = TbPreCalculo
            ' State 1 is adStateOpen. ADO refuses to Open a recordset that is already open, so a
            ' recordset left open by an earlier search is closed first.
            If TbBusca.State = 1 Then TbBusca.Close()
            Loading_Principal(True)

            ' The code is joined into the text as a number. For example, Codigo_Pesquisado = 15
            ' gives "SELECT * FROM DBO.SEL_PRE_CALCULO_IMPORTACAO WHERE (CD_PRE_CALCULO = 15)".
            Dim SqlBusca As String = "SELECT * FROM DBO.SEL_PRE_CALCULO_IMPORTACAO WHERE (CD_PRE_CALCULO = " & Codigo_Pesquisado & ")"
            TbBusca.Open(SqlBusca, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' Resetting the code right after the Open means a later call without a newly chosen
            ' code exits at the first check, even if this row turns out to be missing.
            Codigo_Pesquisado = 0
            SqlBusca = String.Empty
            ' A zero or negative count stops before any control is filled, so the form keeps its
            ' earlier contents. Loading_Fim runs on this path instead of the later
            ' Loading_Principal(False).
            If TbBusca.RecordCount <= 0 Then
                Loading_Fim(False)
                Exit Sub
            End If

            ' Only the current (first) row is read. The filter on CD_PRE_CALCULO is expected to
            ' return one row.
            If IsNumeric(TbBusca.fields("CD_PRE_CALCULO").value) Then
                txt_Codigo.Text = TbBusca.fields("CD_PRE_CALCULO").value
            End If

            ' The same record code is shown both in the editable box and in a label.
            If IsNumeric(TbBusca.fields("CD_PRE_CALCULO").value) Then
                lbl_Cod.Text = TbBusca.fields("CD_PRE_CALCULO").value
            End If

            If IsNumeric(TbBusca.fields("CD_FORNECEDOR").value) Then
                txt_Fornecedor.Text = TbBusca.fields("CD_FORNECEDOR").value
            End If

            If IsNumeric(TbBusca.fields("CD_FORMA_PAGAMENTO").value) Then
                txt_FrPagto.Text = TbBusca.fields("CD_FORMA_PAGAMENTO").value
            End If

            If IsNumeric(TbBusca.fields("CD_MATERIAL").value) Then
                txt_Produto.Text = TbBusca.fields("CD_MATERIAL").value
            End If

            If IsNumeric(TbBusca.fields("CD_ORDEM_COMPRA").value) Then
                ed_Ordem_Compra.Text = TbBusca.fields("CD_ORDEM_COMPRA").value
            End If

            If IsNumeric(TbBusca.fields("CD_ITEM_ORDEM_COMPRA").value) Then
                ' The order item code is stored in a form-level variable rather than a control, so
                ' other routines of the form read it from there.
                Cod_Item_Ordem_Compra = TbBusca.fields("CD_ITEM_ORDEM_COMPRA").value
            End If

            If IsNumeric(TbBusca.fields("CD_MOEDA").value) Then
                txt_Moeda.Text = TbBusca.fields("CD_MOEDA").value
            End If

            ' Amounts and rates are written as their default string conversion, so the text
            ' follows the current culture's number format, not any mask the box may use elsewhere.
            If IsNumeric(TbBusca.fields("VL_FRETE_INTERNACIONAL").value) Then
                txt_VlFrete_Internacional.Text = TbBusca.fields("VL_FRETE_INTERNACIONAL").value
            End If

            If IsNumeric(TbBusca.fields("VL_FRETE_NACIONAL").value) Then
                txt_VlFrete_Nacional.Text = TbBusca.fields("VL_FRETE_NACIONAL").value
            End If

            If IsNumeric(TbBusca.fields("VL_COTACAO").value) Then
                txt_VlCotacao.Text = TbBusca.fields("VL_COTACAO").value
            End If

            If IsNumeric(TbBusca.fields("NR_QUANTIDADE").value) Then
                txt_NrQuantidade.Text = TbBusca.fields("NR_QUANTIDADE").value
            End If

            If IsNumeric(TbBusca.fields("VL_UNITARIO").value) Then
                txt_VlUnitario.Text = TbBusca.fields("VL_UNITARIO").value
            End If

            If IsNumeric(TbBusca.fields("VL_TOTAL").value) Then
                txt_VlTotal.Text = TbBusca.fields("VL_TOTAL").value
            End If

            If IsNumeric(TbBusca.fields("VL_UNITARIO_MOEDA").value) Then
                txt_VlUnitario_Moeda.Text = TbBusca.fields("VL_UNITARIO_MOEDA").value
            End If

            If IsNumeric(TbBusca.fields("VL_TOTAL_MOEDA").value) Then
                txt_VlTotal_Moeda.Text = TbBusca.fields("VL_TOTAL_MOEDA").value
            End If

            ' Columns beginning with AL_ fill the Pr boxes, and the matching VL_ columns fill the
            ' Vl boxes beside them. This holds for II, IPI, PIS, COFINS, brokerage (corretagem)
            ' and ICMS.
            If IsNumeric(TbBusca.fields("AL_II").value) Then
                txt_PrII.Text = TbBusca.fields("AL_II").value
            End If

            If IsNumeric(TbBusca.fields("VL_II").value) Then
                txt_VlII.Text = TbBusca.fields("VL_II").value
            End If

            If IsNumeric(TbBusca.fields("AL_IPI").value) Then
                txt_PrIPI.Text = TbBusca.fields("AL_IPI").value
            End If

            If IsNumeric(TbBusca.fields("VL_IPI").value) Then
                txt_VlIPI.Text = TbBusca.fields("VL_IPI").value
            End If

            If IsNumeric(TbBusca.fields("VL_BASE_PIS_COFINS").value) Then
                txt_VlBase_Pis_Cofins.Text = TbBusca.fields("VL_BASE_PIS_COFINS").value
            End If

            If IsNumeric(TbBusca.fields("AL_PIS").value) Then
                txt_PrPis.Text = TbBusca.fields("AL_PIS").value
            End If

            If IsNumeric(TbBusca.fields("VL_PIS").value) Then
                txt_VlPis.Text = TbBusca.fields("VL_PIS").value
            End If

            If IsNumeric(TbBusca.fields("AL_COFINS").value) Then
                txt_PrCofins.Text = TbBusca.fields("AL_COFINS").value
            End If

            If IsNumeric(TbBusca.fields("VL_COFINS").value) Then
                txt_VlCofins.Text = TbBusca.fields("VL_COFINS").value
            End If

            If IsNumeric(TbBusca.fields("VL_DESPESAS_BANCARIAS").value) Then
                txt_VlDespesas_Bancarias.Text = TbBusca.fields("VL_DESPESAS_BANCARIAS").value
            End If

            If IsNumeric(TbBusca.fields("VL_SEGURO").value) Then
                txt_VlSeguro.Text = TbBusca.fields("VL_SEGURO").value
            End If

            If IsNumeric(TbBusca.fields("VL_OUTRAS").value) Then
                txt_VlOutras.Text = TbBusca.fields("VL_OUTRAS").value
            End If

            If IsNumeric(TbBusca.fields("VL_DESPESAS_LICENCAS_IMPORTACAO").value) Then
                txt_VlLicenca_Importacao.Text = TbBusca.fields("VL_DESPESAS_LICENCAS_IMPORTACAO").value
            End If

            If IsNumeric(TbBusca.fields("AL_CORRETAGEM").value) Then
                txt_PrCorretagem.Text = TbBusca.fields("AL_CORRETAGEM").value
            End If

            If IsNumeric(TbBusca.fields("VL_CORRETAGEM").value) Then
                txt_VlCorretagem.Text = TbBusca.fields("VL_CORRETAGEM").value
            End If

            If IsNumeric(TbBusca.fields("VL_LOCACAO").value) Then
                txt_VlLocacao.Text = TbBusca.fields("VL_LOCACAO").value
            End If

            If IsNumeric(TbBusca.fields("VL_DESPESAS_DPF").value) Then
                txt_Despesas_DPF.Text = TbBusca.fields("VL_DESPESAS_DPF").value
            End If

            If IsNumeric(TbBusca.fields("VL_DESPESAS_ALFANDEGA").value) Then
                txt_VlDespesas_Alfandega.Text = TbBusca.fields("VL_DESPESAS_ALFANDEGA").value
            End If

            If IsNumeric(TbBusca.fields("VL_AFRMM").value) Then
                txt_VlAFRMM.Text = TbBusca.fields("VL_AFRMM").value
            End If

            If IsNumeric(TbBusca.fields("VL_COMISSAO").value) Then
                txt_VlComissao.Text = TbBusca.fields("VL_COMISSAO").value
            End If

            If IsNumeric(TbBusca.fields("VL_ARMAZENAGEM").value) Then
                txt_VlArmazenagem.Text = TbBusca.fields("VL_ARMAZENAGEM").value
            End If

            If IsNumeric(TbBusca.fields("VL_THC").value) Then
                txt_VlTHC.Text = TbBusca.fields("VL_THC").value
            End If

            If IsNumeric(TbBusca.fields("VL_EXPED").value) Then
                txt_VlTaxa_Exped.Text = TbBusca.fields("VL_EXPED").value
            End If

            If IsNumeric(TbBusca.fields("VL_SISCOMEX").value) Then
                txt_VlTaxa_Siscomex.Text = TbBusca.fields("VL_SISCOMEX").value
            End If

            If IsNumeric(TbBusca.fields("VL_LIBERACAO").value) Then
                txt_VlLiberacao.Text = TbBusca.fields("VL_LIBERACAO").value
            End If

            If IsNumeric(TbBusca.fields("VL_TOTAL_SEM_ICMS").value) Then
                txt_VlTotal_Sem_ICMS.Text = TbBusca.fields("VL_TOTAL_SEM_ICMS").value
            End If

            If IsNumeric(TbBusca.fields("AL_ICMS").value) Then
                txt_PrICMS.Text = TbBusca.fields("AL_ICMS").value
            End If

            If IsNumeric(TbBusca.fields("VL_ICMS").value) Then
                txt_VlICMS.Text = TbBusca.fields("VL_ICMS").value
            End If

            If IsNumeric(TbBusca.fields("VL_TRANSFERENCIA_CREDITO_ICMS").value) Then
                txt_VlTransferencia_Credito_ICMS.Text = TbBusca.fields("VL_TRANSFERENCIA_CREDITO_ICMS").value
            End If

            If IsNumeric(TbBusca.fields("VL_CUSTO_UNITARIO").value) Then
                txt_VlCusto_Unitario.Text = TbBusca.fields("VL_CUSTO_UNITARIO").value
            End If

            If IsNumeric(TbBusca.fields("VL_CUSTO_UNITARIO_MOEDA").value) Then
                txt_VlCusto_Unitario_Moeda.Text = TbBusca.fields("VL_CUSTO_UNITARIO_MOEDA").value
            End If

            If IsNumeric(TbBusca.fields("VL_FRETE_INTERNO").value) Then
                txt_VlFrete_Interno.Text = TbBusca.fields("VL_FRETE_INTERNO").value
            End If

            If IsNumeric(TbBusca.fields("AL_ICMS_DEBITO").value) Then
                txt_PrICMS_Debito.Text = TbBusca.fields("AL_ICMS_DEBITO").value
            End If

            If IsNumeric(TbBusca.fields("VL_ICMS_DEBITO").value) Then
                txt_VlICMS_Debito.Text = TbBusca.fields("VL_ICMS_DEBITO").value
            End If

            If IsNumeric(TbBusca.fields("VL_CREDITO_TRANSFERENCIA").value) Then
                txt_VlCredito_Transferencia.Text = TbBusca.fields("VL_CREDITO_TRANSFERENCIA").value
            End If

            If IsNumeric(TbBusca.fields("VL_SERVICOS_TERCEIROS").value) Then
                txt_VlServicos_Terceiros.Text = TbBusca.fields("VL_SERVICOS_TERCEIROS").value
            End If

            ' Dates become text through the current culture's default date format, with a time
            ' part shown only when the value has one.
            If IsDate(TbBusca.fields("DT_EMBARQUE").value) Then
                txt_DtEmbarque.Text = TbBusca.fields("DT_EMBARQUE").value
            End If

            If IsDate(TbBusca.fields("DT_CHEGADA").value) Then
                txt_DtChegada.Text = TbBusca.fields("DT_CHEGADA").value
            End If

            If IsDate(TbBusca.fields("DT_LANCAMENTO").value) Then
                txt_DtLancamento.Text = TbBusca.fields("DT_LANCAMENTO").value
            End If

            ' The creation and update dates go to labels, not text boxes, so they are shown but
            ' cannot be edited.
            If IsDate(TbBusca.fields("DT_CADASTRO").value) Then
                lbl_DtCadastro.Text = TbBusca.fields("DT_CADASTRO").value
            End If

            If IsDate(TbBusca.fields("DT_ATUALIZACAO").value) Then
                lbl_DtAtualizacao.Text = TbBusca.fields("DT_ATUALIZACAO").value
            End If

            ' Text columns are checked only for DBNull. An empty string stored in the row still
            ' overwrites the box.
            If Not IsDBNull(TbBusca.fields("DS_PAIS_ORIGEM").value) Then
                txt_Pais_Origem.Text = TbBusca.fields("DS_PAIS_ORIGEM").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_PORTO_ORIGEM").value) Then
                txt_Porto_Origem.Text = TbBusca.fields("DS_PORTO_ORIGEM").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_ORIGEM_MERCADORIA").value) Then
                txt_Origem_Mercadoria.Text = TbBusca.fields("DS_ORIGEM_MERCADORIA").value
            End If

            If Not IsDBNull(TbBusca.fields("NR_FATURA").value) Then
                txt_NrFatura.Text = TbBusca.fields("NR_FATURA").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_OBS").value) Then
                txt_OBS.Text = TbBusca.fields("DS_OBS").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_PAIS_ORIGEM").value) Then
                txt_Pais_Origem.Text = TbBusca.fields("DS_PAIS_ORIGEM").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_ORIGEM_MERCADORIA").value) Then
                txt_Origem_Mercadoria.Text = TbBusca.fields("DS_ORIGEM_MERCADORIA").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_PORTO_ORIGEM").value) Then
                txt_Porto_Origem.Text = TbBusca.fields("DS_PORTO_ORIGEM").value
            End If

            If Not IsDBNull(TbBusca.fields("NR_FATURA").value) Then
                txt_NrFatura.Text = TbBusca.fields("NR_FATURA").value
            End If

            ' The second status message marks the change from the record's own columns to the
            ' descriptive columns that the view returns next to each code.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' The two login labels show the user who created the record and the user who last
            ' updated it.
            If Not IsDBNull(TbBusca.fields("DS_LOGIN").value) Then
                lbl_Usuario.Text = TbBusca.fields("DS_LOGIN").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_LOGINAT").value) Then
                lbl_UsuarioAt.Text = TbBusca.fields("DS_LOGINAT").value
            End If

            ' Each description label pairs with a code box filled above: supplier with
            ' txt_Fornecedor, payment form with txt_FrPagto, currency with txt_Moeda, and material
            ' with txt_Produto.
            If Not IsDBNull(TbBusca.fields("DS_FORNECEDOR").value) Then
                lbl_Fornecedor.Text = TbBusca.fields("DS_FORNECEDOR").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_FORMA_PAGAMENTO").value) Then
                lbl_FrPagto.Text = TbBusca.fields("DS_FORMA_PAGAMENTO").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_MOEDA").value) Then
                lbl_Moeda.Text = TbBusca.fields("DS_MOEDA").value
            End If

            If Not IsDBNull(TbBusca.fields("DS_MATERIAL").value) Then
                lbl_Produto.Text = TbBusca.fields("DS_MATERIAL").value
            End If

            ' The purchase order label takes the supplier description from the order, not a
            ' description of the order itself.
            If Not IsDBNull(TbBusca.fields("DS_FORNECEDOR_ORDEM_COMPRA").value) Then
                lbl_Ordem_Compra.Text = TbBusca.fields("DS_FORNECEDOR_ORDEM_COMPRA").value
            End If

            Loading_Principal(False)

            ' This clears only the local reference. TbPreCalculo still points to the same
            ' recordset, which stays open until the next search closes it at the State check.
            TbBusca = Nothing

            ' The focused control's text is saved in txt_DescCampo only when neither frm_Chamou
            ' nor frm_Nome is "CHAMOU_CADASTRO". VB's And evaluates both comparisons every time.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                ' The check guards against a form where no control currently has focus.
                If Not ActiveControl Is Nothing Then
                    txt_DescCampo = ActiveControl.Text
                End If
            End If
            ' Controla_Botoes is called with state 4 only after every field has been filled, so
            ' the buttons change only on a successful load.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error text has the exception message and the current method's name, taken by
            ' reflection, which is "Localizar" here. The form name is also passed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
