' Builds a purchases report for the current user by checking the date range, turning the form's
' filter fields into one SQL condition, copying the matching rows from SRE_REL_COMPRAS into the
' TMP_COMPRAS work table under the user's code, and opening the report if any rows landed there.
' Compras drives the whole run and calls Filtro_Numerico for each numeric code field. A bad value
' there throws before the work table is touched. When a count is chosen in
' cmb_Filtrar_Lancamentos, the rows are inserted in material and newest-entry order and then
' trimmed so each material keeps only that many entries. Any exception is passed to Trata_Erros.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Private Sub Compras()
        Try
            ' DoEvents lets the status bar repaint before the slower steps that follow.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' All three date checks run before the error provider is read, so every bad field is
            ' flagged in one pass instead of one at a time.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The order comparison only runs when both fields parse, so CDate cannot throw here;
            ' the range error is pinned to the initial-date box.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Any error set above stops the run here, before the loading indicator starts or any
            ' SQL is built.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            ' CD_ENTRADA > 0 is a base condition that every later filter is ANDed onto, so each
            ' appended piece can always begin with " AND ".
            Dim STR_SQL As String = "(CD_ENTRADA > 0)"

            ' Index 0 filters on entry date and index 1 on issue date, both as midnight datetimes
            ' through style 102. Any other index, including -1, falls through to the
            ' registration-date branch.
            If cmb_Data_Filtrar.SelectedIndex = 0 Then
                STR_SQL = STR_SQL & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ElseIf cmb_Data_Filtrar.SelectedIndex = 1 Then
                STR_SQL = STR_SQL & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            Else
                ' Registration dates are compared as text in style 112 (yyyymmdd), which drops
                ' the time part.
                STR_SQL = STR_SQL & " AND (CONVERT(VARCHAR, DT_CADASTRO, 112) BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyyMMdd") & "' AND '" & Format(CDate(txt_DtFinal.Text), "yyyyMMdd") & "')"
            End If

            If Not Trim(ed_Empresa.Text) = "" Then
                ' Each numeric field accepts a semicolon list. For example, ed_Empresa "1;3"
                ' becomes "(CD_EMPRESA = 1 OR CD_EMPRESA = 3)".
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_EMPRESA", ed_Empresa.Text)
            End If
            If Not Trim(ed_Filial.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_FILIAL", ed_Filial.Text)
            End If
            If Not Trim(txt_Entidade.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_ENTIDADE", txt_Entidade.Text)
            End If
            If Not Trim(txt_Carteira.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_CARTEIRA", txt_Carteira.Text)
            End If
            If Not Trim(txt_FrPagto.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If
            If Not Trim(txt_Transportador.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_TRANSPORTADOR", txt_Transportador.Text)
            End If
            If Not Trim(txt_CME.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_CME", txt_CME.Text)
            End If
            If Not Trim(txt_Produto.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_MATERIAL", txt_Produto.Text)
            End If
            If Not Trim(txt_SubGrupo.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If
            If Not Trim(txt_Grupo.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_GRUPO", txt_Grupo.Text)
            End If
            If Not Trim(txt_Grupo_Entidade.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
            End If
            If Not Trim(txt_Tipo_Entidade.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_TIPO_ENTIDADE", txt_Tipo_Entidade.Text)
                ' This is the only filter in the method that also adds text to
                ' Ds_Filtro_Relatorio, pairing the typed code with the description shown in
                ' lbl_Tipo_Entidade.
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Tipo Entidade: " & txt_Tipo_Entidade.Text & " - " & lbl_Tipo_Entidade.Text
            End If

            If Not Trim(txt_Localizacao_Estoque_Cadastro.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If
            If Not Trim(txt_Lote.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_LOTE", txt_Lote.Text)
            End If
            If Not Trim(txt_Marca.Text) = "" Then
                STR_SQL = STR_SQL & " AND " & Filtro_Numerico("CD_MARCA", txt_Marca.Text)
            End If
            If Not Trim(txt_Tipo_Item.Text) = "" Then
                ' Quotes are doubled before the split, so a value like A;B becomes (CD_TIPO_ITEM =
                ' 'A' OR CD_TIPO_ITEM = 'B') and an embedded apostrophe stays inside its literal.
                ' Status and CFOP below follow the same pattern.
                STR_SQL = STR_SQL & " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If
            If Not Trim(txt_Status.Text) = "" Then
                STR_SQL = STR_SQL & " AND (CD_STATUS = '" & Replace(Replace(txt_Status.Text, "'", "''"), ";", "' OR CD_STATUS = '") & "')"
            End If
            If Not Trim(txt_CFOP.Text) = "" Then
                STR_SQL = STR_SQL & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
            End If
            If Not Trim(txt_NrDocumento.Text) = "" Then
                ' The document number is a single value, not split on semicolons, so a ';' here
                ' stays part of the compared text.
                STR_SQL = STR_SQL & " AND  (NR_DOCUMENTO = '" & Replace(txt_NrDocumento.Text, "'", "''") & "')"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' Rows are keyed by CD_USUARIO, so this clears only this user's earlier results and
            ' leaves other users' rows in the shared table alone.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Compra."
            System.Windows.Forms.Application.DoEvents()

            ' Index 0 or no selection copies every matching row. Any higher index is read below as
            ' the number of entries to keep per material.
            If cmb_Filtrar_Lancamentos.SelectedIndex <= 0 Then
                ' The insert renames several columns: CD_ENTIDADE goes to CD_FORNECEDOR,
                ' DS_NATUREZA to DS_NATUREZA_OPERACAO and VL_ICMS_SUBST to VL_ICMS_SUBSTITUICAO.
                ' NR_QUANTIDADE_PESO is computed as quantity times NR_INDICE, and a null VL_TOTAL
                ' or VL_FCP_ST is stored as 0.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS(CD_USUARIO, CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, NR_QUANTIDADE_PESO, VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                 " VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA, CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, DS_LOGIN_CONFERENTE," &
                                 " DS_USUARIO_COMPRADOR, VL_FCP_ST, AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL," &
                                 " AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) " &
                                 "SELECT " & Codigo_Usuario & ", CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO," &
                                 " NR_QUANTIDADE, NR_QUANTIDADE * NR_INDICE, VL_UNITARIO, ISNULL(VL_TOTAL,0), VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA," &
                                 " CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, DS_LOGIN_CONFERENTE, DS_USUARIO_COMPRADOR, ISNULL(VL_FCP_ST,0), AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL," &
                                 " VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.SRE_REL_COMPRAS WHERE (" & STR_SQL & ")")
            Else
                ' This insert matches the one above except for the ORDER BY. The trimming loop
                ' depends on that order, since it assumes one material's rows got consecutive
                ' CD_ID values, newest entry first.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS(CD_USUARIO, CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, NR_QUANTIDADE_PESO, VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                 " VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA, CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, DS_LOGIN_CONFERENTE," &
                                 " DS_USUARIO_COMPRADOR, VL_FCP_ST, AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL," &
                                 " AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS) " &
                                 "SELECT " & Codigo_Usuario & ", CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO," &
                                 " NR_QUANTIDADE, NR_QUANTIDADE * NR_INDICE, VL_UNITARIO, ISNULL(VL_TOTAL,0), VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA," &
                                 " CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, DS_LOGIN_CONFERENTE, DS_USUARIO_COMPRADOR, ISNULL(VL_FCP_ST,0), AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL," &
                                 " VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.SRE_REL_COMPRAS WHERE (" & STR_SQL & ") ORDER BY CD_MATERIAL, DT_ENTRADA DESC")

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Temporária - Compras."
                System.Windows.Forms.Application.DoEvents()
                Dim RC As New ADODB.Recordset

                Dim STR_SQL_AUX As String = ""
                With RC
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount and lets Filter
                    ' and Requery work on the local copy.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The read uses the same ordering as the insert, so the loop sees each
                    ' material's rows as one run, newest first.
                    STR_SQL_AUX = "SELECT CD_ID, CD_MATERIAL, DT_ENTRADA FROM DBO.TMP_COMPRAS WHERE CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_MATERIAL, DT_ENTRADA DESC"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RC, STR_SQL_AUX)
                    STR_SQL_AUX = String.Empty
                    If .RecordCount > 0 Then
                        Dim ln_Contador As Long = 0
                        Dim Ds_Material As String = ""
                        Dim Cd_ID As String = ""
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Lendo Registros à Excluir - Compras."
                            System.Windows.Forms.Application.DoEvents()
                            ' The test runs before the current row is taken. With a count of 2,
                            ' the third row of a material reaches ln_Contador = 2 and starts the
                            ' trim for that material.
                            If ln_Contador >= cmb_Filtrar_Lancamentos.SelectedIndex Then
                                ' Cd_ID and Ds_Material are spliced into SQL and the filter
                                ' unquoted, so they must both be numeric to be used.
                                If IsNumeric(Cd_ID) And IsNumeric(Ds_Material) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Registros - Compras."
                                    System.Windows.Forms.Application.DoEvents()
                                    ' With a count of 2 and a material whose first row has CD_ID
                                    ' 100 and rows 100 to 103, this deletes CD_ID >= 102 for that
                                    ' material, keeping 100 and 101.
                                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS WHERE CD_ID >= " & (CDbl(Cd_ID) + ln_Contador) & " AND CD_MATERIAL = " & Ds_Material)
                                    ' ADO reports Filter as 0 when none is set. Otherwise the new
                                    ' exclusion is ANDed on, so every material already trimmed
                                    ' stays out of the view.
                                    If .Filter = "0" Then
                                        .Filter = "(CD_MATERIAL <> " & Ds_Material & ")"
                                    Else
                                        .Filter = .Filter & " AND (CD_MATERIAL <> " & Ds_Material & ")"
                                    End If
                                End If
                                Cd_ID = ""
                                ln_Contador = 0
                                ' Requery rereads the work table without the deleted rows and with
                                ' the filter applied, so reading restarts at the first material
                                ' not yet handled. Cd_ID and the counter are reset beforehand so
                                ' that row becomes the new group start.
                                RC.Requery()
                            End If
                            ' Only the first row of each run sets the material and starting CD_ID.
                            ' Later rows just advance the counter.
                            If Trim(Cd_ID) = "" Then
                                Ds_Material = .Fields("CD_MATERIAL").Value
                                Cd_ID = .Fields("CD_ID").Value
                            End If
                            ln_Contador += 1
                            ' MoveNext is only called while the filtered view still holds rows.
                            If .RecordCount > 0 Then .MoveNext()
                        Loop
                    End If
                    .Close()
                End With
                RC = Nothing

            End If

            STR_SQL = String.Empty

            Call Loading_Fim(False)

            ' The report opens only when this user's work rows exist. Otherwise the status bar
            ' keeps its last message.
            If Busca_RecordCount("TMP_COMPRAS", "CD_USUARIO = " & Codigo_Usuario) Then
                Call Relatorio()
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            ' The method name is added to the message so the error handler can show which step
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a semicolon list into an OR group for one column. For example, "5; -3" on CD_EMPRESA
    ''' gives "(CD_EMPRESA = 5 OR CD_EMPRESA = -3)".
    ''' </summary>
    Private Shared Function Filtro_Numerico(ByVal Campo As String, ByVal Valores As String) As String
        Dim Partes As New System.Collections.Generic.List(Of String)
        For Each Valor As String In Valores.Split(";"c)
            Dim Numero As Long
            ' Each piece is trimmed and must parse as a whole Long with an optional leading sign
            ' under the invariant culture. An empty piece, as in "5;", also fails the parse.
            If Not Long.TryParse(Trim(Valor), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, Numero) Then
                ' The exception is caught by Compras's handler. Because the filters are built
                ' before the DELETE, the user's earlier work rows stay as they were.
                Throw New ArgumentException("Valor inválido no filtro " & Campo & ": " & Valor)
            End If
            ' The number is written back from the parsed Long rather than the typed text, so only
            ' a digit string with an optional minus sign reaches the SQL.
            Partes.Add(Campo & " = " & Numero.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' The parentheses keep the OR group together when Compras joins it to the other conditions
        ' with AND.
        Return "(" & String.Join(" OR ", Partes) & ")"
    End Function

End Class
