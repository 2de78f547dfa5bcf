' Checks whether the stock on hand covers each item of the invoice shown on the form, and records
' every shortfall for the current user. The item quantities are summed per operation nature (CME),
' material, lot and storeroom. Each group whose nature moves stock is checked against the branch's
' stock ledger views. The storeroom check runs only when the material or lot query finds nothing.
' Shortfalls are appended to the form's txt_DescCampo text and inserted into
' DBO.TMP_VALIDACAO_ESTOQUE, after that user's earlier rows are deleted. The status bar on
' frm_Principal is updated and repainted between steps.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports System.Data.OleDb
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one outer loop over the invoice's grouped items and opens a fresh inner recordset for
    ''' each group that needs a stock check. Any exception goes to Trata_Erros, so the caller never
    ''' sees an exception from this method.
    ''' </summary>
    Private Function Verifica_Estoque_Itens_NF() As Boolean
        ' Both recordsets are declared outside the Try so that the Finally block can still close
        ' whichever one is open when an error stops the loop partway.
        Dim X_RecordSet As ADODB.Recordset = Nothing
        Dim RecordSet As ADODB.Recordset = Nothing
        Try
            Dim X_Codigo_CME As Long = 0
            Dim X_Codigo_Produto As Long = 0
            Dim X_Codigo_Filial As Long = 0
            ' Quantity, lot and storeroom are kept as strings with "0" as the fallback. Later
            ' comparisons such as X_CodigoLote <= 0 rely on VB converting the string to a number.
            Dim X_Quantidade_Solicitada As String = "0"
            Dim X_CodigoLote As String = "0"
            Dim X_CodigoAlmoxarifado As String = "0"
            Dim X_Processa_Estoque As Boolean
            Dim X_Texto_Alerta As String
            Dim X_Estoque_Ok As Boolean

            ' The branch code is converted from the text box to a Long. A blank or non-numeric
            ' value throws and ends in the Catch block before any data is touched.
            X_Codigo_Filial = ed_Filial.Text

            X_Texto_Alerta = ""
            ' X_Estoque_Ok starts False and is not changed in this method. Every shortfall below
            ' therefore takes the Else branch, which writes to txt_DescCampo and the temp table,
            ' and X_Texto_Alerta stays empty.
            X_Estoque_Ok = False

            X_RecordSet = New ADODB.Recordset
            Dim X_Comando As String = ""

            ' A client-side cursor is used so that ADO fills RecordCount with the real row count.
            ' The checks against RecordCount > 0 depend on this.
            With X_RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Quantities are summed per CME, material, lot and storeroom. For example, two lines
            ' of material 10 in lot 3 with quantities 2 and 5 become one row with quantity 7. The
            ' launch code is taken from lbl_Cod through CLng, which throws if the label is not
            ' numeric.
            X_Comando = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & " GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_RecordSet, X_Comando)
            X_Comando = String.Empty

            ' The temp table is cleared only when the invoice has items. With no items, the user's
            ' earlier rows in TMP_VALIDACAO_ESTOQUE stay as they are.
            If X_RecordSet.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Limpando Dados Temporários."
                ' DoEvents lets the status text repaint during this long, single-threaded check.
                Application.DoEvents()

                ' Removes only the current user's earlier validation rows, so that the inserts
                ' below describe this run alone.
                CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)

                While Not X_RecordSet.EOF

                    ' A null or non-numeric CME becomes 0, and 0 means the nature check is skipped
                    ' and the stock is always checked.
                    If Not IsNumeric(X_RecordSet.Fields("CD_CME").Value) Then
                        X_Codigo_CME = "0"
                    Else
                        X_Codigo_CME = X_RecordSet.Fields("CD_CME").Value
                    End If

                    ' CD_MATERIAL is read without a numeric guard. It is later used both in the
                    ' ledger queries and as the product code in the "not found" messages.
                    X_Codigo_Produto = X_RecordSet.Fields("CD_MATERIAL").Value

                    ' A null sum, for example when every summed quantity is null, becomes "0".
                    ' That makes the shortfall test false for this group.
                    If Not IsNumeric(X_RecordSet.Fields("NR_QUANTIDADE").Value) Then
                        X_Quantidade_Solicitada = "0"
                    Else
                        X_Quantidade_Solicitada = X_RecordSet.Fields("NR_QUANTIDADE").Value
                    End If

                    ' ISNULL in the query already turns a missing lot or storeroom into 0. These
                    ' guards also cover values that are present but not numeric.
                    If Not IsNumeric(X_RecordSet.Fields("CD_LOTE").Value) Then
                        X_CodigoLote = "0"
                    Else
                        X_CodigoLote = X_RecordSet.Fields("CD_LOTE").Value
                    End If

                    If Not IsNumeric(X_RecordSet.Fields("CD_ALMOXARIFADO").Value) Then
                        X_CodigoAlmoxarifado = "0"
                    Else
                        X_CodigoAlmoxarifado = X_RecordSet.Fields("CD_ALMOXARIFADO").Value
                    End If

                    If Not IsNumeric(X_CodigoLote) Then
                        X_CodigoLote = "0"
                    End If

                    If Not IsNumeric(X_CodigoAlmoxarifado) Then
                        X_CodigoAlmoxarifado = "0"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza Processa Estoque."
                    Application.DoEvents()
                    X_Processa_Estoque = False

                    ' When a CME is set, its X_ESTOQUE field from TBL_CME decides whether the
                    ' nature moves stock. The returned value is converted to Boolean, and groups
                    ' for which it is False are skipped entirely.
                    If X_Codigo_CME > 0 Then
                        X_Processa_Estoque = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_ESTOQUE", "TBL_CME", "CD_CME = " & X_Codigo_CME, "", "")
                    Else
                        X_Processa_Estoque = True
                    End If

                    If X_Processa_Estoque Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Disponível."
                        Application.DoEvents()

                        ' A new recordset is created for each group and released at the end of the
                        ' group. The shared variable therefore never holds a recordset from an
                        ' earlier material.
                        RecordSet = New ADODB.Recordset

                        With RecordSet
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' Lot 0, which means no lot, checks the material's total stock in the
                        ' branch. A positive lot checks that lot's entries minus exits, filtered
                        ' also by company.
                        If X_CodigoLote <= 0 Then
                            X_Comando = "SELECT CD_MATERIAL, DS_MATERIAL, NR_ESTOQUE AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE CD_MATERIAL = " & X_RecordSet.Fields("CD_MATERIAL").Value & " AND CD_FILIAL = " & X_Codigo_Filial
                        Else
                            ' Available stock is SUM(NR_ENTRADA) - SUM(NR_SAIDA) for the lot. For
                            ' example, entries 50 and 20 with exits 30 give 40.
                            X_Comando = "SELECT CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & X_RecordSet.Fields("CD_MATERIAL").Value & ") AND (CD_LOTE = " & X_CodigoLote & ") AND (CD_FILIAL = " & X_Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"
                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RecordSet, X_Comando)
                        X_Comando = String.Empty

                        ' A row means the material or lot exists in the ledger. No row sends
                        ' control to the storeroom or "not found" handling further down.
                        If RecordSet.RecordCount > 0 Then

                            If X_CodigoLote <= 0 Then

                                ' The requested quantity string is converted to a number for the
                                ' comparison. Available 40 against requested "45" is a shortfall,
                                ' while available 45 against requested "45" is not, because
                                ' equality passes.
                                If CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value) < X_Quantidade_Solicitada Then
                                    If X_Estoque_Ok Then
                                        If Trim(X_Texto_Alerta) <> "" Then
                                            X_Texto_Alerta = X_Texto_Alerta & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value
                                        Else
                                            X_Texto_Alerta = "Quantidade Solicitada Indisponível no Estoque." & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value
                                        End If
                                    Else
                                        ' txt_DescCampo is only ever appended to here, never
                                        ' cleared. It collects one block of text per shortfall
                                        ' across all groups.
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()
                                        ' CDbl turns the value into a number, and the number is
                                        ' turned back into text in the current culture. Replace
                                        ' then changes a decimal comma to a dot so that the SQL
                                        ' literal parses. For example, 12,5 becomes 12.5. Single
                                        ' quotes in the description are doubled.
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO," _
                                                & "             CD_MATERIAL," _
                                                & "                                        DS_MATERIAL," _
                                                & "                                        NR_QUANTIDADE_DISPONIVEL," _
                                                & "                                                             NR_QUANTIDADE_SOLICITADA) VALUES " _
                                                & "                                      (" & Codigo_Usuario & ", " & RecordSet.Fields("CD_MATERIAL").Value & ", '" & Replace(RecordSet.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & Replace(CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " & Replace(CDbl(X_Quantidade_Solicitada), ",", ".") & ")")
                                    End If
                                End If

                            Else

                                ' Same shortfall test as the no-lot branch, but the recorded row
                                ' also carries the lot code and lot description.
                                If CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value) < X_Quantidade_Solicitada Then
                                    If X_Estoque_Ok Then
                                        If Trim(X_Texto_Alerta) <> "" Then
                                            X_Texto_Alerta = X_Texto_Alerta & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "LOTE: " & RecordSet.Fields("CD_LOTE").Value & " - " & RecordSet.Fields("DS_LOTE").Value
                                        Else
                                            X_Texto_Alerta = "Quantidade Solicitada Indisponível no Lote." & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "LOTE: " & RecordSet.Fields("CD_LOTE").Value & " - " & RecordSet.Fields("DS_LOTE").Value
                                        End If
                                    Else
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "LOTE: " & RecordSet.Fields("CD_LOTE").Value & " - " & RecordSet.Fields("DS_LOTE").Value & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO," _
                                                & "             CD_MATERIAL," _
                                                & "                                        DS_MATERIAL," _
                                                & "                                        CD_LOTE," _
                                                & "                                        DS_LOTE," _
                                                & "                                        NR_QUANTIDADE_DISPONIVEL," _
                                                & "                                                             NR_QUANTIDADE_SOLICITADA) VALUES " _
                                                & "                                      (" & Codigo_Usuario & ", " & RecordSet.Fields("CD_MATERIAL").Value & ", '" & Replace(RecordSet.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & RecordSet.Fields("CD_LOTE").Value & ", '" & Replace(RecordSet.Fields("DS_LOTE").Value & "", "'", "''") & "', " & Replace(CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " & Replace(CDbl(X_Quantidade_Solicitada), ",", ".") & ")")
                                    End If
                                End If

                            End If

                        Else

                            ' Reached only when the material or lot query returned no rows. With
                            ' storeroom control switched on, the storeroom ledger is tried next.
                            ' With it off, the shortfall is recorded against the lot.
                            If Variaveis.X_Controle_por_Almoxarifado = 1 Then

                                ' With storeroom control on and storeroom 0, nothing is recorded
                                ' for this group, even though no stock row was found.
                                If X_CodigoAlmoxarifado > 0 Then
                                    ' The recordset is closed before Abrir_RecordSet opens the
                                    ' storeroom query on the same object.
                                    If RecordSet.State = ADODB.ObjectStateEnum.adStateOpen Then
                                        RecordSet.Close()
                                    End If
                                    ' Storeroom stock is also entries minus exits, filtered by
                                    ' material, storeroom, branch and company.
                                    X_Comando = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & X_RecordSet.Fields("CD_MATERIAL").Value & ") AND (CD_ALMOXARIFADO = " & X_CodigoAlmoxarifado & ") AND (CD_FILIAL = " & X_Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") GROUP BY CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL"

                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RecordSet, X_Comando)
                                    X_Comando = String.Empty

                                    If RecordSet.RecordCount > 0 Then

                                        ' The requested amount is compared with the storeroom
                                        ' balance in the same way as in the material and lot
                                        ' branches.
                                        If CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value) < X_Quantidade_Solicitada Then
                                            If X_Estoque_Ok Then
                                                If Trim(X_Texto_Alerta) <> "" Then
                                                    X_Texto_Alerta = X_Texto_Alerta & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "ALMOXARIFADO: " & RecordSet.Fields("CD_ALMOXARIFADO").Value & " - " & RecordSet.Fields("DS_ALMOXARIFADO").Value
                                                Else
                                                    X_Texto_Alerta = "Quantidade Solicitada Indisponível no Almoxarifado." & vbCrLf & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "ALMOXARIFADO: " & RecordSet.Fields("CD_ALMOXARIFADO").Value & " - " & RecordSet.Fields("DS_ALMOXARIFADO").Value
                                                End If
                                            Else
                                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & RecordSet.Fields("CD_MATERIAL").Value & " - " & RecordSet.Fields("DS_MATERIAL").Value & vbCrLf & "ALMOXARIFADO: " & RecordSet.Fields("CD_ALMOXARIFADO").Value & " - " & RecordSet.Fields("DS_ALMOXARIFADO").Value & vbCrLf & "Estoque Disponível: " & RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf

                                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                                Application.DoEvents()
                                                CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO," _
                                                        & "             CD_MATERIAL," _
                                                        & "                                        DS_MATERIAL," _
                                                        & "                                        CD_ALMOXARIFADO," _
                                                        & "                                        DS_ALMOXARIFADO," _
                                                        & "                                        NR_QUANTIDADE_DISPONIVEL," _
                                                        & "                                                             NR_QUANTIDADE_SOLICITADA) VALUES " _
                                                        & "                                      (" & Codigo_Usuario & ", " & RecordSet.Fields("CD_MATERIAL").Value & ", '" & Replace(RecordSet.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " & RecordSet.Fields("CD_ALMOXARIFADO").Value & ", '" & Replace(RecordSet.Fields("DS_ALMOXARIFADO").Value & "", "'", "''") & "', " & Replace(CDbl(RecordSet.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " & Replace(CDbl(X_Quantidade_Solicitada), ",", ".") & ")")
                                            End If
                                        End If

                                    Else

                                        ' No stock row exists for this storeroom, so the shortfall
                                        ' is reported with zero available. Only codes are shown,
                                        ' because there are no descriptions to read.
                                        If X_Estoque_Ok Then
                                            If Trim(X_Texto_Alerta) <> "" Then
                                                X_Texto_Alerta = X_Texto_Alerta & vbCrLf & vbCrLf & "Estoque Disponível: 0,00" & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "ALMOXARIFADO: " & X_CodigoAlmoxarifado
                                            Else
                                                X_Texto_Alerta = "Não Existe Estoque para o Almoxarifado Solicitado." & vbCrLf & vbCrLf & "Estoque Disponível: 0,00" & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "ALMOXARIFADO: " & X_CodigoAlmoxarifado
                                            End If
                                        Else
                                            txt_DescCampo = txt_DescCampo & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "ALMOXARIFADO: " & X_CodigoAlmoxarifado & vbCrLf & "Estoque Disponível: 0,00     Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf

                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                            Application.DoEvents()
                                            ' The placeholder text 'NAO ENCONTRADO NO ESTOQUE'
                                            ' fills both description columns and 0 is stored as
                                            ' the available quantity. The storeroom code comes
                                            ' from the item group, not from the ledger.
                                            CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO," _
                                                    & "             CD_MATERIAL," _
                                                    & "      DS_MATERIAL," _
                                                    & "                    CD_ALMOXARIFADO," _
                                                    & "       DS_ALMOXARIFADO," _
                                                    & "            NR_QUANTIDADE_DISPONIVEL," _
                                                    & " NR_QUANTIDADE_SOLICITADA) VALUES " _
                                                    & "                                      (" & Codigo_Usuario & ", " & X_Codigo_Produto & ", 'NAO ENCONTRADO NO ESTOQUE', " & X_CodigoAlmoxarifado & ", 'NAO ENCONTRADO NO ESTOQUE', 0, " _
                                                    & "                   " & Replace(CDbl(X_Quantidade_Solicitada), ",", ".") & ")")
                                        End If

                                    End If

                                End If

                            Else

                                ' After the earlier normalization the lot is always numeric here.
                                ' So every material without ledger rows is recorded with zero
                                ' stock, including lot "0" when the item has no lot.
                                If IsNumeric(X_CodigoLote) Then

                                    If X_Estoque_Ok Then
                                        If Trim(X_Texto_Alerta) <> "" Then
                                            X_Texto_Alerta = X_Texto_Alerta & vbCrLf & vbCrLf & "Estoque Disponível: 0,00" & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "LOTE: " & X_CodigoLote
                                        Else
                                            X_Texto_Alerta = "Não Existe Estoque para o Lote Solicitado." & vbCrLf & vbCrLf & "Estoque Disponível: 0,00" & vbCrLf & "Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "LOTE: " & X_CodigoLote
                                        End If
                                    Else
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & X_Codigo_Produto & vbCrLf & "LOTE: " & X_CodigoLote & vbCrLf & "Estoque Disponível: 0,00     Quantidade Solicitada: " & X_Quantidade_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()
                                        ' Mirrors the storeroom "not found" insert but fills the
                                        ' lot columns. The requested quantity gets the same
                                        ' comma-to-dot conversion.
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO," _
                                                & "             CD_MATERIAL," _
                                                & "      DS_MATERIAL," _
                                                & "                    CD_LOTE," _
                                                & "       DS_LOTE," _
                                                & "                    NR_QUANTIDADE_DISPONIVEL," _
                                                & " NR_QUANTIDADE_SOLICITADA) VALUES " _
                                                & "                                      (" & Codigo_Usuario & ", " & X_Codigo_Produto & ", 'NAO ENCONTRADO NO ESTOQUE', " & X_CodigoLote & ", 'NAO ENCONTRADO NO ESTOQUE', 0, " _
                                                & "                   " & Replace(CDbl(X_Quantidade_Solicitada), ",", ".") & ")")
                                    End If
                                End If

                            End If

                        End If

                        ' The inner recordset is closed and released after each checked group. The
                        ' Finally block's Nothing test relies on this release.
                        RecordSet.Close()

                        RecordSet = Nothing

                        ' Variaveis.frm_Chamou is reset to empty after every group that was
                        ' checked.
                        Variaveis.frm_Chamou = ""

                        frm_Principal.st_Status.Text = "Pronto."
                    End If

                    ' Groups whose nature does not move stock fall straight through to here and
                    ' are only advanced past.
                    X_RecordSet.MoveNext()
                End While
            End If

            ' The outer recordset is closed and released once the loop ends, whether or not it
            ' returned rows.
            X_RecordSet.Close()

            X_RecordSet = Nothing

            ' The message box appears only when X_Texto_Alerta has collected text.
            If Trim(X_Texto_Alerta) <> "" Then
                MsgBox(X_Texto_Alerta, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            ' The error text is extended with the method name and sent to Trata_Erros. Execution
            ' continues in Finally, and the function then returns its default value.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        Finally
            ' Covers a failure in mid-loop: the inner recordset may still be open while the outer
            ' one is still mid-iteration, and both get closed here.
            If RecordSet IsNot Nothing AndAlso RecordSet.State = ADODB.ObjectStateEnum.adStateOpen Then
                RecordSet.Close()
            End If
            If X_RecordSet IsNot Nothing AndAlso X_RecordSet.State = ADODB.ObjectStateEnum.adStateOpen Then
                X_RecordSet.Close()
            End If
        End Try

    End Function

End Class
