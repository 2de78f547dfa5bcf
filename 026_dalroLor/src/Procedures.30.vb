' For each cost split recorded against an incoming invoice entry (origin 1), the code writes a
' matching split row for an accounts-payable payment (origin 10). Each new row gets the payment
' amount scaled by that split's percentage. It reads the source splits, re-reads the payment row
' by its ID on every pass, and appends the new row through a second, updatable recordset. All
' three ADODB recordsets share the module connection and are closed in the Finally block. Errors
' go to Trata_Erros and are not rethrown.
#Region "Imports"
Imports ADODB
#End Region

Partial Public Module Procedures

    ''' <summary>
    ''' Cod_Entrada selects the source splits, Cd_id_Baixa_CP selects the payment, and
    ''' Cod_Lancamento becomes the CD_LANCAMENTO of every row inserted.
    ''' </summary>
    Public Sub Gera_Desdobramento_Custo_Baixa_CP_de_Acordo_NF_Entrada(ByVal Cod_Lancamento As Integer, _
                                                                        ByVal Cd_id_Baixa_CP As Integer, _
                                                                        ByVal Cod_Entrada As Integer)
        Dim rsCusto_Desdobrado As New ADODB.Recordset
        Dim rsFinanceiro_Titulos_Pagar_Baixas As New ADODB.Recordset
        Dim rsBanco_Dados As New ADODB.Recordset
        Try
            Dim wsql As String = String.Empty

            With rsFinanceiro_Titulos_Pagar_Baixas
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is the ADO client-side cursor, which lets the RecordCount
                ' checks below return real counts.
                .CursorLocation = 3
            End With

            With rsCusto_Desdobrado
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            With rsBanco_Dados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

        With rsCusto_Desdobrado
            If .State = 1 Then
                .Close()
            End If
            ' Only splits created with origin 1 for this entry are copied; splits from other
            ' origins with the same number are ignored.
            wsql = "SELECT A.* " & _
                   "FROM DBO.TBL_CUSTOS_DESDOBRADOS A " & _
                   "WHERE A.CD_LANCAMENTO = " & Cod_Entrada & " AND A.CD_ORIGEM = 1 "
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, CAMINHO_PROCEDURES, 0, rsCusto_Desdobrado, wsql)
            wsql = String.Empty

            ' With no matching splits, nothing is inserted and the method returns quietly.
            If .RecordCount > 0 Then
                While .EOF = False

                        With rsFinanceiro_Titulos_Pagar_Baixas
                            If .State = 1 Then
                                .Close()
                            End If
                            ' The same payment query is reopened for every split; if the payment
                            ' ID matches no row, that split is skipped without an error.
                            wsql = "SELECT B.* " & _
                    "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS B " & _
                    "WHERE B.CD_ID = " & Cd_id_Baixa_CP & " "
                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, CAMINHO_PROCEDURES, 0, rsFinanceiro_Titulos_Pagar_Baixas, wsql)
                            wsql = String.Empty

                            If .RecordCount > 0 Then
                                With rsBanco_Dados
                                    If .State = 1 Then
                                        .Close()
                                    End If
                                    ' This query only serves as the target for AddNew below; the
                                    ' rows it returns are never read.
                                    wsql = "SELECT * " & _
                                           "FROM DBO.TBL_CUSTOS_DESDOBRADOS " & _
                                           "WHERE (CD_LANCAMENTO = 0)"

                                    ' Cursor type 2 and lock type 2 give a dynamic,
                                    ' pessimistically locked recordset that can accept the new
                                    ' row.
                                    .Open(wsql, , 2, 2)
                                    wsql = String.Empty
                                    .AddNew()
                                    .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    .Fields("CD_LANCAMENTO").Value = Cod_Lancamento
                                    .Fields("DT_LANCAMENTO").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("DT_PAGAMENTO").Value
                                    ' The competence is the payment date reduced to month and
                                    ' year, so a payment in March is stored as "03/" followed by
                                    ' its year.
                                    .Fields("DT_COMPETENCIA").Value = Format(CDate(rsFinanceiro_Titulos_Pagar_Baixas.Fields("DT_PAGAMENTO").Value), "MM/yyyy")
                                    .Fields("CD_ITEM").Value = rsCusto_Desdobrado.Fields("CD_ITEM").Value
                                    .Fields("CD_ORIGEM").Value = 10
                                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    .Fields("DS_NOME_FORMULARIO").Value = "frm_Financeiro_Baixa_Titulos_Baixa"
                                    ' Example: a payment of 1000 and a split of 25 percent give a
                                    ' cost of 250. Splits whose percentages add up to 100 spread
                                    ' the whole payment.
                                    .Fields("VL_CUSTO").Value = CDbl(rsFinanceiro_Titulos_Pagar_Baixas.Fields("VL_PAGAMENTO").Value) * CDbl(rsCusto_Desdobrado.Fields("NR_PERCENTUAL").Value) / 100
                                    .Fields("NR_PERCENTUAL").Value = rsCusto_Desdobrado.Fields("NR_PERCENTUAL").Value
                                    .Fields("CD_CENTRO_CUSTO").Value = rsCusto_Desdobrado.Fields("CD_CENTRO_CUSTO").Value
                                    ' A management account that is not numeric, including Null, is
                                    ' stored as DBNull.
                                    If IsNumeric(rsCusto_Desdobrado.Fields("CD_CONTA_GERENCIAL").Value) Then
                                        .Fields("CD_CONTA_GERENCIAL").Value = rsCusto_Desdobrado.Fields("CD_CONTA_GERENCIAL").Value
                                    Else
                                        .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                                    End If
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    .Fields("CD_CONTA_CORRENTE").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("CD_CONTA_CORRENTE").Value
                                    .Fields("NR_PARCELAS").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("NR_PARCELAS").Value
                                    .Fields("NR_PARCELA").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("NR_PARCELA").Value
                                    ' CD_ITEM_PARCELA takes the payment row's item, while CD_ITEM
                                    ' above keeps the split's own item.
                                    .Fields("CD_ITEM_PARCELA").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("CD_ITEM").Value
                                    .Fields("DT_EMISSAO").Value = rsCusto_Desdobrado.Fields("DT_EMISSAO").Value
                                    .Fields("DT_VENCIMENTO").Value = rsFinanceiro_Titulos_Pagar_Baixas.Fields("DT_VENCIMENTO").Value
                                    .Update()
                                End With

                            End If

                        End With

                        ' This advances the outer split recordset, because the inner With blocks
                        ' have already ended.
                        .MoveNext()
                End While
            End If

        End With

        Catch ex As Exception
            ' Rows inserted before the failure stay in the table, because the loop does not undo
            ' them.
            Call Trata_Erros(ex.Message & vbCrLf & _
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                         CAMINHO_PROCEDURES, Nothing)
        Finally
            ' A failure while the fields are being filled leaves a pending AddNew, so it is
            ' cancelled to discard the half-built row before closing.
            If rsBanco_Dados.State = 1 AndAlso rsBanco_Dados.EditMode <> EditModeEnum.adEditNone Then rsBanco_Dados.CancelUpdate()
            Fechar_Recordset(rsBanco_Dados)
            Fechar_Recordset(rsFinanceiro_Titulos_Pagar_Baixas)
            Fechar_Recordset(rsCusto_Desdobrado)
        End Try

    End Sub

End Module
