' Computes each material's total outflow over a date range and branch list, its average per month,
' and a maximum derived from that average, then stores the results in a temporary table keyed by
' the current user. Pesquisar validates the form fields, clears the user's earlier rows and builds
' two SQL filter strings with Monta_Filtro_Lista. It then runs one INSERT ... SELECT per enabled
' source view: sales notes and fiscal coupons always, and other notes, requisitions, production
' orders and fractioning when their combos select them. The month count kept in Nr_Media feeds
' every insert. Carrega_Grid_Itens runs last, so the grid sees only rows written by this search.
Imports ADODB
Imports System.Reflection.MethodBase

Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits Form

    ''' <summary>
    ''' Runs the whole search. It returns early, without touching the database, when a required
    ''' field fails, when the product or budget type codes are malformed, or when the month count is
    ''' not positive.
    ''' </summary>
    Public Sub Pesquisar()
        Try

            ' Setting the status text and calling DoEvents lets the main form repaint its status
            ' bar before the long synchronous database work blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Semicolons are stripped before the numeric test because the branch field may hold a
            ' list such as "1;2", which Monta_Filtro_Lista later expands. A single code and a
            ' semicolon list of digits both pass.
            If Not IsNumeric(Replace(Trim(txt_Filial.Text), ";", "")) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Both dates are required because they are parsed later with CDate. This check keeps
            ' those conversions from throwing inside the filter building.
            If Not IsDate(txt_DtEmissao_Inicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicio, "Data Inicio é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEmissao_Fim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Fim, "Data Fim é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            ' All three required-field errors are flagged before this single check. The user
            ' therefore sees every problem at once, and focus moves to a flagged control before
            ' leaving.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Product and budget type are optional, but if filled they must be numeric lists. A
            ' bad value here stops the search. In contrast, a non-numeric subgroup, group or brand
            ' is silently ignored further down.
            If (Trim(txt_Produto.Text) <> "" AndAlso Not IsNumeric(Replace(Trim(txt_Produto.Text), ";", ""))) OrElse (Trim(txt_Tipo_Orcamento.Text) <> "" AndAlso Not IsNumeric(Replace(Trim(txt_Tipo_Orcamento.Text), ";", ""))) Then
                MsgBox("Código do Produto ou do Tipo de Orçamento inválido. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' DateDiff by month counts calendar month boundaries crossed and ignores the day, and
            ' the +1 counts both end months. For example, a start on the 20th of one month and an
            ' end on the 5th of the month two later gives 2 + 1 = 3.
            Nr_Media = (DateDiff(DateInterval.Month, CDate(txt_DtEmissao_Inicio.Text), CDate(txt_DtEmissao_Fim.Text))) + 1

            ' Only an end date in an earlier calendar month yields zero or less; an earlier end
            ' date within the same month still gives 1 and passes. Keeping Nr_Media positive also
            ' keeps every SQL division by it below from dividing by zero.
            If Nr_Media <= 0 Then
                MsgBox("Data Fim não pode ser anterior à Data Inicio. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Runs only after all validation has passed, so a rejected search leaves the user's
            ' previous results in the table.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The temporary table is shared and partitioned by CD_USUARIO, so only this user's
            ' previous results are removed. Without this step, repeated searches would add new
            ' rows on top of old ones.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Filros."
            Application.DoEvents()

            ' Ds_Filtro serves the sales, fiscal coupon and other-notes sources and can gain
            ' budget type and document type conditions. Ds_Filtro_OutrasNF serves requisitions,
            ' production orders and fractioning, which only get the common conditions.
            Dim Ds_Filtro, Ds_Filtro_OutrasNF As String

            Ds_Filtro = ""
            Ds_Filtro_OutrasNF = ""

            ' CD_MATERIAL > 0 drops rows without a material code. The company is fixed to the
            ' logged-in one in both filters.
            Ds_Filtro = "(CD_MATERIAL > 0) AND (CD_EMPRESA  = " & Codigo_Empresa & ")"
            ' Dates are written as yyyy-MM-dd so the SQL text does not depend on the client's
            ' regional settings. BETWEEN includes both boundary values.
            Ds_Filtro = Ds_Filtro & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"

            Ds_Filtro_OutrasNF = "(CD_MATERIAL > 0) AND (CD_EMPRESA  = " & Codigo_Empresa & ")"
            Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"

            ' The branch list becomes an OR group, for example codes 1 and 2 give (CD_FILIAL = 1
            ' OR CD_FILIAL = 2). The wrapping parentheses keep the ORs from escaping the
            ' surrounding ANDs.
            Ds_Filtro = Ds_Filtro & " AND (CD_FILIAL = " & Monta_Filtro_Lista(txt_Filial.Text, "CD_FILIAL") & ")"
            Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (CD_FILIAL = " & Monta_Filtro_Lista(txt_Filial.Text, "CD_FILIAL") & ")"

            ' An empty product field means all products; a filled one was already checked above as
            ' a numeric list.
            If Trim(txt_Produto.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND (CD_MATERIAL = " & Monta_Filtro_Lista(txt_Produto.Text, "CD_MATERIAL") & ")"
                Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (CD_MATERIAL = " & Monta_Filtro_Lista(txt_Produto.Text, "CD_MATERIAL") & ")"
            End If

            ' Subgroup, group and brand conditions are added only when their text, without
            ' semicolons, is numeric. Empty or non-numeric input leaves that dimension
            ' unrestricted.
            If IsNumeric(Replace(Trim(txt_SubGrupo.Text), ";", "")) Then
                Ds_Filtro = Ds_Filtro & " AND (CD_SUBGRUPO = " & Monta_Filtro_Lista(txt_SubGrupo.Text, "CD_SUBGRUPO") & ")"
                Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (CD_SUBGRUPO = " & Monta_Filtro_Lista(txt_SubGrupo.Text, "CD_SUBGRUPO") & ")"
            End If

            If IsNumeric(Replace(Trim(txt_Grupo.Text), ";", "")) Then
                Ds_Filtro = Ds_Filtro & " AND (CD_GRUPO = " & Monta_Filtro_Lista(txt_Grupo.Text, "CD_GRUPO") & ")"
                Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (CD_GRUPO = " & Monta_Filtro_Lista(txt_Grupo.Text, "CD_GRUPO") & ")"
            End If

            If IsNumeric(Replace(Trim(txt_Marca.Text), ";", "")) Then
                Ds_Filtro = Ds_Filtro & " AND (CD_MARCA = " & Monta_Filtro_Lista(txt_Marca.Text, "CD_MARCA") & ")"
                Ds_Filtro_OutrasNF = Ds_Filtro_OutrasNF & " AND (CD_MARCA = " & Monta_Filtro_Lista(txt_Marca.Text, "CD_MARCA") & ")"
            End If

            ' Budget type goes only into Ds_Filtro, so requisitions, production orders and
            ' fractioning are never restricted by it.
            If Trim(txt_Tipo_Orcamento.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND (CD_TIPO_ORCAMENTO = " & Monta_Filtro_Lista(txt_Tipo_Orcamento.Text, "CD_TIPO_ORCAMENTO") & ")"
            End If

            ' Index 0 consolidates all selected branches into one row per material, written under
            ' Codigo_Filial and Codigo_Empresa. Any other index copies CD_FILIAL and CD_EMPRESA
            ' from the source and groups by them, giving one row per material and branch.
            If cmb_Agrupar_Filial.SelectedIndex = 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
                Application.DoEvents()

                ' For each group, NR_QUANTIDADE_VENDA is SUM(NR_SAIDA), NR_QUANTIDADE_MINIMA is
                ' that sum divided by Nr_Media, and NR_QUANTIDADE_MAXIMA is that average times
                ' NR_INDICE_CALCULAR_ESTOQUE_MAXIMO. When X_INTEIRA = 1, the sale total and the
                ' maximum are rounded to whole units but the minimum is not. With decimal
                ' quantities, a sum of 10 over 3 months with index 2 gives a minimum near 3.33 and
                ' a maximum near 6.67, stored as 7 for whole-unit materials.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL,     CD_FILIAL,             CD_EMPRESA,         DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                        NR_QUANTIDADE_MINIMA,                     NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")

                ' The same formulas run over the fiscal coupon view.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupom Fiscal."
                Application.DoEvents()

                ' These rows are inserted separately rather than merged with the sales rows. A
                ' material sold through both channels therefore gets one row from each source in
                ' the temporary table.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL,     CD_FILIAL,             CD_EMPRESA,         DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                         NR_QUANTIDADE_MINIMA,                    NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END,  SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_PDV " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")

                ' SelectedIndex 1 enables this optional source and any other selection skips it;
                ' the later optional blocks follow the same rule.
                If cmb_ValidarOutrasNF.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Outras Notas - SAÍDAS."
                    Application.DoEvents()

                    ' The document type condition is appended to Ds_Filtro only after the sales
                    ' and coupon inserts have run, so it restricts other notes alone. The sources
                    ' after this use Ds_Filtro_OutrasNF and never see it.
                    If IsNumeric(txt_TipoDoc.Text) Then
                        ' Invariant culture keeps a decimal point in the SQL literal whatever the
                        ' machine's locale.
                        Ds_Filtro = Ds_Filtro & " AND (CD_TIPODOCUMENTO = " & CDec(txt_TipoDoc.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    End If

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_OUTRAS_NOTAS " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' Requisition outflows use Ds_Filtro_OutrasNF, so the budget type and document
                ' type conditions do not apply to them.
                If cmb_Valida_Saida_Requisicoes.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisições."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                               "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_REQUISICAO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' Production order consumption is added with the same formulas and the common
                ' filter, as separate rows.
                If cmb_Valida_Produtos_Consumidos_Ordem_Producao.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                             "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_ORDEM_PRODUCAO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' Fractioning outflows are added with the same formulas and the common filter when
                ' this combo is set to 1.
                If cmb_Exibir_Saidas_Fracionamento.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                             "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, " & Codigo_Filial & ", " & Codigo_Empresa & ", DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FRACIONAMENTO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

            Else

                ' Per-branch mode repeats the same sources, filters and optional switches as
                ' above. The only difference is that CD_FILIAL and CD_EMPRESA come from the source
                ' rows and join the GROUP BY.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Venda."
                Application.DoEvents()

                ' For example, with branches 1 and 2 selected, a material sold in both gets two
                ' rows here, one per branch, where consolidated mode would give one.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                         NR_QUANTIDADE_MINIMA,                     NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupom Fiscal."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                         NR_QUANTIDADE_MINIMA,                    NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_PDV " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")

                ' Only one of the two modes runs per call, so the document type condition is
                ' appended to Ds_Filtro at most once.
                If cmb_ValidarOutrasNF.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Outras Notas - SAÍDAS."
                    Application.DoEvents()

                    If IsNumeric(txt_TipoDoc.Text) Then
                        Ds_Filtro = Ds_Filtro & " AND (CD_TIPODOCUMENTO = " & CDec(txt_TipoDoc.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    End If

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                           "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                         NR_QUANTIDADE_MINIMA,                    NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                           "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                           "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_OUTRAS_NOTAS " &
                                           "WHERE (" & Ds_Filtro & ") " &
                                           "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' As in consolidated mode, requisitions are filtered with the common conditions
                ' only.
                If cmb_Valida_Saida_Requisicoes.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisições."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                               "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_REQUISICAO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' Production order rows keep their own CD_FILIAL here, so consumption is split per
                ' branch.
                If cmb_Valida_Produtos_Consumidos_Ordem_Producao.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                             "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_ORDEM_PRODUCAO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

                ' Fractioning rows are likewise split per branch and use the common filter.
                If cmb_Exibir_Saidas_Fracionamento.SelectedIndex = 1 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                               "(CD_USUARIO,        CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL,     NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, NR_QUANTIDADE_VENDA,                                                          NR_QUANTIDADE_MINIMA,                 NR_QUANTIDADE_MAXIMA, X_INTEIRA)" &
                                             "SELECT                                          " & Codigo_Usuario & ", CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, " & CStr(Nr_Media) & ",                  NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, CASE WHEN X_INTEIRA = 1 THEN  ROUND(SUM(NR_SAIDA),0) ELSE SUM(NR_SAIDA) END, SUM(NR_SAIDA) / " & CStr(Nr_Media) & " , CASE WHEN X_INTEIRA = 1 THEN ROUND((SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, 0) ELSE (SUM(NR_SAIDA) / " & CStr(Nr_Media) & ") * NR_INDICE_CALCULAR_ESTOQUE_MAXIMO END, X_INTEIRA " &
                                               "FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FRACIONAMENTO " &
                                               "WHERE (" & Ds_Filtro_OutrasNF & ") " &
                                               "GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, X_INTEIRA")
                End If

            End If

            ' Fills the grid from the temporary table. It is reached only when every executed
            ' INSERT succeeded.
            Carrega_Grid_Itens()

        Catch ex As Exception
            ' Any failure in validation or SQL lands here, and the grid is not reloaded. Inserts
            ' already executed are not undone, so partial rows stay until this user's next search
            ' deletes them.
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a code list into the body of an OR chain on Ds_Campo. The caller supplies the leading
    ''' "Ds_Campo = " and the surrounding parentheses.
    ''' </summary>
    Private Function Monta_Filtro_Lista(ByVal Ds_Lista As String, ByVal Ds_Campo As String) As String
        ' String.Join puts the separator only between elements, so codes 5, 7 and 9 for CD_MARCA
        ' give "5 OR CD_MARCA = 7 OR CD_MARCA = 9", and a single code comes back unchanged.
        Return String.Join(" OR " & Ds_Campo & " = ", Codigos_Lista(Ds_Lista))
    End Function


End Class
