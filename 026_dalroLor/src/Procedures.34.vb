' Recalculates the operation cost of one invoice item and rebuilds a per-user serial-number stock
' table, both through SQL run on the shared CnBanco connection, with progress shown on
' frm_Principal's status bar. The cost routine reads the item's stored cost formula, rewrites its
' column names and constants to fit the target table, and writes it back inside an UPDATE, so the
' database evaluates the formula against that row. The serial routine clears the current user's
' rows in a temporary table, refills them from seven movement views, then runs flag updates in a
' fixed order in which a later step can overwrite the X_SAIU value set by an earlier one. Errors
' in both routines go to Trata_Erros and are not raised to the caller.
Partial Module Procedures

#Region "Procedimentos Utilizados em Diversos Ambitos do Sistema"

#Region "Custo Operação"

    ''' <summary>
    ''' Origem 0 targets purchase-entry items and Origem 2 targets issued-note items. Any other
    ''' value leaves the query text empty. At most the one item matching the entry or note code plus
    ''' CD_ID is read and updated.
    ''' </summary>
    Public Sub Atualiza_Custo_Operacao_Recalculo(ByVal Ds_Regra As String, ByVal Cod_Lancamento As String, ByVal Cod_Material As String, ByVal Cod_ID As String, ByVal Vl_Unitario_Convertido As String, ByVal Origem As Integer, ByVal Formulario As Form)
        Try
            Dim Ds_Sql As String = ""
            Dim Ds_SqlItens As New ADODB.Recordset
            Try
                Dim Registros As New ADODB.Recordset

                Dim Ds_Sql_ As String = ""

                Dim Nr_Lancamento As Long
                Dim Nr_ID As Long
                ' TryParse leaves 0 on text that is not numeric, so a bad code makes the queries
                ' target key 0 rather than raising an error.
                Long.TryParse(Cod_Lancamento, Nr_Lancamento)
                Long.TryParse(Cod_ID, Nr_ID)

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Custo Operação."
                Application.DoEvents()

                With Ds_SqlItens
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count used at the
                    ' check below. Server-side forward-only ADO cursors report -1 instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                Select Case Origem
                    Case 0
                        ' Only the purchase query returns VL_UNITARIO_CONVERTIDO and the freight
                        ' and other-cost columns. Only the note query returns VL_DESCONTO_RATEADO.
                        ' Each branch further down reads only fields its own query returned.
                        Ds_Sql_ = "SELECT CD_ENTRADA, CD_ITEM, CD_CME, CD_FILIAL, CD_MATERIAL, NR_MARGEM_ST_CNAE, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO, DS_REGRA_RECEITA_PIS_COFINS, DS_REGRA_BASE_PIS, DS_REGRA_VALOR_PIS, DS_REGRA_BASE_COFINS, DS_REGRA_VALOR_COFINS, DS_REGRA_BASE_IPI, DS_REGRA_VALOR_IPI, DS_REGRA_BASE_ICMS, DS_REGRA_BASE_ICMSST, DS_REGRA_VALOR_ICMS, DS_REGRA_VALOR_ICMSST, VL_VALOR_PAUTA, AL_PIS_DACON_ENTRADA, AL_COFINS_DACON_ENTRADA, AL_PIS_DACON_SAIDA, AL_COFINS_DACON_SAIDA, X_ICMS_TOTAL_NF, PR_II, DS_REGRA_VALOR_CREDITO_ICMS_ST, DS_REGRA_BASE_CREDITO_ICMS_ST, DS_REGRA_CUSTO_OPERACAO, VL_FRETENF, VL_FRETEAP, VL_OUTROS, PR_CUSTO_ALOCADO_MARKUP , PR_DESPESA_ALOCADA_MARKUP, VL_UNITARIO_CONVERTIDO, VL_FCP_ICMS " & _
                                        "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                        "WHERE CD_ENTRADA = " & Nr_Lancamento & " AND CD_ID = " & Nr_ID
                    Case 2
                        Ds_Sql_ = "SELECT CD_NOTA,    CD_ITEM, CD_CME, CD_FILIAL, CD_MATERIAL, NR_MARGEM_ST_CNAE, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO, DS_REGRA_RECEITA_PIS_COFINS, DS_REGRA_BASE_PIS, DS_REGRA_VALOR_PIS, DS_REGRA_BASE_COFINS, DS_REGRA_VALOR_COFINS, DS_REGRA_BASE_IPI, DS_REGRA_VALOR_IPI, DS_REGRA_BASE_ICMS, DS_REGRA_BASE_ICMSST, DS_REGRA_VALOR_ICMS, DS_REGRA_VALOR_ICMSST, VL_VALOR_PAUTA, AL_PIS_DACON_ENTRADA, AL_COFINS_DACON_ENTRADA, AL_PIS_DACON_SAIDA, AL_COFINS_DACON_SAIDA, X_ICMS_TOTAL_NF, PR_II, DS_REGRA_VALOR_CREDITO_ICMS_ST, DS_REGRA_BASE_CREDITO_ICMS_ST, DS_REGRA_CUSTO_OPERACAO, VL_DESCONTO_RATEADO, PR_CUSTO_ALOCADO_MARKUP, PR_DESPESA_ALOCADA_MARKUP, VL_FCP_ICMS " & _
                                        "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                        "WHERE CD_NOTA = " & Nr_Lancamento & " AND CD_ID = " & Nr_ID
                End Select

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Ds_SqlItens, Ds_Sql_)
                Ds_Sql_ = String.Empty

                With Ds_SqlItens
                    If .RecordCount > 0 Then
                        ' The stored rule is an SQL expression with "@" markers before column
                        ' names. Stripping the markers leaves plain column references, e.g.
                        ' "@VL_UNITARIO*@NR_QUANTIDADE" becomes "VL_UNITARIO*NR_QUANTIDADE". A
                        ' null rule leaves Ds_Sql empty, so every later Replace has no effect.
                        If Not IsDBNull(.Fields("DS_REGRA_CUSTO_OPERACAO").Value) Then Ds_Sql = Replace(.Fields("DS_REGRA_CUSTO_OPERACAO").Value, "@", "")
                        ' PR_II is swapped for the item's own value as text. Any comma decimal
                        ' separator in that text is changed to a dot only when the UPDATE is
                        ' built.
                        If Not IsDBNull(.Fields("DS_REGRA_CUSTO_OPERACAO").Value) Then Ds_Sql = Replace(Ds_Sql, "PR_II", .Fields("PR_II").Value)

                        ' The markups become literal numbers. The Double is turned to text with
                        ' the current culture, so a comma separator is swapped for a dot: 12,5
                        ' becomes "12.5". A null markup makes CDbl throw, which ends in the catch
                        ' block below without updating.
                        Ds_Sql = Replace(Ds_Sql, "PR_CUSTO_ALOCADO_MARKUP", Replace(CDbl(.Fields("PR_CUSTO_ALOCADO_MARKUP").Value), ",", "."))
                        Ds_Sql = Replace(Ds_Sql, "PR_DESPESA_ALOCADA_MARKUP", Replace(CDbl(.Fields("PR_DESPESA_ALOCADA_MARKUP").Value), ",", "."))

                        Select Case Origem
                            Case 0 'COMPRAS
                                ' When a converted unit price exists, the formula switches to the
                                ' converted price and quantity columns. With 0 or less, the
                                ' original columns stay.
                                If CDbl(.Fields("VL_UNITARIO_CONVERTIDO").Value) > 0 Then
                                    Ds_Sql = Replace(Ds_Sql, "VL_UNITARIO", "VL_UNITARIO_CONVERTIDO")
                                    Ds_Sql = Replace(Ds_Sql, "NR_QUANTIDADE", "NR_QUANTIDADE_CONVERTIDA")
                                End If

                                ' VL_FRETENFAP must be replaced before VL_FRETENF because the
                                ' shorter name is its prefix. In the other order, "VL_FRETENFAP"
                                ' would turn into the VL_FRETENF number followed by "AP".
                                Ds_Sql = Replace(Ds_Sql, "VL_FRETENFAP", Replace(CDbl(.Fields("VL_FRETEAP").Value), ",", "."))
                                Ds_Sql = Replace(Ds_Sql, "VL_FRETENF", Replace(CDbl(.Fields("VL_FRETENF").Value), ",", "."))
                                Ds_Sql = Replace(Ds_Sql, "VL_OUTROS", Replace(CDbl(.Fields("VL_OUTROS").Value), ",", "."))
                                ' The rule's rateado discount maps to the purchase table's
                                ' VL_DESCONTO, and the customs value is fixed at zero.
                                Ds_Sql = Replace(Ds_Sql, "VL_DESCONTO_RATEADO", "VL_DESCONTO")
                                Ds_Sql = Replace(Ds_Sql, "VL_ADUANEIRO", "0")

                                ' Two steps give one result whatever the rule held. "VL_FCP"
                                ' becomes "VL_FCP_ICMS". A rule that already had "VL_FCP_ICMS"
                                ' first becomes "VL_FCP_ICMS_ICMS", and the next line turns it
                                ' back.
                                Ds_Sql = Replace(Ds_Sql, "VL_FCP", "VL_FCP_ICMS")
                                Ds_Sql = Replace(Ds_Sql, "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")

                            Case 2 'NOTAS EMITIDAS
                                ' Unlike Origem 0, these names are kept as column references and
                                ' renamed to the notes table's columns, so they are read per row
                                ' by the database.
                                Ds_Sql = Replace(Ds_Sql, "VL_OUTROS", "VL_OUTRAS")
                                Ds_Sql = Replace(Ds_Sql, "VL_FRETENF", "VL_FRETE")
                                ' The match includes the plus sign, so only a VL_DESCONTO followed
                                ' directly by "+" is switched. "VL_DESCONTO+VL_IPI" becomes
                                ' "VL_DESCONTO_RATEADO+VL_IPI", while VL_DESCONTO at the end of
                                ' the formula stays as it is.
                                Ds_Sql = Replace(Ds_Sql, "VL_DESCONTO+", "VL_DESCONTO_RATEADO+")
                                ' These two cost columns are forced to zero in the issued-note
                                ' formula.
                                Ds_Sql = Replace(Ds_Sql, "VL_OUTRAS_DESPESAS", "0")
                                Ds_Sql = Replace(Ds_Sql, "VL_DESPESAS_ACESSORIAS", "0")

                                ' Same two-step FCP rename as for purchases, so an existing
                                ' "VL_FCP_ICMS" is not doubled.
                                Ds_Sql = Replace(Ds_Sql, "VL_FCP", "VL_FCP_ICMS")
                                Ds_Sql = Replace(Ds_Sql, "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")
                        End Select

                        ' An empty formula skips the UPDATE, leaving the stored VL_CUSTO_OPERACAO
                        ' unchanged.
                        If Trim(Ds_Sql) <> "" Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Operação - Regra."
                            Application.DoEvents()

                            Select Case Origem
                                Case 0
                                    ' Every comma in the whole formula becomes a dot, which turns
                                    ' the comma-decimal numbers substituted above into valid SQL
                                    ' literals.
                                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET  VL_CUSTO_OPERACAO = " & Replace(Ds_Sql, ",", ".") & " WHERE CD_ENTRADA    = " & Nr_Lancamento & " AND CD_ID = " & Nr_ID)
                                Case 2
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_CUSTO_OPERACAO = " & Replace(Ds_Sql, ",", ".") & " WHERE CD_NOTA       = " & Nr_Lancamento & " AND CD_ID = " & Nr_ID)
                                    ' Only issued-note items get GravarMD5, which is called with
                                    ' the same key filter and table name as the UPDATE.
                                    GravarMD5(String.Format("CD_NOTA = {0} AND CD_ID = {1}", Nr_Lancamento, Nr_ID), "TBL_NOTAS_EMITIDAS_ITENS", "")
                            End Select
                        End If
                    End If
                End With

                ' Reached only on success. On an error, the catch block closes the recordset
                ' through Fechar_Recordset instead.
                Ds_SqlItens.Close()

                Ds_SqlItens = Nothing
                Registros = Nothing

            Catch Ex As Exception
                Fechar_Recordset(Ds_SqlItens)
                Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            End Try

            ' Runs even after the inner catch has handled an error, because that catch does not
            ' rethrow.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

#End Region

#Region "Números de Series"

    ''' <summary>
    ''' Each row of the temporary table is one serial movement. X_SAIU on a row is decided by
    ''' movements of the same serial dated after that row.
    ''' </summary>
    Public Sub Gera_Dados_Numeros_Series()
        Dim Ds_Filtro As String

        Try
            ' Applied inside every insert and flag subquery, so movements with CD_MATERIAL zero,
            ' negative or null are ignored throughout.
            Ds_Filtro = "(CD_MATERIAL > 0)"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Clearing first keeps repeated runs from duplicating rows. Rows belonging to other
            ' users are left untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = " & Codigo_Usuario)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Compra."
            Application.DoEvents()

            ' Each insert tags its rows with an origin code in DS_ORIGEM and the current user
            ' code. CD_LANCAMENTO takes the source's own document key, here CD_ENTRADA.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFE',      CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Outras Notas."
            Application.DoEvents()

            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOE',     CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Outras Notas."
            Application.DoEvents()

            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOS',     CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Notas Venda."
            Application.DoEvents()

            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFV',      CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Requisições."
            Application.DoEvents()

            ' Requisitions feed both entries and exits into rows tagged 'RQ'. The X_ENTRADA column
            ' of the view tells them apart in the flag steps further down.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'RQ',       CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Consumo."
            Application.DoEvents()

            ' Production-order consumption and produced items both take CD_ENTRADA as the document
            ' key, told apart only by 'OPS' and 'OPE'.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPS',      CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Produzido."
            Application.DoEvents()

            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "(CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO)" &
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPE',      CD_MATERIAL, DS_NR_SERIE, DS_OBS, DT_ATUALIZACAO " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                            "WHERE " & Ds_Filtro)

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Séries Saídas - Outras Notas."
            Application.DoEvents()

            ' Serials are matched by DS_NR_SERIE within this user's rows. A row is flagged only when
            ' the movement is strictly later than that row's own DT_ATUALIZACAO, so a movement never
            ' flags its own row.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 1 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO))")

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Notas Venda."
            Application.DoEvents()

            ' Same dating rule as the step above. A row dated T1 whose serial appears in a sale
            ' dated T2 later than T1 gets X_SAIU = 1, while the sale's own row stays unchanged.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 1 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO))")

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Requisiçõs."
            Application.DoEvents()

            ' A later requisition return clears the flag, including a 1 set by the two exit steps
            ' above. Example: a row dated T1, a sale at T2 and a return at T3 end this step with
            ' X_SAIU = 0.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 0 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO)" & " AND " &
                            "SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.X_ENTRADA = 1" & ")")

            ' This runs after the clearing step above. An exit that a later return of the same
            ' serial follows is not counted.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 1 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO)" & " AND " &
                            "NOT EXISTS (SELECT 1 FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO R_RET " &
                            "WHERE R_RET.DS_NR_SERIE = SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.DS_NR_SERIE AND R_RET.X_ENTRADA = 1 AND " &
                            "R_RET.DT_ATUALIZACAO > SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.DT_ATUALIZACAO) AND " &
                            "SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO.X_ENTRADA = 0" & ")")

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - OP Consumo."
            Application.DoEvents()

            ' Runs after the requisition steps, so a later production consumption sets the flag
            ' again even when a return had cleared it.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 1 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO))")

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - OP Consumo."
            Application.DoEvents()

            ' Service-order movements use the same rule as production consumption. Because this
            ' step comes after the requisition steps, it can also re-set a cleared flag.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 1 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_SERVICO " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_SERVICO.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO))")

            '--------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Séries Entradas - Outras Notas."
            Application.DoEvents()

            ' This is the last step, so a later NFOE entry leaves the row at 0 whatever the exit
            ' steps set. Example: a row dated T1, a sale at T2 and an NFOE entry at T3 end with
            ' X_SAIU = 0.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " &
                            "SET X_SAIU = 0 " &
                            "WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN (SELECT DS_NR_SERIE " &
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS " &
                            "WHERE " & Ds_Filtro & " AND " &
                            "DS_ORIGEM = 'NFOE' AND " &
                            "(SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.DT_ATUALIZACAO > TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.DT_ATUALIZACAO))")

            ' Reached only when every statement above has succeeded.
            frm_Principal.st_Status.Text = "Pronto."

            '--------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' A failed statement stops the remaining steps. No transaction is opened here, so
            ' statements that already ran keep their changes in the table.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

#End Region
#End Region

End Module
