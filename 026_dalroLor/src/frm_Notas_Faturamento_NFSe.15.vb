' Reloads the current invoice's stored totals, keyed by lbl_Cod, from TBL_NOTAS_FATURAMENTO into
' the form's fields and module variables, then calls Formata_Campos to format them. It also checks
' whether another entry already exists for the same client and document number. If one does and
' the user agrees, it stores that entry's code in Codigo_Pesquisado and calls Localizar. Both
' routines show progress in the main form's status bar and pass any exception, tagged with the
' method name, to Trata_Erros.
Imports ADODB

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one row of totals and copies each value either into a read-only field or into a module
    ''' variable (the discounts, pre-employment value and ICMS total) for use elsewhere on the form.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try
            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Call Loading_Inicia(False)    ' Inicializa a Variável Progress

            ' The recordset is shared at form level and may still be open from an earlier load,
            ' and ADO raises an error when opening a recordset that is already open.
            If TbNotaFaturamento_Total.State = 1 Then TbNotaFaturamento_Total.Close()
            ' ISNULL turns every missing total into 0, so each field below receives a number.
            ' lbl_Cod is concatenated without quotes, so it must hold a numeric code. Some columns
            ' are renamed (VL_PRODUTOS to VL_MATERIAIS, VL_IMPOSTO_RETIDO_SERVICOS to
            ' VL_RETENCOES), and the reads below must use these aliases.
            Sql = "SELECT ISNULL(NR_ITENS,0) AS NR_ITENS, ISNULL(VL_ICMS_TOTAL_NF,0) AS VL_ICMS_TOTAL_NF, ISNULL(VL_PRE_EMPREGO,0) AS VL_PRE_EMPREGO, ISNULL(VL_DESCONTO_ITENS,0) AS VL_DESCONTO_ITENS, ISNULL(VL_DESCONTO_SERVICOS,0) AS VL_DESCONTO_SERVICOS, ISNULL(VL_DESCONTO_PIS_COFINS,0) AS VL_DESCONTO_PIS_COFINS, ISNULL(VL_PRODUTOS,0) AS VL_MATERIAIS, ISNULL(VL_IMPOSTO_RETIDO_SERVICOS,0) AS VL_RETENCOES, ISNULL(VL_IMPOSTO_RETIDO_PRODUTOS,0) AS VL_RETENCOES_PRODUTOS, ISNULL(VL_SERVICOS,0) AS VL_SERVICOS, ISNULL(VL_BASE_ICMS,0) AS VL_BASE_ICMS, ISNULL(VL_BASE_ICMS_SUBST,0) AS VL_BASE_ICMS_SUBST, ISNULL(VL_ICMS,0) AS VL_ICMS, ISNULL(VL_IPI,0) AS VL_IPI, ISNULL(VL_ICMS_SUBST,0) AS VL_ICMS_SUBST, ISNULL(VL_TOTAL,0) AS VL_TOTAL, ISNULL(VL_MATERIAIS_CONTRATO,0) AS VL_MATERIAIS_CONTRATO, ISNULL(VL_BASE_IMPOSTO_SELETIVO,0) AS VL_BASE_IMPOSTO_SELETIVO, ISNULL(VL_IMPOSTO_SELETIVO,0) AS VL_IMPOSTO_SELETIVO, ISNULL(VL_BASE_CBS,0) AS VL_BASE_CBS, ISNULL(VL_IBS_MUNICIPAL,0) AS VL_IBS_MUNICIPAL, ISNULL(VL_IBS_ESTADUAL,0) AS VL_IBS_ESTADUAL, ISNULL(VL_CBS,0) AS VL_CBS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaFaturamento_Total, Sql)
            Sql = String.Empty

            With TbNotaFaturamento_Total
                .Requery()
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITENS").Value
                Vl_Desconto_Servicos = .Fields("VL_DESCONTO_SERVICOS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ed_VlTotalNF.Text = .Fields("VL_TOTAL").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
                ed_VlRetencoes.Text = .Fields("VL_RETENCOES").Value
                ed_VlRetencoes_Produtos.Text = .Fields("VL_RETENCOES_PRODUTOS").Value
                ' The total discount adds the item, service and PIS/COFINS discounts to the
                ' invoice-level discount typed in txt_VlDesconto, for example 10 + 5 + 2 + 3 = 20.
                ' An empty or non-numeric txt_VlDesconto makes CDbl throw, which ends in the Catch
                ' block.
                ed_VlTotal_Descontos.Text = CDbl(.Fields("VL_DESCONTO_ITENS").Value) + .Fields("VL_DESCONTO_SERVICOS").Value + CDbl(.Fields("VL_DESCONTO_PIS_COFINS").Value) + CDbl(txt_VlDesconto.Text)
                ed_VlTotal_Materiais_Contrato.Text = .Fields("VL_MATERIAIS_CONTRATO").Value

                Vl_Pre_Emprego = .Fields("VL_PRE_EMPREGO").Value
                Vl_ICMS_Total_NF = .Fields("VL_ICMS_TOTAL_NF").Value
                Dim vlr_Imposto_Seletivo = .Fields("VL_IMPOSTO_SELETIVO").Value
                Dim vlr_Ibs_Municipal = .Fields("VL_IBS_MUNICIPAL").Value
                Dim vlr_Ibs_Estadual = .Fields("VL_IBS_ESTADUAL").Value
                Dim vlr_Cbs = .Fields("VL_CBS").Value

                ed_ValorBaseImpostoSeletivo.Text = .Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                ed_ValorBaseIbsCbs.Text = .Fields("VL_BASE_CBS").Value
                ed_ValorImpostoSeletivo.Text = vlr_Imposto_Seletivo
                ed_ValorIbsMunicipal.Text = vlr_Ibs_Municipal
                ed_ValorIbsEstadual.Text = vlr_Ibs_Estadual
                ed_ValorCbs.Text = vlr_Cbs
            End With

            ' Runs after every field has been filled, so the raw database values are formatted in
            ' one pass.
            Call Formata_Campos()

            Call Loading_Fim(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches for any entry with the same client and document number, because the pair identifies
    ''' a document.
    ''' </summary>
    Private Sub Verif_Duplicidade()
        Dim TbDuplicidade As ADODB.Recordset
        Dim Sql As String

        Try

            ' The client code is concatenated into the SQL unquoted, so both inputs must be
            ' numeric before the query is built.
            If Not IsNumeric(txt_Cliente.Text) Or Not IsNumeric(ed_Documento.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            Application.DoEvents()

            TbDuplicidade = New ADODB.Recordset
            With TbDuplicidade
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_LANCAMENTO " & _
                      "FROM DBO.TBL_NOTAS_FATURAMENTO " & _
                      "WHERE (CD_FORNECEDOR = " & txt_Cliente.Text & ") And " & _
                            "(NR_DOCUMENTO = '" & ed_Documento.Text & "')"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDuplicidade, Sql)
                Sql = String.Empty

                ' RecordCount is a real count here because the cursor is client-side. Server-side
                ' cursors can report -1 instead.
                If .RecordCount > 0 Then
                    If MsgBox("REGISTRO DUPLICADO." & vbCr & "Deseja Visualizar o Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Application.DoEvents()

                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        ' Only the first matching entry is offered, even when several exist.
                        Codigo_Pesquisado = CLng(.Fields("CD_LANCAMENTO").Value)
                        Call Localizar()
                    End If
                Else
                    ' When no duplicate is found, the recordset is closed, the status is reset and
                    ' the routine returns early.
                    .Close() : TbDuplicidade = Nothing : frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                End If
                .Close()
            End With
            TbDuplicidade = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
