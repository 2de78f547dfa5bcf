' Builds the tax observation text for one document item from a template rule stored on that item,
' fills its '@NAME' placeholders with database values and merges the result into the existing
' observation text. Get_Regra_OBS_NF_Item reads the item row from a view chosen by Nr_Origem. It
' loads material cost figures and FCP rates only when the rule text names them. Placeholders are
' filled in a fixed order, longer names before the shorter names they begin with. Numeric text is
' then changed to dot decimals and passed to Get_Calculo_SQL. Both ADO recordsets are opened and
' closed within the call, and the main form's status bar is updated along the way.
Imports System.Text.RegularExpressions

Partial Public Module Funcoes

    ''' <summary>
    ''' Cod_Lancamento and Cod_Item must parse as Int64 under the invariant culture, so '1523' works
    ''' and '1,523' throws. A throw goes to the Catch block, which returns an empty string. The
    ''' function also returns an empty string, not Ds_Observacao, when no row is found or the rule
    ''' column is null or blank. Otherwise it returns Ds_Observacao without any earlier copy of the
    ''' filled rule, with the fresh rule appended and spaces collapsed.
    ''' </summary>
    Public Function Get_Regra_OBS_NF_Item(Cod_Lancamento As String, _
                                          Cod_Item As String, Ds_Observacao As String, ByVal Nr_Origem As Int64) As String

        ' After filling, this holds the finished rule text. In the multi-line path it is cleared
        ' and rebuilt as the joined output of each line.
        Dim Ds_Obs_Regra As String = "" 'Aqui vai guardar somente a regra
        ' Holds the function's result. It is assigned only in the merge block near the end, so
        ' every earlier exit leaves it as "".
        Dim Ds_Obs_impostos_Ref As String = ""
        ' Starts empty and is assigned once, from the merged text. The final step normalizes it
        ' into the result.
        Dim Ds_Obs_impostos As String = ""
        ' Working copy of one '#'-marked rule line in the multi-line path. It is filled and
        ' calculated on its own before being appended.
        Dim Ds_campos_Pesquisa As String = ""
        Dim Array_Obs_Regra() As String
        ' Resized to the column count before each use and filled with the item row's column names.
        Dim vetor_campos(0) As String
        ' Used as the write index when the ordered names are copied back, then reused as the inner
        ' loop variable. Each use resets it first.
        Dim j As Long = 0
        ' Both recordsets are declared outside the Try so the Catch block can close whichever of
        ' them is open.
        Dim Rst_Lancamento As ADODB.Recordset = Nothing
        Dim Rst_Ult_Compra As ADODB.Recordset = Nothing

        Try

            Rst_Lancamento = New ADODB.Recordset
            Dim strSQL As String = ""

            ' DoEvents lets the status text repaint before the queries block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
            System.Windows.Forms.Application.DoEvents()

            With Rst_Lancamento
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount an actual count, which the '> 0' checks
                ' below depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Every case selects the same column aliases, so the placeholder loops see one
                ' column set. A column that a source lacks is either given as a constant (0 AS
                ' VL_FRETEAP, 0 AS AL_ICMS_ANTIGA) or left out. A placeholder for a left-out
                ' column stays unfilled in the text.
                Select Case Nr_Origem

                    ' Origin 0, and any value outside 1 to 4, builds no query, so strSQL is still
                    ' empty when Abrir_RecordSet is called.
                    Case 0 'Nota Fiscal Itens

                    Case 1 'Notas Fiscais

                        ' This source supplies the real AL_ICMS_ANTIGA and VL_ICMS_DESONERADO but
                        ' a constant 0 for VL_FRETEAP. The keys are embedded as parsed Int64
                        ' values, so only digits reach the SQL text.
                        strSQL = "SELECT " & _
                                 "CD_MATERIAL, " & _
                                 "NR_MARGEM_ST_CNAE, " & _
                                 "VL_DESCONTO_RATEADO, " & _
                                 "VL_BASE_ICMS_SUBST, " & _
                                 "DS_REGRA_OBS_ITEM, " & _
                                 "VL_DESCONTO_ITEM, " & _
                                 "               VALOR_FRETE_FOB, " & _
                                 "AL_MARGEM_SUBST, " & _
                                 "PR_ICMS_ANTIGA, " & _
                                 "AL_ICMS_SUBST, " & _
                                 "VL_ICMS_SUBST, " & _
                                 "VL_ICMS_DESONERADO, " & _
                                 "NR_QUANTIDADE, " & _
                                 "VL_BASE_ICMS, " & _
                                 "VL_SEGURO, " & _
                                 "VL_OUTRAS, " & _
                                 "VL_TOTAL," & _
                                 "0 AS VL_FRETEAP, " & _
                                 " VL_FRETE, " & _
                                 "VL_ICMS, " & _
                                 "AL_ICMS, " & _
                                 "VL_IPI, " & _
                                 "AL_IPI, " & _
                                 "YEAR(DT_EMISSAO) AS ANO, " & _
                                 "MONTH(DT_EMISSAO) AS MES, " & _
                                 "DAY(DT_EMISSAO) AS DIA, " & _
                                 "ISNULL(DS_OBS_LOTE, '') AS DS_OBS_LOTE, " & _
                                 "NR_PESO_BRUTO, " & _
                                 "NR_PESO_LIQUIDO, " & _
                                 "NR_INDICE_CALCULO_QUANTIDADE_PESO, " & _
                                 "AL_ICMS_ANTIGA, " & _
                                 "     VL_BASE_IPI, VL_FCP_ICMS, VL_FCP_ST FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE " & _
                                 "CD_LANCAMENTO = " & Int64.Parse(Cod_Lancamento, System.Globalization.CultureInfo.InvariantCulture) & " AND CD_ITEM = " & Int64.Parse(Cod_Item, System.Globalization.CultureInfo.InvariantCulture)

                    Case 2 'Notas Emitidas

                        ' Keyed by CD_NOTA. This source supplies the real VL_FRETEAP and a
                        ' constant 0 for AL_ICMS_ANTIGA.
                        strSQL = "SELECT " & _
                                 "CD_MATERIAL, " & _
                                 "NR_MARGEM_ST_CNAE, " & _
                                 "VL_DESCONTO_RATEADO, " & _
                                 "VL_BASE_ICMS_SUBST, " & _
                                 "DS_REGRA_OBS_ITEM, " & _
                                 "VL_DESCONTO_ITEM, " & _
                                 "               VALOR_FRETE_FOB, " & _
                                 "AL_MARGEM_SUBST, " & _
                                 "PR_ICMS_ANTIGA, " & _
                                 "AL_ICMS_SUBST, " & _
                                 "VL_ICMS_SUBST, " & _
                                 "VL_ICMS_DESONERADO, " & _
                                 "NR_QUANTIDADE, " & _
                                 "VL_BASE_ICMS, " & _
                                 "VL_SEGURO, " & _
                                 "VL_OUTRAS, " & _
                                 "VL_TOTAL," & _
                                 "     VL_FRETEAP, " & _
                                 " VL_FRETE, " & _
                                 "VL_ICMS, " & _
                                 "AL_ICMS, " & _
                                 "VL_IPI, " & _
                                 "AL_IPI, " & _
                                 "YEAR(DT_EMISSAO) AS ANO, " & _
                                 "MONTH(DT_EMISSAO) AS MES, " & _
                                 "DAY(DT_EMISSAO) AS DIA, " & _
                                 "ISNULL(DS_OBS_LOTE, '') AS DS_OBS_LOTE, " & _
                                 "NR_PESO_BRUTO, " & _
                                 "NR_PESO_LIQUIDO, " & _
                                 "NR_INDICE_CALCULO_QUANTIDADE_PESO, " & _
                                 "0 AS AL_ICMS_ANTIGA, " & _
                                 "VL_BASE_IPI, VL_FCP_ICMS, VL_FCP_ST " & _
                                 "FROM " & _
                                 "DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                 "WHERE " & _
                                 "CD_NOTA       = " & Int64.Parse(Cod_Lancamento, System.Globalization.CultureInfo.InvariantCulture) & " AND " & _
                                 "CD_ITEM = " & Int64.Parse(Cod_Item, System.Globalization.CultureInfo.InvariantCulture)


                    Case 3 'Pedidos

                        ' VL_DESCONTO is aliased to VL_DESCONTO_ITEM so the same
                        ' '@VL_DESCONTO_ITEM' placeholder works here. This source has no
                        ' VL_ICMS_DESONERADO column.
                        strSQL = "SELECT " & _
                                "CD_MATERIAL, " & _
                                "NR_MARGEM_ST_CNAE, " & _
                                "VL_DESCONTO_RATEADO, " & _
                                "VL_BASE_ICMS_SUBST, " & _
                                "DS_REGRA_OBS_ITEM, " & _
                                "VL_DESCONTO AS VL_DESCONTO_ITEM, " & _
                                "VALOR_FRETE_FOB, " & _
                                "AL_MARGEM_SUBST, " & _
                                "PR_ICMS_ANTIGA, " & _
                                "AL_ICMS_SUBST, " & _
                                "VL_ICMS_SUBST, " & _
                                "NR_QUANTIDADE, " & _
                                "VL_BASE_ICMS, " & _
                                "VL_SEGURO, " & _
                                "VL_OUTRAS, " & _
                                "VL_TOTAL," & _
                                "0 AS VL_FRETEAP, " & _
                                " VL_FRETE, " & _
                                "VL_ICMS, " & _
                                "AL_ICMS, " & _
                                "VL_IPI, " & _
                                "AL_IPI, " & _
                                "YEAR(DT_EMISSAO) AS ANO, " & _
                                "MONTH(DT_EMISSAO) AS MES, " & _
                                "DAY(DT_EMISSAO) AS DIA, " & _
                                "ISNULL(DS_OBS_LOTE, '') AS DS_OBS_LOTE, " & _
                                "NR_PESO_BRUTO, " & _
                                "NR_PESO_LIQUIDO, " & _
                                "NR_INDICE_CALCULO_QUANTIDADE_PESO, " & _
                                "0 AS AL_ICMS_ANTIGA, " & _
                                "VL_BASE_IPI, VL_FCP_ICMS, VL_FCP_ST " & _
                                "FROM " & _
                                "SEL_PEDIDOS_ITENS " & _
                                "WHERE " & _
                                "CD_PEDIDO = " & Int64.Parse(Cod_Lancamento, System.Globalization.CultureInfo.InvariantCulture) & " AND " & _
                                "CD_ITEM = " & Int64.Parse(Cod_Item, System.Globalization.CultureInfo.InvariantCulture)

                    Case 4 'Orçamentos

                        ' This source omits VALOR_FRETE_FOB, PR_ICMS_ANTIGA, VL_ICMS_DESONERADO
                        ' and NR_INDICE_CALCULO_QUANTIDADE_PESO. The cost lookup below has no case
                        ' for this origin either.
                        strSQL = "SELECT " & _
                                 "CD_MATERIAL, " & _
                                 "NR_MARGEM_ST_CNAE, " & _
                                 "VL_DESCONTO_RATEADO, " & _
                                 "VL_BASE_ICMS_SUBST, " & _
                                 "DS_REGRA_OBS_ITEM, " & _
                                 "VL_DESCONTO AS VL_DESCONTO_ITEM, " & _
                                 "AL_MARGEM_SUBST, " & _
                                 "AL_ICMS_SUBST, " & _
                                 "VL_ICMS_SUBST, " & _
                                 "NR_QUANTIDADE, " & _
                                 "VL_BASE_ICMS, " & _
                                 "VL_SEGURO, " & _
                                 "VL_OUTRAS, " & _
                                 "VL_TOTAL," & _
                                 "0 AS VL_FRETEAP, " & _
                                 " VL_FRETE, " & _
                                 "VL_ICMS, " & _
                                 "AL_ICMS, " & _
                                 "VL_IPI, " & _
                                 "AL_IPI, " & _
                                 "YEAR(DT_EMISSAO) AS ANO, " & _
                                 "MONTH(DT_EMISSAO) AS MES, " & _
                                 "DAY(DT_EMISSAO) AS DIA, " & _
                                 "ISNULL(DS_OBS_LOTE, '') AS DS_OBS_LOTE, " & _
                                 "NR_PESO_BRUTO, " & _
                                 "NR_PESO_LIQUIDO, " & _
                                 "0 AS AL_ICMS_ANTIGA, " & _
                                 "VL_BASE_IPI, VL_FCP_ICMS, VL_FCP_ST " & _
                                 "FROM " & _
                                 "SEL_ORCAMENTOS_ITENS " & _
                                 "WHERE " & _
                                 "CD_ORCAMENTO = " & Int64.Parse(Cod_Lancamento, System.Globalization.CultureInfo.InvariantCulture) & " AND " & _
                                 "CD_ITEM = " & Int64.Parse(Cod_Item, System.Globalization.CultureInfo.InvariantCulture)

                End Select

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst_Lancamento, strSQL)
                ' Cleared so the cost query below starts from an empty string.
                strSQL = String.Empty

                ' Only the first row of the result is read. All field references below use that
                ' row.
                If .RecordCount > 0 Then
                    ' These are declared As String but initialized from the integer 0, so each
                    ' starts as "0". If the cost lookup or the FCP lookup is skipped or finds
                    ' nothing, that "0" is what fills the matching placeholder.
                    Dim vl_ult_compra As String = 0
                    Dim vl_custo_medio As String = 0
                    Dim vl_custo_reposicao As String = 0
                    Dim vl_custo_final_apontado As String = 0
                    Dim vl_custo_final As String = 0
                    Dim vl_custo_final_medio As String = 0
                    Dim num_Aliquota As String = 0
                    Dim pr_decrescimo_ICMS As String = 0
                    Dim al_ICMS_Antiga As String = 0
                    Dim al_FCP As String = 0
                    Dim al_FCP_ST As String = 0

                    ' A null rule skips all filling and merging, so the function returns "".
                    If Not IsDBNull(Rst_Lancamento.Fields("DS_REGRA_OBS_ITEM").Value) Then

                        Ds_Obs_Regra = Rst_Lancamento.Fields("DS_REGRA_OBS_ITEM").Value
                        ' Splitting on vbCr turns "A" & vbCrLf & "B" into "A" and vbLf & "B". That
                        ' is two elements, so the line-by-line path runs. The leftover vbLf is
                        ' removed at the end. A rule with no CR gives one element and takes the
                        ' single-line path.
                        Array_Obs_Regra = Split(Ds_Obs_Regra, vbCr)
                        ' Adding to the starting "0" just yields the column value in "Standard"
                        ' format. For origins 2 to 4 that value is the constant 0.
                        al_ICMS_Antiga = Format(CDbl(al_ICMS_Antiga) + CDbl(Rst_Lancamento.Fields("AL_ICMS_ANTIGA").Value), "Standard")

                        ' This is a plain substring test on the whole rule, so the cost query runs
                        ' only when some line needs a cost value. 'VL_CUSTO_FINAL' also matches
                        ' the _APONTADO and _MEDIO names.
                        If Ds_Obs_Regra.IndexOf("VL_CUSTO_MEDIO") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("VL_ULTIMA_COMPRA") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("VL_CUSTO_REPOSICAO") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("AL_ICMS_DENTRO_UF") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("NR_MARGEM_SITUACAO_TRIBUTARIA") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("VL_CUSTO_FINAL") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("VL_CUSTO_FINAL_APONTADO") >= 0 Or _
                            Ds_Obs_Regra.IndexOf("VL_CUSTO_FINAL_MEDIO") >= 0 Then

                            Rst_Ult_Compra = New ADODB.Recordset

                            With Rst_Ult_Compra
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' Only origins 1 to 3 build the query, and they build the same
                                ' text. For origin 4 strSQL stays empty, and the cost placeholders
                                ' keep "0".
                                Select Case Nr_Origem
                                    Case 0  'Nota Fiscal Itens
                                    Case 1 'Notas Fiscais
                                        ' Filters by the shared Codigo_Empresa and Codigo_Filial
                                        ' values and by the item row's CD_MATERIAL.
                                        strSQL = "SELECT " & _
                                                                                      "AL_ICMS_DENTRO_UF, " & _
                                                                                      "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                                                                      "VL_CUSTO_MEDIO, " & _
                                                                                      "VL_CUSTO_REPOSICAO, " & _
                                                                                      "VL_ULTIMA_COMPRA, " & _
                                                                                      "VL_CUSTO_FINAL, " & _
                                                                                      "VL_CUSTO_FINAL_APONTADO, " & _
                                                                                      "VL_CUSTO_FINAL_MEDIO " & _
                                                                                 "FROM DBO.SEL_MATERIAIS_ESTOQUE_CUSTO WHERE " & _
                                                                                      "CD_EMPRESA =  " & Codigo_Empresa & " AND " & _
                                                                                      "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                      "CD_MATERIAL = " & Rst_Lancamento.Fields("CD_MATERIAL").Value
                                    Case 2 'Notas Emitidas
                                        strSQL = "SELECT " & _
                                                                                      "AL_ICMS_DENTRO_UF, " & _
                                                                                      "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                                                                      "VL_CUSTO_MEDIO, " & _
                                                                                      "VL_CUSTO_REPOSICAO, " & _
                                                                                      "VL_ULTIMA_COMPRA, " & _
                                                                                      "VL_CUSTO_FINAL, " & _
                                                                                      "VL_CUSTO_FINAL_APONTADO, " & _
                                                                                      "VL_CUSTO_FINAL_MEDIO " & _
                                                                                 "FROM DBO.SEL_MATERIAIS_ESTOQUE_CUSTO WHERE " & _
                                                                                      "CD_EMPRESA =  " & Codigo_Empresa & " AND " & _
                                                                                      "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                      "CD_MATERIAL = " & Rst_Lancamento.Fields("CD_MATERIAL").Value
                                    Case 3 'Pedidos
                                        strSQL = "SELECT " & _
                                                                                      "AL_ICMS_DENTRO_UF, " & _
                                                                                      "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                                                                      "VL_CUSTO_MEDIO, " & _
                                                                                      "VL_CUSTO_REPOSICAO, " & _
                                                                                      "VL_ULTIMA_COMPRA, " & _
                                                                                      "VL_CUSTO_FINAL, " & _
                                                                                      "VL_CUSTO_FINAL_APONTADO, " & _
                                                                                      "VL_CUSTO_FINAL_MEDIO " & _
                                                                                 "FROM DBO.SEL_MATERIAIS_ESTOQUE_CUSTO WHERE " & _
                                                                                      "CD_EMPRESA =  " & Codigo_Empresa & " AND " & _
                                                                                      "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                      "CD_MATERIAL = " & Rst_Lancamento.Fields("CD_MATERIAL").Value
                                End Select

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst_Ult_Compra, strSQL)
                                strSQL = String.Empty

                                If .RecordCount > 0 Then
                                    ' Each value is formatted with "Standard", which gives two
                                    ' decimals with group separators. With comma decimals, 1234.5
                                    ' becomes "1.234,50". The separator swap before calculation
                                    ' depends on that form.
                                    vl_ult_compra = Format(CDbl(vl_ult_compra) + CDbl(Rst_Ult_Compra.Fields("VL_ULTIMA_COMPRA").Value), "Standard")
                                    vl_custo_reposicao = Format(CDbl(vl_custo_reposicao) + CDbl(Rst_Ult_Compra.Fields("VL_CUSTO_REPOSICAO").Value), "Standard")
                                    vl_custo_medio = Format(CDbl(vl_custo_medio) + CDbl(Rst_Ult_Compra.Fields("VL_CUSTO_MEDIO").Value), "Standard")
                                    vl_custo_final_apontado = Format(CDbl(vl_custo_final_apontado) + CDbl(Rst_Ult_Compra.Fields("VL_CUSTO_FINAL_APONTADO").Value), "Standard")
                                    vl_custo_final = Format(CDbl(vl_custo_final) + CDbl(Rst_Ult_Compra.Fields("VL_CUSTO_FINAL").Value), "Standard")
                                    vl_custo_final_medio = Format(CDbl(vl_custo_final_medio) + CDbl(Rst_Ult_Compra.Fields("VL_CUSTO_FINAL_MEDIO").Value), "Standard")
                                    num_Aliquota = Format(CDbl(num_Aliquota) + CDbl(Rst_Ult_Compra.Fields("AL_ICMS_DENTRO_UF").Value), "Standard")
                                    pr_decrescimo_ICMS = Format(CDbl(pr_decrescimo_ICMS) + CDbl(Rst_Ult_Compra.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value), "Standard")

                                End If

                                ' The cost recordset is closed and released here, so the Catch
                                ' block only meets it if the failure happens inside this block.
                                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                    .Close()
                                End If

                            End With

                            Rst_Ult_Compra = Nothing

                        End If

                        ' 'AL_FCP_ST' contains 'AL_FCP', so the second test alone is true for
                        ' either name.
                        If Ds_Obs_Regra.IndexOf("AL_FCP_ST") >= 0 Or Ds_Obs_Regra.IndexOf("AL_FCP") >= 0 Then
                            Dim Fcp_Material As Object

                            ' The result is late-bound and read by member name. PR_FCP_MATERIAL
                            ' fills '@AL_FCP' and PR_FCP fills '@AL_FCP_ST'. When Nothing is
                            ' returned, both keep "0".
                            Fcp_Material = BuscarAliquotasFCP(Cod_Lancamento, Nr_Origem, Cod_Item)

                            If Not IsNothing(Fcp_Material) Then
                                al_FCP = Format(Fcp_Material.PR_FCP_MATERIAL, "Standard")
                                al_FCP_ST = Format(Fcp_Material.PR_FCP, "Standard")
                            End If

                        End If

                        ' Multi-line rules are rebuilt line by line. A single-line rule is filled
                        ' as a whole in the Else branch, which is the only path that fills the
                        ' @VL_REDUCAO_ placeholders explicitly; @AL_ICMS_ANTIGA is filled
                        ' explicitly there and on every line of a multi-line rule.
                        If Array_Obs_Regra.Length > 1 Then

                            Ds_Obs_Regra = "" 'Para pegar a regra linha linha

                            ' Each line is handled on its own, but the output joins into
                            ' Ds_Obs_Regra separated by spaces, in the original order.
                            For l = 0 To Array_Obs_Regra.Length - 1

                                ' Traced through the three renames, '@VL_FCP' becomes
                                ' '@VL_FCP_ICMS'. '@VL_FCP_ST' passes through '@VL_FCP_ICMS_ST'
                                ' back to '@VL_FCP_ST'. '@VL_FCP_ICMS' passes through
                                ' '@VL_FCP_ICMS_ICMS' back to '@VL_FCP_ICMS'. So only the bare
                                ' name changes, provided the three run in this order.
                                Array_Obs_Regra(l) = Replace(Array_Obs_Regra(l), "VL_FCP", "VL_FCP_ICMS")
                                Array_Obs_Regra(l) = Replace(Array_Obs_Regra(l), "VL_FCP_ICMS_ST", "VL_FCP_ST")
                                Array_Obs_Regra(l) = Replace(Array_Obs_Regra(l), "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")

                                ' A '#' marks a line to be calculated: it is filled alone, sent to
                                ' Get_Calculo_SQL and appended. A line without '#' is appended
                                ' first and then filled as text across the whole accumulated
                                ' string.
                                If Array_Obs_Regra(l).IndexOf("#") >= 0 Then

                                    Ds_campos_Pesquisa = Replace(Array_Obs_Regra(l).ToString, "#", "")

                                    If Array_Obs_Regra(l).IndexOf("VL_CUSTO_MEDIO") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("VL_ULTIMA_COMPRA") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("VL_CUSTO_REPOSICAO") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("AL_ICMS_DENTRO_UF") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("NR_MARGEM_SITUACAO_TRIBUTARIA") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("VL_CUSTO_FINAL") >= 0 Or _
                                         Array_Obs_Regra(l).IndexOf("VL_CUSTO_FINAL_MEDIO") >= 0 Then

                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_CUSTO_MEDIO", vl_custo_medio)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_ULTIMA_COMPRA", vl_ult_compra)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_CUSTO_REPOSICAO", vl_custo_reposicao)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@AL_ICMS_DENTRO_UF", num_Aliquota)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@NR_MARGEM_SITUACAO_TRIBUTARIA", pr_decrescimo_ICMS)
                                        ' '_APONTADO' and '_MEDIO' are replaced before
                                        ' '@VL_CUSTO_FINAL'. Otherwise '@VL_CUSTO_FINAL_MEDIO'
                                        ' would become the final cost followed by the literal
                                        ' '_MEDIO'.
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_CUSTO_FINAL_APONTADO", vl_custo_final_apontado)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_CUSTO_FINAL_MEDIO", vl_custo_final_medio)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@VL_CUSTO_FINAL", vl_custo_final)

                                    End If

                                    If Array_Obs_Regra(l).IndexOf("AL_FCP_ST") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("AL_FCP") >= 0 Then

                                        ' '@AL_FCP_ST' goes first for the same reason: replacing
                                        ' '@AL_FCP' first would leave the value followed by '_ST'.
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@AL_FCP_ST", al_FCP_ST)
                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@AL_FCP", al_FCP)

                                    End If

                                    ' This runs before the column loop because the AL_ICMS column
                                    ' comes earlier in the SELECT. '@AL_ICMS' would otherwise
                                    ' consume the front of '@AL_ICMS_ANTIGA'.
                                    Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@AL_ICMS_ANTIGA", al_ICMS_Antiga)

                                    ' One slot per column of the item row. The names are then put
                                    ' into the order returned by Ordena_Vetor_String_Por_Tamanho.
                                    ReDim vetor_campos(Rst_Lancamento.Fields.Count - 1)

                                    j = 0

                                    For n = 0 To Rst_Lancamento.Fields.Count - 1

                                        vetor_campos(n) = Rst_Lancamento.Fields(n).Name

                                    Next

                                    'Devido a Margem de segurança, algumas
                                    'variáveis sempre eram inseridas de maneira errada
                                    'dentro da OBS
                                    '
                                    'Solução: Verificar os archotes e normalziar o mesmo.
                                    'Dentro do 'CALCULO SQL', será executado a correção
                                    'dos os campos so campo observação.
                                    For Each Str_Campo_Corrente In Ordena_Vetor_String_Por_Tamanho(vetor_campos)
                                        ' j starts at 0, so the returned names are written back
                                        ' over vetor_campos from index 0.
                                        vetor_campos(j) = Str_Campo_Corrente
                                        j += 1
                                    Next

                                    ' The outer loop walks the columns in SELECT order, and that
                                    ' order decides which placeholder is filled first. The inner
                                    ' loop only finds the column's name in vetor_campos. Each
                                    ' SELECT lists a longer name before the shorter name it starts
                                    ' with: VL_ICMS_SUBST and VL_ICMS_DESONERADO before VL_ICMS,
                                    ' AL_ICMS_SUBST before AL_ICMS, VL_BASE_ICMS_SUBST before
                                    ' VL_BASE_ICMS, and VL_FRETEAP before VL_FRETE.
                                    For n = 0 To vetor_campos.Length - 1

                                        For j = 0 To vetor_campos.Length - 1

                                            If vetor_campos(j) = Rst_Lancamento.Fields(n).Name Then

                                                Select Case Rst_Lancamento.Fields(n).Type.ToString

                                                    ' Type.ToString gives the ADO enum name. Decimal and
                                                    ' numeric columns are formatted "Standard", with
                                                    ' null read as 0. Every other type goes in as its
                                                    ' raw value, so an integer column such as ANO is
                                                    ' inserted as plain digits.
                                                    Case "adDecimal", "adNumeric"

                                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@" & vetor_campos(j), Format(CDbl(If(IsDBNull(Rst_Lancamento.Fields(n).Value), 0, Rst_Lancamento.Fields(n).Value)), "Standard"))

                                                    Case Else

                                                        Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, "@" & vetor_campos(j), Rst_Lancamento.Fields(n).Value)

                                                End Select

                                            End If

                                        Next

                                    Next

                                    ' With comma decimals, "1.234,50*2" becomes "1234,50*2" here
                                    ' and then "1234.50*2". Text values inserted into the line
                                    ' also lose their dots and commas.
                                    Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, ".", "")
                                    Ds_campos_Pesquisa = Replace(Ds_campos_Pesquisa, ",", ".")
                                    ' The text returned by Get_Calculo_SQL is what joins the
                                    ' output, after a single space.
                                    Ds_campos_Pesquisa = Get_Calculo_SQL(Ds_campos_Pesquisa)

                                    Ds_Obs_Regra &= " " & Ds_campos_Pesquisa

                                Else

                                    ' The same column-name setup as in the '#' branch, repeated
                                    ' for lines that are only filled as text.
                                    ReDim vetor_campos(Rst_Lancamento.Fields.Count - 1)

                                    j = 0

                                    For n = 0 To Rst_Lancamento.Fields.Count - 1

                                        vetor_campos(n) = Rst_Lancamento.Fields(n).Name

                                    Next

                                    'Devido a Margem de segurança, algumas
                                    'variáveis sempre eram inseridas de maneira errada
                                    'dentro da OBS
                                    '
                                    'Solução: Verificar os archotes e normalziar o mesmo.
                                    'Dentro do 'CALCULO SQL', será executado a correção
                                    'dos os campos so campo observação.
                                    For Each Str_Campo_Corrente In Ordena_Vetor_String_Por_Tamanho(vetor_campos)
                                        vetor_campos(j) = Str_Campo_Corrente
                                        j += 1
                                    Next

                                    ' The first output starts the text without a leading space.
                                    ' Later ones join after a single space.
                                    If Trim(Ds_Obs_Regra) = "" Then
                                        Ds_Obs_Regra = Array_Obs_Regra(l)
                                    Else
                                        Ds_Obs_Regra &= " " & Array_Obs_Regra(l)
                                    End If

                                    ' The test looks only at the current line, but the
                                    ' replacements run over the whole accumulated text. This also
                                    ' reaches any placeholder left from earlier non-'#' lines.
                                    If Array_Obs_Regra(l).IndexOf("VL_CUSTO_MEDIO") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("AL_ICMS_DENTRO_UF") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("NR_MARGEM_SITUACAO_TRIBUTARIA") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("VL_ULTIMA_COMPRA") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("VL_CUSTO_REPOSICAO") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("VL_CUSTO_FINAL") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("VL_CUSTO_FINAL_APONTADO") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("VL_CUSTO_FINAL_MEDIO") >= 0 Then

                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_MEDIO", vl_custo_medio)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_ULTIMA_COMPRA", vl_ult_compra)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_REPOSICAO", vl_custo_reposicao)

                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_ICMS_DENTRO_UF", num_Aliquota)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@NR_MARGEM_SITUACAO_TRIBUTARIA", pr_decrescimo_ICMS)

                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL_APONTADO", vl_custo_final_apontado)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL_MEDIO", vl_custo_final_medio)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL", vl_custo_final)

                                    End If

                                    If Array_Obs_Regra(l).IndexOf("AL_FCP_ST") >= 0 Or _
                                        Array_Obs_Regra(l).IndexOf("AL_FCP") >= 0 Then

                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_FCP_ST", al_FCP_ST)
                                        Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_FCP", al_FCP)

                                    End If

                                    ' As in the '#' branch, this comes before the column loop so
                                    ' that '@AL_ICMS' cannot split '@AL_ICMS_ANTIGA'.
                                    Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_ICMS_ANTIGA", al_ICMS_Antiga)

                                    For n = 0 To vetor_campos.Length - 1

                                        ' Column 0 is CD_MATERIAL in every query, and its name
                                        ' appears once in vetor_campos. So each non-'#' line adds
                                        ' exactly one leading space to the text, and the final
                                        ' space collapse removes it.
                                        If n = 0 Then

                                            For j = 0 To vetor_campos.Length - 1

                                                If vetor_campos(j) = Rst_Lancamento.Fields(n).Name Then

                                                    Select Case Rst_Lancamento.Fields(n).Type.ToString

                                                        Case "adDecimal", "adNumeric"

                                                            Ds_Obs_Regra = " " & Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Format(CDbl(If(IsDBNull(Rst_Lancamento.Fields(n).Value), 0, Rst_Lancamento.Fields(n).Value)), "Standard"))

                                                        Case Else

                                                            Ds_Obs_Regra = " " & Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Rst_Lancamento.Fields(n).Value)

                                                    End Select

                                                End If

                                            Next

                                        Else

                                            For j = 0 To vetor_campos.Length - 1

                                                If vetor_campos(j) = Rst_Lancamento.Fields(n).Name Then

                                                    Select Case Rst_Lancamento.Fields(n).Type.ToString

                                                        Case "adDecimal", "adNumeric"

                                                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Format(CDbl(If(IsDBNull(Rst_Lancamento.Fields(n).Value), 0, Rst_Lancamento.Fields(n).Value)), "Standard"))

                                                        Case Else

                                                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Rst_Lancamento.Fields(n).Value)

                                                    End Select

                                                End If

                                            Next

                                        End If

                                    Next

                                End If

                            Next

                        Else

                            ' The single-line path fills the whole rule at once. Any '#' is left
                            ' in place here and removed during the calculation step further down.
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_MEDIO", vl_custo_medio)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_ULTIMA_COMPRA", vl_ult_compra)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_REPOSICAO", vl_custo_reposicao)

                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_ICMS_DENTRO_UF", num_Aliquota)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@NR_MARGEM_SITUACAO_TRIBUTARIA", pr_decrescimo_ICMS)

                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL_APONTADO", vl_custo_final_apontado)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL_MEDIO", vl_custo_final_medio)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_CUSTO_FINAL", vl_custo_final)

                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_ICMS_ANTIGA", al_ICMS_Antiga)

                            ' These are the same renames as in the line-by-line path; keep the
                            ' lines in this order.
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "VL_FCP", "VL_FCP_ICMS")
                            ' The trace shown for the line-by-line renames applies here unchanged.
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "VL_FCP_ICMS_ST", "VL_FCP_ST")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")

                            ' '@AL_FCP_ST' comes before '@AL_FCP' so the shorter name does not
                            ' split the longer one.
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_FCP_ST", al_FCP_ST)
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@AL_FCP", al_FCP)

                            ' These five take a fixed "0,00". The separator swap before
                            ' calculation turns it into "0.00".
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_REDUCAO_TRANSPORTE", "0,00")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_REDUCAO_ALIMENTACAO", "0,00")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_REDUCAO_SUBCONTRATADO", "0,00")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_REDUCAO_ASSISTENCIAMEDICA", "0,00")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@VL_REDUCAO_MATERIAIS", "0,00")

                            ' The same column-name setup as the line-by-line path, applied once to
                            ' the whole rule.
                            ReDim vetor_campos(Rst_Lancamento.Fields.Count - 1)

                            j = 0

                            For n = 0 To Rst_Lancamento.Fields.Count - 1

                                vetor_campos(n) = Rst_Lancamento.Fields(n).Name

                            Next

                            'Devido a Margem de segurança, algumas
                            'variáveis sempre eram inseridas de maneira errada
                            'dentro da OBS
                            '
                            'Solução: Verificar os archotes e normalziar o mesmo.
                            'Dentro do 'CALCULO SQL', será executado a correção
                            'dos os campos so campo observação.
                            For Each Str_Campo_Corrente In Ordena_Vetor_String_Por_Tamanho(vetor_campos)
                                vetor_campos(j) = Str_Campo_Corrente
                                j += 1
                            Next

                            ' Replacement order again follows the SELECT column order, which
                            ' places longer prefixed names first.
                            For n = 0 To Rst_Lancamento.Fields.Count - 1

                                For j = 0 To vetor_campos.Length - 1

                                    If vetor_campos(j) = Rst_Lancamento.Fields(n).Name Then

                                        Select Case Rst_Lancamento.Fields(n).Type.ToString

                                            Case "adDecimal", "adNumeric"

                                                ' Decimal and numeric columns are formatted
                                                ' "Standard", with null read as 0. Other types are
                                                ' inserted raw.
                                                Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Format(CDbl(If(IsDBNull(Rst_Lancamento.Fields(n).Value), 0, Rst_Lancamento.Fields(n).Value)), "Standard"))

                                            Case Else

                                                Ds_Obs_Regra = Replace(Ds_Obs_Regra, "@" & vetor_campos(j), Rst_Lancamento.Fields(n).Value)

                                        End Select

                                    End If

                                Next

                            Next

                        End If

                    End If

                    ' Only a non-blank filled rule is calculated and merged. A blank result
                    ' returns "".
                    If Trim(Ds_Obs_Regra) <> "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
                        System.Windows.Forms.Application.DoEvents()

                        ' In the single-line path, any "Standard" value with a comma decimal is
                        ' enough to send the rule to calculation, even without '#'. Multi-line
                        ' output passes through again only if '#' or ',' is still present.
                        If Ds_Obs_Regra.IndexOf("#") >= 0 OrElse Ds_Obs_Regra.IndexOf(",") >= 0 Then
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, "#", "")
                            ' The order matters: dots are removed before commas become dots.
                            ' Otherwise the new decimal points would be stripped as well.
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, ".", "")
                            Ds_Obs_Regra = Replace(Ds_Obs_Regra, ",", ".")
                            Ds_Obs_Regra = Get_Calculo_SQL(Ds_Obs_Regra)
                        End If

                        ' Removing every earlier copy of the filled rule before appending it means
                        ' a repeated call moves the rule to the end instead of duplicating it. For
                        ' example, "ABC X" with rule "X" becomes "ABC " and then "ABC  X", and the
                        ' final collapse gives "ABC X".
                        Ds_Obs_impostos_Ref = Replace(Ds_Observacao, Ds_Obs_Regra, "", 1, -1, CompareMethod.Binary)
                        Ds_Obs_impostos_Ref = Replace(Ds_Obs_impostos_Ref, " " & Ds_Obs_Regra, "", 1, -1, CompareMethod.Binary)
                        ' String.Replace removes the literal text '[TEXTO:]+'. It is not applied
                        ' as a regular expression.
                        Ds_Obs_impostos_Ref &= " " & Ds_Obs_Regra.Replace("[TEXTO:]+", "")

                        ' Ds_Obs_impostos is still empty at this point, so the merged text is
                        ' simply copied into it.
                        If Trim(Ds_Obs_impostos) = "" Then
                            Ds_Obs_impostos = Ds_Obs_impostos_Ref
                        Else
                            Ds_Obs_impostos &= " " & Ds_Obs_impostos_Ref
                        End If

                    End If

                End If

                ' The item recordset is closed here on the normal path. The Catch block closes it
                ' on failure.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

            End With

            Rst_Lancamento = Nothing

            ' Removes the vbLf left by splitting CRLF on vbCr, collapses runs of spaces and trims.
            ' For example, "  ABC   X" becomes "ABC X".
            If Trim(Ds_Obs_impostos) <> "" Then

                Ds_Obs_impostos_Ref = Replace(Ds_Obs_impostos, vbLf, "", 1, -1, CompareMethod.Binary)

                Ds_Obs_impostos_Ref = Trim(Regex.Replace(Ds_Obs_impostos_Ref, " +", " "))

            End If

            ' The ready text is set only on this path. After a failure the status bar keeps the
            ' waiting message.
            frm_Principal.st_Status.Text = "Pronto."

            ' This is "" when no row, rule or non-blank filled text was produced.
            Get_Regra_OBS_NF_Item = Ds_Obs_impostos_Ref

        Catch ex As System.Exception
            ' Errors are reported through Trata_Erros with this method's name rather than
            ' rethrown, so callers always get a string back.
            Call Trata_Erros(ex.Message & vbCrLf & _
                                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            ' Both recordsets are closed here, since either may still be open when the failure
            ' happens.
            Fechar_Recordset(Rst_Ult_Compra)
            Fechar_Recordset(Rst_Lancamento)

            ' Returns whatever merged text existed at the failure point. A failure before the
            ' merge block returns "", and a later one returns the text without the final
            ' normalization.
            Get_Regra_OBS_NF_Item = Ds_Obs_impostos_Ref

        End Try

    End Function


End Module
