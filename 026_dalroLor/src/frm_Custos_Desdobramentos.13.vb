' Splits the cost shown on this form into one stored cost row per item of an apportionment model,
' and then reloads the item totals. Model items are read through one ADO recordset, and each item
' is written through a second recordset opened for editing. Both recordsets use the shared
' connection in ConexaoBd. The model code arrives through Variaveis.Codigo_Pesquisado. The calling
' form's name in frm_Chamou_Custo, together with Nr_Regime_Apuracao_Custo, decides which extra
' fields are copied from that caller's default form instance.
Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each row of SEL_CONTABIL_MODELO_RATEIO_ITENS with the searched model code, inserts a row
    ''' into TBL_CUSTOS_DESDOBRADOS. That row takes its vehicle, work, collaborator, item, cost
    ''' centre and account from the model item. Its value is ed_VlTotal multiplied by the item's
    ''' percentage. Both recordsets are closed in Finally whether or not an error occurs.
    ''' </summary>
    Public Sub Desdobrar_Modelo_Rateio()

        ' rc holds the model items being read, and Rst_New is reopened once per item to receive
        ' that item's new row.
        Dim rc As New ADODB.Recordset
        Dim Rst_New As New ADODB.Recordset

        Try

            Dim Sql As String = String.Empty

            rc.ActiveConnection = ConexaoBd.CnBanco
            ' CursorLocation 3 is the ADO client-side cursor, which gives rc an exact RecordCount
            ' for the emptiness check below.
            rc.CursorLocation = 3

            Rst_New.ActiveConnection = ConexaoBd.CnBanco
            Rst_New.CursorLocation = 3

            With rc
                If .State = 1 Then .Close()
            End With

            Sql = "SELECT * FROM DBO.SEL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO = " & Variaveis.Codigo_Pesquisado
            ' Abrir_RecordSet opens rc with the query, and receives the method and form names
            ' along with it.
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, Sql)
            Sql = String.Empty
            ' The searched code is cleared right after the query is opened, so the value the
            ' caller set is consumed by this single call.
            Variaveis.Codigo_Pesquisado = Nothing

            With rc
                If .RecordCount > 0 Then
                    While Not .EOF
                        With Rst_New
                            ' Rst_New is closed before each reopen because Open on an already open
                            ' ADO recordset raises an error.
                            If .State = 1 Then .Close()
                        End With
                        ' The rows this filter returns are never read; the query only gives an
                        ' updatable recordset on the target table to call AddNew on. Open with 2,
                        ' 2 requests a dynamic cursor with pessimistic locking.
                        Sql = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"
                        Rst_New.Open(Sql, , 2, 2)
                        Sql = String.Empty

                        With Rst_New
                            .AddNew()
                            .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                            .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                            .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                            .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                            ' CD_LANCAMENTO ties every generated row to the launch number shown on
                            ' this form.
                            .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                            .Fields("CD_VEICULO").Value = rc.Fields("CD_VEICULO").Value
                            .Fields("CD_OBRA").Value = rc.Fields("CD_OBRA").Value
                            ' The model's collaborator column is stored as the entity of the cost
                            ' row.
                            .Fields("CD_ENTIDADE").Value = rc.Fields("CD_COLABORADOR").Value

                            ' When the flag is False the row is dated with the server date
                            ' captured at login; otherwise it takes this form's emission date
                            ' text.
                            If X_Sugerir_Data_Lancamento_Desdobro_Igual_Lcto_Origem = False Then
                                .Fields("DT_LANCAMENTO").Value = Variaveis.Dt_Servidor_Login
                            Else
                                .Fields("DT_LANCAMENTO").Value = ed_DtEmissao.Text
                            End If
                            ' The competence is text holding only the month and year of the
                            ' emission date, in MM/yyyy form. CDate parses the text using the
                            ' current culture, so unparsable text throws and is reported by the
                            ' Catch.
                            .Fields("DT_COMPETENCIA").Value = Format(CDate(ed_DtEmissao.Text), "MM/yyyy")
                            .Fields("CD_ITEM").Value = rc.Fields("CD_ITEM").Value
                            ' Me.Tag supplies the origin code, and frm_Chamou_Custo records the
                            ' calling form's name, which also selects the extra fields below.
                            .Fields("CD_ORIGEM").Value = Me.Tag
                            .Fields("CD_CENTRO_CUSTO").Value = rc.Fields("CD_CENTRO_CUSTO").Value
                            .Fields("DS_NOME_FORMULARIO").Value = frm_Chamou_Custo
                            ' The total times the percentage is rounded to a whole number by CInt
                            ' before being divided by 100. For example, a total of 10.01 at 33.33
                            ' gives 333.6333, which rounds to 334 and is stored as 3.34. A total
                            ' of 1234.56 at 25 gives exactly 30864, stored as 308.64.
                            .Fields("VL_CUSTO").Value = (CInt(CDbl(ed_VlTotal.Text) * rc.Fields("NR_PERCENTUAL").Value) / 100)
                            .Fields("NR_PERCENTUAL").Value = rc.Fields("NR_PERCENTUAL").Value
                            ' A null or non-numeric management account is stored as DBNull,
                            ' because IsNumeric returns False for both.
                            If IsNumeric(rc.Fields("CD_CONTA_GERENCIAL").Value) = True Then
                                .Fields("CD_CONTA_GERENCIAL").Value = rc.Fields("CD_CONTA_GERENCIAL").Value
                            Else
                                .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                            End If
                            .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                            ' Regime 1 copies only the caller's item number, and regime 2 only the
                            ' financial date, account and installment fields. Regime 3 covers both
                            ' sets, plus the payable and receivable installment forms. Any other
                            ' regime value, or a caller name not listed, leaves these fields
                            ' unset.
                            Select Case Nr_Regime_Apuracao_Custo
                                Case 1
                                    Select Case frm_Chamou_Custo
                                        Case "frm_NotaFiscal_Entrada_Itens"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_NotaFiscal_Entrada_Itens.ed_Item.Text
                                        Case "frm_Ordem_Producao_Consumo"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Ordem_Producao_Consumo.ed_Item.Text
                                        Case "frm_Ordem_Servico_Produtos", "frm_Ordem_Servico_Produtos_Simplificado"
                                            ' Both service-order caller names read the item from
                                            ' the frm_Ordem_Servico_Produtos instance.
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Ordem_Servico_Produtos.ed_Item.Text
                                        Case "frm_Compras_Ordem_Compra_Itens"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Compras_Ordem_Compra_Itens.ed_Item.Text
                                    End Select
                                Case 2
                                    Select Case frm_Chamou_Custo
                                        Case "frm_Financeiro_Baixa_Titulos_Baixa"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_DtVencimento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text
                                            .Fields("NR_PARCELAS").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcelas.Text
                                            .Fields("NR_PARCELA").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text
                                            .Fields("CD_ITEM_PARCELA").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text
                                        Case "frm_Financeiro_Lancamentos_Diarios"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Lancamentos_Diarios.txt_DtLancamento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text
                                            ' Daily entries and transfers are treated as a single
                                            ' installment, so the count, number and item of the
                                            ' installment are fixed at 1.
                                            .Fields("NR_PARCELAS").Value = 1
                                            .Fields("NR_PARCELA").Value = 1
                                            .Fields("CD_ITEM_PARCELA").Value = 1
                                        Case "frm_Financeiro_Conta_Corrente_Transferencias"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Conta_Corrente_Transferencias.txt_DtLancamento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text
                                            .Fields("NR_PARCELAS").Value = 1
                                            .Fields("NR_PARCELA").Value = 1
                                            .Fields("CD_ITEM_PARCELA").Value = 1
                                    End Select
                                Case 3
                                    Select Case frm_Chamou_Custo
                                        Case "frm_NotaFiscal_Entrada_Itens"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_NotaFiscal_Entrada_Itens.ed_Item.Text
                                        Case "frm_Ordem_Producao_Consumo"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Ordem_Producao_Consumo.ed_Item.Text
                                        Case "frm_Ordem_Servico_Produtos", "frm_Ordem_Servico_Produtos_Simplificado"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Ordem_Servico_Produtos.ed_Item.Text
                                        Case "frm_Financeiro_Baixa_Titulos_Baixa"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_DtVencimento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text
                                            .Fields("NR_PARCELAS").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcelas.Text
                                            .Fields("NR_PARCELA").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text
                                            .Fields("CD_ITEM_PARCELA").Value = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text
                                        Case "frm_Financeiro_Lancamentos_Diarios"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Lancamentos_Diarios.txt_DtLancamento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text
                                            .Fields("NR_PARCELAS").Value = 1
                                            .Fields("NR_PARCELA").Value = 1
                                            .Fields("CD_ITEM_PARCELA").Value = 1
                                        Case "frm_Financeiro_Conta_Corrente_Transferencias"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Conta_Corrente_Transferencias.txt_DtLancamento.Text
                                            .Fields("CD_CONTA_CORRENTE").Value = My.Forms.frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text
                                            .Fields("NR_PARCELAS").Value = 1
                                            .Fields("NR_PARCELA").Value = 1
                                            .Fields("CD_ITEM_PARCELA").Value = 1
                                        ' For payable and receivable installments only the dates
                                        ' and installment number are copied. Account, installment
                                        ' count and installment item stay unset.
                                        Case "frm_Financeiro_Titulos_APagar_Parcelas"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Titulos_APagar_Parcelas.txt_DtVencimento.Text
                                            .Fields("NR_PARCELA").Value = My.Forms.frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.Text
                                        Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                                            .Fields("DT_EMISSAO").Value = ed_DtEmissao.Text
                                            .Fields("DT_VENCIMENTO").Value = My.Forms.frm_Financeiro_Titulos_AReceber_Parcelas.txt_DtVencimento.Text
                                            .Fields("NR_PARCELA").Value = My.Forms.frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.Text
                                        Case "frm_Compras_Ordem_Compra_Itens"
                                            .Fields("CD_ITEM_NF").Value = My.Forms.frm_Compras_Ordem_Compra_Itens.ed_Item.Text
                                    End Select
                            End Select

                            ' Each row is saved as soon as it is built, so rows written before a
                            ' later failure remain in the table.
                            .Update()
                        End With
                        rc.MoveNext()
                    End While
                    ' Totals are reloaded only when the model had at least one item. An empty
                    ' model writes nothing and leaves the totals as they were.
                    Call Carrega_Totais_Itens()
                End If
            End With

        Catch ex As Exception
            ' Any exception stops the loop, and the message is passed to Trata_Erros together with
            ' the method and form names.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' If an exception arrived between AddNew and Update, the pending row is cancelled
            ' first. EditMode 0 means no edit is pending. Cancelling lets the recordset be closed
            ' without carrying a half-filled row.
            If Rst_New.State = 1 AndAlso Rst_New.EditMode <> 0 Then Rst_New.CancelUpdate()
            ' Rst_New is released before rc; both are released on success and on error alike.
            Fechar_Recordset(Rst_New)
            Fechar_Recordset(rc)
        End Try

    End Sub


End Class
