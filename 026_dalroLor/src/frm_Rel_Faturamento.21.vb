' Builds per-user work tables for a billing and purchases report from the values typed on the
' form. Semicolon-separated code lists become SQL OR conditions, and stock figures are copied into
' TMP_MATERIAIS_ESTOQUE while purchase entries are copied into TMP_COMPRAS. Both tables are keyed
' by Codigo_Usuario, and each method first deletes the current user's rows before inserting new
' ones. Busca_Estoque_Filial reads this user's rows in TMP_FATURAMENTO, so that table must already
' be filled when no product filter is typed. Progress goes to the main form's status bar, and
' every error is routed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region ":: ACOES FORMULARIO"

#Region ":: GERAR RELATORIO"

#End Region

#End Region

#Region ":: PROCEDIMENTOS E FUNCOES"

#Region ":: Filtro_Codigos"
    ''' <summary>
    ''' Turns a list such as "1; 02;3" for field CD_FILIAL into "(CD_FILIAL = 1 OR CD_FILIAL = 2 OR
    ''' CD_FILIAL = 3)". Each part is trimmed and parsed as a whole number, and only the reformatted
    ''' number reaches the SQL text. An empty part, as from a trailing ";" or an empty input, fails
    ''' parsing and throws ArgumentException. The callers only call it for non-blank text and catch
    ''' the exception in their Try blocks.
    ''' </summary>
    Private Function Filtro_Codigos(ByVal Ds_Campo As String, ByVal Ds_Codigos As String) As String
        Dim Ds_Partes As String() = Ds_Codigos.Split(";"c)
        For i As Integer = 0 To Ds_Partes.Length - 1
            Dim Nr_Codigo As Long
            ' NumberStyles.Integer accepts an optional sign and surrounding whitespace but rejects
            ' decimals, thousands separators and letters, so "1.5" or "abc" throws.
            ' InvariantCulture keeps the result independent of the machine's regional settings.
            If Not Long.TryParse(Trim(Ds_Partes(i)), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Nr_Codigo) Then
                Throw New ArgumentException("Código inválido em " & Ds_Campo & ": " & Ds_Partes(i))
            End If
            ' Writing the parsed value back drops leading zeros and spaces ("02" becomes "2"), so
            ' the SQL gets only digits.
            Ds_Partes(i) = Nr_Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        ' Join puts " OR field = " between parts, and the outer parentheses keep the OR group
        ' intact when callers prefix it with " AND ".
        Return "(" & Ds_Campo & " = " & String.Join(" OR " & Ds_Campo & " = ", Ds_Partes) & ")"
    End Function
#End Region

#Region ":: Busca_Estoque_Filial"
    ''' <summary>
    ''' Fills TMP_MATERIAIS_ESTOQUE for the current user with available stock. It builds one WHERE
    ''' clause step by step from the company/branch choice and then from the product list. If no
    ''' product list is typed, it uses the materials found in this user's TMP_FATURAMENTO rows
    ''' instead.
    ''' </summary>
    Private Sub Busca_Estoque_Filial()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Filial."
            System.Windows.Forms.Application.DoEvents()

            ' Clearing first keeps repeated runs from stacking rows for the same user.
            CnBanco.Execute("DELETE FROM dbo.TMP_MATERIAIS_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Ds_Filtro_Empresas As String = String.Empty

            ' With "Sim" the typed company and branch lists decide which stock rows are summed.
            ' Any other value limits stock to the logged-in Codigo_Empresa and Codigo_Filial.
            If cmb_Agrupar_Estoque_Filiais.Text = "Sim" Then
                If Trim(ed_Empresa.Text) <> "" Then
                    Ds_Filtro_Empresas = " WHERE " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & " "
                End If
                If Trim(ed_Filial.Text) <> "" Then
                    ' The clause always starts with " WHERE", so IndexOf returns 1 when a
                    ' condition exists and -1 when it is still empty. That is why the test is > 0
                    ' and not >= 0.
                    If Ds_Filtro_Empresas.IndexOf("WHERE") > 0 Then
                        Ds_Filtro_Empresas = Ds_Filtro_Empresas & " AND "
                    Else
                        Ds_Filtro_Empresas = " WHERE "
                    End If
                    Ds_Filtro_Empresas = Ds_Filtro_Empresas & " " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & " "
                End If
            Else
                Ds_Filtro_Empresas = " WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial
            End If

            ' A typed product list replaces the TMP_FATURAMENTO lookup, so only those materials
            ' are copied.
            If Trim(txt_Produto.Text) <> "" Then
                If Ds_Filtro_Empresas.IndexOf("WHERE") > 0 Then
                    Ds_Filtro_Empresas = Ds_Filtro_Empresas & " AND "
                Else
                    Ds_Filtro_Empresas = " WHERE "
                End If
                Ds_Filtro_Empresas = Ds_Filtro_Empresas & " " & Filtro_Codigos("CD_MATERIAL", txt_Produto.Text) & " "
            Else
                Dim Rc_Estoque As New ADODB.Recordset
                Dim Ds_Sql As String = String.Empty
                Dim Fl_Primeira_Passagem As String = String.Empty
                With Rc_Estoque
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                    ' GROUP BY returns each material once, even if it appears on many report rows.
                    Ds_Sql = "SELECT CD_MATERIAL FROM DBO.TMP_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_MATERIAL"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rc_Estoque, Ds_Sql)
                    Ds_Sql = String.Empty
                    ' With no rows for this user, no material condition is added, and the insert
                    ' takes every stock row allowed by the company/branch filter.
                    If .RecordCount > 0 Then
                        If Ds_Filtro_Empresas.IndexOf("WHERE") > 0 Then
                            Ds_Filtro_Empresas = Ds_Filtro_Empresas & " AND ("
                        Else
                            Ds_Filtro_Empresas = " WHERE ("
                        End If
                        Do While Not .EOF
                            ' The flag is empty on the first record, so OR appears only between
                            ' items. Materials 10 and 20 produce " AND (CD_MATERIAL = 10 OR
                            ' CD_MATERIAL = 20)".
                            If Fl_Primeira_Passagem = "S" Then
                                Ds_Filtro_Empresas = Ds_Filtro_Empresas & " OR "
                            End If
                            Ds_Filtro_Empresas = Ds_Filtro_Empresas & "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value
                            Fl_Primeira_Passagem = "S"
                            .MoveNext()
                        Loop
                        Ds_Filtro_Empresas = Ds_Filtro_Empresas & ")"
                    End If
                    .Close()
                End With
                Rc_Estoque = Nothing
            End If

            ' The grouped branch stores one summed row per material under the current
            ' Codigo_Filial. The other branch copies each stock row with its own CD_FILIAL.
            If cmb_Agrupar_Estoque_Filiais.Text = "Sim" Then

                ' SUM with GROUP BY CD_MATERIAL merges the stock of all matched companies and
                ' branches. Branches 1 and 2 holding 5 and 7 units give one row with 12.
                CnBanco.Execute(" INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE " &
                                "(CD_MATERIAL, " &
                                "    CD_FILIAL, " &
                                "            CD_USUARIO, " &
                                "            NR_ESTOQUE_DISPONIVEL) " &
                                " SELECT " &
                                "                                CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Usuario & ", " &
                                "SUM(NR_ESTOQUE_DISPONIVEL) " &
                                "FROM dbo.TBL_MATERIAIS_ESTOQUE " &
                                Ds_Filtro_Empresas &
                                " GROUP BY CD_MATERIAL")
            Else

                CnBanco.Execute(" INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE " &
                                "(CD_MATERIAL, CD_FILIAL, " &
                                "    CD_USUARIO, " &
                                "        NR_ESTOQUE_DISPONIVEL) " &
                                " SELECT " &
                                "                                CD_MATERIAL, CD_FILIAL, " & Codigo_Usuario & ", " &
                                "NR_ESTOQUE_DISPONIVEL " &
                                "FROM dbo.TBL_MATERIAIS_ESTOQUE " &
                                Ds_Filtro_Empresas)
            End If

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

        Catch exc As Exception
            ' Any error, including an invalid code from Filtro_Codigos, jumps here before the
            ' status is reset to "Pronto.", and the method name is added to the message.
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region ":: Compras()"
    ''' <summary>
    ''' Rebuilds TMP_COMPRAS for the current user from SRE_REL_COMPRAS. It first checks the date
    ''' fields through the shared ErrorProvider, then builds two strings side by side from each
    ''' filled filter. Ds_Sql becomes the WHERE condition, and Ds_Filtro_Relatorio becomes the
    ''' readable filter description kept in a variable outside this method.
    ''' </summary>
    Private Sub Compras()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' Provider_Erro only marks the control. The decision to stop is made afterwards by
            ' Verifica_ErrorProvider, so all date problems are flagged together.
            If Not IsDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' The check runs only when both texts parse as dates, and an inverted range is
                ' flagged on the initial date field.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            Dim Ds_Sql As String = ""
            ' The always-true-for-real-entries condition lets every later filter be appended with
            ' a leading " AND ".
            Ds_Sql = "(CD_ENTRADA > 0)"
            ' The dates are formatted as yyyy-MM-dd, so the SQL text does not depend on the user's
            ' regional date format. BETWEEN includes both boundary dates.
            Ds_Sql = Ds_Sql & " AND (DT_ENTRADA BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Each later part is joined with "' & Chr(13) & '". This closes a single-quoted
            ' literal, adds a line break and opens a new literal, so the text reads as intended
            ' only inside single quotes. It is also why the entity name has its quotes doubled.
            Ds_Filtro_Relatorio = "Data de Entrada: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text
            If Trim(ed_Empresa.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text
            End If
            If Trim(ed_Filial.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
            End If
            ' Unlike the other filters, the Carteira line is added to the description even when no
            ' carteira is typed.
            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Carteira: " & txt_Carteira.Text & " - " & lbl_Carteira.Text

            If Trim(txt_FrPagto.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Forma de Pagamento: " & txt_FrPagto.Text & " - " & lbl_FrPagto.Text
            End If
            If Trim(txt_Transportador.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Transportador: " & txt_Transportador.Text & " - " & lbl_Transportador.Text
            End If
            If Trim(txt_Produto.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Produto: " & txt_Produto.Text & " - " & lbl_Produto.Text
            End If
            If Trim(txt_SubGrupo.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'SubGrupo: " & txt_SubGrupo.Text & " - " & lbl_SubGrupo.Text
            End If
            If Trim(txt_Grupo.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_GRUPO", txt_Grupo.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo: " & txt_Grupo.Text & " - " & lbl_Grupo.Text
            End If
            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
            End If
            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Localização Estoque: " & txt_Localizacao_Estoque_Cadastro.Text & " - " & lbl_Localizacao_Estoque_Cadastro.Text
            End If
            If Trim(txt_CFOP.Text) <> "" Then
                ' CFOP codes are compared as text, not through Filtro_Codigos. Quotes are doubled
                ' and each ";" becomes a new OR term, so "5102;6102" gives " AND (DS_CFOP = '5102'
                ' OR DS_CFOP = '6102')". Spaces around the codes are kept.
                Ds_Sql = Ds_Sql & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'CFOP: " & txt_CFOP.Text
            End If
            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                Ds_Sql = Ds_Sql & " AND " & Filtro_Codigos("CD_FORNECEDOR_PRINCIPAL", txt_Fornecedor_Principal.Text)
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Fornecedor Principal: " & txt_Fornecedor_Principal.Text & " - " & lbl_Fornecedor_Principal.Text
            End If
            ' The status filter applies only while its panel is shown. Index 1 selects active
            ' products, and any other index, including 0 or no selection (-1), selects
            ' X_ATIVO_PRODUTO = 0.
            If pnl_Status_Produto.Visible Then
                Select Case cmb_Status_Produto.SelectedIndex
                    Case 1
                        Ds_Sql = Ds_Sql & " AND (X_ATIVO_PRODUTO = 1)"
                    Case Else
                        Ds_Sql = Ds_Sql & " AND (X_ATIVO_PRODUTO = 0)"
                End Select
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Status Produto: " & cmb_Status_Produto.Text
            End If

#Region ":: DELETANDO TABELAS TEMPORARIAS"
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            ' Removes only this user's rows, so other users' report data stays in the shared
            ' table.
            CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
#End Region

#Region ":: INSERINDO ENTRADAS DE NOTAS COM PEDIDOS FEITOS NA EMPRESA"
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Compra."
            System.Windows.Forms.Application.DoEvents()
            Dim Ds_SqlInsert As String
            ' Columns are matched by position, so both lists must stay in the same order. Source
            ' names differ in places: CD_ENTIDADE fills CD_FORNECEDOR, DS_NATUREZA fills
            ' DS_NATUREZA_OPERACAO, VL_TOTAL fills VL_TOTAL_PRODUTOS and VL_ICMS_SUBST fills
            ' VL_ICMS_SUBSTITUICAO. The user code is written as a literal for the first column.
            Ds_SqlInsert = "INSERT INTO DBO.TMP_COMPRAS" &
                           "(CD_USUARIO, " &
                           "         CD_ENTRADA, " &
                           "CD_ITEM, " &
                           "CD_EMPRESA, " &
                           "CD_FILIAL, " &
                           "CD_MATERIAL, " &
                           "NR_PLACA, " &
                           "CD_CME, " &
                           "CD_LOTE, " &
                           "CD_CONTA_CONTABIL, " &
                           "CD_FORNECEDOR, " &
                           "CD_TRANSPORTADOR, " &
                           "CD_CARTEIRA, " &
                           "CD_FORMA_PAGAMENTO, " &
                           "DS_MATERIAL, " &
                           "DS_UNIDADE, " &
                           "DS_CFOP, " &
                           "DS_EXTENSAO, " &
                           "DS_NATUREZA_OPERACAO, " &
                           "DT_EMISSAO, " &
                           "DT_ENTRADA, " &
                           "NR_DOCUMENTO, " &
                           "NR_QUANTIDADE, " &
                           "VL_UNITARIO, " &
                           "VL_TOTAL_PRODUTOS, " &
                           "VL_BASE_ICMS, " &
                           "VL_BASE_ICMS_SUBST, " &
                           "VL_ICMS, " &
                           "VL_ICMS_SUBSTITUICAO, " &
                           "VL_PIS, " &
                           "VL_COFINS, " &
                           "VL_IPI, " &
                           "VL_FRETEAP, " &
                           "VL_FRETENF, " &
                           "VL_SEGURO, " &
                           "VL_OUTRAS, " &
                           "VL_DESCONTO, " &
                           "VL_FUNRURAL) " &
                        "SELECT " &
                        "              " & Codigo_Usuario & " , " &
                        "CD_ENTRADA, " &
                        "CD_ITEM, " &
                        "CD_EMPRESA, " &
                        "CD_FILIAL, " &
                        "CD_MATERIAL, " &
                        "NR_PLACA, " &
                        "CD_CME, " &
                        "CD_LOTE, " &
                        "CD_CONTA_CONTABIL, " &
                        "CD_ENTIDADE  , " &
                        "CD_TRANSPORTADOR, " &
                        "CD_CARTEIRA, " &
                        "CD_FORMA_PAGAMENTO, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "DS_CFOP, " &
                        "DS_EXTENSAO, " &
                        "DS_NATUREZA, " &
                        "        DT_EMISSAO, " &
                        "DT_ENTRADA, " &
                        "NR_DOCUMENTO, " &
                        "NR_QUANTIDADE, " &
                        "VL_UNITARIO, " &
                        "VL_TOTAL, " &
                        "     VL_BASE_ICMS, " &
                        "VL_BASE_ICMS_SUBST, " &
                        "VL_ICMS, " &
                        "VL_ICMS_SUBST, " &
                        "      VL_PIS, " &
                        "VL_COFINS, " &
                        "VL_IPI, " &
                        "VL_FRETEAP, " &
                        "VL_FRETENF, " &
                        "VL_SEGURO, " &
                        "VL_OUTRAS, " &
                        "VL_DESCONTO, " &
                        "VL_FUNRURAL " &
                        "FROM DBO.SRE_REL_COMPRAS " &
                        "WHERE (" & Ds_Sql & ")"
            CnBanco.Execute(Ds_SqlInsert)
            Ds_Sql = String.Empty
#End Region


            ' Closes the loading indicator opened by Loading_Inicia once the insert has finished.
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch exc As Exception
            ' Validation failures exit earlier without reaching here. Only runtime errors, such as
            ' an invalid code list or a failed SQL command, are reported, with the method name
            ' added.
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

End Class
