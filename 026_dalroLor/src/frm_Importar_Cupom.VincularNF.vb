' Builds a return of store receipts on top of a note already open in frm_Outras_Notas. The flow is
' check, confirm, then write. Every marked receipt row in dgv_Cupom becomes a reference on the
' note. The marked lines of the current receipt are recorded as returned items and copied into the
' note's items. The note is then recalculated in a fixed order, its notes are optionally extended,
' and its MD5 is recorded last before the form closes.
Imports ADODB

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Links the marked receipts to the note open in frm_Outras_Notas: each marked receipt is
    ''' referenced by the note, and the items marked in the item grid (the current receipt's) are
    ''' returned on it with the quantity still to return, under the CME of the note's document type,
    ''' their lot in the additional information. The note's discount, totals and tax rules are then
    ''' recalculated and, when the document type asks for it, the receipts' numbers go into its notes.
    ''' </summary>
    Private Sub Vincular_NF()
        Try
            ' The target is whatever code frm_Outras_Notas holds in its lbl_Cod.
            If Not IsNumeric(frm_Outras_Notas.lbl_Cod.Text) Then
                MsgBox("Nenhuma Nota Fiscal Selecionada para Vincular os Cupons!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' A zero or non-numeric count in lbl_NrDocumentos stops here without a message.
            If CLng(Val(lbl_NrDocumentos.Text)) <= 0 Then Exit Sub
            If MsgBox("Confirma Vincular os Cupons Selecionados à Nota Fiscal?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim Cod_Nota As Long = CLng(frm_Outras_Notas.lbl_Cod.Text)
            ' May return no number; the item insert then writes NULL as the CME.
            Dim Cod_CME As Object = Busca_Valor_Parametros("SELECT CD_CME FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = ?", CLng(Val(frm_Outras_Notas.txt_TipoDoc.Text)))
            Dim Cupons As New List(Of String)

            Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Vinculando Cupons."
            Application.DoEvents()

            For Each Cupom As DataGridViewRow In dgv_Cupom.Rows
                ' A DBNull or unchecked X_GERAR skips the row.
                If IsDBNull(Cupom.Cells("X_GERAR").Value) OrElse Not CBool(If(Cupom.Cells("X_GERAR").Value, False)) Then Continue For
                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS (CD_NOTA, CD_PDV, CD_USUARIO, CD_USUARIOAT) VALUES (?, ?, ?, ?)",
                                  Cod_Nota, CLng(Cupom.Cells("CD_PDV").Value), CLng(Codigo_Usuario), CLng(Codigo_Usuario))
                ' Collects receipt numbers only for the note's remarks at the end.
                Cupons.Add(Convert.ToString(Cupom.Cells("NR_CUPOM_FISCAL").Value))
            Next

            ' Items are taken only when the current receipt row is itself marked; item marks are
            ' not read for any other receipt.
            If dgv_Cupom.CurrentRow IsNot Nothing AndAlso Not IsDBNull(dgv_Cupom.CurrentRow.Cells("X_GERAR").Value) AndAlso CBool(If(dgv_Cupom.CurrentRow.Cells("X_GERAR").Value, False)) Then
                Dim Cod_PDV As Long = CLng(dgv_Cupom.CurrentRow.Cells("CD_PDV").Value)
                For Each Item As DataGridViewRow In dgv_Cupom_Item.Rows
                    If IsDBNull(Item.Cells("X_IMPORTAR").Value) OrElse Not CBool(If(Item.Cells("X_IMPORTAR").Value, False)) Then Continue For

                    ' The quantity returned is the quantity still to return, not the quantity
                    ' sold: 2 left at 15.50 records a total of 31.
                    Dim Quantidade As Double = CDbl(Item.Cells("NR_QUANTIDADE_DEVOLVER").Value)
                    Dim Unitario As Double = CDbl(Item.Cells("VL_UNITARIO").Value)
                    Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS_ITENS (CD_NOTA, CD_PDV, CD_ID_ITEM_PDV, CD_ITEM_PDV, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, NR_QUANTIDADE_DEVOLVIDA, VL_UNITARIO, VL_TOTAL) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                      Cod_Nota, Cod_PDV, CLng(Item.Cells("CD_ID").Value), CLng(Item.Cells("CD_ITEM").Value), CLng(Item.Cells("CD_MATERIAL").Value), Convert.ToString(Item.Cells("DS_MATERIAL").Value),
                                      CDbl(Item.Cells("NR_QUANTIDADE").Value), Quantidade, Unitario, Quantidade * Unitario)

                    Dim Lote As Object = Busca_Valor_Parametros("SELECT CD_LOTE FROM DBO.TBL_PDV_ITENS WHERE CD_ID = ?", CLng(Item.Cells("CD_ID").Value))
                    ' The item number comes from Busca_MaxItem over this note's items and is
                    ' computed again for each line.
                    Dim Cod_Item As Long = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & Cod_Nota)
                    ' The material, lot and description come from the sale line via INSERT ...
                    ' SELECT. If no TBL_PDV_ITENS row has that CD_ID, nothing is inserted. The CME
                    ' is written into the SQL as a literal or NULL.
                    Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, CD_LOTE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                      "SELECT ?, ?, CD_MATERIAL, ?, ?, " & If(IsNumeric(Cod_CME), CLng(Cod_CME).ToString, "NULL") & ", CD_LOTE, ?, ?, ?, DS_MATERIAL, ?, GETDATE() FROM DBO.TBL_PDV_ITENS WHERE CD_ID = ?",
                                      Cod_Nota, Cod_Item, CLng(Codigo_Usuario), CLng(Codigo_Usuario), Quantidade, Unitario, Quantidade * Unitario,
                                      ObterInformacaoAdicionalLoteNfe(Convert.ToString(Lote)), CLng(Item.Cells("CD_ID").Value))
                    GravarMD5($"CD_NOTA = {Cod_Nota} AND CD_ITEM = {Cod_Item}", "TBL_NOTAS_EMITIDAS_ITENS", "")
                Next
            End If

            ' The order matters: the discount is spread over the items first, then
            ' SP_TOTAL_NOTAS_EMITIDAS totals the note, and the tax rules then run on those totals.
            AjustarDescontoRateio(Cod_Nota)
            CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & Cod_Nota)
            Verifica_Regra_Impostos(Me, Cod_Nota, 2)

            If ImportarObservacaoDocumentoDevolvido AndAlso Cupons.Count > 0 Then
                ' RemoverMD5 is applied to the stored remarks before the receipt list is appended,
                ' for example " Cupons Fiscais Devolvidos: 123, 456".
                Dim Observacao As String = RemoverMD5(Convert.ToString(Busca_Valor_Parametros("SELECT ISNULL(DS_OBS, '') FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = ?", Cod_Nota)))
                Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ? WHERE CD_NOTA = ?", Trim(Observacao & " Cupons Fiscais Devolvidos: " & String.Join(", ", Cupons)), Cod_Nota)
            End If
            ' Recorded after every change to the note, including the remarks update.
            GravarMD5($"CD_NOTA = {Cod_Nota}", "TBL_NOTAS_EMITIDAS", "")

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("CUPONS VINCULADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Closes only on success; on error the form stays open with the loading indicator
            ' ended.
            Close()
        Catch ex As Exception
            Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
