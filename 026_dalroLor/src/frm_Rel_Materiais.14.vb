' Builds the SQL and filter text behind several material reports, taking dates, code lists and
' options from this form's controls. The markup-history and production-order routines follow the
' same path. They check the date boxes through the main form's error provider and stop if any
' control is flagged. Then they compose a WHERE clause from the filled fields, delete this user's
' rows from a temporary table, refill it with INSERT ... SELECT from a report view, and open the
' report when rows exist for the user. The inventory function only returns a SELECT string for its
' caller to run. Semicolon-separated code lists go through ValidarCodigos before being joined into
' OR chains, so a malformed code raises FormatException, which each routine's Catch passes to
' Trata_Erros.
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

#Region "Relatório Inventário"

    ''' <summary>
    ''' Returns a SELECT over SEL_MATERIAIS_ESTOQUE that adds, per row, the kardex stock balance and
    ''' average cost as of the date in txt_DtInicial. filtro is a condition written with unqualified
    ''' column names, and codigoFilial is spliced as literal text into the cost lookups.
    ''' txt_DtInicial must hold a valid date, because every CDate call below throws otherwise.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioCustoMedio(filtro As String, codigoFilial As String) As String
        Dim sql As New System.Text.StringBuilder()
        'VERIFICA SE FOI INFORMADO O LOTE
        Dim filtrarLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)
        ' The current user's code is emitted as a literal first column ahead of the view's
        ' columns; the line ends with a comma because the computed columns follow.
        sql.AppendLine(String.Format("SELECT {0}, CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_GRUPO, DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, CD_ENTIDADE_PROPRIEDADE, NR_ESTOQUE_DISPONIVEL, SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO, ", Codigo_Usuario))
        'SALDO DO KARDEX NA DATA
        sql.AppendLine("ISNULL((SELECT TOP 1 NR_SALDO")
        ' Takes the balance of the latest movement up to the date: rows with CD_CONTADOR > 0 are
        ' sorted by counter descending, TOP 1 keeps the highest, and ISNULL turns a material with
        ' no movement yet into 0.
        sql.AppendLine("        FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE")
        sql.AppendLine("        WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA)")
        sql.AppendLine("          AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL)")
        sql.AppendLine("          AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL)")
        ' The typed date is parsed by CDate and rewritten as year-month-day for CONVERT style 102,
        ' giving midnight of that day, so movements stamped later that same day fall outside the
        ' <= bound.
        sql.AppendLine(String.Format("          AND (DT_LANCAMENTO <= CONVERT(DATETIME, '{0}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
        sql.AppendLine("          AND (CD_CONTADOR > 0)")
        sql.AppendLine("        ORDER BY CD_CONTADOR DESC), 0),")
        'CUSTO MÉDIO NA DATA
        sql.AppendLine("CASE")
        ' The average cost is looked up first in the branch given by codigoFilial; if that lookup
        ' finds nothing or a zero cost, the row's own branch is used. Example: 0 in codigoFilial
        ' and 12.5 in the row's branch gives 12.5, while 9 in codigoFilial gives 9 whatever the
        ' row's branch holds.
        sql.AppendLine("    WHEN ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO")
        sql.AppendLine("                FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        sql.AppendLine("                WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA)")
        ' codigoFilial is concatenated as raw text, so it must already be a numeric literal for
        ' the statement to parse.
        sql.AppendLine("                  AND (CD_FILIAL = " & codigoFilial & ")")
        sql.AppendLine("                  AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL)")
        sql.AppendLine(String.Format("                  AND (DT_LANCAMENTO <= CONVERT(DATETIME, '{0}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
        sql.AppendLine("                  AND (CD_CONTADOR > 0)")
        sql.AppendLine("                ORDER BY CD_CONTADOR DESC), 0) = 0 THEN")
        ' Fallback branch: identical lookup but matched on the row's own CD_FILIAL instead of
        ' codigoFilial.
        sql.AppendLine("        ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO")
        sql.AppendLine("                FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        sql.AppendLine("                WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA)")
        sql.AppendLine("                  AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL)")
        sql.AppendLine("                  AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL)")
        sql.AppendLine(String.Format("                  AND (DT_LANCAMENTO <= CONVERT(DATETIME, '{0}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
        sql.AppendLine("                  AND (CD_CONTADOR > 0)")
        sql.AppendLine("                ORDER BY CD_CONTADOR DESC), 0)")
        sql.AppendLine("    ELSE")
        ' The ELSE repeats the first lookup in full because the CASE cannot reuse the value it
        ' just tested.
        sql.AppendLine("        ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO")
        sql.AppendLine("                FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        sql.AppendLine("                WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA)")
        sql.AppendLine(String.Format("                  AND (CD_FILIAL = {0})", codigoFilial))
        sql.AppendLine("                  AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL)")
        sql.AppendLine(String.Format("                  AND (DT_LANCAMENTO <= CONVERT(DATETIME, '{0}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
        sql.AppendLine("                  AND (CD_CONTADOR > 0)")
        sql.AppendLine("                ORDER BY CD_CONTADOR DESC), 0)")
        ' Closes the cost column; each lot branch below must add exactly three columns (balance,
        ' code, description) so the result keeps one shape.
        sql.AppendLine("END,")
        'DADOS DO LOTE
        If filtrarLote Then
            ' Append, not AppendLine: the helper's text is followed directly by CD_LOTE, which has
            ' no leading comma, so that text has to carry its own separator.
            sql.Append(AdicionarSaldoLoteNaQuery())
            sql.AppendLine(vbTab & "    CD_LOTE,")
            sql.AppendLine(vbTab & "    DS_LOTE")
        Else
            ' Without a lot filter the same three columns come back as constants, so consumers of
            ' the result see the same column list either way.
            sql.AppendLine("0 AS SALDO_LOTE,")
            sql.AppendLine("NULL AS CD_LOTE,")
            sql.AppendLine("NULL AS DS_LOTE")
        End If
        sql.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")
        If filtrarLote Then
            ' Joined on material only, so a material with several lots yields one row per lot, and
            ' one with no lots keeps a single row with null lot columns.
            sql.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If
        ' Column names in filtro are qualified with the view name because after the join they
        ' would be ambiguous. Replace rewrites every occurrence, e.g. "(CD_FILIAL = 2)" becomes
        ' "(SEL_MATERIAIS_ESTOQUE.CD_FILIAL = 2)"; any longer column name containing these
        ' substrings is rewritten as well.
        sql.AppendLine(String.Format("WHERE ({0})", filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")))
        Return sql.ToString()
    End Function

#End Region

#Region "Relatório Historico Alterações de Markup"

    ''' <summary>
    ''' Fills TMP_MATERIAIS_HISTORICO_MARKUP with this user's markup changes in the date range and
    ''' filters, then opens the report.
    ''' </summary>
    Private Sub Historico_Alteracoes_Markupt()
        Dim Filtro_Relatorio As String
        Try
            'PROCESSANDO
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status text repaint before the blocking database work.
            Application.DoEvents()
            'VALIDANDO AS DATAS INFORMADAS
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            ' The order check runs only when both texts are dates, since CDate throws on anything
            ' else.
            If (IsDate(txt_DtInicial.Text) And (IsDate(txt_DtFinal.Text))) Then
                'A DATA INICIAL NÃO DEVE SER inferior A FINAL 
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' The order error is flagged on the initial date box, so focus goes there when
                    ' the user is sent back.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            'VALIDANDO OS CAMPOS OBRIGATORIOS
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' When the check reports flagged controls, the user is warned, focus moves to a
                ' flagged control and nothing is queried.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'INICIO PROCESSAMENTO
            Call Loading_Inicia(False)
            'FILTRANDO PELO PRODUTO, GRUPO, SUB GRUPO, MARCA, CLASSIFICAÇÂO, FORNECEDOR E TIPO DE MATERIAL
            Filtro_Relatorio = "(CD_MATERIAL > 0)"
            'FILTRO PELA ORIGEM DAS INFORMAÇÕES (MATERIAL/NOTA FISCAL)
            If cmb_Layout.Text = "Material - Histórico Preço" Then
                ' Only the exact layout text "Material - Histórico Preço" selects origin 0; every
                ' other layout selects origin 1.
                Filtro_Relatorio = Filtro_Relatorio & " AND (CD_ORIGEM = 0)"
            Else
                Filtro_Relatorio = Filtro_Relatorio & " AND (CD_ORIGEM = 1)"
            End If
            'FILTRANDO PELA DATA DE ALTERAÇÃO DO MARKUP
            Filtro_Relatorio = Filtro_Relatorio + " AND (CONVERT(VARCHAR, DT_ATUALIZACAO, 112) >= '" & Format(CDate(txt_DtInicial.Text), "yyyyMMdd") & "' AND CONVERT(VARCHAR, DT_ATUALIZACAO, 112) <= '" & Format(CDate(txt_DtFinal.Text), "yyyyMMdd") & "')"
            'FILTRO PELO MATERIAL
            If Trim(txt_Produto.Text) <> ("") Then
                ' Each code box accepts semicolon-separated codes; "10;20" becomes (CD_MATERIAL =
                ' 10 OR CD_MATERIAL = 20), and a non-numeric entry throws before any SQL runs.
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_MATERIAL", txt_Produto.Text)
            End If
            'FILTRO PELO GRUPO
            If Trim(txt_Grupo.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_GRUPO", txt_Grupo.Text)
            End If
            'FILTRO PELO SUB GRUPO
            If Trim(txt_SubGrupo.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If
            'FILTRO PELA MARCA
            If Trim(txt_Marca.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_MARCA", txt_Marca.Text)
            End If
            'FILTRO PELA CLASSIFICAÇÃO
            If Trim(txt_Classificacao.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_CLASSIFICACAO", txt_Classificacao.Text)
            End If
            'FILTRO PELO FORNECEDOR
            If Trim(txt_Fornecedor_Principal.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_FORNECEDOR", txt_Fornecedor_Principal.Text)
            End If
            'FILTRO PELO TIPO DO ITEM
            If Trim(txt_Tipo_Item.Text) <> ("") Then
                ' Item type is matched as text, so its values are quoted instead of parsed as
                ' numbers.
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroTextos("CD_TIPO_ITEM", txt_Tipo_Item.Text)
            End If

            'FILTRO EMPRESA E FILIAL
            Filtro_Relatorio = Filtro_Relatorio & Get_Filtro_Material_Filial(Me)
            'LIMPAR TABELAS TEMPORÁRIAS
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The temporary table holds rows for many users keyed by CD_USUARIO; deleting this
            ' user's rows first keeps an earlier run's results out of this one.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_HISTORICO_MARKUP WHERE (CD_USUARIO = " & (Codigo_Usuario) & ")")
            'TRAZ OS DADOS
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()
            ' The user code is placed as a literal first value so every inserted row is tagged
            ' with the current user, which the later delete and count rely on.
            CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_HISTORICO_MARKUP(CD_USUARIO,          CD_USUARIO_ATUALIZOU, CD_MATERIAL, DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, VL_ANTERIOR, VL_ATUALIZADO, VL_ULTIMA_COMPRA, VL_ICMS, VL_PIS, VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO, NR_PR_DESPESAS_FIXAS) SELECT " & vbTab & vbTab & vbTab & "                        " & (Codigo_Usuario) & " , CD_USUARIO,           CD_MATERIAL, DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, VL_ANTERIOR, VL_ATUALIZADO, VL_ULTIMA_COMPRA, VL_ICMS, VL_PIS, VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO, NR_PR_DESPESAS_FIXAS FROM DBO.SRE_MATERIAIS_HISTORICO_MARKUP WHERE (" & Filtro_Relatorio & ")")
            'SE FOR EXIBIR OS MATERIAIS SEM ESTOQUE
            If (cmb_Exibir_Produtos_Sem_Estoque.SelectedIndex = 1) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
                Application.DoEvents()
                ' With index 1 selected, rows whose material has available stock of zero or less
                ' in the current company and branch are removed after the insert.
                CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_HISTORICO_MARKUP WHERE (CD_USUARIO = " & (Codigo_Usuario) & ") AND CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_ESTOQUE WHERE CD_FILIAL = " & (Codigo_Filial) & " AND CD_EMPRESA = " & (Codigo_Empresa) & " AND NR_ESTOQUE_DISPONIVEL <= 0)")
            End If
            'FIM PROCESSAMENTO
            Filtro_Relatorio = String.Empty
            Call Loading_Fim(False)
            ' The report is opened only when the count check succeeds; otherwise the routine ends
            ' with the status text left as it was.
            If Busca_RecordCount("TMP_MATERIAIS_HISTORICO_MARKUP", "CD_USUARIO = " & (Codigo_Usuario)) Then
                Call Relatorio("")
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Exception As Exception
            ' The message carries this method's name so the error handler can tell which report
            ' failed.
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ordem de Produção"

    ''' <summary>
    ''' Fills TMP_ORDEM_PRODUCAO with consumed materials and then produced products for this user's
    ''' filtered production orders, then opens the report.
    ''' </summary>
    Private Sub Ordem_Producao()
        Dim Filtro_Relatorio As String
        Try
            'PROCESSANDO
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()
            'VALIDANDO AS DATAS INFORMADAS
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            If (IsDate(txt_DtInicial.Text) And (IsDate(txt_DtFinal.Text))) Then
                'A DATA INICIAL NÃO DEVE SER inferior A FINAL 
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            'VALIDANDO OS CAMPOS OBRIGATORIOS
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'INICIO PROCESSAMENTO
            Call Loading_Inicia(False)
            'FILTRANDO PELA DATA (ENTRADA/ENTREGA)
            Filtro_Relatorio = "(CD_ENTRADA > 0)"
            ' Index 0 filters by entry date and any other index by delivery date; BETWEEN on
            ' midnight values includes the final day only at its midnight.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    Filtro_Relatorio += " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case Else
                    Filtro_Relatorio += " AND (DT_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select
            'FILTRO PELA EMPRESA
            If Trim(ed_Empresa.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_EMPRESA", ed_Empresa.Text)
            End If
            'FILTRO PELA FILIAL
            If Trim(ed_Filial.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_FILIAL", ed_Filial.Text)
            End If
            'FILTRO PELO CLIENTE
            If Trim(txt_Entidade.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_CLIENTE", txt_Entidade.Text)
            End If
            'FILTRO PELO PRODUTO
            If Trim(txt_Produto.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_MATERIAL", txt_Produto.Text)
            End If
            'FILTRO PELO SERVIÇO
            If Trim(txt_Servico.Text) <> ("") Then
                ' Service codes also filter CD_MATERIAL, so when both product and service boxes
                ' are filled a row must match both lists at once.
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_MATERIAL", txt_Servico.Text)
            End If
            'FILTRO PELO STATUS
            If Trim(txt_Status.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_STATUS", txt_Status.Text)
            End If
            'FILTRO PELO SUB GRUPO
            If Trim(txt_SubGrupo.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If
            'FILTRO PELO GRUPO
            If Trim(txt_Grupo.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio & " AND " & MontarFiltroCodigos("CD_GRUPO", txt_Grupo.Text)
            End If
            'FILTRO PELA OBRA
            If Trim(txt_Obra.Text) <> ("") Then
                Filtro_Relatorio = Filtro_Relatorio + " AND " & MontarFiltroCodigos("CD_OBRA", txt_Obra.Text)
            End If
            'DEFINE SE FAZ O RATEIO DE CUSTO COM DEPESAS AGREGADAS NO PRODUTO
            If cmbCustosAgregados.SelectedItem = "Sim" Then
                ' geraCustos is a form-level value set from the combo here and not read again in
                ' this routine.
                geraCustos = 1
            Else
                geraCustos = 0
            End If
            'LIMPAR TABELAS TEMPORÁRIAS
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            CnBanco.Execute("DELETE FROM DBO.TMP_ORDEM_PRODUCAO WHERE (CD_USUARIO = " & (Codigo_Usuario) & ")")
            'FILTRO PELO MATERIAL CONSUMO
            Dim wFiltroMaterialConsumo = ""
            If (Trim(txt_ProdutoConsumo.Text) <> "") Then
                ' The consumption-material condition is kept apart from Filtro_Relatorio because
                ' it applies only to the consumption view; codes are validated and joined into an
                ' IN list, e.g. "3;8" gives IN (3,8).
                wFiltroMaterialConsumo = $" AND (CD_MATERIAL_CONSUMO IN ({String.Join(",", ValidarCodigos(txt_ProdutoConsumo.Text))}) ) "
            End If
            'TRAZ OS DADOS
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos Consumidos Ordem de Produção."
            Application.DoEvents()
            ' Consumption rows store the view's quantity and cost in the consumption columns and
            ' set X_CONSUMO to 1, unlike the produced-product rows inserted later.
            CnBanco.Execute("INSERT INTO dbo.TMP_ORDEM_PRODUCAO(CD_USUARIO,        CD_ENTRADA, CD_PEDIDO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_MATERIAL_CONSUMO, DS_MATERIAL_CONSUMO, DS_UNIDADE_CONSUMO, DT_ENTRADA, DT_ENTREGA, DS_OBS, DS_OBS_ITEM, DS_COMENTARIOS, NR_QUANTIDADE_CONSUMO, VL_CUSTO_CONSUMO, X_CONSUMO) SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & "       " & (Codigo_Usuario) & ", CD_ENTRADA, CD_PEDIDO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_MATERIAL_CONSUMO, DS_MATERIAL_CONSUMO, DS_UNIDADE_CONSUMO, DT_ENTRADA, DT_ENTREGA, DS_OBS, DS_OBS_ITEM, DS_COMENTARIOS, NR_QUANTIDADE,         VL_CUSTO,         1 FROM DBO.SRE_REL_ORDEM_PRODUCAO_CONSUMO WHERE (" & Filtro_Relatorio & wFiltroMaterialConsumo & ")")
            'FILTRO PELO PRODUTO PRODUZIDO
            Dim wFiltroProdutoProduzido = ""

            ' Only when a consumption material was given: with no matching consumption rows the
            ' routine ends after closing the loading state, so no produced products are inserted
            ' and no report opens.
            If (Trim(txt_ProdutoConsumo.Text) <> "") Then
                'SE NÂO RETORNOU NENHUMA ORDEM COM AQUELE PRODUTO CONSUMO, FINALIZA ROTINA
                If (Not (Busca_RecordCount("TMP_ORDEM_PRODUCAO", "CD_USUARIO = " & (Codigo_Usuario)))) Then
                    'FIM PROCESSAMENTO
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' Builds an extra condition from the consumption filter so the
                    ' produced-products insert is limited to the orders that consumed those
                    ' materials.
                    wFiltroProdutoProduzido = MontaFiltroOrdensComMaterialConsumo(Filtro_Relatorio & wFiltroMaterialConsumo)
                End If
            End If

            'TRAZ OS DADOS
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos Produzidos Ordem de Produção."
            Application.DoEvents()
            ' Produced-product rows fill NR_QUANTIDADE and VL_CUSTO and leave the consumption
            ' columns and X_CONSUMO unset.
            CnBanco.Execute("INSERT INTO dbo.TMP_ORDEM_PRODUCAO(CD_USUARIO,        CD_ENTRADA, CD_PEDIDO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_ENTRADA, DT_ENTREGA, NR_QUANTIDADE, VL_CUSTO, DS_OBS, DS_OBS_ITEM, DS_COMENTARIOS) SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & "       " & (Codigo_Usuario) & ", CD_ENTRADA, CD_PEDIDO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_ENTRADA, DT_ENTREGA, NR_QUANTIDADE, VL_CUSTO, DS_OBS, DS_OBS_ITEM, DS_COMENTARIOS FROM DBO.SRE_REL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (" & Filtro_Relatorio & wFiltroProdutoProduzido & ")")

            'FIM PROCESSAMENTO
            Filtro_Relatorio = String.Empty
            Call Loading_Fim(False)

            ' The report opens only when the count check on this user's rows succeeds.
            If Busca_RecordCount("TMP_ORDEM_PRODUCAO", "CD_USUARIO = " & (Codigo_Usuario)) Then
                Call Relatorio("")
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Splits on ';' and requires each trimmed piece to parse as a decimal under the invariant
    ''' culture, allowing a sign, surrounding whitespace and a point but no thousands separators.
    ''' Each piece is rewritten from the parsed number, so " 007 " becomes "7". An empty piece, as
    ''' from a trailing ';', throws FormatException naming the bad text.
    ''' </summary>
    Private Shared Function ValidarCodigos(codigos As String) As String()
        Dim valores As New System.Collections.Generic.List(Of String)
        For Each codigo As String In codigos.Split(";"c)
            Dim valor As Decimal
            If Not Decimal.TryParse(codigo.Trim(), System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, valor) Then
                Throw New FormatException("Código inválido: " & codigo.Trim())
            End If
            ' The number's own invariant formatting, not the typed text, is what reaches the SQL.
            valores.Add(valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return valores.ToArray()
    End Function

    Private Shared Function MontarFiltroCodigos(campo As String, codigos As String) As String
        ' Joins the validated codes into an OR chain over one column, e.g. campo "CD_GRUPO" with
        ' "1;4" gives (CD_GRUPO = 1 OR CD_GRUPO = 4).
        Return "(" & campo & " = " & String.Join(" OR " & campo & " = ", ValidarCodigos(codigos)) & ")"
    End Function

    ''' <summary>
    ''' Quotes each semicolon-separated text and doubles embedded single quotes, without trimming,
    ''' so "A;B'C" gives (CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM = 'B''C') and a leading space stays
    ''' part of the value.
    ''' </summary>
    Private Shared Function MontarFiltroTextos(campo As String, textos As String) As String
        Dim valores As New System.Collections.Generic.List(Of String)
        For Each texto As String In textos.Split(";"c)
            valores.Add("'" & texto.Replace("'", "''") & "'")
        Next
        Return "(" & campo & " = " & String.Join(" OR " & campo & " = ", valores) & ")"
    End Function

End Class
