' Copies the item and service lines of several service orders into one target order whose code is
' Cod_Lanc_OS. Gera_Itens_OS reads each source order's item rows and reinserts each one as a copy
' under the target, numbering the copies in a running sequence. For each new item it calls
' InserirProdutoMateriaPrima to record the linked material. Gera_Servicos_OS does the same for
' service rows, either copying them row by row or, in the second grouping mode, summing matching
' rows across all source orders into single lines. Both methods share the CnBanco connection,
' Codigo_Usuario and the form's technician and grouping-entity text boxes, and each ends by
' calling GravarMD5 on the target order's rows.
Imports System.Reflection
Imports ADODB
Imports dalroLor.Funcoes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Ordem_de_Servico
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every item row of each source order into the target order Cod_Lanc_OS, one INSERT per
    ''' source row, keeping one item counter across all source orders.
    ''' </summary>
    Private Sub Gera_Itens_OS(ordensServicoAgrupamento As List(Of OrdemServicoAgrupamento),
                              Cod_Lanc_OS As String)


        ' The target code is spliced unquoted into several SQL statements, so nothing runs unless
        ' it is numeric.
        If IsNumeric(Cod_Lanc_OS) Then
            Dim rs_Itens_OS As Recordset = Nothing
            Try
                Dim SQL = ""

                ' A client-side cursor is used so that RecordCount gives the real number of rows
                ' when it is checked inside the loop.
                rs_Itens_OS = New Recordset With {
                    .ActiveConnection = CnBanco,
                    .CursorLocation = CursorLocationEnum.adUseClient
                }
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Orcamento."
                System.Windows.Forms.Application.DoEvents()

                ' Numbering runs on across all source orders. Starting at 1, two items from the
                ' first order and three from the second become items 1 to 5 in the target.
                Dim Item As Long = 1
                Dim CodigoTecnico = ""

                ' When the grouping-entity box holds a number, numbering starts from the value
                ' Busca_MaxItem returns for the target order's items instead of 1.
                If IsNumeric(txt_Entidade_Agrupamento.Text) Then
                    Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & Cod_Lanc_OS)

                End If

                For Each ordemServico In ordensServicoAgrupamento


                    ' rsOi is only a second reference to the single rs_Itens_OS object, which is
                    ' closed and reopened once for each source order.
                    Dim rsOi = rs_Itens_OS

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS " & Cod_Lanc_OS
                    System.Windows.Forms.Application.DoEvents()
                    ' State 1 is adStateOpen. The recordset still holds the previous order's rows
                    ' and must be closed before it can be opened again.
                    If rsOi.State = 1 Then rsOi.Close()

                    SQL = $"SELECT CD_TECNICO, CD_ID, CD_MATERIAL FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = {ordemServico.CodigoOrdem}"

                    ' Abrir_RecordSet receives rs_Itens_OS, the same object rsOi refers to, so the
                    ' loop below reads the rows opened here.
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs_Itens_OS, SQL)

                    SQL = String.Empty

                    If rsOi.RecordCount > 0 Then
                        Do While Not rsOi.EOF
                            ' A numeric technician code typed on the form overrides the technician
                            ' of every copied row. Otherwise each copy keeps its source row's
                            ' technician.
                            If IsNumeric(txt_Tecnico.Text) Then
                                CodigoTecnico = txt_Tecnico.Text
                            Else
                                CodigoTecnico = rsOi.Fields("CD_TECNICO").Value
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS"

                            System.Windows.Forms.Application.DoEvents()
                            Dim queryItens As New Text.StringBuilder
                            queryItens.AppendLine("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(    CD_ORDEM,    CD_ITEM,       CD_USUARIO,     CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL,    CD_TECNICO, DT_ENTREGA, DS_OBS, CD_MARCA, CD_MODELO, X_PROMOCAO, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, VL_DESCONTO_RATEADO, CD_TABELA_PRECO, CD_REQUISICAO, DS_MOTIVO_VL_UNITARIO, DS_IDENTIFICACAO_DOT, DS_IDENTIFICACAO_FOGO, DS_MATRICULA, X_CONSERTO_TIPO_SERVICO, X_REFORMA_TIPO_SERVICO, CD_OPERADOR_LIMPEZA, DT_LIMPEZA, HR_LIMPEZA, DS_OBS_LIMPEZA, CD_OPERADOR_INSPECAO_INICIAL, X_APROVADO_INSPECAO_INICIAL, X_REPROVADO_INSPECAO_INICIAL, X_REPROCESSO_INSPECAO_INICIAL, DS_LONAS_INSPECAO_INICIAL, DS_SULCO_INSPECAO_INICIAL, DS_LAUDO_INSPECAO_INICIAL, CD_OPERADOR_RASPAGEM, DT_RASPAGEM, HR_RASPAGEM, NR_RAIO_RASPAGEM, NR_LARGURA_RASPAGEM, NR_COMPRIMENTO_RASPAGEM, X_ANGULO_C_RASPAGEM, X_ANGULO_R_RASPAGEM, CD_OPERADOR_NDI, DT_NDI, HR_NDI, X_APROVADO_NDI, X_REPROVADO_NDI, DS_OBS_NDI, CD_OPERADOR_ESCAREACAO, DT_ESCAREACAO, HR_ESCAREACAO, X_BGW_ESCAREACAO, X_BSW_ESCAREACAO, X_BTW_ESCAREACAO, X_EXCESSO_ESCAREACAO, X_RET_CINTA_ESCAREACAO, CD_OPERADOR_CIMENTACAO, DT_CIMENTACAO, HR_CIMENTACAO, DS_OBS_CIMENTACAO, CD_OPERADOR_CONSERTO, DT_CONSERTO, HR_CONSERTO, NR_QUADRANTE_HUM_CONSERTO, NR_QUADRANTE_DOIS_CONSERTO, NR_QUADRANTE_TRES_CONSERTO, NR_QUADRANTE_QUATRO_CONSERTO, NR_MANCHAO_HUM_CONSERTO, NR_MANCHAO_DOIS_CONSERTO, NR_MANCHAO_TRES_CONSERTO, NR_MANCHAO_QUATRO_CONSERTO, DS_OBS_CONSERTO, X_VAZADO_CONSERTO, X_REFORCO_CONSERTO, CD_OPERADOR_ENCHIMENTO, DT_ENCHIMENTO, HR_ENCHIMENTO, DS_OBS_ENCHIMENTO, CD_OPERADOR_APLICACAO_BANDA, DT_APLICACAO_BANDA, HR_APLICACAO_BANDA, DS_OBS_APLICACAO_BANDA, CD_OPERADOR_ENVELOPAMENTO, DT_ENVELOPAMENTO, HR_ENVELOPAMENTO, DS_OBS_ENVELOPAMENTO, NR_PROT_ENVELOPAMENTO, NR_ENV_ENVELOPAMENTO, NR_AR_ENVELOPAMENTO, CD_OPERADOR_MONTAGEM, DT_MONTAGEM, HR_MONTAGEM, DS_OBS_MONTAGEM, CD_OPERADOR_VULCANIZACAO, DT_VULCANIZACAO, HR_VULCANIZACAO, DS_OBS_VULCANIZACAO, NR_BICO_VULCANIZACAO, NR_CICLO_VULCANIZACAO, CD_OPERADOR_INSPECAO_FINAL, DT_INSPECAO_FINAL, HR_INSPECAO_FINAL, X_OK_INSPECAO_FINAL, X_REPROCESSAR_INSPECAO_FINAL, X_RECUSADO_INSPECAO_FINAL, X_DPC_INSPECAO_FINAL, X_PRESSAO_INSPECAO_FINAL, X_TEMPERATURA_INSPECAO_FINAL, NR_TEMPO_VULCANIZACAO, DS_LAUDO_INSPECAO_FINAL, DS_OBS_INSPECAO_FINAL, HR_INICIAL_LIMPEZA, HR_INICIAL_RASPAGEM, HR_INICIAL_NDI, HR_INICIAL_ESCAREACAO, HR_INICIAL_CIMENTACAO, HR_INICIAL_CONSERTO, HR_INICIAL_ENCHIMENTO, HR_INICIAL_APLICACAO_BANDA, HR_INICIAL_ENVELOPAMENTO, HR_INICIAL_MONTAGEM, HR_INICIAL_VULCANIZACAO, HR_INICIAL_INSPECAO_FINAL, X_TENTATIVA_HUM_TIPO_SERVICO, X_TENTATIVA_DOIS_TIPO_SERVICO, X_TENTATIVA_TRES_TIPO_SERVICO, X_TENTATIVA_QUATRO_TIPO_SERVICO, X_TENTATIVA_CINCO_TIPO_SERVICO, CD_DESENHO_PREPARACAO_BANDA, CD_COXIM_PREPARACAO_BANDA, NR_LARGURA_COXIM_PREPARACAO_BANDA, NR_COMPRIMENTO_PREPARACAO_BANDA, NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA, NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA, HR_INICIAL_PREPARACAO_BANDA, HR_PREPARACAO_BANDA, DT_PREPARACAO_BANDA, CD_OPERADOR_PREPARACAO_BANDA, DS_OBS_PREPARACAO_BANDA, NR_FICHA_OS, NR_SITTRIBUTARIA_ECF,     CD_ALMOXARIFADO, CD_LOTE)")

                            ' INSERT ... SELECT copies all other columns straight from the one
                            ' source row matched by CD_ID. Only the order, item number, both user
                            ' columns and the technician are replaced.
                            queryItens.AppendLine($"SELECT                                 {Cod_Lanc_OS}, {Item}, {Codigo_Usuario}, {Codigo_Usuario}, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, {CodigoTecnico}, DT_ENTREGA, DS_OBS, CD_MARCA, CD_MODELO, X_PROMOCAO, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, VL_DESCONTO_RATEADO, CD_TABELA_PRECO, CD_REQUISICAO, DS_MOTIVO_VL_UNITARIO, DS_IDENTIFICACAO_DOT, DS_IDENTIFICACAO_FOGO, DS_MATRICULA, X_CONSERTO_TIPO_SERVICO, X_REFORMA_TIPO_SERVICO, CD_OPERADOR_LIMPEZA, DT_LIMPEZA, HR_LIMPEZA, DS_OBS_LIMPEZA, CD_OPERADOR_INSPECAO_INICIAL, X_APROVADO_INSPECAO_INICIAL, X_REPROVADO_INSPECAO_INICIAL, X_REPROCESSO_INSPECAO_INICIAL, DS_LONAS_INSPECAO_INICIAL, DS_SULCO_INSPECAO_INICIAL, DS_LAUDO_INSPECAO_INICIAL, CD_OPERADOR_RASPAGEM, DT_RASPAGEM, HR_RASPAGEM, NR_RAIO_RASPAGEM, NR_LARGURA_RASPAGEM, NR_COMPRIMENTO_RASPAGEM, X_ANGULO_C_RASPAGEM, X_ANGULO_R_RASPAGEM, CD_OPERADOR_NDI, DT_NDI, HR_NDI, X_APROVADO_NDI, X_REPROVADO_NDI, DS_OBS_NDI, CD_OPERADOR_ESCAREACAO, DT_ESCAREACAO, HR_ESCAREACAO, X_BGW_ESCAREACAO, X_BSW_ESCAREACAO, X_BTW_ESCAREACAO, X_EXCESSO_ESCAREACAO, X_RET_CINTA_ESCAREACAO, CD_OPERADOR_CIMENTACAO, DT_CIMENTACAO, HR_CIMENTACAO, DS_OBS_CIMENTACAO, CD_OPERADOR_CONSERTO, DT_CONSERTO, HR_CONSERTO, NR_QUADRANTE_HUM_CONSERTO, NR_QUADRANTE_DOIS_CONSERTO, NR_QUADRANTE_TRES_CONSERTO, NR_QUADRANTE_QUATRO_CONSERTO, NR_MANCHAO_HUM_CONSERTO, NR_MANCHAO_DOIS_CONSERTO, NR_MANCHAO_TRES_CONSERTO, NR_MANCHAO_QUATRO_CONSERTO, DS_OBS_CONSERTO, X_VAZADO_CONSERTO, X_REFORCO_CONSERTO, CD_OPERADOR_ENCHIMENTO, DT_ENCHIMENTO, HR_ENCHIMENTO, DS_OBS_ENCHIMENTO, CD_OPERADOR_APLICACAO_BANDA, DT_APLICACAO_BANDA, HR_APLICACAO_BANDA, DS_OBS_APLICACAO_BANDA, CD_OPERADOR_ENVELOPAMENTO, DT_ENVELOPAMENTO, HR_ENVELOPAMENTO, DS_OBS_ENVELOPAMENTO, NR_PROT_ENVELOPAMENTO, NR_ENV_ENVELOPAMENTO, NR_AR_ENVELOPAMENTO, CD_OPERADOR_MONTAGEM, DT_MONTAGEM, HR_MONTAGEM, DS_OBS_MONTAGEM, CD_OPERADOR_VULCANIZACAO, DT_VULCANIZACAO, HR_VULCANIZACAO, DS_OBS_VULCANIZACAO, NR_BICO_VULCANIZACAO, NR_CICLO_VULCANIZACAO, CD_OPERADOR_INSPECAO_FINAL, DT_INSPECAO_FINAL, HR_INSPECAO_FINAL, X_OK_INSPECAO_FINAL, X_REPROCESSAR_INSPECAO_FINAL, X_RECUSADO_INSPECAO_FINAL, X_DPC_INSPECAO_FINAL, X_PRESSAO_INSPECAO_FINAL, X_TEMPERATURA_INSPECAO_FINAL, NR_TEMPO_VULCANIZACAO, DS_LAUDO_INSPECAO_FINAL, DS_OBS_INSPECAO_FINAL, HR_INICIAL_LIMPEZA, HR_INICIAL_RASPAGEM, HR_INICIAL_NDI, HR_INICIAL_ESCAREACAO, HR_INICIAL_CIMENTACAO, HR_INICIAL_CONSERTO, HR_INICIAL_ENCHIMENTO, HR_INICIAL_APLICACAO_BANDA, HR_INICIAL_ENVELOPAMENTO, HR_INICIAL_MONTAGEM, HR_INICIAL_VULCANIZACAO, HR_INICIAL_INSPECAO_FINAL, X_TENTATIVA_HUM_TIPO_SERVICO, X_TENTATIVA_DOIS_TIPO_SERVICO, X_TENTATIVA_TRES_TIPO_SERVICO, X_TENTATIVA_QUATRO_TIPO_SERVICO, X_TENTATIVA_CINCO_TIPO_SERVICO, CD_DESENHO_PREPARACAO_BANDA, CD_COXIM_PREPARACAO_BANDA, NR_LARGURA_COXIM_PREPARACAO_BANDA, NR_COMPRIMENTO_PREPARACAO_BANDA, NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA, NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA, HR_INICIAL_PREPARACAO_BANDA, HR_PREPARACAO_BANDA, DT_PREPARACAO_BANDA, CD_OPERADOR_PREPARACAO_BANDA, DS_OBS_PREPARACAO_BANDA, NR_FICHA_OS, NR_SITTRIBUTARIA_ECF, CD_ALMOXARIFADO, CD_LOTE FROM TBL_ORDEM_SERVICO_ITENS WITH (NOLOCK) WHERE CD_ID = {rsOi.Fields("CD_ID").Value}")
                            CnBanco.Execute(queryItens.ToString())

                            ' Passes the new target order and item number together with the source
                            ' row's material and the source order code.
                            InserirProdutoMateriaPrima(Cod_Lanc_OS, Item, rsOi.Fields("CD_MATERIAL").Value, ordemServico.CodigoOrdem)

                            Item = Item + 1

                            rsOi.MoveNext()

                        Loop
                    End If

                    ' This clears only the alias. rs_Itens_OS still holds the object for the next
                    ' source order and for the Finally block.
                    rsOi = Nothing
                Next


                ' Runs once, after all source orders are copied, and is limited to the target
                ' order's item rows.
                GravarMD5("CD_ORDEM = " & Cod_Lanc_OS, "TBL_ORDEM_SERVICO_ITENS")

            Catch Ex As Exception
                ' An error stops the copy at the failing row. No transaction is opened in this
                ' method, so rows inserted before the error are kept.
                Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " _
                            & MethodBase.GetCurrentMethod.Name, Me.Name)

            Finally
                ' The shared recordset is closed whether the copy succeeds or fails.
                Fechar_Recordset(rs_Itens_OS)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Hands the new item to the grouped-billing object. Callers pass a Long item counter, which is
    ''' narrowed to Integer here.
    ''' </summary>
    Private Sub InserirProdutoMateriaPrima(codigoLancamento As String, codigoItem As Integer, codigoMaterialVinculado As Integer, codigoLancamentoOriginal As Integer)
        _faturamentoAgrupado.IncluirMateriaPrimaOrdemServicoAgrupado(codigoLancamento, codigoItem, codigoMaterialVinculado, codigoLancamentoOriginal)
    End Sub


    ''' <summary>
    ''' Copies service rows into the target order. The grouping method combo decides whether each
    ''' source row is copied or identical services are merged across all orders.
    ''' </summary>
    Private Sub Gera_Servicos_OS(ordensServicoAgrupamento As List(Of OrdemServicoAgrupamento),
                                 Cod_Lanc_OS As String)
        If IsNumeric(Cod_Lanc_OS) Then
            Dim rs_Itens_OS As Recordset = Nothing
            Try
                Dim SQL = ""

                rs_Itens_OS = New Recordset With {
                    .ActiveConnection = CnBanco,
                    .CursorLocation = CursorLocationEnum.adUseClient
                }

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Servicos Orcamento."
                System.Windows.Forms.Application.DoEvents()

                Dim Item As Long = 1
                Dim CodigoTecnico = ""

                If IsNumeric(txt_Entidade_Agrupamento.Text) Then
                    Item = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cod_Lanc_OS)

                End If

                ' In mode 1 this loop runs only once, because the grouped query already covers
                ' every order in the list.
                For Each ordemServicoAgrupamento In ordensServicoAgrupamento
                    Dim rs = rs_Itens_OS
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS " & Cod_Lanc_OS

                    System.Windows.Forms.Application.DoEvents()

                    ' The recordset is reused for each pass, so it is closed first if the previous
                    ' pass left it open (State 1).
                    If rs.State = 1 Then rs.Close()
                    ' Index 0 reads the current order's rows one by one. Index 1 builds a single
                    ' grouped query over all orders.
                    Select Case cmb_Metodo_Agrupamento.SelectedIndex
                        Case 0
                            SQL = $"SELECT CD_TECNICO, CD_ID FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = {ordemServicoAgrupamento.CodigoOrdem}"

                        Case 1
                            Dim codigos = ""

                            ' Walks the whole list, not only the current order, to build the IN
                            ' list.
                            For Each ordem In ordensServicoAgrupamento
                                codigos = codigos & ordem.CodigoOrdem & ","
                            Next
                            ' Strips the trailing comma: orders 10 and 11 give "10,11," and then
                            ' "10,11". The list is never empty here, because the outer loop runs
                            ' only when there is at least one order.
                            codigos = Mid(codigos, 1, Len(codigos) - 1)

                            ' Rows that share technician, service, description, unit price,
                            ' discount % and commission % become one row with their quantities and
                            ' discount values summed. For example, quantities 2 and 3 at unit
                            ' price 50 become one row of quantity 5.
                            SQL = "SELECT CD_TECNICO, CD_SERVICO, DS_SERVICO, VL_UNITARIO, PR_DESCONTO, PR_COMISSAO, SUM(VL_DESCONTO) AS VL_DESCONTO, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM IN (" & codigos & ") GROUP BY " &
                            "CD_TECNICO, CD_SERVICO, DS_SERVICO, VL_UNITARIO, PR_DESCONTO, PR_COMISSAO "

                    End Select

                    ' Opened directly on the recordset as read-only rather than through
                    ' Abrir_RecordSet. The client cursor location set earlier still applies.
                    rs.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    SQL = String.Empty

                    If rs.RecordCount > 0 Then
                        Do While Not rs.EOF
                            ' Same override rule as for items. Only the mode 1 insert below uses
                            ' CodigoTecnico.
                            If IsNumeric(txt_Tecnico.Text) Then
                                CodigoTecnico = txt_Tecnico.Text
                            Else
                                CodigoTecnico = rs.Fields("CD_TECNICO").Value
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS"
                            System.Windows.Forms.Application.DoEvents()

                            Select Case cmb_Metodo_Agrupamento.SelectedIndex
                                Case 0
                                    ' Mode 0 copies the source row by CD_ID, including its own
                                    ' CD_TECNICO. It resets both date columns to GETDATE() and
                                    ' replaces order, item number and users.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(        CD_ORDEM   ," _
                                                & "     CD_ITEM     ,     CD_USUARIO    ,         CD_USUARIOAT   ,    CD_TECNICO, CD_SERVICO, DS_SERVICO, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, " _
                                                & "VL_TOTAL, DS_OBS, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, HR_FIM, HR_INICIO, DS_IDENTIFICACAO_DOT, DS_IDENTIFICACAO_FOGO, " _
                                                & "DS_MATRICULA, CD_TABELA_PRECO, HR_INICIO_MANHA, HR_FIM_MANHA, HR_FIM_TARDE, HR_INICIO_TARDE, NR_SITTRIBUTARIA_ECF)" _
                                                & "SELECT                                     " & Cod_Lanc_OS & "," & Item & " , " & Codigo_Usuario & ", " & Codigo_Usuario &
                                                ", CD_TECNICO, CD_SERVICO, DS_SERVICO, GETDATE()  , GETDATE(),      NR_QUANTIDADE, VL_UNITARIO, " _
                                                & "VL_TOTAL, DS_OBS, PR_DESCONTO, VL_DESCONTO, PR_COMISSAO, HR_FIM, HR_INICIO, DS_IDENTIFICACAO_DOT, DS_IDENTIFICACAO_FOGO, " _
                                                & "DS_MATRICULA, CD_TABELA_PRECO, HR_INICIO_MANHA, HR_FIM_MANHA, HR_FIM_TARDE, HR_INICIO_TARDE, NR_SITTRIBUTARIA_ECF" _
                                                & " FROM dbo.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ID  = " & rs.Fields("CD_ID").Value)

                                Case 1

                                    ' Mode 1 has no single source row to copy, so a VALUES list is
                                    ' built from the grouped row. VL_TOTAL is recomputed as summed
                                    ' quantity times unit price, for example 5 × 50 = 250. Single
                                    ' quotes in the description are doubled so they survive inside
                                    ' the SQL literal.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(    CD_ORDEM   ,        CD_ITEM     ,      CD_USUARIO    ,         CD_USUARIOAT   ," _
                                            & "        CD_TECNICO,           CD_SERVICO,                           DS_SERVICO,                      DT_CADASTRO, " _
                                            & "DT_ATUALIZACAO,     NR_QUANTIDADE,                                                   VL_UNITARIO," _
                                            & "                                                   VL_TOTAL," _
                                            & "                                                                                       PR_DESCONTO,                                                   VL_DESCONTO,                                                   PR_COMISSAO)" &
                                            "VALUES                                    (" & Cod_Lanc_OS & "," & Item & " , " &
                                             Codigo_Usuario & ", " & Codigo_Usuario & ", " & CodigoTecnico & ", " & rs.Fields("CD_SERVICO").Value &
                                             ", '" & Replace(rs.Fields("DS_SERVICO").Value & "", "'", "''") & "', GETDATE()  , GETDATE(),      " &
                                             Replace(CDbl(rs.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                             Replace(CDbl(rs.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                                             Replace(CDbl(rs.Fields("NR_QUANTIDADE").Value * rs.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                                             Replace(CDbl(rs.Fields("PR_DESCONTO").Value), ",", ".") & ", " & Replace(CDbl(rs.Fields("VL_DESCONTO").Value), ",", ".") & ", " & Replace(CDbl(rs.Fields("PR_COMISSAO").Value), ",", ".") & ")")
                            End Select
                            ' Each merged or copied row takes the next number in the counter
                            ' shared across source orders.
                            Item = Item + 1
                            rs.MoveNext()
                        Loop
                    End If
                    rs = Nothing
                    ' After the first pass in mode 1 the grouped rows for all orders have been
                    ' inserted. Leaving here stops the same merged lines from being inserted again
                    ' for each remaining order.
                    Select Case cmb_Metodo_Agrupamento.SelectedIndex
                        Case 1
                            Exit For
                    End Select
                Next

                ' Runs after all service rows are written and is limited to the target order.
                GravarMD5("CD_ORDEM = " & Cod_Lanc_OS, "TBL_ORDEM_SERVICO_SERVICOS")
            Catch Ex As Exception
                Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " _
                            & MethodBase.GetCurrentMethod.Name, Me.Name)

            Finally
                ' Closes the service recordset whether the copy succeeds or fails, as in the item
                ' routine.
                Fechar_Recordset(rs_Itens_OS)
            End Try
        End If
    End Sub


End Class
