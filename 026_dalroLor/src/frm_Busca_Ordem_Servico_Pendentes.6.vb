' Turns the current user's pending service lines in TMP_IMPORTAR_LANCAMENTOS into a service
' invoice: one TBL_NOTAS_FATURAMENTO header, one TBL_NOTAS_FATURAMENTO_SERVICOS row per service
' line, and tax calculation through a stored procedure. Gera_Nota_Venda_Servicos drives the whole
' run. It calls Ajusta_NrItens once, after discarding non-service rows and before any line is
' read, so CD_ITEM is a dense per-user sequence it can select rows by. Header data comes from the
' selected row of dgv_Pesquisa and the series from the service order settings, and the new invoice
' key is read back as the table identity. Afterwards each imported service order and each linked
' budget is set to status 2, and the invoice key is left in Codigo_Pesquisado for the caller.
Imports ADODB

Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when there was nothing to invoice or the invoice was written, and False on a
    ''' rejected precondition. An exception that reaches the Catch is passed to Trata_Erros, and the
    ''' function then returns its default, False. Progress is shown on frm_Principal's status bar,
    ''' with Application.DoEvents after each message so the form repaints during the long run.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean

        Try


            Dim St As String = ""
            ' Cod_Ordem_Servico is concatenated into SQL later, in the header insert and both
            ' budget queries, so a non-numeric value stops the run before anything is written.
            If IsNumeric(Cod_Ordem_Servico) = False Then Return False
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."

            Application.DoEvents()

            ' Having no service rows for this user is not an error: returning True with
            ' Codigo_Pesquisado = 0 tells the caller no invoice was created.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NFS/NFS-e."
            Application.DoEvents()

            ' The default NFS series is stored per company and branch. An empty or non-numeric
            ' result means the setting is missing, and the run stops before any table is changed.
            Dim Cod_Serie = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If Not IsNumeric(Cod_Serie) Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbCrLf &
                       "Não Existe Nenhuma Série para NFS/NFS-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbCrLf &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation, My.Application.Info.Title)
                Return False
            End If

            Dim Cod_Uf_Cliente As String = "0"
            Dim Cod_Uf_Filial As String = "0"

            Dim Cod_Tes As String = "0"
            Dim Cod_Tes_Ipi As String = "0"
            Dim Cod_Cme As String = "0"
            Dim Cod_Cst As String = "0"

            Dim Cod_Atualizacao As String = 0
            Dim Vl_Servicos_Nota As String = "0,00"
            Dim Vl_Desconto_Nota As String = "0,00"

            Dim Vl_Base_Irrf As String = "0,00"
            Dim Vl_Base_Ipi As String = "0,00"
            Dim Vl_Base_Icms As String = "0,00"
            Dim Vl_Base_Pis As String = "0,00"
            Dim Vl_Base_Cofins As String = "0,00"

            Dim CD_OBS_CLIENT_AUX As String = ""

            Dim Tp_Emit_Dest As String
            Dim X_Lei_Transp As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Rows with X_SERVICO = 0 are dropped here, so only service rows remain for
            ' renumbering and for the loop below.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            ' Must run after the delete above and before the service query. The line insert
            ' further down selects a temp row by CD_USUARIO and CD_ITEM, and that identifies a
            ' single row once CD_ITEM has been renumbered 1..n for this user.
            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal de Serviço."
            Application.DoEvents()
            ' The header is written with CD_STATUS 1 and CD_FRETE 1, and takes client, carteira,
            ' payment form, seller and observation from the grid's current row. Style 112 of
            ' CONVERT yields yyyymmdd, and SUBSTRING 1..10 keeps all eight characters. DS_OBS has
            ' its single quotes doubled and ends with "Nr. " so that the order numbers appended in
            ' the loop below follow it.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                                      "(    CD_EMPRESA, " &
                                      "            CD_FILIAL, " &
                                      "            CD_CLIENTE, " &
                                      "                                                   CD_SERIE_NF, " &
                                      "     CD_STATUS, " &
                                      "   CD_ORDEM_SERVICO, " &
                                      "         CD_CARTEIRA, " &
                                      "                                                   CD_FORMA_PAGAMENTO, " &
                                      "                                               CD_FRETE, " &
                                      "   CD_VENDEDOR, " &
                                      "                                                   CD_USUARIO, " &
                                      "            CD_USUARIOAT, " &
                                      "      DT_EMISSAO, " &
                                      "                                        DT_CADASTRO, " &
                                      "DT_ATUALIZACAO, " &
                                      "     DS_OBS)" &
                                      "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " &
                                                                                 dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value & ", " & " " & _
                                                                                 Cod_Serie & ", " & "1, " & _
                                                                                 "       " & Cod_Ordem_Servico & ", " & _
                                                                                      dgv_Pesquisa.CurrentRow.Cells("CD_CARTEIRA").Value & ", " & _
                                                                                      dgv_Pesquisa.CurrentRow.Cells("CD_FORMA_PAGAMENTO").Value & ", " & "1,       " & _
                                                                                 dgv_Pesquisa.CurrentRow.Cells("CD_VENDEDOR").Value & ", " & _
                                                                                 Codigo_Usuario & ", " & _
                                                                                 Codigo_Usuario & ", " & _
                                                                                 "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " & _
                                                                                 "GETDATE(), " & _
                                                                                 "  GETDATE(), " & _
                                                                                 "     '" & Replace(Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value), "'", "''") & " - Ordem de Serviço Nr. ')")

            ' Busca_Identity returns the key of the header just inserted. That key links every
            ' service line, the tax procedure call and the final Codigo_Pesquisado. GravarMD5 runs
            ' here and again after the loop, because the loop changes DS_OBS.
            Dim Cod_Lancamento As String = Busca_Identity("TBL_NOTAS_FATURAMENTO")
            GravarMD5("CD_LANCAMENTO = " & Cod_Lancamento, "TBL_NOTAS_FATURAMENTO", "")

            Dim Cod_Import = ""
            ' If no numeric key came back, no lines or status updates are written, and the
            ' function still returns True with that value in Codigo_Pesquisado.
            If IsNumeric(Cod_Lancamento) Then
                Dim Rst_Servicos As New Recordset
                Dim Rst_Impostos As New Recordset

                Rst_Impostos.ActiveConnection = ConexaoBd.CnBanco
                Rst_Impostos.CursorLocation = CursorLocationEnum.adUseClient

                With Rst_Servicos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Ordering by CD_IMPORTACAO keeps the lines of each service order together,
                    ' which the change check on Cod_Import below relies on to update each order
                    ' once.
                    St = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO " &
                          "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                          "ORDER BY CD_IMPORTACAO"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Servicos, St)
                    St = String.Empty

                    If .RecordCount > 0 Then

                        ' Cont numbers invoice lines separately from CD_ITEM and advances only
                        ' when a service line is actually inserted.
                        Dim Cont As Integer = 1

                        .MoveFirst()

                        Cod_Cme = ""
                        Dim Ds_Cme As String = ""
                        Cod_Uf_Cliente = ""
                        Cod_Uf_Filial = ""

                        ' Both UFs are read once per invoice from the header just written, since
                        ' every line shares the same client and branch.
                        Cod_Uf_Cliente = Busca_UF_Cliente(Cod_Lancamento)
                        Cod_Uf_Filial = Busca_UF_Filial(Cod_Lancamento)

                        Do While Not .EOF

                            If Rst_Servicos.Fields("X_SERVICO").Value = True Then

                                '-- Material
                                With Rst_Impostos
                                    ' 1 is adStateOpen. The recordset is reused for every service
                                    ' line, so the previous lookup must be closed before
                                    ' Abrir_RecordSet opens the next one.
                                    If .State = 1 Then .Close()
                                    '-- Buscar Natureza de Operação de Acordo com a UF Informada
                                    St = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                         "FROM DBO.SEL_MATERIAIS " &
                                         "WHERE (CD_MATERIAL = " & Rst_Servicos.Fields("CD_MATERIAL").Value & ")"

                                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Impostos, St)
                                    St = String.Empty

                                    ' The nature of operation is taken from the _DUF columns when
                                    ' client and branch UF are equal, and from the _FUF columns
                                    ' otherwise; NULL becomes an empty string. For example, client
                                    ' UF 35 with branch UF 35 reads CD_CME_DUF, while client 33
                                    ' with branch 35 reads CD_CME_FUF.
                                    If Cod_Uf_Cliente = Cod_Uf_Filial Then
                                        If Not IsDBNull(!CD_CME_DUF.Value) Then
                                            Cod_Cme = !CD_CME_DUF.Value
                                        Else
                                            Cod_Cme = ""
                                        End If
                                        If Not IsDBNull(!DS_CME_DUF.Value) Then
                                            Ds_Cme = !DS_CME_DUF.Value
                                        Else
                                            Ds_Cme = ""
                                        End If
                                    Else
                                        If Not IsDBNull(!CD_CME_FUF.Value) Then
                                            Cod_Cme = !CD_CME_FUF.Value
                                        Else
                                            Cod_Cme = ""
                                        End If
                                        If Not IsDBNull(!DS_CME_FUF.Value) Then
                                            Ds_Cme = !DS_CME_FUF.Value
                                        Else
                                            Ds_Cme = ""
                                        End If
                                    End If

                                    .Close()

                                End With

                                ' Cod_Cme is concatenated unquoted into the line insert and into
                                ' the tax procedure call. A material without a numeric nature of
                                ' operation therefore stops the run here with a message naming the
                                ' service.
                                If Not IsNumeric(Cod_Cme) Then
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf &
                                           "Favor Verificar Configurações.", vbExclamation, My.Application.Info.Title)
                                    .Close()
                                    Rst_Servicos = Nothing
                                    Return False
                                End If

                            End If

                            ' Both branches leave Vl_Desconto_Nota, Vl_Base_Icms and Vl_Base_Irrf
                            ' at "0,00", so AL_IRRF, AL_INSS and AL_CSLL on the inserted line are
                            ' written as zero.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                Vl_Base_Irrf = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                                Vl_Desconto_Nota = "0,00"
                                Vl_Base_Icms = "0,00"
                                Vl_Base_Irrf = "0,00"
                            Else
                                Vl_Desconto_Nota = "0,00"
                                Vl_Base_Icms = "0,00"
                                Vl_Base_Irrf = "0,00"
                            End If

                            If Rst_Servicos.Fields("X_SERVICO").Value = True Then

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' INSERT ... SELECT copies quantity, prices, ISS rate, unit,
                                ' commission, discount and notes from the single temp row with
                                ' this CD_ITEM, and VL_TOTAL fills both VL_TOTAL and VL_BASE_ISS.
                                ' The three rates go through CDbl and then have commas replaced
                                ' with dots so SQL Server reads them as decimals. Under a
                                ' comma-decimal culture, "0,00" becomes 0 and then "0", and 1,5
                                ' would become "1.5".
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                                          "(CD_LANCAMENTO, " &
                                                          "         CD_ITEM, " &
                                                          "            CD_VENDEDOR, CD_SERVICO, " &
                                                          "     CD_USUARIO, " &
                                                          "            CD_USUARIOAT, " &
                                                          "          CD_CME, " &
                                                          "          DS_CME, " &
                                                          "     NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, " &
                                                          "    AL_IRRF, " &
                                                          "                                       AL_INSS, " &
                                                          "                                       AL_CSLL, " &
                                                          "                                   DS_SERVICO, " &
                                                          " DS_UNIDADE, PR_COMISSAO, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                                          "SELECT                                      " & Cod_Lancamento & ", " & Cont & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_Cme & ", '" & Replace(Ds_Cme, "'", "''") & "', " &
                                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL, " & "   AL_ISS, " & Replace(CDbl(Vl_Base_Icms), ",", ".") & ", " & Replace(CDbl(Vl_Desconto_Nota), ",", ".") & ", " & Replace(CDbl(Vl_Base_Irrf), ",", ".") & ", " &
                                                          "DS_MATERIAL, DS_UNIDADE, PR_COMISSAO, PR_DESCONTO, " & "     VL_DESCONTO, " & "     DS_OBS, " & "               GETDATE() " &
                                                          "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                          "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Servicos.Fields("CD_ITEM").Value & "")

                                ' Runs once per inserted line, after the line exists, with the
                                ' invoice key and this line's number.
                                Lei_Transparencia_Servicos(Me, "", Cod_Lancamento, Cont)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                Application.DoEvents()
                                ' The procedure receives the invoice key, line number, nature of
                                ' operation and material. It must therefore run after the line's
                                ' insert above and before Cont is advanced.
                                ConexaoBd.CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cod_Lancamento & "" & ", " & Cont & "" & ", " & Cod_Cme & ", " & Rst_Servicos.Fields("CD_MATERIAL").Value)

                                Cont += 1
                                ' When the X_Reprocessar_IRRF_NF flag is set, retained IRRF is
                                ' reprocessed for the whole invoice after each inserted line.
                                If X_Reprocessar_IRRF_NF = True Then
                                    Reprocessar_IRRF_Retido(Cod_Lancamento)
                                End If
                            End If

                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                ' Acts only when CD_IMPORTACAO changes from the previous row; with
                                ' rows ordered by CD_IMPORTACAO, the sequence 7, 7, 9 updates
                                ' order 7 once and order 9 once. Each order is set to status 2,
                                ' its MD5 is refreshed, and its number is appended to the header's
                                ' DS_OBS. For example, "X - Ordem de Serviço Nr. " becomes "X -
                                ' Ordem de Serviço Nr.  7 " and then "... Nr.  7  9 ".
                                If Not Cod_Import = .Fields("CD_IMPORTACAO").Value.ToString Then
                                    Cod_Import = .Fields("CD_IMPORTACAO").Value
                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Cod_Import)
                                    GravarMD5("CD_ORDEM = " & Cod_Import, "TBL_ORDEM_SERVICO", "")

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Cod_Import & " ' " & "WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                                End If
                            End If
                            Application.DoEvents()
                            .MoveNext()
                        Loop
                        ' Recomputes the header MD5 after the DS_OBS appends made in the loop.
                        GravarMD5("CD_LANCAMENTO = " & Cod_Lancamento, "TBL_NOTAS_FATURAMENTO", "")
                    End If
                    .Close()
                    Rst_Servicos = Nothing
                    Rst_Impostos = Nothing
                End With

                Dim Rst_Orcamentos As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                With Rst_Orcamentos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Budgets are found through two links: first every budget whose
                    ' CD_ORDEM_SERVICO points at this order, then the budget recorded in the
                    ' order's own CD_ORCAMENTO. Each budget found is set to status 2 and its MD5
                    ' is refreshed, so a budget linked both ways is updated twice.
                    St = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO " &
                         "FROM DBO.TBL_ORCAMENTOS " &
                         "WHERE (CD_ORDEM_SERVICO = " & Cod_Ordem_Servico & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Orcamentos, St)
                    St = String.Empty
                    If .RecordCount > 0 Then
                        Do While Not .EOF

                            If IsNumeric(!CD_ORDEM_SERVICO.Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & !CD_ORCAMENTO.Value & "] Vinculado."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & !CD_ORCAMENTO.Value)
                                GravarMD5("CD_ORCAMENTO = " & Rst_Orcamentos.Fields("CD_ORCAMENTO").Value, "TBL_ORCAMENTOS", "")
                            End If
                            .MoveNext()
                        Loop
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Application.DoEvents()

                    ' The same recordset is reused for the second query, so it is closed first if
                    ' still open.
                    If .State = 1 Then .Close()

                    St = "SELECT CD_ORDEM, CD_ORCAMENTO " &
                         "FROM DBO.TBL_ORDEM_SERVICO " &
                         "WHERE (CD_ORDEM = " & Cod_Ordem_Servico & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Orcamentos, St)
                    St = String.Empty
                    If .RecordCount > 0 Then

                        If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)
                            GravarMD5("CD_ORCAMENTO = " & Rst_Orcamentos.Fields("CD_ORCAMENTO").Value, "TBL_ORCAMENTOS", "")
                        End If

                    End If

                    .Close()
                    Rst_Orcamentos = Nothing
                End With
            End If

            ' Passes the new invoice key to the caller through the shared Codigo_Pesquisado.
            Codigo_Pesquisado = Cod_Lancamento

            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Rewrites CD_ITEM of the current user's temp rows as 1, 2, 3... in the order the recordset
    ''' returns them, with one UPDATE per row keyed by CD_ID. The cursor is read-only, so the
    ''' changes go through separate statements on the same connection. Also resets Codigo_Pesquisado
    ''' to 0. Errors go to Trata_Erros and are not rethrown, so the caller carries on.
    ''' </summary>
    Private Sub Ajusta_NrItens()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()

            Dim Rst_Lancamentos As New Recordset

            With Rst_Lancamentos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim St As String = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

                .Open(St, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Codigo_Pesquisado = 0
                St = String.Empty
                If .RecordCount > 0 Then

                    .MoveFirst()

                    Dim Cont As Long = 1
                    Do While Not .EOF
                        ' Example: three rows with CD_ID 40, 41 and 57 get CD_ITEM 1, 2 and 3,
                        ' whatever values they held before.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & Cont & " WHERE CD_ID = " & !CD_ID.Value)
                        Cont += 1
                        .MoveNext()
                    Loop
                End If

                Rst_Lancamentos.Close()
                Rst_Lancamentos = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
