' Builds the stock-movement (Kardex) listing for the materials report. It validates the date range
' and assembles two SQL filter strings from the form's controls. It then wipes the current user's
' rows in the shared table TMP_KARDEX and refills them with one INSERT ... SELECT per origin
' ticked in ckd_Origem, each reading its own SRE_KARDEX_* view. Every row is stamped with
' Codigo_Usuario, which is how the later delete, pruning, count and report steps find only this
' user's rows. Filtro_Numerico turns semicolon-separated code lists into the OR groups used by
' most filter terms.
Imports Mivorio.Empresarial.Entities.Functions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Funcoes
Imports ADODB
Imports System.Text
Imports System.Globalization
Imports System.Collections.Generic
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.BD.ConexaoBanco
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Rel_Materiais
    Inherits Form

#Region "Rotinas"
    ''' <summary>
    ''' Runs the whole Kardex pipeline synchronously on the UI thread: validation, filter building,
    ''' clearing and refilling TMP_KARDEX, optional pruning, an optional location step and the
    ''' report call. The order matters. The user's old rows must be deleted before any insert. Every
    ''' insert must finish before the pesticide pruning, the location step and the row count.
    ''' Relatorio is reached only when the count succeeds. Any exception from any step, including a
    ''' code list rejected by Filtro_Numerico, ends in the single Catch at the bottom.
    ''' </summary>
    Private Sub Estoque_Movimentacao_Kardex()
        ' One Try covers every step, so a failure inside one origin's INSERT stops all remaining
        ' origins; rows already inserted for this user stay in TMP_KARDEX until the next run's
        ' delete removes them.
        Try
            ' The status label on the main form is the only progress feedback; each phase below
            ' overwrites it with its own message.
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the form process pending paint messages, so the new status text is
            ' drawn before the next long database call blocks the thread.
            Application.DoEvents()

            ' Both date boxes are checked independently, so an empty or unparsable value in either
            ' box gets its own error mark. IsDate and the later CType conversions both follow the
            ' current culture's date rules, so a text accepted here also converts below.
            If Not IsDate(txt_DtInicial.Text) Then
                ' Provider_Erro is given the main form's shared ErrorProvider, the offending text
                ' box and the message; the pending-error check further down reads that same
                ' provider, which is why it is passed on every call.
                Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The ordering check runs only when both texts parse, because converting an invalid
            ' text with CType would throw instead of flagging the field. And evaluates both IsDate
            ' calls, which is harmless since IsDate only returns a Boolean.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' Example: initial day 10 and final day 3 of the same month make the final date
                ' smaller, so the range is rejected; equal dates pass and later produce a window
                ' of exactly one day.
                If CType(txt_DtFinal.Text, Date) < CType(txt_DtInicial.Text, Date) Then
                    ' The message is attached to txt_DtInicial, not txt_DtFinal, so the error icon
                    ' for an inverted range appears beside the initial date.
                    Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' A True result from Verifica_ErrorProvider, asked about this form and the shared
            ' provider, is treated as pending errors: the user is warned, Seta_Foco_Erro is called
            ' with the same provider and form, and the method leaves before anything touches the
            ' database.
            If Verifica_ErrorProvider(Me, dalroLor.frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(dalroLor.frm_Principal.ErrorProvider, Me)
                ' Leaving here keeps TMP_KARDEX untouched, so the user's rows from a previous run
                ' remain as they were.
                Exit Sub
            End If

            ' The dates are converted once into hr_Data1 and hr_Data2 for the WHERE clause. The
            ' origin inserts below convert txt_DtInicial.Text again with CDate to build the
            ' DT_KARDEX stamp.
            Dim hr_Data1 As Date = CType(txt_DtInicial.Text, Date)
            Dim hr_Data2 As Date = CType(txt_DtFinal.Text, Date)

            ' Loading_Inicia is paired with the Loading_Fim call placed after the last origin
            ' insert; both receive False.
            Call Loading_Inicia(False)

            ' strCond filters every origin except service billing, and strFac filters only that
            ' last origin. They start identical and get the same date, code, text and status
            ' terms. They diverge only in the layout, lot and warehouse terms, which strFac never
            ' receives.
            Dim strCond As String = ""
            Dim strFac As String = ""

            ' Seeding both strings with a term that every real material satisfies lets each later
            ' filter be appended blindly as ' AND ...', without tracking whether it is the first
            ' condition.
            strCond = "(CD_MATERIAL > 0)"
            strFac = "(CD_MATERIAL > 0)"

            ' The layout choice narrows strCond only: 'Lote' keeps rows with a positive CD_LOTE,
            ' both warehouse layouts keep rows with a positive CD_ALMOXARIFADO, and any other text
            ' adds no term. The comparison uses the combo's displayed Text, so renaming an item in
            ' the list changes which branch fires.
            Select Case cmb_Layout.Text
                Case "Lote"
                    strCond += " AND (CD_LOTE > 0)"
                Case "Almoxarifado", "Almoxarifado - Mod2"
                    strCond += " AND (CD_ALMOXARIFADO > 0)"
            End Select

            ' The window covers whole days, both ends inclusive under BETWEEN: from the initial
            ' day at 00:00:00 to the final day at 23:59:59. Format with the custom pattern
            ' yyyy-MM-dd writes digits and literal hyphens regardless of the client culture.
            ' CONVERT style 102 is SQL Server's yyyy.mm.dd style. When both dates are equal,
            ' exactly one calendar day is selected.
            strCond += " AND (DT_HORA_LCTO_KARDEX BETWEEN CONVERT(DATETIME, '" & Format(hr_Data1, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(hr_Data2, "yyyy-MM-dd") & " 23:59:59', 102))"
            ' The same window goes into strFac, so the services origin obeys the identical period.
            strFac += " AND (DT_HORA_LCTO_KARDEX BETWEEN CONVERT(DATETIME, '" & Format(hr_Data1, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(hr_Data2, "yyyy-MM-dd") & " 23:59:59', 102))"

            ' Every code filter follows this pattern. An empty or blank box adds nothing.
            ' Otherwise Filtro_Numerico turns the box text into an OR group for the column, and
            ' that group is ANDed to both strings. Example: ed_Empresa '1;3' appends ' AND
            ' (CD_EMPRESA = 1 OR CD_EMPRESA = 3)'.
            If Trim(ed_Empresa.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_EMPRESA", ed_Empresa.Text)
                strFac += " AND " & Filtro_Numerico("CD_EMPRESA", ed_Empresa.Text)
            End If
            ' A text with a non-numeric element, such as '2;B', makes Filtro_Numerico throw a
            ' FormatException. That skips every remaining step, including the delete, and lands in
            ' the Catch at the end of the method.
            If Trim(ed_Filial.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_FILIAL", ed_Filial.Text)
                strFac += " AND " & Filtro_Numerico("CD_FILIAL", ed_Filial.Text)
            End If
            ' Several material codes can be listed with semicolons; each one is normalised before
            ' it reaches the SQL, so '007' is written as 7.
            If Trim(txt_Produto.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_MATERIAL", txt_Produto.Text)
                strFac += " AND " & Filtro_Numerico("CD_MATERIAL", txt_Produto.Text)
            End If
            ' Subgroup, group, brand and classification are independent AND terms. Filling several
            ' boxes requires a row to match one listed value in each filled box at the same time.
            If Trim(txt_SubGrupo.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_SUBGRUPO", txt_SubGrupo.Text)
                strFac += " AND " & Filtro_Numerico("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If
            If Trim(txt_Grupo.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_GRUPO", txt_Grupo.Text)
                strFac += " AND " & Filtro_Numerico("CD_GRUPO", txt_Grupo.Text)
            End If
            If Trim(txt_Marca.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_MARCA", txt_Marca.Text)
                strFac += " AND " & Filtro_Numerico("CD_MARCA", txt_Marca.Text)
            End If
            If Trim(txt_Classificacao.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_CLASSIFICACAO", txt_Classificacao.Text)
                strFac += " AND " & Filtro_Numerico("CD_CLASSIFICACAO", txt_Classificacao.Text)
            End If
            ' The entity term compares CD_ENTIDADE inside each source view's WHERE. Origins that
            ' later fill DS_ENTIDADE from DS_FILIAL are still filtered on the view's entity code.
            If Trim(txt_Entidade.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_ENTIDADE", txt_Entidade.Text)
                strFac += " AND " & Filtro_Numerico("CD_ENTIDADE", txt_Entidade.Text)
            End If
            ' Lot and warehouse codes go to strCond only. strFac, used solely for the services
            ' origin, never gets them, so a lot or warehouse typed here does not narrow the
            ' services rows.
            If Trim(txt_Lote.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_LOTE", txt_Lote.Text)
            End If
            If Trim(txt_Almoxarifado.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_ALMOXARIFADO", txt_Almoxarifado.Text)
            End If
            ' Like every term, this one is evaluated against the source view before the SELECT
            ' list runs. Origins that write a constant 0 into TMP_KARDEX.CD_CME are therefore
            ' filtered on the view's own CD_CME, not on that 0.
            If Trim(txt_CME.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_CME", txt_CME.Text)
                strFac += " AND " & Filtro_Numerico("CD_CME", txt_CME.Text)
            End If
            ' Item types are text codes, so they are quoted rather than parsed. Single quotes are
            ' doubled first; only then are semicolons replaced by the closing-quote, OR,
            ' opening-quote sequence. Reversing the two Replace calls would double the quotes that
            ' the second call inserts. Example: 'A;B' gives (CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM =
            ' 'B'). Elements are not trimmed, so 'A; B' compares against ' B' with its leading
            ' space.
            If Trim(txt_Tipo_Item.Text) <> "" Then
                strCond += " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
                strFac += " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If
            ' The registered storage-location code is numeric and goes through Filtro_Numerico,
            ' while the description filter below is textual and quoted. They are separate terms,
            ' and both must hold when both boxes are filled.
            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
                strFac += " AND " & Filtro_Numerico("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If
            ' The free-text location description uses the same quoting scheme as the item type.
            ' Matching is by equality, so each listed description must equal the stored
            ' DS_LOCALIZACAO_ESTOQUE text, including any spaces typed around the semicolons.
            If Trim(txt_Localizacao_Estoque.Text) <> "" Then
                strCond += " AND (DS_LOCALIZACAO_ESTOQUE = '" & Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") & "')"
                strFac += " AND (DS_LOCALIZACAO_ESTOQUE = '" & Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") & "')"
            End If
            ' The main-supplier box filters CD_FORNECEDOR in both strings, again as a semicolon
            ' list of numeric codes.
            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                strCond += " AND " & Filtro_Numerico("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
                strFac += " AND " & Filtro_Numerico("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
            End If
            ' SelectedIndex drives the active-flag term: index 0 keeps X_ATIVO = 1 and index 1
            ' keeps X_ATIVO = 0. Any other index, including -1 when nothing is selected, adds no
            ' term and leaves products of both states in the result.
            Select Case cmb_Status_Produto.SelectedIndex
                Case 0 ' Somente Ativos
                    strCond += " AND (X_ATIVO = 1)"
                    strFac += " AND (X_ATIVO = 1)"
                Case 1 ' Somente Inativos
                    strCond += " AND (X_ATIVO = 0)"
                    strFac += " AND (X_ATIVO = 0)"
            End Select

            ' The clearing step comes only after every filter has been built successfully, so a
            ' rejected code list aborts before any of the user's rows are deleted.
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are removed, identified by Codigo_Usuario, so other users'
            ' rows in the same table are untouched. The delete must precede every insert; without
            ' it, rows from the previous run would be counted and reported together with the new
            ' ones. Origins left unticked below contribute no rows at all.
            CnBanco.Execute("DELETE FROM DBO.TMP_KARDEX WHERE (CD_USUARIO = " & CType(Codigo_Usuario, String) & ")")

            ' Each checked-list index is tied to one source view, so the order of items in
            ' ckd_Origem must match these indexes. Moving an item in the list would read a
            ' different view under that caption. Index 0 reads purchase-invoice entries from
            ' SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA.
            If ckd_Origem.GetItemChecked(0) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Compra"
                Application.DoEvents()

                ' The INSERT column list and the SELECT list are matched by position, not by name,
                ' so a column added to one list must be added at the same place in the other.
                ' DT_KARDEX gets a constant: the initial date as a yyMMdd string, the same for
                ' every row. The view's NR_ANTERIOR is stored as NR_SALDO_ANTERIOR. Codigo_Usuario
                ' is spliced in as a literal so each row belongs to the current user.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(           " & _
                                "CD_USUARIO,          " & _
                                "CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "        " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	  NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 1 reads entries from issued invoices in SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS.
            If ckd_Origem.GetItemChecked(1) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Entradas"
                Application.DoEvents()

                ' This origin carries only an entry quantity. NR_SAIDA is absent from both lists,
                ' so its value in TMP_KARDEX is left to the table definition. NR_RECEITA is copied
                ' from the view, which the purchase-invoice insert above does not do.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "    CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "        " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "      NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 2 reads products made by production orders from
            ' SRE_KARDEX_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.
            If ckd_Origem.GetItemChecked(2) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Ordem de Produção Produto Produzido"
                Application.DoEvents()

                ' Several target columns get constants instead of view columns: CD_CME is 0, the
                ' five book descriptors from DS_DOSAGEM to DS_CONCENTRACAO_LIVROS become empty
                ' strings, and DS_CONVERSAO becomes 'N'. Because the lists are positional, each
                ' constant sits exactly where its column name sits in the INSERT list. Shifting
                ' one would write the value into the neighbouring column or break the type
                ' conversion.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "'',         " & _
                                "'',                          " & _
                                "'',                   " & _
                                "'',               " & _
                                "'',                     " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 3 reads the entry side of fractioning from SRE_KARDEX_FRACIONAMENTO_ENTRADA.
            If ckd_Origem.GetItemChecked(3) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Fracionamento - Entradas"
                Application.DoEvents()

                ' This insert uses a shorter column list, without the address and book fields,
                ' NR_SEAPA or NR_SAIDA. Unlike the other origins, DT_KARDEX here receives the
                ' row's own DT_LANCAMENTO from the view instead of the initial-date stamp. CD_CME
                ' is written as 0 and DS_CONVERSAO as 'N'.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX    , " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_LANCAMENTO, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_ANTERIOR, " & _
                                "	  NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',               " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_FRACIONAMENTO_ENTRADA " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 4 reads stock-count rows from SRE_KARDEX_CONTAGEM; the same view also feeds
            ' index 13, split by which quantity is positive.
            If ckd_Origem.GetItemChecked(4) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Contagem Entradas."
                Application.DoEvents()

                ' A count row enters here only when NR_ENTRADA > 0, and enters the index 13 block
                ' only when NR_SAIDA > 0; a row with neither positive appears in neither.
                ' DS_FILIAL is selected twice, so DS_ENTIDADE holds the branch name for count
                ' rows. The address and book fields are not inserted.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "         CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "   DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "         " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_FILIAL,   " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_ANTERIOR, " & _
                                "       NR_ENTRADA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_CONTAGEM " & _
                                "WHERE (" & strCond & ") AND (NR_ENTRADA > 0)")

            End If

            ' Index 5 reads requisition entries from SRE_KARDEX_REQUISICAO_ENTRADAS.
            If ckd_Origem.GetItemChecked(5) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Requisição - Entradas"
                Application.DoEvents()

                ' In this SELECT, the view's DT_HORA_LCTO fills both DT_LANCAMENTO and
                ' DT_HORA_LCTO_KARDEX in TMP_KARDEX. The WHERE reuses strCond after a plain text
                ' replacement of DT_LANCAMENTO by DT_HORA_LCTO, so any column reference spelled
                ' DT_LANCAMENTO in the condition is redirected to this view's column. CD_CME comes
                ' from the view and DS_CONVERSAO is forced to 'N'.
                CnBanco.Execute(
                    "INSERT INTO dbo.TMP_KARDEX(" & _
                    "CD_USUARIO, " & _
                    "         CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_ENTIDADE, " & _
                    "CD_CME, " & _
                    "CD_GRUPO, " & _
                    "CD_SUBGRUPO, " & _
                    "DS_GRUPO, " & _
                    "DS_SUBGRUPO, " & _
                    "CD_MATERIAL, " & _
                    "CD_IDENTIFICACAO, " & _
                    "CD_ORIGEM, " & _
                    "CD_LANCAMENTO, " & _
                    "CD_ITEM, " & _
                    "CD_CONTADOR, " & _
                    "DS_ORIGEM, " & _
                    "DS_EMPRESA, " & _
                    "DS_FILIAL, " & _
                    "DS_ENTIDADE, " & _
                    "DS_ENDERECO_ENTIDADE, " & _
                    "DS_BAIRRO_ENTIDADE, " & _
                    "DS_CME, " & _
                    "DS_ENDERECO_FILIAL, " & _
                    "DS_BAIRRO_FILIAL, " & _
                    "NR_CEP_FILIAL, " & _
                    "NR_NUMERO_FILIAL, " & _
                    "DS_COMPLEMENTO_FILIAL, " & _
                    "NR_DDD_FILIAL, " & _
                    "NR_TELEFONE_FILIAL, " & _
                    "NR_CPFCNPJ_FILIAL, " & _
                    "NR_IE_FILIAL, " & _
                    "DS_CIDADE_FILIAL, " & _
                    "DS_UF_FILIAL, " & _
                    "DS_DOSAGEM, " & _
                    "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                    "DS_FORMULACAO_LIVROS, " & _
                    "DS_CLASSE_LIVROS, " & _
                    "DS_CONCENTRACAO_LIVROS, " & _
                    "DS_MATERIAL, " & _
                    "DS_MATERIAL_NF, " & _
                    "DS_MATERIAL_ITEM, " & _
                    "DS_UNIDADE, " & _
                    "DT_LANCAMENTO, " & _
                    "DT_CADASTRO, " & _
                    "DT_KARDEX, " & _
                    "NR_DOCUMENTO, " & _
                    "NR_SEAPA, " & _
                    "NR_SALDO_ANTERIOR, " & _
                    "NR_ENTRADA, " & _
                    "NR_SAIDA, " & _
                    "VL_UNITARIO, " & _
                    "VL_CUSTO_OPERACAO, " & _
                    "VL_CUSTO_MEDIO, " & _
                    "CD_ALMOXARIFADO, " & _
                    "DS_ALMOXARIFADO, " & _
                    "CD_LOTE, " & _
                    "DS_LOTE, " & _
                    " DS_CONVERSAO, " & _
                    "VL_CUSTO_FINAL_MEDIO, " & _
                    "VL_CUSTO_FINAL, " & _
                    "DT_HORA_LCTO_KARDEX) " & _
                    "SELECT " & _
                    "           " & (CType(Codigo_Usuario, String)) & " ," & _
                    " CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_ENTIDADE, " & _
                    "CD_CME, " & _
                    "CD_GRUPO, " & _
                    "CD_SUBGRUPO, " & _
                    "DS_GRUPO, " & _
                    "DS_SUBGRUPO, " & _
                    "CD_MATERIAL, " & _
                    "CD_IDENTIFICACAO, " & _
                    "CD_ORIGEM, " & _
                    "CD_LANCAMENTO, " & _
                    "CD_ITEM, " & _
                    "CD_CONTADOR, " & _
                    "DS_ORIGEM, " & _
                    "DS_EMPRESA, " & _
                    "DS_FILIAL, " & _
                    "DS_ENTIDADE, " & _
                    "DS_ENDERECO_ENTIDADE, " & _
                    "DS_BAIRRO_ENTIDADE, " & _
                    "DS_CME, " & _
                    "DS_ENDERECO_FILIAL, " & _
                    "DS_BAIRRO_FILIAL, " & _
                    "NR_CEP_FILIAL, " & _
                    "NR_NUMERO_FILIAL, " & _
                    "DS_COMPLEMENTO_FILIAL, " & _
                    "NR_DDD_FILIAL, " & _
                    "NR_TELEFONE_FILIAL, " & _
                    "NR_CPFCNPJ_FILIAL, " & _
                    "NR_IE_FILIAL, " & _
                    "DS_CIDADE_FILIAL, " & _
                    "DS_UF_FILIAL, " & _
                    "DS_DOSAGEM, " & _
                    "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                    "DS_FORMULACAO_LIVROS, " & _
                    "DS_CLASSE_LIVROS, " & _
                    "DS_CONCENTRACAO_LIVROS, " & _
                    "DS_MATERIAL, " & _
                    "DS_MATERIAL_NF, " & _
                    "DS_MATERIAL_ITEM, " & _
                    "DS_UNIDADE, " & _
                    "DT_HORA_LCTO, " & _
                    "DT_CADASTRO, '" & _
                    (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                    "NR_DOCUMENTO, " & _
                    "NR_SEAPA, " & _
                    "NR_ANTERIOR, " & _
                    "	     NR_ENTRADA, " & _
                    "NR_SAIDA, " & _
                    "VL_UNITARIO, " & _
                    "VL_CUSTO_OPERACAO, " & _
                    "VL_CUSTO_MEDIO, " & _
                    "CD_ALMOXARIFADO, " & _
                    "DS_ALMOXARIFADO, " & _
                    "CD_LOTE, " & _
                    "DS_LOTE, " & _
                    "'N',           " & _
                    "VL_CUSTO_FINAL_MEDIO, " & _
                    "VL_CUSTO_FINAL, " & _
                    "DT_HORA_LCTO        " & _
                    "FROM DBO.SRE_KARDEX_REQUISICAO_ENTRADAS " & _
                    "WHERE (" & strCond.Replace("DT_LANCAMENTO", "DT_HORA_LCTO") & ")")

            End If

            ' Index 6 reads transfers between warehouses from SRE_KARDEX_TRANSFERENCIAS. Unlike
            ' the other blocks, this statement is assembled with a StringBuilder, one line per
            ' group of columns.
            If ckd_Origem.GetItemChecked(6) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Transferências entre almoxarifado"
                Application.DoEvents()

                ' The yyMMdd stamp is computed once here with ToString; it is the same
                ' six-character value the other blocks produce inline with Format.
                Dim dataInicial As String = CDate(txt_DtInicial.Text).ToString("yyMMdd")

                ' AppendLine ends every fragment with a newline, which SQL Server treats as
                ' whitespace. The fragments therefore need no trailing space, unlike the
                ' concatenated strings in the other blocks.
                Dim sql As New StringBuilder
                sql.AppendLine("INSERT INTO dbo.TMP_KARDEX (")
                sql.AppendLine(" CD_USUARIO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME,")
                sql.AppendLine(" CD_GRUPO, CD_SUBGRUPO, DS_GRUPO, DS_SUBGRUPO,")
                sql.AppendLine(" CD_MATERIAL, CD_IDENTIFICACAO, CD_ORIGEM, CD_LANCAMENTO,")
                sql.AppendLine(" CD_ITEM, CD_CONTADOR, DS_ORIGEM,")
                sql.AppendLine(" DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_CME,")
                sql.AppendLine(" DS_MATERIAL, DS_MATERIAL_NF, DS_MATERIAL_ITEM, DS_UNIDADE,")
                sql.AppendLine(" DT_LANCAMENTO, DT_CADASTRO, DT_KARDEX,")
                sql.AppendLine(" NR_DOCUMENTO, NR_SALDO_ANTERIOR,")
                sql.AppendLine(" NR_ENTRADA, NR_SAIDA,")
                sql.AppendLine(" VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO,")
                sql.AppendLine(" CD_ALMOXARIFADO, DS_ALMOXARIFADO,")
                sql.AppendLine(" CD_LOTE, DS_LOTE, DS_CONVERSAO,")
                sql.AppendLine(" VL_CUSTO_FINAL_MEDIO, VL_CUSTO_FINAL,")
                sql.AppendLine(" DT_HORA_LCTO_KARDEX")
                sql.AppendLine(")")
                sql.AppendLine("SELECT")
                ' String.Format writes Codigo_Usuario as the first SELECT value. The trailing
                ' comma on each fragment must stay, because this list is matched by position to
                ' the INSERT list built above.
                sql.AppendLine(String.Format(" {0},", Codigo_Usuario))
                ' The fourth value is the constant 0 for CD_CME. Further down, DS_FILIAL is
                ' selected twice, filling both DS_FILIAL and DS_ENTIDADE.
                sql.AppendLine(" CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, 0,")
                sql.AppendLine(" CD_GRUPO, CD_SUBGRUPO, DS_GRUPO, DS_SUBGRUPO,")
                sql.AppendLine(" CD_MATERIAL, CD_IDENTIFICACAO, CD_ORIGEM, CD_LANCAMENTO,")
                sql.AppendLine(" CD_ITEM, CD_CONTADOR, DS_ORIGEM,")
                sql.AppendLine(" DS_EMPRESA, DS_FILIAL, DS_FILIAL, DS_CME,")
                sql.AppendLine(" DS_MATERIAL, DS_MATERIAL_NF, DS_MATERIAL_ITEM, DS_UNIDADE,")
                sql.AppendLine(" DT_LANCAMENTO, DT_CADASTRO,")
                ' The quoted initial-date stamp lands in DT_KARDEX, matching that column's place
                ' after DT_LANCAMENTO and DT_CADASTRO in the INSERT list.
                sql.AppendLine(String.Format(" '{0}',", dataInicial))
                sql.AppendLine(" NR_DOCUMENTO,")
                ' NR_ANTERIOR fills NR_SALDO_ANTERIOR; transfers carry no NR_SEAPA.
                sql.AppendLine(" NR_ANTERIOR,")
                ' ISNULL turns a missing quantity into 0, so every transfer row stores numeric
                ' entry and exit values even when the view leaves one side empty. No other origin
                ' applies this conversion.
                sql.AppendLine(" ISNULL(NR_ENTRADA, 0),")
                sql.AppendLine(" ISNULL(NR_SAIDA, 0),")
                sql.AppendLine(" VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO,")
                sql.AppendLine(" CD_ALMOXARIFADO, DS_ALMOXARIFADO,")
                sql.AppendLine(" CD_LOTE, DS_LOTE,")
                ' 'N' fills DS_CONVERSAO, as in the other origins that do not take that value from
                ' the view.
                sql.AppendLine(" 'N',")
                sql.AppendLine(" VL_CUSTO_FINAL_MEDIO, VL_CUSTO_FINAL,")
                sql.AppendLine(" DT_HORA_LCTO_KARDEX")
                sql.AppendLine("FROM DBO.SRE_KARDEX_TRANSFERENCIAS")
                ' Transfer rows are filtered by the full strCond, including any layout, lot and
                ' warehouse terms.
                sql.AppendLine(String.Format("WHERE ({0})", strCond))

                ' Nothing is sent to the database while the builder is filled; the whole statement
                ' runs in this single Execute call.
                CnBanco.Execute(sql.ToString)

            End If

            ' Index 7 reads billing invoices from SRE_KARDEX_NOTAS_FATURAMENTO.
            If ckd_Origem.GetItemChecked(7) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Faturamento"
                Application.DoEvents()

                ' Billing rows keep both entry and exit quantities and NR_RECEITA. DS_CONVERSAO
                ' comes from the view, instead of the constant 'N' used by the production,
                ' requisition, counting, fractioning, transfer and sales origins.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_NOTAS_FATURAMENTO " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 8 reads exits from issued invoices, the counterpart of index 1.
            If ckd_Origem.GetItemChecked(8) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Saidas"
                Application.DoEvents()

                ' Only NR_SAIDA is inserted, mirroring index 1, which inserts only NR_ENTRADA.
                ' NR_ENTRADA is left to the table definition, while NR_RECEITA and the view's
                ' DS_CONVERSAO are copied.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "    CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "		   " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "       NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 9 reads materials consumed by production orders from
            ' SRE_KARDEX_ORDEM_PRODUCAO_CONSUMO.
            If ckd_Origem.GetItemChecked(9) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Ordem de Produção Consumo"
                Application.DoEvents()

                ' This uses the same constant scheme as the produced-product origin at index 2:
                ' CD_CME is 0, the book descriptors are empty strings and DS_CONVERSAO is 'N'.
                ' Both quantities and the address fields are copied from the view.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "'',         " & _
                                "'',                          " & _
                                "'',                   " & _
                                "'',               " & _
                                "'',                     " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_ORDEM_PRODUCAO_CONSUMO " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 10 reads requisition exits from SRE_KARDEX_REQUISICAO. Unlike the requisition
            ' entries at index 5, this view is read through DT_LANCAMENTO and DT_HORA_LCTO_KARDEX
            ' with strCond unchanged.
            If ckd_Origem.GetItemChecked(10) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Requisição - Saída"
                Application.DoEvents()

                ' The full column set is copied, including the view's CD_CME and both quantities;
                ' only DS_CONVERSAO is forced to 'N'.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_REQUISICAO " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 11 reads point-of-sale sales from SRE_KARDEX_PDV.
            If ckd_Origem.GetItemChecked(11) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Vendas PDV."
                Application.DoEvents()

                ' Sales insert only NR_SAIDA, with the view's CD_CME kept and DS_CONVERSAO forced
                ' to 'N'; NR_ENTRADA and NR_RECEITA are not part of this insert.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "		    " & (CType(Codigo_Usuario, String)) & " , " & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "       NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_PDV " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 12 reads the exit side of fractioning from SRE_KARDEX_FRACIONAMENTO_SAIDA, the
            ' counterpart of index 3.
            If ckd_Origem.GetItemChecked(12) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Fracionamento - Saídas."
                Application.DoEvents()

                ' This uses the same short column list as the fractioning entries, with NR_SAIDA
                ' in place of NR_ENTRADA. Here DT_KARDEX receives the initial-date stamp, not the
                ' row's launch date used at index 3, so the two halves of a fractioning differ in
                ' that column.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "       CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX    , " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "		    " & (CType(Codigo_Usuario, String)) & " , " & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_ANTERIOR, " & _
                                "       NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_FRACIONAMENTO_SAIDA " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 13 reads the same counting view as index 4, this time for the stock-removing
            ' direction.
            If ckd_Origem.GetItemChecked(13) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Contagem Saídas."
                Application.DoEvents()

                ' The extra NR_SAIDA > 0 term keeps only counts that removed stock. As at index 4,
                ' DS_ENTIDADE is taken from DS_FILIAL, CD_CME is 0 and DS_CONVERSAO is 'N'.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "          CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "   DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "        " & (CType(Codigo_Usuario, String)) & " , " & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "0,      " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_FILIAL,   " & _
                                "DS_CME, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_ANTERIOR, " & _
                                "       NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_CONTAGEM " & _
                                "WHERE (" & strCond & ") AND (NR_SAIDA > 0)")

            End If

            ' Index 14 reads raw materials used by service orders from
            ' SRE_KARDEX_ORDEM_SERVICO_MATERIA_PRIMA.
            If ckd_Origem.GetItemChecked(14) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Ordem Serviço Matéria Prima"
                Application.DoEvents()

                ' This uses the full column set with the view's CD_CME, book descriptors and both
                ' quantities; DS_CONVERSAO is 'N'.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                " DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "CD_ALMOXARIFADO, " & _
                                "DS_ALMOXARIFADO, " & _
                                "CD_LOTE, " & _
                                "DS_LOTE, " & _
                                "'N',           " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_ORDEM_SERVICO_MATERIA_PRIMA " & _
                                "WHERE (" & strCond & ")")

            End If

            ' Index 15 reads service billing invoices from SRE_KARDEX_NOTAS_FATURAMENTO_SERVICOS
            ' and is the only origin filtered by strFac.
            If ckd_Origem.GetItemChecked(15) Then

                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Faturamento Serviços"
                Application.DoEvents()

                ' No warehouse or lot columns are inserted for services. The WHERE uses strFac,
                ' which never contains the CD_LOTE or CD_ALMOXARIFADO terms, so the layout, lot
                ' and warehouse choices do not restrict these rows. NR_RECEITA and the view's
                ' DS_CONVERSAO are copied.
                CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(" & _
                                "CD_USUARIO, " & _
                                "        CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, " & _
                                "DT_KARDEX, " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_SALDO_ANTERIOR, " & _
                                "NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX) " & _
                                "SELECT " & _
                                "           " & (CType(Codigo_Usuario, String)) & " ," & _
                                " CD_EMPRESA, " & _
                                "CD_FILIAL, " & _
                                "CD_ENTIDADE, " & _
                                "CD_CME, " & _
                                "CD_GRUPO, " & _
                                "CD_SUBGRUPO, " & _
                                "DS_GRUPO, " & _
                                "DS_SUBGRUPO, " & _
                                "CD_MATERIAL, " & _
                                "CD_IDENTIFICACAO, " & _
                                "CD_ORIGEM, " & _
                                "CD_LANCAMENTO, " & _
                                "CD_ITEM, " & _
                                "CD_CONTADOR, " & _
                                "DS_ORIGEM, " & _
                                "DS_EMPRESA, " & _
                                "DS_FILIAL, " & _
                                "DS_ENTIDADE, " & _
                                "DS_ENDERECO_ENTIDADE, " & _
                                "DS_BAIRRO_ENTIDADE, " & _
                                "DS_CME, " & _
                                "DS_ENDERECO_FILIAL, " & _
                                "DS_BAIRRO_FILIAL, " & _
                                "NR_CEP_FILIAL, " & _
                                "NR_NUMERO_FILIAL, " & _
                                "DS_COMPLEMENTO_FILIAL, " & _
                                "NR_DDD_FILIAL, " & _
                                "NR_TELEFONE_FILIAL, " & _
                                "NR_CPFCNPJ_FILIAL, " & _
                                "NR_IE_FILIAL, " & _
                                "DS_CIDADE_FILIAL, " & _
                                "DS_UF_FILIAL, " & _
                                "DS_DOSAGEM, " & _
                                "DS_INGREDIENTE_ATIVO_LIVROS, " & _
                                "DS_FORMULACAO_LIVROS, " & _
                                "DS_CLASSE_LIVROS, " & _
                                "DS_CONCENTRACAO_LIVROS, " & _
                                "DS_MATERIAL, " & _
                                "DS_MATERIAL_NF, " & _
                                "DS_MATERIAL_ITEM, " & _
                                "DS_UNIDADE, " & _
                                "DT_LANCAMENTO, " & _
                                "DT_CADASTRO, '" & _
                                (Format(CDate(txt_DtInicial.Text), "yyMMdd")) & "', " & _
                                "NR_DOCUMENTO, " & _
                                "NR_SEAPA, " & _
                                "NR_ANTERIOR, " & _
                                "	     NR_ENTRADA, " & _
                                "NR_SAIDA, " & _
                                "VL_UNITARIO, " & _
                                "VL_CUSTO_OPERACAO, " & _
                                "VL_CUSTO_MEDIO, " & _
                                "NR_RECEITA, " & _
                                "DS_CONVERSAO, " & _
                                "VL_CUSTO_FINAL_MEDIO, " & _
                                "VL_CUSTO_FINAL, " & _
                                "DT_HORA_LCTO_KARDEX " & _
                                "FROM DBO.SRE_KARDEX_NOTAS_FATURAMENTO_SERVICOS " & _
                                "WHERE (" & strFac & ")")

            End If

            ' strCond is not needed after the last origin. Clearing it leaves strFac and the rows
            ' already inserted untouched.
            strCond = String.Empty
            ' Loading_Fim closes the loading state opened by Loading_Inicia before the filters
            ' were built.
            Call Loading_Fim(False)

            ' The 'Livro de Movimentação' layout keeps only pesticide materials. The pruning runs
            ' after every insert, so it covers rows from all ticked origins.
            If cmb_Layout.Text = "Livro de Movimentação" Then
                ' Produtos Agrotóxicos
                dalroLor.frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos Agrotóxicos."
                Application.DoEvents()

                ' The subquery collects material codes that appear in TMP_KARDEX and are flagged
                ' X_AGROTOXICO = 1 in TBL_MATERIAIS. The outer delete removes this user's rows
                ' whose material is not among them. Example: if the user's rows hold materials 10
                ' and 20 and only 20 is flagged, every row of material 10 for this user is
                ' deleted. The inner join matches on equality, so the subquery yields no NULL that
                ' could make NOT IN reject every row.
                CnBanco.Execute("DELETE FROM DBO.TMP_KARDEX WHERE CD_MATERIAL NOT IN(SELECT dbo.TBL_MATERIAIS.CD_MATERIAL FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TMP_KARDEX ON dbo.TBL_MATERIAIS.CD_MATERIAL = dbo.TMP_KARDEX.CD_MATERIAL WHERE dbo.TBL_MATERIAIS.X_AGROTOXICO = 1) AND CD_USUARIO = " & CType(Codigo_Usuario, String))

            End If

            ' Filling any one of the four shelf-position boxes is enough to call
            ' Verifica_Localizacao_Estoque_Filial. It is called only after the inserts and the
            ' pesticide pruning, once this user's rows are final.
            If Trim(txt_Corredor.Text) <> "" Or _
               Trim(txt_Estante.Text) <> "" Or _
               Trim(txt_Box.Text) <> "" Or _
               Trim(txt_Lado.Text) <> "" Then
                Verifica_Localizacao_Estoque_Filial()
            End If

            ' Busca_RecordCount is asked about TMP_KARDEX restricted to this user. A False result
            ' ends the method without calling Relatorio and without setting 'Pronto.', so the last
            ' progress message stays on screen.
            If Not Busca_RecordCount("TMP_KARDEX", "CD_USUARIO = " & CType(Codigo_Usuario, String)) Then Exit Sub

            ' Relatorio is reached only when the count step has reported rows for this user in
            ' TMP_KARDEX.
            Call Relatorio("")

            dalroLor.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Every failure is reported through Trata_Erros, whether it is a date conversion, a
            ' FormatException from Filtro_Numerico or a database error raised by Execute. The call
            ' passes the exception message, this method's name taken by reflection, and the form's
            ' name. The method then returns normally.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a user-typed list of codes separated by semicolons into a parenthesised OR group
    ''' for one column. For example, campo CD_GRUPO with '4; 9' gives (CD_GRUPO = 4 OR CD_GRUPO =
    ''' 9). Every element must parse as a whole Long. The first one that does not aborts the whole
    ''' filter with an exception instead of being skipped, so a partial condition is never returned.
    ''' </summary>
    Private Function Filtro_Numerico(ByVal campo As String, ByVal valores As String) As String
        ' itens holds the normalised text of each parsed number in input order. Duplicates are
        ' kept, so '5;5' yields (campo = 5 OR campo = 5), which matches the same rows as a single
        ' 5.
        Dim itens As New List(Of String)
        ' Split keeps empty elements, so a trailing or doubled semicolon, as in '3;' or '3;;4',
        ' produces an empty string that fails the parse below.
        For Each item As String In valores.Split(";"c)
            Dim numero As Long
            ' Parsing uses the invariant culture with NumberStyles.Integer. That accepts
            ' surrounding whitespace and a leading sign, but no thousands separator or decimal
            ' part: ' -2 ' parses to -2, while '1.000' and '2,5' fail. Values beyond the Long
            ' range also fail instead of wrapping.
            If Not Long.TryParse(item.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, numero) Then
                ' The message names the column and the offending element. Nothing in this method
                ' catches it, so it propagates to the Catch in Estoque_Movimentacao_Kardex.
                Throw New FormatException("Valor inválido para " & campo & ": " & item)
            End If
            ' The parsed value, not the typed text, is written back with the invariant culture, so
            ' only digits and an optional minus sign reach the condition; '+7' and '007' both
            ' become 7.
            itens.Add(numero.ToString(CultureInfo.InvariantCulture))
        Next
        ' Join puts ' OR campo = ' between items, and the leading 'campo = ' plus the outer
        ' parentheses complete the group. A single code gives (campo = n), and the parentheses
        ' keep the OR group from mixing with the surrounding ANDs. An empty input still splits
        ' into one empty element, which has already thrown above, so Join never runs on an empty
        ' list.
        Return "(" & campo & " = " & String.Join(" OR " & campo & " = ", itens) & ")"
    End Function

#End Region


End Class
