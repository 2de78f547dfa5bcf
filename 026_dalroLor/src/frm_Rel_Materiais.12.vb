' Builds a per-user set of stock movement rows in the SQL Server table TMP_KARDEX and then hands
' off to the report routine. Estoque_Movimentacao_Kardex_TRR validates the date range and turns
' the screen filters into one SQL condition, with Monta_Filtro_Codigos turning code lists into OR
' groups. It clears the user's rows, refills them from five movement views when the layout is
' "Entradas" or "Saídas", and for "Saídas" drops materials with no outgoing quantity. It then
' copies each material's first opening balance onto all of that material's rows and calls
' Relatorio. The ADODB connection CnBanco, Codigo_Usuario and the status bar of frm_Principal are
' shared with the rest of the program, and every query here is keyed on CD_USUARIO, so one user's
' run leaves other users' rows alone.
Imports System.Data.SqlClient
Imports System.Reflection
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report job on the UI thread: validate, build filter, fill TMP_KARDEX, adjust
    ''' it, then call Relatorio. Any exception, including a bad code list rejected by
    ''' Monta_Filtro_Codigos, ends in the single Catch at the bottom.
    ''' </summary>
    Private Sub Estoque_Movimentacao_Kardex_TRR()
        Dim rs As Recordset = Nothing
        Try
            ' Each status change is followed by Application.DoEvents so the label repaints while
            ' the long database calls block the form's thread.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()
            ' Both dates are checked separately so each empty or invalid box gets its own error
            ' icon before the range check runs.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            ' The range comparison only runs when both texts parse, since CDate would raise on an
            ' invalid one.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If (CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text)) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Verifica_ErrorProvider looks at the error marks set just above on this form. If any
            ' remain, the user is warned, focus moves to the first flagged control and nothing is
            ' deleted or queried.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim Dt_Inicial As Date = CDate(txt_DtInicial.Text)
            Dim DtFinal As Date = CDate(txt_DtFinal.Text)
            ' Paired with Loading_Fim further down, once all inserts and deletes are done.
            Call Loading_Inicia(False)
            ' Seeding the condition with a true-for-real-materials test lets every later filter be
            ' appended as " AND ...". It also guarantees each row has CD_MATERIAL greater than
            ' zero, which the balance loop below relies on.
            Dim Filtro As String = "(CD_MATERIAL > 0)"
            ' Only the "Lote" layout adds a lot condition here. The insert block further down only
            ' acts on "Entradas" and "Saídas", so for any other layout text the user's rows are
            ' deleted and nothing is inserted.
            Select Case cmb_Layout.Text
                Case "Lote"
                    Filtro = Filtro + " AND (CD_LOTE > 0)"
            End Select
            ' Dates are written as yyyy-MM-dd text and converted with CONVERT style 102 on the
            ' server, which keeps the literal independent of the workstation's date format.
            ' BETWEEN includes both the start and the end value.
            Filtro = Filtro + " AND (DT_LANCAMENTO BETWEEN " + "CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102)" +
                              " AND " + "CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            ' Company and branch are filtered whenever the text is filled. A list such as 1;2
            ' becomes one OR group for each field.
            If Trim(ed_Empresa.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            If Trim(ed_Filial.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            ' Product, subgroup, entity, lot and CME use the same helper as company and branch. A
            ' non-numeric entry such as "12;ab" raises an ArgumentException, which is reported
            ' through Trata_Erros.
            If Trim(txt_Produto.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            If Trim(txt_SubGrupo.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            If Trim(txt_Entidade.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
            If Trim(txt_Lote.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_LOTE", txt_Lote.Text)
            If Trim(txt_CME.Text) <> "" Then Filtro = Filtro + " AND " + Monta_Filtro_Codigos("CD_CME", txt_CME.Text)
            ' Location is text, so single quotes are doubled and each ";" becomes a new equality.
            ' "A;B" gives (DS_LOCALIZACAO_ESTOQUE = 'A' OR DS_LOCALIZACAO_ESTOQUE = 'B'). Spaces
            ' are not trimmed, so "A; B" compares against ' B'.
            If Trim(txt_Localizacao_Estoque.Text) <> "" Then Filtro = Filtro + " AND (DS_LOCALIZACAO_ESTOQUE = '" + Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") + "')"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' TMP_KARDEX is shared by all users and keyed by CD_USUARIO. Clearing only this user's
            ' rows first keeps a rerun from stacking duplicates and leaves other users' work
            ' untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_KARDEX WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' A client-side cursor makes RecordCount available and keeps fetched rows on the
            ' client. The loops below depend on that when they read RecordCount and delete or
            ' update rows while walking them.
            rs = New Recordset With {.ActiveConnection = CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
            Dim SQL As String
            ' Both layouts load the same five sources in the same order. "Saídas" then adds a
            ' pruning pass on the result.
            Select Case cmb_Layout.Text
                Case "Entradas"
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Compra"
                    Application.DoEvents()
                    ' Purchase invoice rows. Every INSERT stamps the current user and writes
                    ' DT_KARDEX as the start date in yyMMdd text. It also maps the view's
                    ' NR_ANTERIOR column into NR_SALDO_ANTERIOR, which the balance pass below
                    ' reads back.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                                "        CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, DT_KARDEX,                                                NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                                "SELECT 			   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                                "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                                "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                                "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR, 	     NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA " +
                                "WHERE (" & Filtro & ") " +
                                "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Entradas"
                    Application.DoEvents()
                    ' Emitted entry notes: the view's NR_ENTRADA is written to both NR_ENTRADA and
                    ' NR_OUTRAS_ENTRADA, so these rows also count as other entries.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_OUTRAS_ENTRADA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_ENTRADA, NR_ENTRADA,        VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS " +
                    "WHERE (" & Filtro & ") " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Faturamento"
                    Application.DoEvents()
                    ' Billing invoice rows carry both entry and exit quantities straight across,
                    ' plus NR_RECEITA, which the purchase view does not supply.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "        CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 			   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR, 	     NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_FATURAMENTO " +
                    "WHERE (" & Filtro & ") " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Vendas Fora"
                    Application.DoEvents()
                    ' Emitted exit notes flagged X_VENDA_FORA = 1 fill NR_SAIDA only. The next
                    ' insert reads the same view with the flag at 0. Each row goes in once, and
                    ' rows whose flag is neither 0 nor 1 match neither query.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS " +
                    "WHERE (" & Filtro & ") AND (X_VENDA_FORA = 1) " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Saidas"
                    Application.DoEvents()
                    ' Emitted exit notes with X_VENDA_FORA = 0 put NR_SAIDA into both NR_SAIDA and
                    ' NR_OUTRAS_SAIDA, unlike the flagged rows just above.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_SAIDA, NR_OUTRAS_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_SAIDA, NR_SAIDA,        VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS " +
                    "WHERE (" & Filtro & ") AND (X_VENDA_FORA = 0) " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                ' Same five inserts as "Entradas", followed by removal of materials with no
                ' outgoing quantity for this user.
                Case "Saídas"
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Compra"
                    Application.DoEvents()
                    ' Identical to the purchase insert of the "Entradas" branch. Any column change
                    ' must be made in both places to keep the two layouts consistent.
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                                "        CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, DT_KARDEX,                                                   NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                                "SELECT 			   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                                "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                                "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                                "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR, 	     NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA " +
                                "WHERE (" & Filtro & ") " +
                                "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Entradas"
                    Application.DoEvents()
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_OUTRAS_ENTRADA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_ENTRADA, NR_ENTRADA,        VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS " +
                    "WHERE (" & Filtro & ") " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas de Faturamento"
                    Application.DoEvents()
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "        CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 			   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR, 	     NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_FATURAMENTO " +
                    "WHERE (" & Filtro & ") " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Vendas Fora"
                    Application.DoEvents()
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS " +
                    "WHERE (" & Filtro & ") AND (X_VENDA_FORA = 1) " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Estoque - Notas Emitidas - Saidas"
                    Application.DoEvents()
                    CnBanco.Execute("INSERT INTO dbo.TMP_KARDEX(CD_USUARIO, " +
                    "    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO,      DT_KARDEX,                                           NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_SALDO_ANTERIOR, NR_SAIDA, NR_OUTRAS_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP) " +
                    "SELECT 		   " & Codigo_Usuario & " , CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, " +
                    "DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, " +
                    "NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, " +
                    "DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, DT_LANCAMENTO, DT_CADASTRO, '" + Format(CDate(txt_DtInicial.Text), "yyMMdd") + "', NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR,       NR_SAIDA, NR_SAIDA,        VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP FROM DBO.SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS " +
                    "WHERE (" & Filtro & ") AND (X_VENDA_FORA = 0) " +
                    "ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR")

                    ' rs_Tradicional refers to the same Recordset object that is then passed to
                    ' Abrir_RecordSet with the totals query, and the loop reads it through this
                    ' name.
                    Dim rs_Tradicional As Recordset = rs
                    ' Totals outgoing quantity per material over everything just inserted for this
                    ' user. For example, material 10 with rows of 0 and 0 sums to 0, and material
                    ' 11 with 3 and 2 sums to 5.
                    SQL = "SELECT CD_MATERIAL, SUM(NR_SAIDA) AS NR_SAIDA FROM DBO.TMP_KARDEX WHERE CD_USUARIO = " & Codigo_Usuario & "  GROUP BY CD_MATERIAL"
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty
                    ' Guards the loop for the case where no rows were inserted at all.
                    If rs_Tradicional.RecordCount > 0 Then
                        While Not rs_Tradicional.EOF
                            ' A material whose total is zero or negative loses all its rows. In
                            ' the example, material 10 is deleted and material 11 stays. A NULL
                            ' sum makes CDbl raise, and the run ends in the Catch.
                            If CDbl(rs_Tradicional.Fields("NR_SAIDA").Value) <= 0 Then
                                ' The delete runs against the table while the cached client-side
                                ' rows keep the loop position intact.
                                CnBanco.Execute("DELETE FROM DBO.TMP_KARDEX WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & rs_Tradicional.Fields("CD_MATERIAL").Value)
                            End If
                            rs_Tradicional.MoveNext()
                        End While
                    End If
                    ' Closing through rs_Tradicional also closes rs, since both names hold the
                    ' same object. That same object is reopened below for the balance pass.
                    rs_Tradicional.Close()
                    rs_Tradicional = Nothing
            End Select

            ' Falls back to page 1 whenever the page box does not hold a number.
            If Not IsNumeric(txt_NrPagina.Text) Then txt_NrPagina.Text = 1

            ' Filtro is no longer needed once the inserts are done. Every later query filters only
            ' by CD_USUARIO.
            Filtro = String.Empty

            ' Ends the loading state started before the inserts. Validation failures exit before
            ' Loading_Inicia runs, so they have nothing to end.
            Call Loading_Fim(False)

            ' GOSTARIA DE ANALISAR O RECORDSET ANTES DE PREENCHER O RELATORIO
            If Busca_RecordCount("TMP_KARDEX", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            Else
                ' Same shared-object pattern as the totals pass: the name
                ' rs_Atualizacao_SaldoAnterior reads whatever Abrir_RecordSet opens on rs.
                Dim rs_Atualizacao_SaldoAnterior As Recordset = rs
                ' Ordering by material, then date, then counter puts each material's rows
                ' together, with its earliest movement first.
                SQL = "SELECT * FROM DBO.TMP_KARDEX WHERE CD_USUARIO = " & Codigo_Usuario & "  ORDER BY CD_MATERIAL, DT_LANCAMENTO, CD_CONTADOR"
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = String.Empty
                ' Empty result skips straight to closing. Busca_RecordCount has already shown that
                ' rows exist.
                If rs_Atualizacao_SaldoAnterior.RecordCount > 0 Then
                    ' Starting at 0 works as a "no material yet" marker. The filter only admits
                    ' CD_MATERIAL greater than zero, so the first row always triggers an update.
                    Dim Produto As Long = 0
                    While Not rs_Atualizacao_SaldoAnterior.EOF
                        ' Only the first row of each material runs the UPDATE. The rest are
                        ' skipped until CD_MATERIAL changes, which relies on the ORDER BY keeping
                        ' a material's rows together.
                        If Produto <> rs_Atualizacao_SaldoAnterior.Fields("CD_MATERIAL").Value Then
                            ' Copies the earliest row's opening balance onto every row of that
                            ' material. If rows hold 100, 95 and 90 in date order, all three end
                            ' with 100. CStr follows the workstation culture, so a value shown as
                            ' 100,5 becomes 100.5 for the SQL literal. A NULL balance makes CDbl
                            ' raise.
                            CnBanco.Execute("UPDATE DBO.TMP_KARDEX SET NR_SALDO_ANTERIOR = " + Replace(CStr(CDbl(rs_Atualizacao_SaldoAnterior.Fields("NR_SALDO_ANTERIOR").Value)), ",", ".") +
                                            " WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_MATERIAL = " & rs_Atualizacao_SaldoAnterior.Fields("CD_MATERIAL").Value)
                            ' Remembering the material just updated stops its remaining rows from
                            ' issuing the same UPDATE again.
                            Produto = CLng(rs_Atualizacao_SaldoAnterior.Fields("CD_MATERIAL").Value)
                        End If
                        rs_Atualizacao_SaldoAnterior.MoveNext()
                    End While
                End If
                ' Closes the shared object, then clears both names so the Catch path and later
                ' code hold no reference to it.
                rs_Atualizacao_SaldoAnterior.Close()
                rs = Nothing
                rs_Atualizacao_SaldoAnterior = Nothing

                ' Runs only after the rows are filled, pruned and their opening balances unified,
                ' and only when rows exist for this user.
                Call Relatorio("")

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Closes whatever rs refers to at the moment of failure, whether the totals set, the
            ' balance set or the original unopened one.
            Fechar_Recordset(rs)
            ' The method name is appended to the message so the error log shows which routine
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a ";"-separated list of integer codes into a parenthesised OR group for one column.
    ''' "1; 2" with CD_EMPRESA gives (CD_EMPRESA = 1 OR CD_EMPRESA = 2).
    ''' </summary>
    Private Function Monta_Filtro_Codigos(ByVal Campo As String, ByVal Valores As String) As String
        Dim Codigos As New System.Collections.Generic.List(Of String)
        ' Every piece must be a valid code. A trailing separator as in "1;" produces an empty
        ' piece that fails parsing and raises.
        For Each Parte As String In Split(Valores, ";")
            Dim Codigo As Long
            ' Invariant culture with NumberStyles.Integer accepts surrounding spaces and a leading
            ' sign but no thousands separators. Values outside the Long range fail as well.
            If Not Long.TryParse(Trim(Parte), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Codigo) Then
                Throw New ArgumentException("Código inválido informado no filtro " & Campo & ": " & Parte)
            End If
            ' The code is written back from the parsed Long rather than the raw text, so only
            ' digits and a sign reach the SQL. "007" becomes 7.
            Codigos.Add(Campo & " = " & Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' A single code yields a one-term group such as (CD_LOTE = 5), so callers can always
        ' append it after " AND ".
        Return "(" & String.Join(" OR ", Codigos) & ")"
    End Function
End Class
