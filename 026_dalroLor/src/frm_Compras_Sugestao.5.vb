' Builds a purchase suggestion for the form. Pesquisar validates the branch and date fields and
' turns the date range into a month count. It then deletes the current user's rows from
' TMP_MATERIAIS_SUGESTAO_COMPRA, refills them with one INSERT ... SELECT that ObterSqlInsercao
' assembles from the filter, quantity and rule helpers, and reloads the grid. The month count and
' the fields _deduzirEstoqueAtualSugestaoCompra, _regraQuantidadeSugerida and _tipoCusto are read
' while the SQL text is built, so they must be set before the insert runs.
' AtualizarDadosTabelaTemporaria writes checked grid rows back to that table, and
' Get_Aliquota_ICMS fills AL_ICMS on an order item recordset.
Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

#Region "Métodos Privados"

    ''' <summary>
    ''' Picks the ICMS rate for the current row of TbOCItens and writes it into that row's AL_ICMS
    ''' field. The choice depends on two things: whether the branch and the entity share a state,
    ''' and whether the entity's NR_IE is the literal "ISENTO". Any exception goes to
    ''' Procedures.Trata_Erros, and AL_ICMS is then left as it was.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal TbOCItens As ADODB.Recordset, ByVal codigoEntidade As Integer)
        Try
            Dim NaoContribuinte As Long = 0
            Dim dentroDoEstado As Boolean

            ' The flag is 0 only when NR_IE reads exactly "ISENTO". Any other registration value
            ' gives 1, and only the out-of-state branch below reads the flag.
            If Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                          Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoEntidade, "", "") = "ISENTO" Then
                NaoContribuinte = 0
            Else
                NaoContribuinte = 1
            End If

            dentroDoEstado = Funcoes.Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, codigoEntidade)
            ' Both keys are read from the recordset's current position, so the caller must already
            ' have moved to the item being priced.
            Dim Cd_OrdemCompra As Object = TbOCItens.Fields("CD_ORDEM_COMPRA").Value
            Dim Cd_Produto As Object = TbOCItens.Fields("CD_MATERIAL").Value
            Dim Al_ICMS As Decimal = 0

            If dentroDoEstado Then
                ' Inside the state, the product's own rate in AL_ICMS_DENTRO_UF comes first.
                Al_ICMS = CDec(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                          Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cd_Produto, "", ""))
                ' A zero or negative product rate counts as unset. In that case the in-state rate
                ' is read from the branch-state search view for this order.
                If Al_ICMS <= 0 Then ' Caso a Aliquota de ICMS não Tenha sido Definida no Produto, recuperar dos dados de Pesquisa.

                    Al_ICMS = CDec(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                          Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cd_OrdemCompra, "", ""))
                End If
            Else
                ' Se Já segue o valor da Al_ICMS da Pesquisa feita Anteriormente se não entrou, segue o Processo Normal de Busca da ALíquota
                If Al_ICMS <= 0 Then
                    ' Out of state, a flag of 1 reads AL_ICMS_FORA from the supplier-state view,
                    ' and a flag of 0 ("ISENTO") reads AL_ICMS_DENTRO from the same view.
                    If NaoContribuinte = 1 Then
                        Al_ICMS = CDec(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cd_OrdemCompra, "", ""))
                    Else
                        Al_ICMS = CDec(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FORNECEDOR_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA = " & Cd_OrdemCompra, "", ""))
                    End If
                End If
            End If
            ' Only the recordset field is changed here. Saving it to the database is left to
            ' whoever owns TbOCItens.
            TbOCItens.Fields("AL_ICMS").Value = Al_ICMS
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the grid's choices back into the temporary table, one UPDATE per row whose X_GERAR
    ''' cell is checked. Rows that are not checked are skipped, so this method never clears their
    ''' X_GERAR flag. The grid's quantity overwrites NR_QUANTIDADE_SUGESTAO for the user's row with
    ''' that CD_MATERIAL.
    ''' </summary>
    Private Sub AtualizarDadosTabelaTemporaria()
        For i As Long = 0 To Me.dgv_Detalhamento.RowCount - 1
            If CBool(Me.dgv_Detalhamento.Rows(i).Cells("X_GERAR").Value) Then
                Dim cmdAtualizar As New ADODB.Command()
                cmdAtualizar.ActiveConnection = ConexaoBd.CnBanco
                ' The placeholders are positional, so the quantity parameter must be appended
                ' before the material parameter to match the order of the "?" marks in the SQL.
                cmdAtualizar.CommandText = $"UPDATE TMP_MATERIAIS_SUGESTAO_COMPRA SET X_GERAR = 1, NR_QUANTIDADE_SUGESTAO = ?  WHERE CD_MATERIAL = ? AND CD_USUARIO = {Variaveis.Codigo_Usuario}"
                ' CDbl and CLng throw if the cell cannot be converted. No handler here catches
                ' that, so rows already updated stay updated.
                cmdAtualizar.Parameters.Append(cmdAtualizar.CreateParameter("NR_QUANTIDADE_SUGESTAO", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, CDbl(Me.dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE_SUGESTAO").Value)))
                cmdAtualizar.Parameters.Append(cmdAtualizar.CreateParameter("CD_MATERIAL", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(Me.dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value)))
                cmdAtualizar.Execute()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads how many decimal places the branch in ed_Filial uses for quantities and unit values.
    ''' It stores them in _numeroCasasDecimaisQuantidade and _numeroCasasDecimaisValorUnitario and
    ''' formats the grid columns to match.
    ''' </summary>
    Private Sub CarregarConfiguracoesNumeroCasasDecimais()
        ' ToLong with 0L turns a non-numeric branch field into branch 0 rather than failing.
        _numeroCasasDecimaisQuantidade = Funcoes.retornarValorConsulta(Of Integer)($"SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Funcoes.ToLong(Me.ed_Filial.Text, 0L)}", 2, False)
        _numeroCasasDecimaisValorUnitario = Funcoes.retornarValorConsulta(Of Integer)($"SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Funcoes.ToLong(Me.ed_Filial.Text, 0L)}", 2, False)

        ' A count of zero or less leaves the designer's column formats untouched. A count of 3
        ' gives "n3", so 1234.5 shows as 1,234.500 under an invariant-style culture.
        If _numeroCasasDecimaisQuantidade > 0 Then
            Me.dgv_Detalhamento.Columns("NR_ESTOQUE_DISPONIVEL").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisQuantidade}"
            Me.dgv_Detalhamento.Columns("NR_ESTOQUE_MINIMO").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisQuantidade}"
            Me.dgv_Detalhamento.Columns("NR_ESTOQUE_MAXIMO").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisQuantidade}"
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE_SUGESTAO").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisQuantidade}"
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE_VENDA").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisQuantidade}"
        End If

        ' Unit values get their own precision. Prices can therefore show more decimals than the
        ' stock and sale quantities.
        If _numeroCasasDecimaisValorUnitario > 0 Then
            Me.dgv_Detalhamento.Columns("VL_ULTIMA_COMPRA").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisValorUnitario}"
            Me.dgv_Detalhamento.Columns("VL_CUSTO_REPOSICAO").DefaultCellStyle.Format = $"n{_numeroCasasDecimaisValorUnitario}"
        End If
    End Sub

    Private Sub CarregarTabelaTemporaria()
        ' Runs the whole INSERT ... SELECT as a single statement on the shared connection. It
        ' depends on Nr_Tempo_Meses_Calculo_Sugestao_Compra already being set, because that value
        ' is baked into the SQL text.
        ConexaoBd.CnBanco.Execute(ObterSqlInsercao())
    End Sub

    Private Sub LimparTabelaTemporaria()
        ' Application.DoEvents lets the status bar repaint before the blocking DELETE runs on the
        ' UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
        Application.DoEvents()

        ' Only the current user's rows are removed, so other users building suggestions at the
        ' same time keep their data.
        ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TMP_MATERIAIS_SUGESTAO_COMPRA WHERE CD_USUARIO = {Variaveis.Codigo_Usuario}")
    End Sub

    ''' <summary>
    ''' Returns the SELECT expression for NR_QUANTIDADE_VENDA. It is either the raw sum, or the sum
    ''' minus stock when _deduzirEstoqueAtualSugestaoCompra is set.
    ''' </summary>
    Private Function ObterCampoQuantidadeVenda() As String
        If _deduzirEstoqueAtualSugestaoCompra Then
            ' The stock deduction applies only when it leaves a positive number. For example, 120
            ' sold with 40 in stock gives 80, but 120 sold with 150 in stock keeps 120 instead of
            ' dropping to zero or below.
            Return "CASE WHEN ((NR_QUANTIDADE_VENDA - NR_ESTOQUE_DISPONIVEL) <= 0) THEN NR_QUANTIDADE_VENDA ELSE (NR_QUANTIDADE_VENDA - NR_ESTOQUE_DISPONIVEL) END AS NR_QUANTIDADE_VENDA"
        End If

        Return "NR_QUANTIDADE_VENDA"
    End Function

    ''' <summary>
    ''' Returns the SQL expression used to compute NR_QUANTIDADE_SUGESTAO, and also used in the
    ''' closing WHERE that hides zero suggestions.
    ''' </summary>
    Private Function ObterCampoRegraQuantidadeSugestao() As String
        Dim stCampo As String

        If Not _regraQuantidadeSugerida.Equals("") Then
            ' A configured rule is used as raw SQL after two changes: every "@" is removed and
            ' every comma becomes a dot. For example, "@NR_QUANTIDADE_MINIMA * 1,5" becomes
            ' "NR_QUANTIDADE_MINIMA * 1.5", so the rule can use the outer query's column names and
            ' decimal commas.
            stCampo = _regraQuantidadeSugerida.Replace("@", "").Replace(",", ".")
        Else
            If _deduzirEstoqueAtualSugestaoCompra Then
                ' This uses the same rule as the sale quantity: subtract stock only when the
                ' result stays positive. A monthly minimum of 83 with 30 in stock gives 53, while
                ' 83 with 100 in stock keeps 83.
                stCampo = "CASE WHEN ((NR_QUANTIDADE_MINIMA - NR_ESTOQUE_DISPONIVEL) <= 0) THEN NR_QUANTIDADE_MINIMA ELSE (NR_QUANTIDADE_MINIMA - NR_ESTOQUE_DISPONIVEL) END"
            Else
                stCampo = "NR_QUANTIDADE_MINIMA"
            End If
        End If

        Return stCampo
    End Function

    ' Mantém apenas os dígitos e o separador ; (ponto e virgula)
    Private Function ObterSomenteCodigos(ByVal texto As String) As String
        ' A Nothing argument is treated as an empty string, and an empty result comes back as "".
        Dim stCodigos As New System.Text.StringBuilder()

        For Each caractere As Char In If(texto, "")
            If (caractere >= "0"c AndAlso caractere <= "9"c) OrElse caractere = ";"c Then stCodigos.Append(caractere)
        Next

        ' Splitting and rejoining drops empty parts made by repeated, leading or trailing
        ' separators. For example, "1; 2;;a3;" keeps "1;2;;3;" and returns "1;2;3".
        Return String.Join(";", stCodigos.ToString().Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' Builds the WHERE body that every source in ObterSqlInsercao shares. Each optional field is a
    ''' semicolon list of codes that becomes an OR chain. For example, "5;7" in the brand field
    ''' becomes "(CD_MARCA = 5 OR CD_MARCA = 7)". Lists are ANDed across fields.
    ''' </summary>
    Private Function ObterFiltro() As String
        Dim stFiltros As New System.Text.StringBuilder()

        frm_Principal.st_Status.Text = "Aguarde... Gerando Filros."
        Application.DoEvents()

        ' Filtro da Empresa
        stFiltros.Append($" (CD_MATERIAL > 0) AND (CD_EMPRESA  = {Variaveis.Codigo_Empresa})")

        ' Filtro da Filial, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        stFiltros.Append($" AND (CD_FILIAL = {Replace(ObterSomenteCodigos(Me.ed_Filial.Text), ";", " OR CD_FILIAL = ")})")

        ' The dates are rewritten as yyyy-MM-dd and both sides are cut to DATE, so BETWEEN
        ' includes the whole first and last day. The column name DT_LANCAMENTO is later swapped by
        ' text replacement for sources that use a different date column, so renaming it here would
        ' break those sources.
        stFiltros.Append($" AND (CONVERT(DATE, DT_LANCAMENTO) BETWEEN CONVERT(DATE, '{Format(CDate(Me.txt_DtEmissao_Inicio.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATE, '{Format(CDate(Me.txt_DtEmissao_Fim.Text), "yyyy-MM-dd")}', 102))")

        ' Filtro de Produto, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        If Not String.IsNullOrEmpty(ObterSomenteCodigos(Me.txt_Produto.Text)) Then
            stFiltros.Append($" AND (CD_MATERIAL = {Replace(ObterSomenteCodigos(Me.txt_Produto.Text), ";", " OR CD_MATERIAL = ")})")
        End If

        ' Filtro de Sub Grupo, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        If Not String.IsNullOrEmpty(ObterSomenteCodigos(Me.txt_SubGrupo.Text)) Then
            stFiltros.Append($" AND (CD_SUBGRUPO = {Replace(ObterSomenteCodigos(Me.txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ")})")
        End If

        ' Filtro de Grupo, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        If Not String.IsNullOrEmpty(ObterSomenteCodigos(Me.txt_Grupo.Text)) Then
            stFiltros.Append($" AND (CD_GRUPO = {Replace(ObterSomenteCodigos(Me.txt_Grupo.Text), ";", " OR CD_GRUPO = ")})")
        End If

        ' Filtro de Marca, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        If Not String.IsNullOrEmpty(ObterSomenteCodigos(Me.txt_Marca.Text)) Then
            stFiltros.Append($" AND (CD_MARCA = {Replace(ObterSomenteCodigos(Me.txt_Marca.Text), ";", " OR CD_MARCA = ")})")
        End If

        ' Filtro de Fornecedor Principal, poder ser Informado Apenas com Numeros Separados por ; (ponto e virgula)
        If Not String.IsNullOrEmpty(ObterSomenteCodigos(Me.txt_Fornecedor_Principal.Text)) Then
            stFiltros.Append($" AND (CD_FORNECEDOR = {Replace(ObterSomenteCodigos(Me.txt_Fornecedor_Principal.Text), ";", " OR CD_FORNECEDOR = ")})")
        End If

        Return stFiltros.ToString()
    End Function

    Private Function ObterSqlInsercao() As String
        Dim stCampoRegraQuantidadeSugestao As String = ObterCampoRegraQuantidadeSugestao()
        Dim stCampoQuantidadeVenda As String = ObterCampoQuantidadeVenda()
        ' _tipoCusto is turned into text and used directly as a column name, both in the SELECT
        ' and in every GROUP BY.
        Dim stCampoTipoCusto As String = _tipoCusto.ToString()
        ' Each combo box works as a yes/no switch, where index 1 means yes. For example,
        ' cmb_ValidarOutrasNF at index 1 adds the "other notes" source to the union.
        Dim exibirSugestaoZerada As Boolean = Me.cmb_ExibirSugestaoZerada.SelectedIndex = 1
        Dim stFiltro As String = ObterFiltro()
        Dim ValidarOutrasNF As Boolean = Me.cmb_ValidarOutrasNF.SelectedIndex = 1
        Dim SaidasFracionadas As Boolean = Me.cmb_SaidasFracionadas.SelectedIndex = 1
        Dim SaidasProducao As Boolean = Me.cmb_SaidasProducao.SelectedIndex = 1
        Dim Requisicao_Saida As Boolean = Me.cmb_Requisicao_Saida.SelectedIndex = 1

        Dim stSql As New System.Text.StringBuilder()
        frm_Principal.st_Status.Text = $"Aguarde... Pesquisando Notas de Venda {IIf(ValidarOutrasNF, ", Cupons Fiscais e Outras Notas", "e Cupons Fiscais")}"
        Application.DoEvents()

        ' The query has three levels. The inner level is a UNION ALL of per-source totals. The
        ' middle level sums each material's totals across all the sources. The outer level applies
        ' the sale-quantity and suggestion expressions and inserts the rows under the current
        ' user.
        stSql.Append(" INSERT INTO DBO.TMP_MATERIAIS_SUGESTAO_COMPRA ( ")
        stSql.Append("            CD_USUARIO, CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, VL_CUSTO_REPOSICAO, ")
        stSql.Append("            DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, NR_ESTOQUE_MINIMO, ")
        stSql.Append("           NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA, NR_QUANTIDADE_MINIMA, NR_QUANTIDADE_VENDA, NR_QUANTIDADE_SUGESTAO ")
        stSql.Append("        )")
        stSql.Append($"SELECT {Variaveis.Codigo_Usuario}, CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, VL_CUSTO, ")
        stSql.Append("       DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_MESES, NR_ESTOQUE_MINIMO, ")
        stSql.Append($"       NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA, NR_QUANTIDADE_MINIMA, {stCampoQuantidadeVenda}, ")
        ' Any suggestion that is not positive is stored as 0, even when the zero-suggestion option
        ' keeps that row.
        stSql.Append($"       (CASE WHEN ({stCampoRegraQuantidadeSugestao} > 0) THEN {stCampoRegraQuantidadeSugestao} ELSE 0 END) AS NR_QUANTIDADE_SUGESTAO ")
        stSql.Append("   FROM ( ")
        stSql.Append("            SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, VL_CUSTO, DT_ULTIMA_COMPRA, ")
        ' The month count is inlined as a constant so that NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO
        ' records the period the average was computed over.
        stSql.Append($"                  CD_FORNECEDOR, DS_FORNECEDOR, {Nr_Tempo_Meses_Calculo_Sugestao_Compra} AS NR_MESES, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA, ")
        ' Each source rounds its own monthly average before this SUM adds them. For example, 250
        ' units over 3 months gives 83 from one source, and a second source's rounded figure is
        ' added to it.
        stSql.Append("                  SUM(NR_QUANTIDADE_MINIMA) AS NR_QUANTIDADE_MINIMA, SUM(NR_QUANTIDADE_VENDA) AS NR_QUANTIDADE_VENDA ")
        stSql.Append("              FROM ( ")
        stSql.Append($"                      SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
        stSql.Append("                             DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
        ' The monthly minimum is total outflow divided by the month count, rounded to whole units.
        ' Pesquisar keeps the divisor at least 1, so this never divides by zero.
        stSql.Append($"                             SUM(NR_SAIDA) AS NR_QUANTIDADE_VENDA, ROUND(SUM(NR_SAIDA) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
        stSql.Append("                         FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO ")
        stSql.Append($"                       WHERE ({stFiltro}) ")
        stSql.Append($"                       GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
        stSql.Append("                              DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        ' Invoice and point-of-sale outflows are always included. The other sources are appended
        ' only when their combo box is set to yes.
        stSql.Append("                        UNION ALL ")
        stSql.Append($"                      SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
        stSql.Append("                             DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
        stSql.Append($"                             SUM(NR_SAIDA) AS NR_QUANTIDADE_VENDA, ROUND(SUM(NR_SAIDA) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
        stSql.Append("                         FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_PDV ")
        stSql.Append($"                       WHERE ({stFiltro}) ")
        stSql.Append($"                       GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
        stSql.Append("                              DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        If ValidarOutrasNF Then
            stSql.Append("                    UNION ALL ")
            stSql.Append($"                  SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
            stSql.Append($"                         SUM(NR_SAIDA) AS NR_QUANTIDADE_VENDA, ROUND(SUM(NR_SAIDA) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
            stSql.Append("                     FROM DBO.SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_OUTRAS_NOTAS ")
            stSql.Append($"                   WHERE ({stFiltro}) ")
            stSql.Append($"                   GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        End If

        If SaidasFracionadas Then
            stSql.Append("                    UNION ALL ")
            stSql.Append($"                  SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
            ' These sources read NR_QUANTIDADE instead of NR_SAIDA, and treat NULL as 0 so that
            ' missing quantities do not make the sum NULL.
            stSql.Append($"                         SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) AS NR_QUANTIDADE_VENDA, ROUND(SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
            stSql.Append("                     FROM DBO.SRE_MATERIAIS_SUGESTAO_COMPRA_FRACIONAMENTO ")
            stSql.Append($"                   WHERE ({stFiltro}) ")
            stSql.Append($"                   GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        End If

        If SaidasProducao Then
            stSql.Append("                    UNION ALL ")
            stSql.Append($"                  SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
            stSql.Append($"                         SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) AS NR_QUANTIDADE_VENDA, ROUND(SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
            stSql.Append("                     FROM DBO.SRE_MATERIAIS_SUGESTAO_ORDEM_PRODUCAO ")
            ' Production orders are filtered by DT_FINALIZACAO. This works because the shared
            ' filter text has its DT_LANCAMENTO column name swapped.
            stSql.Append($"                   WHERE ({stFiltro.Replace("DT_LANCAMENTO", "DT_FINALIZACAO")}) ")
            stSql.Append($"                   GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        End If

        If Requisicao_Saida Then
            stSql.Append("                    UNION ALL ")
            stSql.Append($"                  SELECT CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, COALESCE({stCampoTipoCusto}, 0) AS VL_CUSTO, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, COALESCE(VL_ULTIMA_COMPRA, 0) AS VL_ULTIMA_COMPRA, ")
            stSql.Append($"                         SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) AS NR_QUANTIDADE_VENDA, ROUND(SUM(IIF(NR_QUANTIDADE IS NULL, 0, NR_QUANTIDADE)) / {Nr_Tempo_Meses_Calculo_Sugestao_Compra}, 0) AS NR_QUANTIDADE_MINIMA ")
            stSql.Append("                     FROM DBO.SRE_MATERIAIS_SUGESTAO_REQUISICOES ")
            ' Requisitions are filtered by DT_EMISSAO in the same way.
            stSql.Append($"                   WHERE ({stFiltro.Replace("DT_LANCAMENTO", "DT_EMISSAO")}) ")
            stSql.Append($"                   GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, CD_FORNECEDOR, DS_FORNECEDOR, {stCampoTipoCusto}, ")
            stSql.Append("                          DT_ULTIMA_COMPRA, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        End If

        stSql.Append("                   ) AS MATERIAIS_SUGESTAO_COMPRA ")
        ' Grouping by cost and stock as well as material means that if one material reports
        ' different cost or stock values in different sources, it produces separate rows instead
        ' of one.
        stSql.Append("             GROUP BY CD_MATERIAL, CD_FILIAL, CD_EMPRESA, DS_MATERIAL, NR_ESTOQUE_DISPONIVEL, VL_CUSTO, DT_ULTIMA_COMPRA, ")
        stSql.Append("                   CD_FORNECEDOR, DS_FORNECEDOR, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, VL_ULTIMA_COMPRA ")
        stSql.Append("        ) AS SUGESTAO_COMPRA ")

        ' When zero suggestions are hidden, the same rule expression is checked again against the
        ' aggregated columns, and materials without a positive suggestion are never inserted.
        If Not exibirSugestaoZerada Then
            stSql.Append($" WHERE ({stCampoRegraQuantidadeSugestao} > 0)")
        End If

        Return stSql.ToString()
    End Function

#End Region

#Region "Métodos Públicos"

    Public Sub Pesquisar()
        Try
            If ValidarCamposObrigatorios() Then
                ' DateDiff by month counts calendar month boundaries crossed, not elapsed days. So
                ' the last day of one month to the first of the next counts as 1, and two dates in
                ' the same month count as 0.
                Nr_Tempo_Meses_Calculo_Sugestao_Compra = DateDiff(DateInterval.Month, CDate(txt_DtEmissao_Inicio.Text), CDate(txt_DtEmissao_Fim.Text))
                ' A zero or negative count is raised to 1. This keeps the divisors in the
                ' generated SQL valid and makes a range within one month count as one month.
                If Nr_Tempo_Meses_Calculo_Sugestao_Compra <= 0 Then Nr_Tempo_Meses_Calculo_Sugestao_Compra = 1
                ' The clear must run before the load. Otherwise the user's earlier suggestion rows
                ' would stay alongside the new ones.
                LimparTabelaTemporaria()
                CarregarTabelaTemporaria()
                Carrega_Grid_Itens()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Also updates the main window's status text. It marks invalid fields on the shared error
    ''' provider, and returns False with a message and focus on the first error when any mark
    ''' remains.
    ''' </summary>
    Private Function ValidarCamposObrigatorios() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
        Application.DoEvents()

        ' The branch check runs before the date checks so that all its errors are set on the error
        ' provider before Verifica_ErrorProvider reads it.
        ValidarCampoFilial()

        ' Only these date checks protect the CDate calls in ObterFiltro and Pesquisar from text
        ' that cannot be parsed.
        If Not IsDate(Me.txt_DtEmissao_Inicio.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Inicio, "Data Inicio é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        If Not IsDate(Me.txt_DtEmissao_Fim.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Fim, "Data Fim é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            ' Assigning to the function name sets the return value, and the method ends without an
            ' explicit Return.
            ValidarCamposObrigatorios = False
        Else
            ValidarCamposObrigatorios = True
        End If
    End Function

#End Region

End Class
