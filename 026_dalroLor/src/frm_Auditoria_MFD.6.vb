' Reconciles point-of-sale (PDV) item rows with item data read from the fiscal printer (ECF),
' through the shared connection CnBanco. A cancelled item has its origin-44 stock and cost kardex
' entries recalculated and removed. An existing item row can be overwritten from an ECF record, or
' have its cancelled flag cleared. A missing item can be inserted after looking up the product's
' CME and CFOP. Each change that writes the item row is followed by SP_TOTAL_PDV and GravarMD5 for
' that PDV and item, and an inserted item then gets its stock updated through
' Atualizar_Estoque_Item_Faturado.
Imports ADODB

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes the stock effect of one cancelled item. It reads the item's company, branch, launch
    ''' date and material, runs PROCEDURE_CALCULA_ESTOQUE with origin 44, and then deletes the
    ''' item's origin-44 kardex cost and stock rows. Cd_Pdv and Cd_Item are concatenated unquoted,
    ''' so they must be numeric text. Errors are reported through Trata_Erros and not rethrown, so
    ''' the caller cannot tell whether the update happened.
    ''' </summary>
    Private Sub Atualizar_Estoque_Cancelamento_Item(ByVal Cd_Pdv As String, ByVal Cd_Item As String)
        Try
            Dim TbPdv As Recordset
            Dim Sql As String

            ' Shows the status before any database work, so the user sees it while the queries
            ' run.
            Call Atualizar_Menu_Status("Aguarde... Atualizando Estoque.")


            'ABRINDO AS TABELAS E BUSCANDO OS DADOS DE CABEÇALHO DO PDV
            TbPdv = New Recordset
            With TbPdv
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below relies on; a server-side forward-only ADO cursor can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT DBO.TBL_PDV.CD_PDV, " & _
                "DBO.TBL_PDV_ITENS.CD_ID, " & _
                "DBO.TBL_PDV.DT_LANCAMENTO, " & _
                "DBO.TBL_PDV.CD_FILIAL, " & _
                "DBO.TBL_PDV.CD_EMPRESA, " & _
                "DBO.TBL_PDV_ITENS.CD_MATERIAL " & _
                "FROM DBO.TBL_PDV " & _
                "INNER JOIN DBO.TBL_PDV_ITENS ON DBO.TBL_PDV.CD_PDV = DBO.TBL_PDV_ITENS.CD_PDV " & _
                "WHERE(DBO.TBL_PDV.CD_PDV = " & Cd_Pdv & ") AND (CD_ITEM = " & Cd_Item & ")"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPdv, Sql)

                ' When no row matches, nothing is recalculated or deleted. The fields are read
                ' from the current (first) row only. The launch date is passed to the procedure as
                ' six digits in year, month, day order (yyMMdd).
                If .RecordCount > 0 Then

                    '-- 44 - CUPOM FISCAL (SE FOR REATIVAR A MIRD E FIZER A VENDA NO ECF MESMO APÓS ELA ESTAR REATIVADA)

                    '---------------------------------------------------------------------------------------------
                    '-- ZERANDO O ESTOQUE TEMPO REAL DOS PRODUTOS, NESTE CUPOM
                    '---------------------------------------------------------------------------------------------
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & _
                                    !CD_EMPRESA & ", " & _
                                    "44," & !CD_PDV & ", " & !CD_ID & ", '" & Format(!DT_LANCAMENTO, "yyMMdd") & "', " & _
                                    !CD_FILIAL & ", " & !CD_MATERIAL)

                    ' In the kardex tables, CD_LANCAMENTO holds the PDV code for origin 44. Each
                    ' Execute runs on its own with no transaction here, so a failure after the
                    ' procedure call leaves the earlier statements applied.
                    CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & _
                                        "WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " & Cd_Pdv & ") AND (CD_ITEM = " & Cd_Item & ")")
                    ' Same filter as the cost delete, so both kardex tables lose the same item's
                    ' entries.
                    CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & _
                                    "WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " & Cd_Pdv & ") AND (CD_ITEM = " & Cd_Item & ")")

                End If

                ' Reached only when no exception occurred; on error the recordset is left to the
                ' Catch path unclosed.
                .Close()
            End With
            TbPdv = Nothing
        Catch ex As Exception
            ' The method name is appended so the error report shows which step failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a '...' SQL literal, for example D'AGUA
    ''' becomes D''AGUA. Convert.ToString turns Nothing and DBNull into an empty string.
    ''' </summary>
    Private Shared Function Valor_Texto_Sql(ByVal Valor As Object) As String
        Return Replace(Convert.ToString(Valor), "'", "''")
    End Function

    ''' <summary>
    ''' Formats with the invariant culture so the decimal separator is always a dot. For example,
    ''' 12.5 is written as 12.5 and not as 12,5, which SQL would read as two values. A DBNull value
    ''' makes Convert.ToDecimal throw, while Nothing gives 0.
    ''' </summary>
    Private Shared Function Valor_Numero_Sql(ByVal Valor As Object) As String
        Return Convert.ToDecimal(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Overwrites an existing item row with the values of the current record of TbItemECF, so the
    ''' caller must position that recordset first. Triggers are disabled and re-enabled inside the
    ''' same batch. VL_ICMS is computed here as base times rate divided by 100, for example base 200
    ''' and rate 18 give 36, rather than taken from the ECF.
    ''' </summary>
    Private Sub Atualizar_Item_Sistema(ByVal Cd_Pdv As String, ByVal Cd_Item As String, ByVal TbItemECF As Recordset)
        Try

            Call Atualizar_Menu_Status("Aguarde... Atualizando Item.")

            'VENDENDO UM ITEM AO FINAL DO PEDIDO
            CnBanco.Execute(" ALTER TABLE TBL_PDV_ITENS DISABLE TRIGGER ALL " & _
                            " UPDATE dbo.TBL_PDV_ITENS " & _
                            "SET  NR_QUANTIDADE = " & Valor_Numero_Sql(TbItemECF!NR_QUANTIDADE) & ", " & _
                            " VL_UNITARIO = " & Valor_Numero_Sql(TbItemECF!VL_UNITARIO) & ", " & _
                            " VL_TOTAL = " & Valor_Numero_Sql(TbItemECF!VL_TOTAL) & ", " & _
                            " DS_SITTRIBUTARIA = '" & Valor_Texto_Sql(TbItemECF!CD_SITUACAO_TRIBUTARIA) & "', " & _
                            " VL_BASE_ICMS = " & Valor_Numero_Sql(TbItemECF!VL_BASE_ICMS) & ", " & _
                            " AL_ICMS = " & Valor_Numero_Sql(TbItemECF!AL_ICMS) & ", " & _
                            " VL_ICMS = " & Valor_Numero_Sql(CDbl(TbItemECF!VL_BASE_ICMS) * CDbl(TbItemECF!AL_ICMS) / 100) & ", " & _
                            " VL_DESCONTO_ITEM = " & Valor_Numero_Sql(TbItemECF!VL_DESCONTO_ITEM) & ", " & _
                            " VL_ACRESCIMO_ITEM = " & Valor_Numero_Sql(TbItemECF!VL_ACRESCIMO_ITEM) & ", " & _
                            " NR_CUPOM_FISCAL = " & Valor_Numero_Sql(TbItemECF!NR_CUPOM_FISCAL) & ", " & _
                            " NR_SITTRIBUTARIA_ECF = '" & Valor_Texto_Sql(TbItemECF!NR_SITTRIBUTARIA_ECF) & "', " & _
                            " NR_SERIE = '" & Valor_Texto_Sql(lbl_Nr_Serie_Impressora.Text) & "'" & _
                            " WHERE CD_PDV = " & Cd_Pdv & " AND CD_ITEM = " & Cd_Item & _
                            " ALTER TABLE TBL_PDV_ITENS ENABLE TRIGGER ALL ")

            ' Runs only if the update batch did not throw, so the PDV totals are recalculated
            ' after the item row has changed.
            CnBanco.Execute("EXEC SP_TOTAL_PDV " & Cd_Pdv)

            ' The filter text built from the PDV and item identifies the row of TBL_PDV_ITENS that
            ' GravarMD5 is given.
            Call GravarMD5(String.Format("CD_PDV = {0} AND CD_ITEM = {1})", Cd_Pdv, Cd_Item), "TBL_PDV_ITENS", "")

        Catch ex As Exception

            ' A failure inside the batch can happen after DISABLE TRIGGER ran, so the triggers are
            ' re-enabled here. If this statement itself throws, it escapes the Catch and
            ' Trata_Erros is not reached.
            CnBanco.Execute("ALTER TABLE TBL_PDV_ITENS ENABLE TRIGGER ALL")
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the item as not cancelled and then calls GravarMD5 for the row. Unlike the other
    ''' methods here it has no Try, so database errors propagate to the caller.
    ''' </summary>
    Private Sub Faturar_Item(ByVal Cd_Pdv As String, ByVal Cd_Item As String)


        Call Atualizar_Menu_Status("Aguarde... Faturando Item.")

        CnBanco.Execute("UPDATE dbo.TBL_PDV_ITENS SET X_CANCELADO = 0 " & _
                            "WHERE CD_PDV = " & Cd_Pdv & " AND CD_ITEM = " & Cd_Item)

        Call GravarMD5(String.Format("CD_PDV = {0} AND CD_ITEM = {1})", Cd_Pdv, Cd_Item), "TBL_PDV_ITENS", "")

    End Sub

    ''' <summary>
    ''' Inserts an item that exists on the ECF but not in the PDV. The product must be visible in
    ''' the PDV, active, and belong to Codigo_Filial. If it is not found, nothing is inserted and no
    ''' message appears. The product's CME must be numeric, or the user is warned and the method
    ''' stops. The CFOP is found through TBL_CME and TBL_CFOP. After the insert come the totals,
    ''' GravarMD5 and the stock update.
    ''' </summary>
    Private Sub Vender_Item_Sistema(ByVal Cd_Pdv As String, ByVal TbItemECF As Recordset)
        Try
            Dim Sql As String
            Dim cd_cme As String
            Dim ds_cme As String
            Dim Resp As String

            Dim ds_cfop As String
            Dim ds_natureza As String

            Dim TbProduto As Recordset
            Dim TbCFOP As Recordset


            ' Empty defaults mean the insert writes empty text for natureza and CFOP when either
            ' lookup finds nothing.
            cd_cme = String.Empty
            ds_cme = String.Empty
            ds_cfop = String.Empty
            ds_natureza = String.Empty

            TbCFOP = New Recordset
            TbProduto = New Recordset

            With TbProduto
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' State 1 is adStateOpen. The recordset was just created, so this only guards
                ' against reuse.
                If .State = 1 Then .Close()

                '-- TRAZENDO AS INFORMACOES DO PRODUTO
                Sql = "SELECT CD_MATERIAL, CD_CME_DUF, DS_CME_DUF, " & _
                    "NR_SITTRIBUTARIA_ECF, NR_PERCENTUAL_COMISSAO, AL_ICMS_DENTRO_UF, " & _
                    "DS_MATERIAL_NF, VL_VENDA, CD_CODBARRA, NR_ESTOQUE_DISPONIVEL, " & _
                    "IM_FOTO, X_SERVICO, NR_PERCENTUAL_COMISSAO, DS_ABREVIATURA " & _
                    "FROM DBO.SEL_MATERIAIS_ESTOQUE_PDV WHERE (X_EXIBIR_PDV = 1) " & _
                    "AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_MATERIAL = " & Valor_Numero_Sql(TbItemECF!CD_MATERIAL) & ") AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbProduto, Sql)

                If .RecordCount > 0 Then

                    ' A non-numeric CD_CME_DUF leaves cd_cme empty, which makes the next check
                    ' fail and stops the sale with a message.
                    If IsNumeric(!CD_CME_DUF) Then
                        cd_cme = !CD_CME_DUF
                    End If

                    If Not IsDBNull(!DS_CME_DUF) Then
                        ds_cme = !DS_CME_DUF
                    End If

                    If IsNumeric(cd_cme) Then
                        Resp = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_CFOP_CONTRIBUINTE", "TBL_CME", "CD_CME = " & cd_cme, "", "")

                        ' Only a numeric answer is used, because Resp is concatenated unquoted as
                        ' CD_CFOP.
                        If IsNumeric(Resp) Then

                            With TbCFOP
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                If .State = 1 Then .Close()

                                Sql = "SELECT DS_NATUREZA_RESUMIDA, DS_CFOP_DENTRO FROM TBL_CFOP WHERE CD_CFOP = " & Resp

                                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbCFOP, Sql)

                                ' If the CFOP row is missing, ds_natureza and ds_cfop stay empty
                                ' and the insert still goes ahead.
                                If .RecordCount > 0 Then

                                    ds_natureza = !DS_NATUREZA_RESUMIDA
                                    ds_cfop = !DS_CFOP_DENTRO
                                End If
                                .Close()
                            End With
                            TbCFOP = Nothing
                        End If
                    Else
                        ' Stops before anything is written: no item row, totals, MD5 or stock
                        ' update.
                        MsgBox(String.Format("Verifique a natureza do produto {0}, impossível continuar.", TbItemECF!CD_MATERIAL), MsgBoxStyle.Information, "Atenção")
                        .Close()
                        Exit Sub
                    End If

                    Dim cd_material As String
                    Dim ds_material_nf As String
                    Dim X_Servico As Boolean

                    cd_material = !CD_MATERIAL
                    ds_material_nf = !DS_MATERIAL_NF
                    X_Servico = !X_SERVICO


                    'VENDENDO UM ITEM AO FINAL DO PEDIDO
                    CnBanco.Execute(" ALTER TABLE TBL_PDV_ITENS DISABLE TRIGGER ALL " & _
                                        " INSERT INTO dbo.TBL_PDV_ITENS " & _
                                        "(CD_PDV,         " & _
                                        "CD_ITEM,                                   " & _
                                        "CD_MATERIAL,                                    " & _
                                        "DS_MATERIAL,                                    " & _
                                        "DS_NATUREZA,           " & _
                                        "DS_CFOP,          " & _
                                        "NR_SITTRIBUTARIA_ECF,                                    " & _
                                        "CD_CME,          " & _
                                        "DS_CME,           " & _
                                        "DS_UNIDADE,                                                   " & _
                                        "NR_SERIE,                                 " & _
                                        "NR_QUANTIDADE,                                                      " & _
                                        "VL_UNITARIO,                                                      " & _
                                        "VL_TOTAL,                                                       " & _
                                        "DS_SITTRIBUTARIA,                                                            " & _
                                        "VL_BASE_ICMS,                                                      " & _
                                        "AL_ICMS,                                                       " & _
                                        "VL_ICMS,                                                                                                                   " & _
                                        "NR_CUPOM_FISCAL,                                   " & _
                                        "VL_DESCONTO_ITEM,                                                      " & _
                                        "VL_ACRESCIMO_ITEM) " & _
                                        " VALUES " & _
                                        "(" & _
                                        "                   " & Cd_Pdv & ", " & _
                                        Valor_Numero_Sql(TbItemECF!CD_ITEM) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!CD_MATERIAL) & ", '" & _
                                        Replace(TbItemECF!DS_PRODUTO & "", "'", "''") & "', '" & _
                                        Valor_Texto_Sql(ds_natureza) & "', '" & _
                                        Valor_Texto_Sql(ds_cfop) & "', '" & _
                                        Valor_Texto_Sql(TbItemECF!NR_SITTRIBUTARIA_ECF) & "', " & _
                                        cd_cme & ", '" & _
                                        Valor_Texto_Sql(ds_cme) & "', '" & _
                                        Valor_Texto_Sql(Trim(TbItemECF!DS_UNIDADE).ToUpper) & "', '" & _
                                        Valor_Texto_Sql(lbl_Nr_Serie_Impressora.Text) & "', " & _
                                        Valor_Numero_Sql(TbItemECF!NR_QUANTIDADE) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!VL_UNITARIO) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!VL_TOTAL) & ", '" & _
                                        Valor_Texto_Sql(Replace(TbItemECF!CD_SITUACAO_TRIBUTARIA, ",", ".")) & "', " & _
                                        Valor_Numero_Sql(TbItemECF!VL_BASE_ICMS) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!AL_ICMS) & ", " & _
                                        Valor_Numero_Sql(CDbl(TbItemECF!VL_BASE_ICMS) * CDbl(TbItemECF!AL_ICMS) / 100) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!NR_CUPOM_FISCAL) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!VL_DESCONTO_ITEM) & ", " & _
                                        Valor_Numero_Sql(TbItemECF!VL_ACRESCIMO_ITEM) & ") " & _
                                        " ALTER TABLE TBL_PDV_ITENS ENABLE TRIGGER ALL")

                    ' The insert above ran in one batch with triggers disabled. DS_PRODUTO & ""
                    ' turns a null description into empty text, commas in the tributary situation
                    ' become dots, and cd_cme goes in unquoted because it was checked as numeric.
                    ' The totals procedure then runs for the PDV.
                    CnBanco.Execute("EXEC SP_TOTAL_PDV " & Cd_Pdv)

                    ' The item number comes from the ECF record and is formatted like the value
                    ' inserted, so the filter names the new row.
                    Call GravarMD5(String.Format("CD_PDV = {0} AND CD_ITEM = {1})", Cd_Pdv, Valor_Numero_Sql(TbItemECF!CD_ITEM)), "TBL_PDV_ITENS", "")

                    ' The stock update runs only after a successful insert. CInt on CD_ITEM throws
                    ' if the value cannot be converted, and that error is then handled by the
                    ' Catch below.
                    Atualizar_Estoque_Item_Faturado(Cd_Pdv, CInt(TbItemECF!CD_ITEM), CStr(TbItemECF!NR_QUANTIDADE), CStr(TbItemECF!CD_MATERIAL))

                End If
                ' Closes the product recordset whether or not the product was found; the
                ' early-exit path closes it itself.
                .Close()
            End With
            TbProduto = Nothing

        Catch ex As Exception

            ' Same recovery as in Atualizar_Item_Sistema: re-enables triggers in case the insert
            ' batch failed after disabling them.
            CnBanco.Execute("ALTER TABLE TBL_PDV_ITENS ENABLE TRIGGER ALL")
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
