' Checks whether stock on hand covers each item of the entry whose code is in lbl_Cod, and records
' every shortfall it finds. Items are read grouped by CME, material, lot and warehouse. For each
' group whose CME controls stock, the code reads the kardex either for the whole material or for
' the item's lot. When that read returns no rows, it falls back to a warehouse check or a
' lot-not-found report. Each shortfall is either gathered into one message box shown at the end,
' or appended to txt_DescCampo and written to TMP_VALIDACAO_ESTOQUE under Codigo_Usuario, with
' that user's earlier rows deleted first.
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one pass over the entry's items. Its visible effects are the temp table rows, the text
    ''' added to txt_DescCampo, _limiteLote, frm_Chamou, the frm_Principal status bar and the
    ''' optional message box.
    ''' </summary>
    Private Function Verifica_Estoque_Itens_NF() As Boolean

        Dim X_CME As Long = 0
        Dim X_Cod_Material As Long = 0
        Dim X_Filial As Long = 0
        ' Kept as text so messages show the quantity as read, while CDbl converts it for each
        ' comparison.
        Dim X_Qtd_Solicitada As String = "0"
        Dim X_Cod_Lote As String = "0"
        Dim X_Cod_Almoxarifado As String = "0"

        Dim X_Msg_Erro As String = ""
        ' Chooses the reporting mode for every shortfall: when True, the text goes into X_Msg_Erro
        ' for the closing message box; when False, it goes to txt_DescCampo and to the temp table.
        Dim RegistroSepr As Boolean = False
        ' Both recordsets are declared outside Try so that Finally can still close whichever one
        ' an exception left open.
        Dim RsItens As ADODB.Recordset = Nothing
        Dim RsEstoque As ADODB.Recordset = Nothing

        Try

            ' Empty or non-numeric text in ed_Filial makes CDbl throw, so control goes to Catch
            ' before any query runs; the result is narrowed to Long.
            X_Filial = CDbl(ed_Filial.Text)

            X_Msg_Erro = ""
            RegistroSepr = False

            RsItens = New ADODB.Recordset
            Dim SQL As String = ""
            With RsItens
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' checks below depend on; a server-side forward-only cursor would report -1.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Quantities are summed per group, so two lines of the same material and lot with 4
            ' and 6 units are checked once as 10. CD_LOTE is grouped on its raw value, so a NULL
            ' lot and a lot of 0 form separate groups that both show 0. An empty lbl_Cod gives
            ' invalid SQL and ends in Catch.
            SQL = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, " &
                  "       CD_CME,  " &
                  "       CD_MATERIAL, " &
                  "       ISNULL(CD_LOTE, 0) AS CD_LOTE, " &
                  "       ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO " &
                  "   FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                  "   WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " " &
                  "   GROUP BY CD_CME, " &
                  "            CD_MATERIAL, " &
                  "            CD_LOTE, " &
                  "            CD_ALMOXARIFADO"
            ' RsItens must already carry the connection and client cursor set above; the method
            ' and form names are passed along with the SQL.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsItens, SQL)
            SQL = String.Empty

            ' When the entry has no item rows, nothing is deleted, checked or reported, and
            ' earlier temp rows for this user stay in place.
            If RsItens.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Limpando Dados Temporários."
                Application.DoEvents()

                ' Clears this user's previous validation rows before the loop, so the table then
                ' holds only shortfalls from this run.
                CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)

                ' MoveNext at the bottom is the only advance, and it sits outside the
                ' stock-control If, so items that skip the check still move the cursor.
                Do While RsItens.EOF = False

                    '
                    ' verifica estoque
                    '
                    If Not IsNumeric(RsItens.Fields("CD_CME").Value) Then
                        ' The text "0" converts implicitly to the Long 0; a NULL or non-numeric
                        ' CME therefore counts as 0, which the check below treats as
                        ' stock-controlled.
                        X_CME = "0"
                    Else
                        X_CME = RsItens.Fields("CD_CME").Value
                    End If
                    If Not IsNumeric(RsItens.Fields("NR_QUANTIDADE").Value) Then
                        ' A missing quantity becomes 0, so it is reported only if available stock
                        ' is negative, e.g. stock -2 against 0.
                        X_Qtd_Solicitada = "0"
                    Else
                        X_Qtd_Solicitada = RsItens.Fields("NR_QUANTIDADE").Value
                    End If
                    If Not IsNumeric(RsItens.Fields("CD_LOTE").Value) Then
                        ' A missing lot becomes "0", which sends the item to the material-wide
                        ' stock query instead of the lot query.
                        X_Cod_Lote = "0"
                    Else
                        X_Cod_Lote = RsItens.Fields("CD_LOTE").Value
                    End If
                    If Not IsNumeric(RsItens.Fields("CD_ALMOXARIFADO").Value) Then
                        X_Cod_Almoxarifado = "0"
                    Else
                        X_Cod_Almoxarifado = RsItens.Fields("CD_ALMOXARIFADO").Value
                    End If
                    If Not IsNumeric(RsItens.Fields("CD_MATERIAL").Value) Then
                        ' The normalised material code is used only in the not-found reports; the
                        ' stock queries read the raw CD_MATERIAL field.
                        X_Cod_Material = 0
                    Else
                        X_Cod_Material = RsItens.Fields("CD_MATERIAL").Value
                    End If

                    ' The comparisons below (X_Cod_Lote <= 0, X_Cod_Almoxarifado > 0) convert
                    ' these strings to Double and would throw on non-numeric text, so both are
                    ' forced to numeric text first.
                    If Not IsNumeric(X_Cod_Lote) Then
                        X_Cod_Lote = "0"
                    End If

                    If Not IsNumeric(X_Cod_Almoxarifado) Then
                        X_Cod_Almoxarifado = "0"
                    End If

                    '
                    ' verifica se controla estoque ou não
                    '
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza Processa Estoque."
                    Application.DoEvents()

                    Dim X_Controla_Estoque As Boolean = False

                    ' Only a positive CME is looked up; with CME 0 the item is always checked
                    ' against stock.
                    If X_CME > 0 Then
                        ' The X_ESTOQUE value for this CME converts to Boolean; when it is False,
                        ' the whole stock block is skipped for this item.
                        X_Controla_Estoque = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ESTOQUE", "TBL_CME", "CD_CME = " & X_CME, "", "")
                    Else
                        X_Controla_Estoque = True
                    End If

                    If X_Controla_Estoque = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Disponível."
                        Application.DoEvents()

                        '
                        ' verifica lotes e gera log do estoque insuficiente
                        '
                        RsEstoque = New ADODB.Recordset
                        ' A fresh recordset is made for each item and is closed and released after
                        ' the branches below.
                        With RsEstoque
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        ' The string is compared as a number: "0" takes the material-wide query,
                        ' and a lot such as "15" takes the lot query.
                        If X_Cod_Lote <= 0 Then
                            ' Stock for the material in the filial only, with no CD_EMPRESA filter
                            ' and no grouping; if several rows come back, only the first one is
                            ' compared below.
                            SQL = "SELECT CD_MATERIAL, " &
                                  "       DS_MATERIAL, " &
                                  "       NR_ESTOQUE AS NR_ESTOQUE_DISPONIVEL " &
                                  "   FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX " &
                                  "   WHERE CD_MATERIAL = " & RsItens.Fields("CD_MATERIAL").Value & " " &
                                  "         AND " &
                                  "         CD_FILIAL = " & X_Filial
                        Else
                            ' Lot stock is total entries minus total exits for this material, lot,
                            ' filial and company; e.g. entries 50 and 30 with exits 45 give 35.
                            SQL = "SELECT CD_LOTE, " &
                                                  "       DS_LOTE, " &
                                  "       CD_MATERIAL, " &
                                  "       DS_MATERIAL, " &
                                  "       SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL " &
                                  "   FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES " &
                                  "   WHERE (CD_MATERIAL = " & RsItens.Fields("CD_MATERIAL").Value & ") " &
                                  "         AND " &
                                  "         (CD_LOTE = " & X_Cod_Lote & ") " &
                                  "         AND " &
                                  "         (CD_FILIAL = " & X_Filial & ") " &
                                  "         AND " &
                                  "         (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                  "   GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"
                        End If
                        ' Unlike the items query, an empty form name is passed here.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsEstoque, SQL)
                        SQL = String.Empty

                        ' The shortfall checks run only when the stock read found rows. With no
                        ' rows, control passes to the warehouse check or the lot-not-found report,
                        ' so the warehouse check is never reached when this read returned data.
                        If RsEstoque.RecordCount > 0 Then
                            If X_Cod_Lote <= 0 Then

                                ' The comparison is strict, so 10 available against 10 requested
                                ' passes and 8 against 10 is reported. A NULL stock value makes
                                ' CDbl throw, which ends the whole check in Catch.
                                If CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(X_Qtd_Solicitada) Then

                                    If RegistroSepr Then
                                        ' The first shortfall of the run gets the heading line;
                                        ' later ones are appended after a blank line.
                                        If Trim(X_Msg_Erro) <> "" Then
                                            X_Msg_Erro = X_Msg_Erro & vbCrLf & vbCrLf &
                                                        "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                        "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                        "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value
                                        Else
                                            X_Msg_Erro = "Quantidade Solicitada Indisponível no Estoque." & vbCrLf & vbCrLf &
                                                        "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                        "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                        "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value
                                        End If
                                    Else
                                        ' txt_DescCampo is only appended to in this function,
                                        ' never cleared, so any text already in it stays ahead of
                                        ' this run's lines.
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                        "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()

                                        ' Quotes in the description are doubled, and concatenating
                                        ' with "" turns a DBNull into empty text. Commas are
                                        ' replaced in the CDbl text so a value that culture
                                        ' formats as "12,5" reaches SQL as 12.5.
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO, " &
                                                        "            CD_MATERIAL, " &
                                                        "            DS_MATERIAL, " &
                                                        "            NR_QUANTIDADE_DISPONIVEL, " &
                                                        "            NR_QUANTIDADE_SOLICITADA) " &
                                                        "         VALUES " &
                                                        "            (" & Codigo_Usuario & ", " &
                                                                        RsEstoque.Fields("CD_MATERIAL").Value & ", " &
                                                                        "'" & Replace(RsEstoque.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                                        Replace(CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " &
                                                                        Replace(CDbl(X_Qtd_Solicitada), ",", ".") & ")")

                                    End If
                                End If
                            Else
                                ' Same strict test as the material-wide case, but the message and
                                ' the log row also identify the lot.
                                If CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(X_Qtd_Solicitada) Then

                                    If RegistroSepr Then
                                        If Trim(X_Msg_Erro) <> "" Then
                                            X_Msg_Erro = X_Msg_Erro & vbCrLf & vbCrLf &
                                                            "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                            "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                            "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                            "LOTE: " & RsEstoque.Fields("CD_LOTE").Value & " - " & RsEstoque.Fields("DS_LOTE").Value
                                        Else
                                            ' The heading names the lot, while the material-wide
                                            ' case names the stock in general.
                                            X_Msg_Erro = "Quantidade Solicitada Indisponível no Lote." & vbCrLf & vbCrLf &
                                                                "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                                "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                                "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                                "LOTE: " & RsEstoque.Fields("CD_LOTE").Value & " - " & RsEstoque.Fields("DS_LOTE").Value
                                        End If
                                    Else
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                        "LOTE: " & RsEstoque.Fields("CD_LOTE").Value & " - " & RsEstoque.Fields("DS_LOTE").Value & vbCrLf &
                                                        "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()

                                        ' The lot variant fills CD_LOTE and DS_LOTE and leaves the
                                        ' warehouse columns out of the insert.
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO, " &
                                                        "            CD_MATERIAL, " &
                                                        "            DS_MATERIAL, " &
                                                        "            CD_LOTE, " &
                                                        "            DS_LOTE, " &
                                                        "            NR_QUANTIDADE_DISPONIVEL, " &
                                                        "            NR_QUANTIDADE_SOLICITADA) " &
                                                        "         VALUES " &
                                                        "            (" & Codigo_Usuario & ", " &
                                                                        RsEstoque.Fields("CD_MATERIAL").Value & ", " &
                                                                        "'" & Replace(RsEstoque.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                                        RsEstoque.Fields("CD_LOTE").Value & ", " &
                                                                        "'" & Replace(RsEstoque.Fields("DS_LOTE").Value & "", "'", "''") & "', " &
                                                                        Replace(CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " &
                                                                        Replace(CDbl(X_Qtd_Solicitada), ",", ".") & ")")

                                    End If
                                End If
                            End If
                        ElseIf X_Controle_por_Almoxarifado = 1 AndAlso X_Cod_Almoxarifado > 0 Then
                            '
                            ' verifica almoxarifado e gera log do estoque insuficiente
                            '
                            If X_Cod_Almoxarifado > 0 Then

                                ' The stock query above left the recordset open with no rows;
                                ' opening an ADO recordset that is already open raises an error,
                                ' so it is closed first.
                                If RsEstoque.State = 1 Then RsEstoque.Close()

                                ' Warehouse stock is entries minus exits for this material,
                                ' warehouse, filial and company, with the same arithmetic as the
                                ' lot query.
                                SQL = "SELECT CD_ALMOXARIFADO, " &
                                      "       DS_ALMOXARIFADO, " &
                                      "       CD_MATERIAL, " &
                                      "       DS_MATERIAL, " &
                                      "       SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE_DISPONIVEL " &
                                      "   FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " &
                                      "   WHERE (CD_MATERIAL = " & RsItens.Fields("CD_MATERIAL").Value & ") " &
                                      "         AND " &
                                      "         (CD_ALMOXARIFADO = " & X_Cod_Almoxarifado & ") " &
                                      "         AND " &
                                      "         (CD_FILIAL = " & X_Filial & ") " &
                                      "         AND " &
                                      "         (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                      "   GROUP BY CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsEstoque, SQL)
                                SQL = String.Empty

                                If RsEstoque.RecordCount > 0 Then
                                    ' Reported only when warehouse stock is strictly below the
                                    ' summed requested quantity.
                                    If CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value) < CDbl(X_Qtd_Solicitada) Then

                                        If RegistroSepr Then
                                            If Trim(X_Msg_Erro) <> "" Then
                                                X_Msg_Erro = X_Msg_Erro & vbCrLf & vbCrLf &
                                                            "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                            "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                            "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                            "ALMOXARIFADO: " & RsEstoque.Fields("CD_ALMOXARIFADO").Value & " - " & RsEstoque.Fields("DS_ALMOXARIFADO").Value
                                            Else
                                                X_Msg_Erro = "Quantidade Solicitada Indisponível no Almoxarifado." & vbCrLf & vbCrLf &
                                                                    "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & vbCrLf &
                                                                    "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                                    "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                                    "ALMOXARIFADO: " & RsEstoque.Fields("CD_ALMOXARIFADO").Value & " - " & RsEstoque.Fields("DS_ALMOXARIFADO").Value
                                                ' _limiteLote is set only when the first message of
                                                ' the run comes from a warehouse shortfall; later
                                                ' warehouse messages and the log mode leave it
                                                ' unchanged.
                                                _limiteLote = True
                                            End If

                                        Else
                                            ' Same log layout as the lot case, with the warehouse
                                            ' shown in place of the lot.
                                            txt_DescCampo = txt_DescCampo & "PRODUTO: " & RsEstoque.Fields("CD_MATERIAL").Value & " - " & RsEstoque.Fields("DS_MATERIAL").Value & vbCrLf &
                                                                            "ALMOXARIFADO: " & RsEstoque.Fields("CD_ALMOXARIFADO").Value & " - " & RsEstoque.Fields("DS_ALMOXARIFADO").Value & vbCrLf &
                                                            "Estoque Disponível: " & RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value & "     Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf

                                            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                            Application.DoEvents()

                                            CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO, " &
                                                                            "            CD_MATERIAL, " &
                                                                            "            DS_MATERIAL, " &
                                                                            "            CD_ALMOXARIFADO, " &
                                                                            "            DS_ALMOXARIFADO, " &
                                                                            "            NR_QUANTIDADE_DISPONIVEL, " &
                                                                            "            NR_QUANTIDADE_SOLICITADA) " &
                                                                            "         VALUES " &
                                                                            "            (" & Codigo_Usuario & ", " &
                                                                                           RsEstoque.Fields("CD_MATERIAL").Value & ", " &
                                                                                           "'" & Replace(RsEstoque.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                                                                           RsEstoque.Fields("CD_ALMOXARIFADO").Value & ", " &
                                                                                           "'" & Replace(RsEstoque.Fields("DS_ALMOXARIFADO").Value & "", "'", "''") & "', " &
                                                                                           Replace(CDbl(RsEstoque.Fields("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " &
                                                                                           Replace(CDbl(X_Qtd_Solicitada), ",", ".") & ")")
                                        End If
                                    End If
                                Else
                                    ' No kardex rows for the warehouse means nothing was ever
                                    ' moved there, so available stock is reported as 0,00 with the
                                    ' normalised codes, since no row exists to supply
                                    ' descriptions.
                                    If RegistroSepr Then
                                        If Trim(X_Msg_Erro) <> "" Then
                                            X_Msg_Erro = X_Msg_Erro & vbCrLf & vbCrLf &
                                                        "Estoque Disponível: 0,00" & vbCrLf &
                                                        "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                        "PRODUTO: " & X_Cod_Material & vbCrLf &
                                                        "ALMOXARIFADO: " & X_Cod_Almoxarifado
                                        Else
                                            ' This heading is used only when no earlier shortfall
                                            ' has started the message.
                                            X_Msg_Erro = "Não Existe Estoque para o Almoxarifado Solicitado." & vbCrLf & vbCrLf &
                                                                "Estoque Disponível: 0,00" & vbCrLf &
                                                                "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                                "PRODUTO: " & X_Cod_Material & vbCrLf &
                                                                "ALMOXARIFADO: " & X_Cod_Almoxarifado
                                        End If
                                    Else
                                        txt_DescCampo = txt_DescCampo & "PRODUTO: " & X_Cod_Material & vbCrLf &
                                                                        "ALMOXARIFADO: " & X_Cod_Almoxarifado & vbCrLf &
                                                        "Estoque Disponível: 0,00     Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                        Application.DoEvents()

                                        ' With no stock row to read from, both descriptions are
                                        ' fixed text and the available quantity is written as 0.
                                        CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO, " &
                                                        "            CD_MATERIAL, " &
                                                        "            DS_MATERIAL, " &
                                                        "            CD_ALMOXARIFADO, " &
                                                        "            DS_ALMOXARIFADO, " &
                                                        "            NR_QUANTIDADE_DISPONIVEL, " &
                                                        "            NR_QUANTIDADE_SOLICITADA) " &
                                                        "         VALUES " &
                                                        "            (" & Codigo_Usuario & ", " &
                                                                        X_Cod_Material & ", " &
                                                                        "'NAO ENCONTRADO NO ESTOQUE', " &
                                                                        X_Cod_Almoxarifado & ", " &
                                                                        "'NAO ENCONTRADO NO ESTOQUE', " &
                                                                        "0, " &
                                                                        "                   " & Replace(CDbl(X_Qtd_Solicitada), ",", ".") & ")")

                                    End If
                                End If
                            End If

                        ElseIf IsNumeric(X_Cod_Lote) Then
                            ' Reached when the stock query found no rows and the warehouse branch
                            ' was not taken. X_Cod_Lote always holds numeric text here after the
                            ' normalisation above, so items with lot 0 also land here and are
                            ' logged as lacking the lot. This includes items whose warehouse is 0
                            ' when X_Controle_por_Almoxarifado is 1.
                            If RegistroSepr Then
                                ' First and later lot-not-found reports follow the same heading
                                ' and blank-line pattern as the shortfall messages.
                                If Trim(X_Msg_Erro) <> "" Then
                                    X_Msg_Erro = X_Msg_Erro & vbCrLf & vbCrLf &
                                                            "Estoque Disponível: 0,00" & vbCrLf &
                                                            "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                            "PRODUTO: " & X_Cod_Material & vbCrLf &
                                                            "LOTE: " & X_Cod_Lote
                                Else
                                    X_Msg_Erro = "Não Existe Estoque para o Lote Solicitado." & vbCrLf & vbCrLf &
                                                            "Estoque Disponível: 0,00" & vbCrLf &
                                                            "Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf &
                                                            "PRODUTO: " & X_Cod_Material & vbCrLf &
                                                            "LOTE: " & X_Cod_Lote
                                End If
                            Else
                                ' The log line uses the normalised material and lot codes, because
                                ' no stock row exists to supply descriptions.
                                txt_DescCampo = txt_DescCampo & "PRODUTO: " & X_Cod_Material & vbCrLf &
                                            "LOTE: " & X_Cod_Lote & vbCrLf &
                                            "Estoque Disponível: 0,00     Quantidade Solicitada: " & X_Qtd_Solicitada & vbCrLf

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Validação Estoque."
                                Application.DoEvents()

                                ' Inserts the lot-not-found row with fixed descriptions, 0
                                ' available, and the requested quantity converted to a dot-decimal
                                ' literal.
                                CnBanco.Execute("INSERT INTO DBO.TMP_VALIDACAO_ESTOQUE (    CD_USUARIO, " &
                                                "            CD_MATERIAL, " &
                                                "            DS_MATERIAL, " &
                                                "            CD_LOTE, " &
                                                "            DS_LOTE, " &
                                                "            NR_QUANTIDADE_DISPONIVEL, " &
                                                "            NR_QUANTIDADE_SOLICITADA) " &
                                                "         VALUES " &
                                                "            (" & Codigo_Usuario & ", " &
                                                                X_Cod_Material & ", " &
                                                                "'NAO ENCONTRADO NO ESTOQUE', " &
                                                                X_Cod_Lote & ", " &
                                                                "'NAO ENCONTRADO NO ESTOQUE', " &
                                                                "0, " &
                                                                "                   " & Replace(CDbl(X_Qtd_Solicitada), ",", ".") & ")")

                            End If

                        End If

                        ' Every branch above leaves RsEstoque open; setting it to Nothing
                        ' afterwards makes Finally skip it.
                        RsEstoque.Close()
                        RsEstoque = Nothing

                        ' Cleared after each stock-controlled item, whatever the outcome of the
                        ' check.
                        frm_Chamou = ""

                        ' The status resets after each controlled item and is replaced again by
                        ' the next item's progress text.
                        frm_Principal.st_Status.Text = "Pronto."

                    End If

                    RsItens.MoveNext()
                Loop

            End If

            ' Closed whether or not rows existed; after this its State is no longer 1, so Finally
            ' does not close it again.
            RsItens.Close()
            RsItens = Nothing

            ' X_Msg_Erro is filled only in the message mode, so the box appears only when that
            ' mode gathered at least one shortfall.
            If Trim(X_Msg_Erro) <> "" Then
                MsgBox(X_Msg_Erro, vbExclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            ' The loop stops at the failing item. Rows already inserted stay in
            ' TMP_VALIDACAO_ESTOQUE, since each insert runs directly on CnBanco and no transaction
            ' is opened here.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        Finally
            ' State 1 means open in ADO; closing a recordset that is already closed raises an
            ' error, so the state is checked before each Close.
            If RsEstoque IsNot Nothing AndAlso RsEstoque.State = 1 Then RsEstoque.Close()
            If RsItens IsNot Nothing AndAlso RsItens.State = 1 Then RsItens.Close()
        End Try

    End Function

End Class
