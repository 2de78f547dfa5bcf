' Reconciles a PDV's items in the database with the items recorded for an ECF coupon in
' TMP_PDV_AUDITORIA_CAT_ITENS, and reverses the stock postings of a PDV. Cancelar_Estoque reads
' the PDV joined with its items and, for each item, runs the stock procedure and deletes the
' kardex rows that carry origin 44 and this PDV code. Verificar_Itens runs the item reconciliation
' in a fixed order: it removes extra items, then realigns item numbers, then handles each audited
' item. For each one it cancels it, bills it, updates it or inserts it. All steps share the
' CnBanco connection, and every temp table query is filtered by Codigo_Usuario, so each user only
' sees their own audited rows.
Imports ADODB
Imports Microsoft.VisualBasic

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reverses only the stock side of a PDV, one pass per joined item row. Any exception is logged
    ''' through Trata_Erros and not rethrown, so callers cannot tell that it failed.
    ''' </summary>
    Public Sub Cancelar_Estoque(ByVal Cd_PDV As String)
        ' definindo as variáveis que serão usadas no processo
        ' esta rotina não exclui, não altera nada da PDV, esta função será feita pela validação de cancelamento da PDV
        ' esta função apenas cancela o estoque da PDV
        Dim TbPdvV2 As Recordset = Nothing
        Try
            Dim Sql As String = ""
            Dim TbPdvItensV2 As Recordset
            Dim stb As String
            Dim Sp_Lotes As String
            Dim Sp_Almox As String

            stb = "AGUARDE... CANCELANDO ESTOQUE."
            Funcoes.Atualizar_Menu_Status(stb)

            ' definindo os recordsets que serão usados
            TbPdvV2 = New Recordset
            With TbPdvV2
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' later RecordCount > 0 test relies on.
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            ' abrindo os arquivos PAI X FILHO
            Sql = "SELECT DBO.TBL_PDV.CD_PDV, DBO.TBL_PDV_ITENS.CD_ID, DBO.TBL_PDV_ITENS.CD_LOTE, " & _
                  "DBO.TBL_PDV_ITENS.CD_ALMOXARIFADO, DBO.TBL_PDV.DT_LANCAMENTO, " & _
                  "DBO.TBL_PDV.CD_FILIAL, DBO.TBL_PDV.CD_EMPRESA, " & _
                  "DBO.TBL_PDV_ITENS.CD_MATERIAL " & _
                  "FROM DBO.TBL_PDV INNER JOIN " & _
                  "DBO.TBL_PDV_ITENS ON " & _
                  "DBO.TBL_PDV.CD_PDV = DBO.TBL_PDV_ITENS.CD_PDV " & _
                  "WHERE(DBO.TBL_PDV.CD_PDV = " + Cd_PDV + ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPdvV2, Sql)
            Sql = String.Empty

            ' If the PDV has no items, the inner join returns no rows and nothing is recalculated
            ' or deleted.
            If TbPdvV2.RecordCount > 0 Then
                Do While Not TbPdvV2.EOF
                    ' nesta parte a função atualiza estoque calcula o estoque deste material
                    stb = "AGUARDE... ATUALIZANDO ESTOQUE."
                    Funcoes.Atualizar_Menu_Status(stb)

                    ' The procedure receives company, the same 44 used below as CD_ORIGEM, the PDV
                    ' code, item id, launch date, branch and material. The date is sent quoted as
                    ' six characters in yyMMdd form: two digits each for year, month and day.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & _
                          TbPdvV2.Fields("CD_EMPRESA").Value & ", 44," & _
                          TbPdvV2.Fields("CD_PDV").Value & ", " & _
                          TbPdvV2.Fields("CD_ID").Value & ", " & _
                          "'" & Format(TbPdvV2.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & _
                          TbPdvV2.Fields("CD_FILIAL").Value & ", " & _
                           TbPdvV2.Fields("CD_MATERIAL").Value)

                    ' executando a chamada das saídas de estoque nos dois tipos
                    ' de custo
                    ' CUSTO MÉDIO ///////
                    stb = "AGUARDE... ATUALIZANDO ESTOQUE - KE."
                    Funcoes.Atualizar_Menu_Status(stb)

                    ' These deletes filter only on origin and PDV, not on the item. The first loop
                    ' pass removes every matching kardex row, and later passes find nothing left
                    ' to delete.
                    CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " & _
                                    "  WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " + Cd_PDV + ")")

                    ' CUSTO PEPS ///////
                    stb = "AGUARDE... ATUALIZANDO ESTOQUE - KC."
                    Funcoes.Atualizar_Menu_Status(stb)

                    CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " & _
                                    "    WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " + Cd_PDV + ")")

                    ' A null or non-numeric lot skips both the lot kardex delete and the lot
                    ' recalculation for this row. An item without a lot therefore leaves the lot
                    ' kardex untouched.
                    If IsNumeric(TbPdvV2.Fields("CD_LOTE").Value) Then
                        ' lote
                        stb = "AGUARDE... ATUALIZANDO ESTOQUE - LOTE."
                        Funcoes.Atualizar_Menu_Status(stb)

                        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES " & _
                                "WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " + Cd_PDV + ")")

                        ' The lot procedure gets the lot and the material of the current row,
                        ' after that lot's kardex rows for this PDV have been deleted.
                        Sp_Lotes = "SP_CALCULA_ESTOQUE_LOTES " & TbPdvV2.Fields("CD_LOTE").Value & ", " & _
                            TbPdvV2.Fields("CD_MATERIAL").Value

                        CnBanco.Execute(Sp_Lotes)
                    End If

                    ' Same guard as for lots. The almoxarifado kardex is only cleared and
                    ' recalculated when CD_ALMOXARIFADO holds a number.
                    If IsNumeric(TbPdvV2.Fields("CD_ALMOXARIFADO").Value) Then
                        ' almoxarifado
                        stb = "AGUARDE... ATUALIZANDO ESTOQUE - ALMOXARIFADO."
                        Funcoes.Atualizar_Menu_Status(stb)

                        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " & _
                                "WHERE (CD_ORIGEM = 44) AND (CD_LANCAMENTO = " + Cd_PDV + ")")

                        Sp_Almox = "SP_CALCULA_ESTOQUE_ALMOXARIFADO " & TbPdvV2.Fields("CD_ALMOXARIFADO").Value & ", " & _
                            TbPdvV2.Fields("CD_MATERIAL").Value

                        CnBanco.Execute(Sp_Almox)
                    End If
                    ' end kardex
                    TbPdvV2.MoveNext()
                Loop
            End If
            ' Reached only when no exception occurred. On error the Catch block closes the
            ' recordset instead, and only when its State is 1 (open).
            TbPdvV2.Close()
            TbPdvV2 = Nothing
            TbPdvItensV2 = Nothing
        Catch ex As Exception
            If TbPdvV2 IsNot Nothing AndAlso TbPdvV2.State = 1 Then
                TbPdvV2.Close()
            End If
            ' gravando o log de erros do aplicativo
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Compares row counts only: the PDV's items against the temp rows for this coupon and user. It
    ''' is True only when the system side has strictly more rows. With equal counts it is False,
    ''' even if the two sets hold different items.
    ''' </summary>
    Private Function Itens_AMais_No_Sistema(Nr_Cupom_ECF As String, Cd_Pdv As String) As Boolean
        Dim QtdItensTabAuditoria As Long = Funcoes.Busca_Count("TBL_PDV_ITENS", "CD_PDV = " & Cd_Pdv)
        Dim QtdItensTabTmpPdvItens As Long = Funcoes.Busca_Count("TMP_PDV_AUDITORIA_CAT_ITENS", "NR_CUPOM_FISCAL = " & Nr_Cupom_ECF & " AND CD_USUARIO = " & Codigo_Usuario)
        Return QtdItensTabAuditoria > QtdItensTabTmpPdvItens
    End Function

    ''' <summary>
    ''' Deletes PDV items that have no temp row with the same coupon, material, item number and
    ''' user. Errors are logged and not rethrown.
    ''' </summary>
    Private Sub Remover_Itens_AMais(Nr_Cupom_ECF As String, Cd_Pdv As String)
        Try
            Dim TbPdvItens As New Recordset
            Dim Sql As String = String.Empty
            Dim Condicoes As New List(Of String)
            With TbPdvItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            If TbPdvItens.State = 1 Then
                TbPdvItens.Close()
            End If

            Sql = "SELECT * FROM dbo.TBL_PDV_ITENS WHERE CD_PDV = " & Cd_Pdv
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPdvItens, Sql)

            Sql = String.Empty

            ' Candidates are collected during the scan, and the deletes are sent only after the
            ' recordset is closed.
            If TbPdvItens.RecordCount > 0 Then
                Do While Not TbPdvItens.EOF
                    'Verifica se o item nao existe na tabela tmp
                    If Funcoes.Busca_Count("TMP_PDV_AUDITORIA_CAT_ITENS", "NR_CUPOM_FISCAL = " & Nr_Cupom_ECF & " AND CD_MATERIAL = " & TbPdvItens.Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & TbPdvItens.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                        Condicoes.Add("CD_ITEM = " & TbPdvItens.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbPdvItens.Fields("CD_MATERIAL").Value)
                    End If
                    TbPdvItens.MoveNext()
                Loop
            End If

            TbPdvItens.Close()
            TbPdvItens = Nothing

            For i = 0 To Condicoes.Count - 1
                ' Each delete is limited to this PDV plus one item and material pair, so matched
                ' items are never removed.
                ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TBL_PDV_ITENS WHERE CD_PDV = " & Cd_Pdv & " AND " & Condicoes.Item(i))
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Extra items are removed first and item numbers are realigned next, so the
    ''' per-item loop only compares rows that can still match.
    ''' </summary>
    Private Sub Verificar_Itens(Nr_Cupom_ECF As String, Cd_Pdv As String)
        Try
            Dim stb As String = "Aguarde... Verificando Itens."
            Funcoes.Atualizar_Menu_Status(stb)

            'Verificar se existe item a mais para exclui-lo
            If Itens_AMais_No_Sistema(Nr_Cupom_ECF, Cd_Pdv) Then
                'Deleta o item excedente
                Remover_Itens_AMais(Nr_Cupom_ECF, Cd_Pdv)
            End If

            stb = "Aguarde... Verificando Itens."
            Funcoes.Atualizar_Menu_Status(stb)

            'Variaveis
            Dim TbRegistroCat = New Recordset
            With TbRegistroCat
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            Dim TbPdvItensV2 = New Recordset
            With TbPdvItensV2
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            Dim Sql As String = String.Empty

            If TbRegistroCat.State = 1 Then
                TbRegistroCat.Close()
            End If

            ' Ordering by CD_ITEM makes the loop visit, and insert, missing items in item number
            ' order.
            Sql = "SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT_ITENS WHERE NR_CUPOM_FISCAL = " & Nr_Cupom_ECF & " AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRegistroCat, Sql)

            Sql = String.Empty

            ' This call leaves TbRegistroCat requeried, so the loop below starts again at the
            ' first audited row. It may also delete PDV items, which the loop then inserts again
            ' through Vender_Item_Sistema.
            VerificaSeCodigoItensEstaoEmAcordo(TbRegistroCat, Cd_Pdv)

            If TbRegistroCat.RecordCount > 0 Then
                Do While Not TbRegistroCat.EOF

                    If TbPdvItensV2.State = 1 Then
                        TbPdvItensV2.Close()
                    End If

                    ' An item matches only when both CD_ITEM and CD_MATERIAL are equal. No match
                    ' means the audited item is inserted.
                    Sql = "SELECT * FROM dbo.TBL_PDV_ITENS WHERE CD_PDV = " & Cd_Pdv & " AND CD_ITEM = " & TbRegistroCat.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbRegistroCat.Fields("CD_MATERIAL").Value
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPdvItensV2, Sql)

                    Sql = String.Empty

                    If TbPdvItensV2.RecordCount > 0 Then
                        'Está cancelado no ECF e não está cancelado no sistema então cancelar o item
                        If Item_Cancelado_ECF_Faturado_Sistema(TbRegistroCat.Fields("X_CANCELADO").Value, TbPdvItensV2.Fields("X_CANCELADO").Value) Then
                            Cancelar_Item(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value)
                            Atualizar_Estoque_Cancelamento_Item(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value)
                            'Está faturado no ECF e cancelado no sistema então faturar o item
                        ElseIf Item_Faturado_ECF_Cancelado_Sistema(TbRegistroCat.Fields("X_CANCELADO").Value, TbPdvItensV2.Fields("X_CANCELADO").Value) Then
                            ' existe a necessidade de forçar uma atualização do registro
                            If Item_ECF_Diferente_Sistema(TbRegistroCat, TbPdvItensV2) Then
                                Atualizar_Item_Sistema(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value, TbRegistroCat)
                            End If
                            Faturar_Item(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value)
                            Atualizar_Estoque_Item_Faturado(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value, TbRegistroCat.Fields("NR_QUANTIDADE").Value, TbPdvItensV2.Fields("CD_MATERIAL").Value)
                        Else
                            ' existe a necessidade de forçar uma atualização do registro
                            If Item_ECF_Diferente_Sistema(TbRegistroCat, TbPdvItensV2) Then
                                Atualizar_Item_Sistema(Cd_Pdv, TbPdvItensV2.Fields("CD_ITEM").Value, TbRegistroCat)
                            End If
                        End If
                    Else
                        'Inserir Item
                        Vender_Item_Sistema(Cd_Pdv, TbRegistroCat)
                    End If
                    TbRegistroCat.MoveNext()
                Loop
            End If
            ' The State check is needed because TbPdvItensV2 is never opened when the temp table
            ' has no rows for this coupon.
            If TbPdvItensV2.State = 1 Then
                TbPdvItensV2.Close()
            End If
            TbPdvItensV2 = Nothing

            TbRegistroCat.Close()
            TbRegistroCat = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks each audited row against the PDV item with the same CD_ITEM. At the first material
    ''' mismatch it deletes PDV items numbered 1 up to the audited row count, requeries and stops.
    ''' Example: with 5 audited rows and a mismatch on item 3, PDV items 1 to 5 are deleted, and
    ''' Verificar_Itens then inserts all five from the audit. Items numbered above the count are not
    ''' affected.
    ''' </summary>
    Private Function VerificaSeCodigoItensEstaoEmAcordo(tbAuditoriaItens As Recordset, codigoPdv As Integer)
        Dim TbPdvItens As New Recordset
        With TbPdvItens
            .ActiveConnection = CnBanco
            .CursorLocation = CursorLocationEnum.adUseClientBatch
        End With

        ' The loop moves the caller's recordset to EOF, so every exit path must requery it.
        While Not tbAuditoriaItens.EOF
            If TbPdvItens.State = 1 Then
                TbPdvItens.Close()
            End If

            Dim Sql As String = "SELECT * FROM dbo.TBL_PDV_ITENS WHERE CD_PDV = " & codigoPdv & " AND CD_ITEM = " & tbAuditoriaItens.Fields("CD_ITEM").Value

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPdvItens, Sql)

            Sql = String.Empty

            If TbPdvItens.RecordCount > 0 Then
                If tbAuditoriaItens.Fields("CD_MATERIAL").Value <> TbPdvItens.Fields("CD_MATERIAL").Value Then
                    ' The deleted item numbers come from the loop counter, not from the recordset.
                    ' This assumes audited items are numbered from 1 without gaps.
                    For i = 1 To tbAuditoriaItens.RecordCount
                        ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TBL_PDV_ITENS WHERE CD_PDV = " & codigoPdv & " AND CD_ITEM = " & i)
                    Next
                    TbPdvItens.Close()
                    ' Requery runs the query again and moves back to the first row.
                    ' Verificar_Itens depends on this before it starts its own loop.
                    tbAuditoriaItens.Requery()
                    Exit Function
                End If
            End If
            tbAuditoriaItens.MoveNext()
        End While
        TbPdvItens.Close()
        ' Reached when no mismatch was found. Here too the requery hands the recordset back
        ' positioned at its first row.
        tbAuditoriaItens.Requery()
    End Function

    ''' <summary>
    ''' True only for an audited "SIM" with the system row not cancelled. Any other text makes it
    ''' False.
    ''' </summary>
    Private Function Item_Cancelado_ECF_Faturado_Sistema(Ds_Status_ECF As String, X_Cancelado As Boolean) As Boolean
        Return Ds_Status_ECF = "SIM" And X_Cancelado = False
    End Function

    ''' <summary>
    ''' The mirror case: an audited "NAO" with the system row cancelled. Both helpers are False when
    ''' the statuses already agree.
    ''' </summary>
    Private Function Item_Faturado_ECF_Cancelado_Sistema(Ds_Status_ECF As String, X_Cancelado As Boolean) As Boolean
        Return Ds_Status_ECF = "NAO" And X_Cancelado = True
    End Function

    Private Function Item_ECF_Diferente_Sistema(ByRef TbAuditoriaItens As Recordset, ByRef TbPdvItens As Recordset) As Boolean
        ' True if any of eight fields differs. The tax situation is compared across different
        ' column names (CD_SITUACAO_TRIBUTARIA against DS_SITTRIBUTARIA). Or does not
        ' short-circuit, so all eight fields are always read.
        Return TbAuditoriaItens.Fields("NR_QUANTIDADE").Value <> TbPdvItens.Fields("NR_QUANTIDADE").Value Or _
                TbAuditoriaItens.Fields("VL_UNITARIO").Value <> TbPdvItens.Fields("VL_UNITARIO").Value Or _
                TbAuditoriaItens.Fields("VL_TOTAL").Value <> TbPdvItens.Fields("VL_TOTAL").Value Or _
                TbAuditoriaItens.Fields("CD_SITUACAO_TRIBUTARIA").Value <> TbPdvItens.Fields("DS_SITTRIBUTARIA").Value Or _
                TbAuditoriaItens.Fields("VL_BASE_ICMS").Value <> TbPdvItens.Fields("VL_BASE_ICMS").Value Or _
                TbAuditoriaItens.Fields("AL_ICMS").Value <> TbPdvItens.Fields("AL_ICMS").Value Or _
                TbAuditoriaItens.Fields("VL_DESCONTO_ITEM").Value <> TbPdvItens.Fields("VL_DESCONTO_ITEM").Value Or _
                TbAuditoriaItens.Fields("VL_ACRESCIMO_ITEM").Value <> TbPdvItens.Fields("VL_ACRESCIMO_ITEM").Value
    End Function

    Private Sub Cancelar_Item(Cd_Pdv As String, Cd_Item As String)
        Try
            Dim stb As String = "Aguarde... Cancelando Item."
            Funcoes.Atualizar_Menu_Status(stb)

            ' Only the flag is set. The stock reversal is done separately by
            ' Atualizar_Estoque_Cancelamento_Item, which Verificar_Itens calls right after this.
            CnBanco.Execute("UPDATE TBL_PDV_ITENS SET X_CANCELADO = 1 WHERE (CD_PDV = " & Cd_Pdv & ") AND (CD_ITEM = " & Cd_Item & ")")

            ' GravarMD5 runs after the UPDATE and receives a condition naming this PDV and item on
            ' TBL_PDV_ITENS. If the UPDATE throws, it is skipped and the error is logged.
            GravarMD5(String.Format("CD_PDV = {0} AND CD_ITEM = {1})", Cd_Pdv, Cd_Item), "TBL_PDV_ITENS", "")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
