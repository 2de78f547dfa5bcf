' Builds a per-user stock snapshot for an inventory check from ADODB commands on CnBanco, with
' balances and a chosen valuation taken as of a start date. Filtro_Codigos cleans
' semicolon-separated code lists, and Localizar expands them into OR chains inside a single WHERE
' clause. Localizar then clears the current user's rows in TMP_INVENTARIO and inserts one row per
' matching material. It optionally removes negative positions, seeds the difference column and
' finally calls Carrega_Grid. The SQL steps must run in that order, because each later statement
' works on the rows the earlier ones left for Codigo_Usuario.
Imports ADODB

Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form

#Region "Procedimentos/Funções"

    ''' <summary>
    ''' Turns a semicolon-separated list of codes into text the caller can paste into SQL. Each
    ''' piece is trimmed and kept only if it parses as a Long, then rewritten from the parsed value,
    ''' so spaces and leading zeros disappear and non-numeric pieces are dropped. For " 10; abc
    ''' ;007" the result is "10;7". When nothing survives, the literal NULL is returned instead of
    ''' an empty string, so the caller's generated comparison stays complete.
    ''' </summary>
    Private Function Filtro_Codigos(ByVal Texto As String) As String
        Dim mCodigos As New List(Of String)
        ' Split on blank text yields one empty element, which fails to parse, so blank input ends
        ' in the NULL branch rather than as an empty list.
        For Each mItem As String In Split(Texto, ";")
            Dim mValor As Long
            ' Only text accepted by Long.TryParse survives; a leading sign is allowed, so "-3" is
            ' kept as -3, while decimals and thousands separators are rejected. Rewriting through
            ' ToString guarantees that each kept token is a plain integer literal.
            If Long.TryParse(Trim(mItem), mValor) Then mCodigos.Add(mValor.ToString())
        Next
        ' Callers place the result after "column = ", so returning NULL produces "column = NULL",
        ' which matches no row under standard SQL NULL comparison. A filter field containing only
        ' invalid codes therefore excludes everything instead of being ignored.
        If mCodigos.Count = 0 Then Return "NULL"
        ' The separator stays ';' so the caller can replace it with an OR on the same column.
        Return String.Join(";", mCodigos)
    End Function

    ''' <summary>
    ''' Everything below, including the validation helpers, runs inside one Try. Any failure in date
    ''' conversion, SQL execution or the helpers is therefore reported through Trata_Erros instead
    ''' of reaching the caller. The statements are sent one at a time on CnBanco, and no transaction
    ''' is opened here.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Each of the three checks only marks its control and never exits, so a user with
            ' several bad fields sees every error icon at once; the decision to stop is made once,
            ' below. IsNumeric rejects blank text, which makes company and branch mandatory.
            If Not IsNumeric(ed_Empresa.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Same rule for the branch. Together with the company check, this means both fields
            ' are non-blank whenever the filter-building code further down runs.
            If Not IsNumeric(ed_Filial.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The text must pass IsDate here because every insert statement applies CDate to
            ' txt_DtInicial.Text without a guard. Without this check the conversion would throw
            ' midway, after this user's temporary rows had already been deleted.
            If Not IsDate(txt_DtInicial.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Funcoes.Verifica_ErrorProvider looks at the marks set above on this form. When it
            ' reports true, the user is warned and Seta_Foco_Erro is called with the same provider
            ' and form. The method then returns before any status text, loading indicator or SQL
            ' is started.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Started only after validation has passed, so the early Exit Sub above has no loading
            ' state to undo; it is paired with Loading_Fim near the end of the Try.
            Procedures.Loading_Inicia(False)

            ' Results of a previous search are cleared and hidden before new data is generated, so
            ' an inconsistency tree from an older filter set is not left showing beside the new
            ' grid.
            tv_Inconsistencias.Nodes.Clear()
            pnl_Inconsistencias.Visible = False

            Dim WHERE_SQL As String = ""

            ' Base conditions applied to every search: positive material codes and only rows
            ' flagged for the inventory report. Because this clause is always present, every
            ' optional filter below can start with " AND ".
            WHERE_SQL = "(CD_MATERIAL > 0) AND (X_EXIBIR_RELATORIO_INVENTARIO = 1)"

            ' Each list filter becomes one parenthesized OR chain: Filtro_Codigos returns codes
            ' joined by ';' and Replace turns each ';' into " OR <column> = ". For example,
            ' company text "1" appends " AND (CD_EMPRESA = 1)". Validation has already required
            ' IsNumeric text, so this clause and the branch clause are always appended, while the
            ' remaining filters are skipped when blank.
            If Trim(ed_Empresa.Text) <> "" Then
                WHERE_SQL += " AND (CD_EMPRESA = " & Replace(Filtro_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            ' The branch filter uses the same expansion against CD_FILIAL; like the company field,
            ' it is never skipped once validation has passed.
            If Trim(ed_Filial.Text) <> "" Then
                WHERE_SQL += " AND (CD_FILIAL = " & Replace(Filtro_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            ' Product codes accept several values. Text "10; 20;x" gives "10;20" from
            ' Filtro_Codigos and appends " AND (CD_MATERIAL = 10 OR CD_MATERIAL = 20)". The
            ' parentheses keep the OR chain from mixing with the surrounding AND conditions.
            If Trim(txt_Produto.Text) <> "" Then
                WHERE_SQL += " AND (CD_MATERIAL = " & Replace(Filtro_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            ' Group, subgroup and brand filters follow the same pattern and are optional. Blank or
            ' whitespace-only text adds nothing, while text with no valid code adds a "= NULL"
            ' comparison that excludes every row.
            If Trim(txt_Grupo.Text) <> "" Then
                WHERE_SQL += " AND (CD_GRUPO = " & Replace(Filtro_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            ' The subgroup filter does not depend on the group filter; when both are set, they are
            ' simply ANDed.
            If Trim(txt_SubGrupo.Text) <> "" Then
                WHERE_SQL += " AND (CD_SUBGRUPO = " & Replace(Filtro_Codigos(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            ' Brand is the last text-box filter; any further restriction comes from the helper
            ' call below.
            If Trim(txt_Marca.Text) <> "" Then
                WHERE_SQL += " AND (CD_MARCA = " & Replace(Filtro_Codigos(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            ' Funcoes.Get_Filtro_Material_Filial receives this form, and its result is appended
            ' as-is with no connector added here. It must therefore return either an empty string
            ' or text that begins with its own AND, or the WHERE clause would no longer parse.
            WHERE_SQL &= Funcoes.Get_Filtro_Material_Filial(Me)

            ' Each status change is followed by Application.DoEvents so the status bar repaints
            ' before the blocking Execute call that follows. Without it, the message would only
            ' appear after the statement had finished.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Removes only the rows owned by the current user, so other users' snapshots in the
            ' shared temporary table stay intact. It must run before the insert; otherwise
            ' repeated searches would stack duplicate rows for the same material.
            CnBanco.Execute("DELETE FROM DBO.TMP_INVENTARIO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' From here the work is a single INSERT ... SELECT executed on the server, so the
            ' window does not respond until it returns, apart from the repaint allowed by DoEvents
            ' just before.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Inventário de Estoque."
            Application.DoEvents()

            ' cmb_VlInventario picks which valuation fills VL_CUSTO_MEDIO_POSICAO. Indexes 0 to 4
            ' have dedicated statements, and any other index, including -1 when nothing is
            ' selected, falls to the Else branch. All branches insert the same column list and
            ' differ only in the second correlated subquery.
            If cmb_VlInventario.SelectedIndex = 0 Then
                ' Columns map by position: NR_ESTOQUE_DISPONIVEL lands in NR_ESTOQUE_ATUAL, and
                ' the two subqueries fill NR_ESTOQUE_POSICAO and VL_CUSTO_MEDIO_POSICAO. Each
                ' subquery takes the kardex row with the highest CD_CONTADOR for the same company,
                ' branch and material, among rows with CD_CONTADOR > 0 and DT_LANCAMENTO up to the
                ' start date. ISNULL turns a missing row into 0. Example: counters 5, 7 and 9,
                ' dated the 10th, 12th and 20th, with a start date of the 15th leave 5 and 7, so
                ' counter 7 supplies the value. Index 0 reads VL_CUSTO_MEDIO.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            ElseIf cmb_VlInventario.SelectedIndex = 1 Then
                ' Index 1 values the position with VL_UNITARIO, and only kardex cost rows with
                ' CD_ORIGEM 1, 2 or 5 are candidates. The value therefore comes from the latest
                ' such entry up to the date, even when later entries of other origins exist. The
                ' stock balance subquery is identical to index 0.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_UNITARIO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_ORIGEM = 1 OR CD_ORIGEM = 2 OR CD_ORIGEM = 5) " &
                                "             AND (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            ElseIf cmb_VlInventario.SelectedIndex = 2 Then
                ' Index 2 takes VL_VENDA from the same latest-entry lookup with no origin
                ' restriction, so any kardex cost row up to the date can supply it.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_VENDA " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            ElseIf cmb_VlInventario.SelectedIndex = 3 Then
                ' Index 3 uses VL_CUSTO_FINAL_MEDIO with no origin restriction; apart from that
                ' column, the statement matches index 0.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_CUSTO_FINAL_MEDIO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            ElseIf cmb_VlInventario.SelectedIndex = 4 Then
                ' Index 4 reads VL_CUSTO_FINAL and narrows candidates to CD_ORIGEM 1 or 2. A
                ' material whose only cost entries up to the date have other origins gets 0
                ' through ISNULL.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_CUSTO_FINAL " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_ORIGEM = 1 OR CD_ORIGEM = 2) " &
                                "             AND (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            Else
                ' The fallback reads VL_CUSTO_FINAL_MATERIAL from SEL_MATERIAIS_KARDEX_CUSTO
                ' rather than the TBL_ table used by the other branches, with the same CD_ORIGEM 1
                ' or 2 restriction. In every branch the date literal comes from Format(CDate(...),
                ' "yyyy-MM-dd"), so the generated text is year-month-day whatever the regional
                ' settings.
                CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO " &
                                "                (CD_USUARIO, " &
                                "        CD_EMPRESA, " &
                                "        CD_MATERIAL, " &
                                "        CD_FILIAL, " &
                                "        CD_MARCA, " &
                                "        DS_MARCA, " &
                                "        DS_MATERIAL, " &
                                "        DS_UNIDADE, " &
                                "        DS_EMPRESA, " &
                                "        CD_GRUPO, " &
                                "        DS_GRUPO, " &
                                "        CD_SUBGRUPO, " &
                                "        DS_SUBGRUPO, " &
                                "        NR_CNPJ_EMPRESA, " &
                                "        NR_IE_EMPRESA, " &
                                "        DS_FILIAL, " &
                                "        NR_CNPJ_FILIAL, " &
                                "        NR_IE_FILIAL, " &
                                "        CD_IDENTIFICACAO, " &
                                "        NR_INDICE, " &
                                "        DS_ENDERECO, " &
                                "        DS_COMPLEMENTO, " &
                                "        DS_CIDADE, " &
                                "        NR_CEP, " &
                                "        DS_BAIRRO, " &
                                "        DS_UF, " &
                                "        NR_INSCMUNICIPAL, " &
                                "        NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "        DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "        NR_NUMERO, " &
                                "        NR_ESTOQUE_ATUAL, " &
                                "        VL_CUSTO_MEDIO, " &
                                "        NR_ESTOQUE_POSICAO, " &
                                "        VL_CUSTO_MEDIO_POSICAO) " &
                                "SELECT                                " &
                                "  " & Codigo_Usuario & ", " &
                                "  CD_EMPRESA, " &
                                "  CD_MATERIAL, " &
                                "  CD_FILIAL, " &
                                "  CD_MARCA, " &
                                "  DS_MARCA, " &
                                "  DS_MATERIAL, " &
                                "  DS_UNIDADE, " &
                                "  DS_EMPRESA, " &
                                "  CD_GRUPO, " &
                                "  DS_GRUPO, " &
                                "  CD_SUBGRUPO, " &
                                "  DS_SUBGRUPO, " &
                                "  NR_CNPJ_EMPRESA, " &
                                "  NR_IE_EMPRESA, " &
                                "  DS_FILIAL, " &
                                "  NR_CNPJ_FILIAL, " &
                                "  NR_IE_FILIAL, " &
                                "  CD_IDENTIFICACAO, " &
                                "  NR_INDICE, " &
                                "  DS_ENDERECO, " &
                                "  DS_COMPLEMENTO, " &
                                "  DS_CIDADE, " &
                                "  NR_CEP, " &
                                "  DS_BAIRRO, " &
                                "  DS_UF, " &
                                "  NR_INSCMUNICIPAL, " &
                                "  NR_INSCRICAO_JUNTA_COMERCIAL, " &
                                "  DT_REGISTRO_JUNTA_COMERCIAL, " &
                                "  NR_NUMERO, " &
                                "  NR_ESTOQUE_DISPONIVEL, " &
                                "  VL_CUSTO_MEDIO, " &
                                "  ISNULL((SELECT TOP 1 NR_SALDO " &
                                "            FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                "           WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0), " &
                                "  ISNULL((SELECT TOP 1 VL_CUSTO_FINAL_MATERIAL " &
                                "            FROM DBO.SEL_MATERIAIS_KARDEX_CUSTO " &
                                "           WHERE (CD_ORIGEM = 1 OR CD_ORIGEM = 2) " &
                                "             AND (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) " &
                                "             AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                                "             AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) " &
                                "             AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)) " &
                                "             AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0) " &
                                "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & WHERE_SQL & ")")
            End If

            ' Index 0 of cmb_Estoque_Negativo removes rows whose balance on the chosen date is
            ' negative; any other index keeps them. The test is on NR_ESTOQUE_POSICAO, the dated
            ' balance, not on NR_ESTOQUE_ATUAL. A material that is negative today but was positive
            ' on the date therefore stays.
            If cmb_Estoque_Negativo.SelectedIndex = 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos com Estoque Negativo."
                Application.DoEvents()

                ' Restricted to CD_USUARIO like every other statement here; rows with a balance of
                ' exactly 0 are kept.
                CnBanco.Execute("DELETE FROM DBO.TMP_INVENTARIO WHERE (NR_ESTOQUE_POSICAO < 0) AND (CD_USUARIO = " & Codigo_Usuario & ")")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença - Inventário."
            Application.DoEvents()

            ' Seeds NR_QUANTIDADE_DIFERENCA with the dated balance for each remaining row of this
            ' user. It has to come after the insert because that column is not in the INSERT list.
            ' Running after the optional delete means it touches only rows that stay in the table.
            CnBanco.Execute("UPDATE DBO.TMP_INVENTARIO SET NR_QUANTIDADE_DIFERENCA = NR_ESTOQUE_POSICAO WHERE CD_USUARIO = " & Codigo_Usuario)

            WHERE_SQL = String.Empty

            ' Carrega_Grid(False) is called only after every SQL step has completed, so it runs
            ' against this user's finished snapshot.
            Carrega_Grid(False)

            ' Paired with Loading_Inicia above; it sits inside the Try, after the grid load.
            Procedures.Loading_Fim(False)

            ' The status text returns to "Pronto." only on the success path; on failure it keeps
            ' the message of the step that was running.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any exception from the helpers, the date conversion or the SQL statements lands
            ' here. The message is extended with the method name obtained through reflection and
            ' passed, with the form's Name, to Trata_Erros. Statements that already ran are not
            ' rolled back here, so a failure after the DELETE can leave this user's TMP_INVENTARIO
            ' rows partly rebuilt until the next search.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
