' Three report routines build a SQL WHERE filter from the form's filter boxes, then run the same
' pipeline. Each one deletes the current user's rows from a temp table, copies matching rows from
' a source view into that table stamped with Codigo_Usuario, checks the row count, and hands off
' to Relatorio. Filtro_Codigos turns every numeric multi-code box into an OR group, so that text
' never reaches the SQL unparsed. All steps share CnBanco, Codigo_Usuario and the frm_Principal
' status bar. The delete must run before the insert, and Loading_Inicia is paired with Loading_Fim
' before the count check.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports nMivorio.Componentes
Imports linq2db
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Bibliotecas


Partial Public Class frm_Rel_Materiais
    Inherits Form


    ''' <summary>
    ''' Splits the text on ";", trims each piece and parses it as a Long. It returns the comparisons
    ''' joined by OR inside parentheses, so ("CD_MARCA", "3; 7") gives "(CD_MARCA = 3 OR CD_MARCA =
    ''' 7)". Any piece that fails to parse throws FormatException, and the caller's Catch reports
    ''' it. That includes an empty piece from "3;" or "3;;7". Only the re-rendered number enters the
    ''' SQL, so "+5" becomes "5".
    ''' </summary>
    Private Shared Function Filtro_Codigos(ls_Campo As String, ls_Valores As String) As String
        Dim ls_Condicoes As New System.Collections.Generic.List(Of String)
        For Each ls_Valor As String In ls_Valores.Split(";"c)
            Dim ll_Codigo As Long
            ' NumberStyles.Integer accepts surrounding whitespace and a leading sign only.
            ' Decimals, thousands separators and letters are rejected whatever the user's culture.
            If Not Long.TryParse(Trim(ls_Valor), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, ll_Codigo) Then
                Throw New FormatException("Código inválido em " & ls_Campo & ": " & ls_Valor)
            End If
            ' Invariant culture keeps the number as plain digits with an optional minus sign,
            ' whatever the regional settings.
            ls_Condicoes.Add(ls_Campo & " = " & ll_Codigo.ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        ' The parentheses keep the OR group from binding with the surrounding AND conditions.
        ' Without them, "A AND X = 1 OR X = 2" would match every row with X = 2.
        Return "(" & String.Join(" OR ", ls_Condicoes) & ")"
    End Function

    ''' <summary>
    ''' Promotion report: filters SRE_MATERIAIS_PROMOCAO by date range and the code boxes into
    ''' TMP_MATERIAIS_PROMOCAO for this user.
    ''' </summary>
    Private Sub Promocao()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            Dim ls_Filtro As String = "(CD_PROMOCAO > 0)"

            ' A promotion is kept only if it lies wholly inside the range: it starts on or after
            ' the initial date and ends on or before the final date. One starting a day before the
            ' initial date is dropped even if it overlaps. CDate on unparseable text throws, which
            ' lands in the Catch. The dates are formatted explicitly so the literal does not
            ' depend on the client's culture.
            ls_Filtro = ls_Filtro & " AND " &
            "(DT_INICIO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
            "DT_FIM <= CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Company and branch codes are applied only when the first option is selected. Any
            ' other index ignores both boxes.
            If cmb_Desconsiderar_Filtro_Empresa_Filial.SelectedIndex = 0 Then
                If Trim(ed_Filial.Text) <> "" Then
                    ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
                End If

                If Trim(ed_Empresa.Text) <> "" Then
                    ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
                End If
            End If

            If Trim(txt_Produto.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_Marca.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_MARCA", txt_Marca.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_TIPO", txt_Tipo.Text)
            End If

            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If

            If Trim(txt_Promocao.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_NOME_PROMOCAO", txt_Promocao.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' The delete is scoped to this user's code, so other users' rows in the shared temp
            ' table survive. It must precede the insert, or rows from an earlier run would be
            ' reported again.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_PROMOCAO WHERE " & _
                            "(CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            System.Windows.Forms.Application.DoEvents()

            ' Codigo_Usuario is written as a constant first column, so every copied row is tagged
            ' with the current user. That lets the delete and the count check find exactly this
            ' run's rows.
            CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_PROMOCAO(CD_USUARIO, " &
                    "         CD_PROMOCAO, " &
                    "CD_MATERIAL, " &
                    "CD_FORMA_PAGAMENTO, " &
                    "CD_SUBGRUPO, " &
                    "CD_NOME_PROMOCAO, " &
                    "CD_EMPRESA, " &
                    "CD_FILIAL, " &
                    "DT_INICIO, " &
                    "DT_FIM, " &
                    "VL_PROMOCIONAL, " &
                    "PR_MAXIMO_DESCONTO, " &
                    "PR_DESCONTO) " &
                    "SELECT " &
                    "			                " & Codigo_Usuario & " , " &
                    "CD_PROMOCAO, " &
                    "CD_MATERIAL, " &
                    "CD_FORMA_PAGAMENTO, " &
                    "CD_SUBGRUPO, " &
                    "CD_NOME_PROMOCAO, " &
                    "CD_EMPRESA, " &
                    "CD_FILIAL, " &
                    "DT_INICIO, " &
                    "DT_FIM, " &
                    "VL_PROMOCIONAL, " &
                    "PR_MAXIMO_DESCONTO, " &
                    "PR_DESCONTO " &
                    "FROM DBO.SRE_MATERIAIS_PROMOCAO " &
                    "WHERE " & _
                    "(" & ls_Filtro & ")")

            ls_Filtro = String.Empty

            ' The loader is closed before the count check, so the early Exit Sub below does not
            ' leave it open.
            Loading_Fim(False)

            ' When Busca_RecordCount returns False, no report is produced and the status bar keeps
            ' its last progress message.
            If Not Busca_RecordCount("TMP_MATERIAIS_PROMOCAO", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method's name is read by reflection, so the error text says which report
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

	''' <summary>
	''' Price table report: same pipeline as Promocao, without a date filter. Company and branch are
	''' always applied, and a price-table code box is added. It reads SRE_REL_TABELA_PRECOS into
	''' TMP_TABELA_PRECOS.
	''' </summary>
	Private Sub Tabela_Preco()
		Try
			frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
			System.Windows.Forms.Application.DoEvents()

			Loading_Inicia(False)

			' The base condition lets every later filter be appended with a leading " AND ".
			Dim ls_Filtro As String = "(CD_TABELA_PRECO > 0)"

			If Trim(ed_Filial.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
			End If

			If Trim(ed_Empresa.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & _
				Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
			End If

			If Trim(txt_Produto.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
			End If

			If Trim(txt_Tabela_Preco.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_TABELA_PRECO", txt_Tabela_Preco.Text)
			End If

			If Trim(txt_Marca.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_MARCA", txt_Marca.Text)
			End If

			If Trim(txt_SubGrupo.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
			End If

			If Trim(txt_Tipo.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_TIPO", txt_Tipo.Text)
			End If

			If Trim(txt_Fornecedor_Principal.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
			End If

			If Trim(txt_FrPagto.Text) <> "" Then
				ls_Filtro = ls_Filtro & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
			End If

			frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
			System.Windows.Forms.Application.DoEvents()

			' Clears only this user's earlier rows before the new insert, as in Promocao.
			CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS WHERE " &
							"(CD_USUARIO = " & Codigo_Usuario & ")")

			frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
			System.Windows.Forms.Application.DoEvents()

			' The column lists on both sides must stay in the same order, because INSERT ...
			' SELECT matches them by position.
			CnBanco.Execute("INSERT INTO dbo.TMP_TABELA_PRECOS(CD_USUARIO, " &
					"         CD_TABELA_PRECO, " &
					"DS_TABELA_PRECO, " &
					"CD_EMPRESA, " &
					"CD_FILIAL, " &
					"CD_FORMA_PAGAMENTO, " &
					"CD_MATERIAL, " &
					"DS_MATERIAL, " &
					"DS_UNIDADE, " &
					"DS_CALCULO, " &
					"DT_CADASTRO, " &
					"VL_UNITARIO, " &
					"VL_CUSTO, " &
					"VL_MARGEM, " &
					"PR_DESCONTO, " &
					"PR_COMISSAO) " &
					"SELECT " &
					"			           " & Codigo_Usuario & " , " &
					"CD_TABELA_PRECO, " &
					"DS_TABELA_PRECO, " &
					"CD_EMPRESA, " &
					"CD_FILIAL, " &
					"CD_FORMA_PAGAMENTO, " &
					"CD_MATERIAL, " &
					"DS_MATERIAL, " &
					"DS_UNIDADE, " &
					"DS_CALCULO, " &
					"DT_CADASTRO, " &
					"VL_UNITARIO, " &
					"VL_CUSTO, " &
					"VL_MARGEM, " &
					"PR_DESCONTO, " &
					"PR_COMISSAO " &
					"FROM DBO.SRE_REL_TABELA_PRECOS " &
					"WHERE " & _
					"(" & ls_Filtro & ")")

			ls_Filtro = String.Empty

			Loading_Fim(False)

			' An empty result ends the routine before Relatorio runs.
			If Not Busca_RecordCount("TMP_TABELA_PRECOS", "CD_USUARIO = " & Codigo_Usuario) Then
				Exit Sub
			End If

			Relatorio("")

			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub


    ''' <summary>
    ''' Stock report: validates the date boxes, builds a material filter, and fills one of two temp
    ''' tables depending on the cmb_Layout text. The count check and the report use that same table.
    ''' </summary>
    Private Sub Estoque_Geral()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            ' Each invalid date marks its box on the shared ErrorProvider instead of stopping at
            ' once. The user then sees every problem together.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' The order check runs only when both dates parse, so CDate cannot throw here.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The routine returns before Loading_Inicia whenever any control on the form carries
            ' an error mark. No loader is left open and no temp table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            If IsDate(txt_DtInicial.Text) Then
                Dim Dat_Inicial As Date = CDate(txt_DtInicial.Text)
            End If

            If IsDate(txt_DtFinal.Text) Then
                Dim Dat_Final As Date = CDate(txt_DtFinal.Text)
            End If

            Loading_Inicia(False)

            Dim ls_Filtro As String = ""

            ls_Filtro = "(CD_MATERIAL > 0)"

            If Trim(ed_Filial.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Produto.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_GRUPO", txt_Grupo.Text)
            End If

            If Trim(txt_Marca.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_MARCA", txt_Marca.Text)
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_CLASSIFICACAO", txt_Classificacao.Text)
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If

            If Trim(txt_Localizacao_Estoque.Text) <> "" Then
                ' Text codes are quoted rather than parsed. Single quotes are doubled first, then
                ' each ";" closes one comparison and opens the next. For example, "A1;B'2" becomes
                ' "(DS_LOCALIZACAO_ESTOQUE = 'A1' OR DS_LOCALIZACAO_ESTOQUE = 'B''2')". Reversing
                ' the two Replace calls would double the quotes inserted for ";".
                ls_Filtro = ls_Filtro & " AND " & _
                "(DS_LOCALIZACAO_ESTOQUE = '" & Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") & "')"
            End If

            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
            End If

            Select _ 
            Case cmb_Status_Produto.SelectedIndex
                ' Index 0 keeps active items and 1 keeps inactive ones. Any other index adds no
                ' status condition.
                Case 0
                    ls_Filtro = ls_Filtro & " AND (X_ATIVO = 1)"
                Case 1
                    ls_Filtro = ls_Filtro & " AND (X_ATIVO = 0)"
            End Select

            If Trim(txt_Tipo_Item.Text) <> "" Then
                ' Same quote-then-split technique as the location filter, applied to item-type
                ' codes.
                ls_Filtro = ls_Filtro & " AND " & _
                "(CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                ls_Filtro = ls_Filtro & " AND " & _
                Filtro_Codigos("CD_TIPO", txt_Tipo.Text)
            End If

            ' For the "Estoque Mínimo" layout, the branch minimum is used and falls back to the
            ' general minimum when it is NULL. Every other layout uses the general minimum only.
            Dim ls_QtdeMinima = IIf(cmb_Layout.Text.Equals("Estoque Mínimo"), "COALESCE(NR_ESTOQUE_MINIMO_FILIAL, NR_ESTOQUE_MINIMO)", "NR_ESTOQUE_MINIMO")

            Select Case cmb_Layout.Text
                Case "Almoxarifado",
                    "Almoxarifado - Mod2"
                    ' The warehouse code filter is added only for the two warehouse layouts.
                    If Trim(txt_Almoxarifado.Text) <> "" Then
                        ls_Filtro = ls_Filtro & " AND " &
                        "(CD_ALMOXARIFADO = '" & Replace(Replace(txt_Almoxarifado.Text, "'", "''"), ";", "' OR CD_ALMOXARIFADO = '") & "')"
                    End If
                Case "Estoque Mínimo"
                    ' Example: available 4, branch minimum NULL, general minimum 10. COALESCE
                    ' gives 10, and 4 <= 10 with 10 > 0 keeps the row. Items whose minimum
                    ' resolves to 0 are excluded.
                    ls_Filtro = $"{ls_Filtro} AND (NR_ESTOQUE_DISPONIVEL <= {ls_QtdeMinima}) AND ({ls_QtdeMinima} > 0)"
            End Select


            ' The returned text is appended with no joining " AND ", so it is placed directly
            ' after the last condition.
            ls_Filtro &= Get_Filtro_Material_Filial(Me)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' Both temp tables are cleared for this user whatever layout is chosen. A run with
            ' another layout therefore leaves no stale rows in the table not being filled.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE " & _
                            "             WHERE " & _
                            "(CD_USUARIO = " & Codigo_Usuario & ")")

            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_ALMOXARIFADO " & _
                            "WHERE " & _
                            "(CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            System.Windows.Forms.Application.DoEvents()

            'Se o layout for almoxarifado
            Select Case cmb_Layout.Text
                Case "Almoxarifado",
                    "Almoxarifado - Mod2"
                    ' In the warehouse view, the stock column NR_ESTOQUE is stored into
                    ' NR_ESTOQUE_DISPONIVEL in the temp table.
                    CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_ESTOQUE_ALMOXARIFADO" &
                                    "(CD_USUARIO, " &
                                    "         CD_ALMOXARIFADO, " &
                                    "CD_FILIAL, " &
                                    "CD_MATERIAL, " &
                                    "NR_ESTOQUE_DISPONIVEL, " &
                                    "DT_ULTIMA_COMPRA, " &
                                    "VL_CUSTO_MEDIO, " &
                                    "VL_ULTIMA_COMPRA) " &
                                    "SELECT " &
                                    "			                            " & Codigo_Usuario & " , " &
                                    "CD_ALMOXARIFADO, " &
                                    "CD_FILIAL, " &
                                    "CD_MATERIAL, " &
                                    "NR_ESTOQUE, " &
                                    "           DT_ULTIMA_COMPRA, " &
                                    "VL_CUSTO_MEDIO, " &
                                    "VL_ULTIMA_COMPRA " &
                                    "FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO " &
                                    "WHERE " &
                                    "(" & ls_Filtro & ")")
                Case Else
                    ' The minimum-stock expression chosen above is selected under the alias
                    ' NR_ESTOQUE_MINIMO. The Estoque Mínimo layout thus stores the same value it
                    ' filtered on.
                    CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_ESTOQUE" &
                                    "(CD_USUARIO, " &
                                    "        CD_FILIAL, " &
                                    "CD_MATERIAL, " &
                                    "NR_ESTOQUE_DISPONIVEL, " &
                                    "                              NR_ESTOQUE_MINIMO, " &
                                    "NR_ESTOQUE_RESERVADO, " &
                                    "DT_ULTIMA_COMPRA, " &
                                    "VL_CUSTO_MEDIO, " &
                                    "VL_ULTIMA_COMPRA) " &
                                    "SELECT " &
                                    "			               " & Codigo_Usuario & " ," &
                                    "CD_FILIAL, " &
                                    "CD_MATERIAL, " &
                                    "NR_ESTOQUE_DISPONIVEL, " & ls_QtdeMinima & " AS NR_ESTOQUE_MINIMO, " &
                                    "NR_ESTOQUE_RESERVADO, " &
                                    "DT_ULTIMA_COMPRA, " &
                                    "VL_CUSTO_MEDIO, " &
                                    "VL_ULTIMA_COMPRA " &
                                    "FROM DBO.SEL_MATERIAIS_ESTOQUE " &
                                    "WHERE " &
                                    "(" & ls_Filtro & ")")

            End Select

            ls_Filtro = String.Empty

            Loading_Fim(False)

            ' The count is checked on whichever table the layout filled. Checking the other table
            ' would find no rows.
            Select Case cmb_Layout.Text
                Case "Almoxarifado",
                    "Almoxarifado - Mod2"
                    If Not Busca_RecordCount("TMP_MATERIAIS_ESTOQUE_ALMOXARIFADO", "CD_USUARIO = " & Codigo_Usuario) Then
                        Exit Sub
                    End If
                Case Else
                    If Not Busca_RecordCount("TMP_MATERIAIS_ESTOQUE", "CD_USUARIO = " & Codigo_Usuario) Then
                        Exit Sub
                    End If
            End Select

            ' After the data is generated, a single product code is cleared from its box and a
            ' ";"-separated list is kept. This does not change the rows already copied.
            txt_Produto.Text = If(Not txt_Produto.Text.Contains(";"), "", txt_Produto.Text)

            Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Reports through Trata_Erros with this method's name, as in the other two routines.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
