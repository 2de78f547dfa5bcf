' Computes a suggested sale price and a minimum sale price for one item of a purchase invoice
' entry, and returns them through the two ByRef arguments. It reads the markup configuration of
' the entry's branch, picks a cost base from the configured calculation form, and loads the tax
' rates, fixed expense and profit percentages. It then either evaluates a configured rule
' expression inside a SQL SELECT, or divides the cost by the share of the price left after the
' summed percentages. Every lookup goes through Busca_Campo_Tabela or Abrir_RecordSet on
' ConexaoBd.CnBanco, and the status bar of frm_Principal is refreshed before each step.
Partial Module Procedures


    ''' <summary>
    ''' The three codes are concatenated unquoted into WHERE clauses, so each must render as a value
    ''' the SQL accepts as written. Both outputs are written together only at the end, or set to
    ''' zero by the Catch, so a caller never sees one result without the other.
    ''' </summary>
    Public Sub Calcula_Markup(Codigo_Entrada As Object, Codigo_Item As Object, Codigo_Produto As Object, ByRef ValorCalculado As Object, ByRef ValorMinimoCalculado As Object)

        Try

            ' Every working value starts at zero, so a branch that finds no row leaves its part of
            ' the calculation at zero rather than undefined.
            Dim Valor_Produto As Double = 0
            Dim Aliquota_Icms As Double = 0
            Dim Aliquota_Pis As Double = 0
            Dim Aliquota_Cofins As Double = 0
            Dim Percentual_Despesas_Fixa As Double = 0
            Dim Lucro_Estimado As Double = 0
            Dim Lucro_Estimado_Minimo As Double = 0
            Dim Percentuais_Total_Tributos As Double = 0
            Dim Valor_Custo_Operacao_Fracionado As Double = 0
            Dim Percentuais_Total_Tributos_Minimo As Double = 0
            Dim Valor_Custo_Operacao_Fracionado_Minimo As Double = 0
            Dim Valor_Regra_Calculo_Markup As Double = 0
            Dim Valor_Regra_Calculo_Markup_Minimo As Double = 0

            ' The supplier and the branch come from the entry header. The branch selects the
            ' configuration row, and the supplier leads to the state used for state-specific
            ' rules.
            Dim Codigo_Fornecedor As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "CD_FORNECEDOR", "SEL_COMPRAS_NOTAFISCAL_ENTRADA", "(CD_ENTRADA = " & Codigo_Entrada & ")", "", "")
            Dim Codigo_Filial_Entrada As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "CD_FILIAL", "SEL_COMPRAS_NOTAFISCAL_ENTRADA", "(CD_ENTRADA = " & Codigo_Entrada & ")", "", "")

            Dim UF_Fornecedor As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "DS_UF", "SEL_ENTIDADES", "(CD_ENTIDADE = " & Codigo_Fornecedor & ")", "", "")

            ' ICMS counts in the percentage sum by default and is dropped only when the
            ' configuration explicitly sets X_ICMS to false.
            Dim Credita_ICMS_Markup As Boolean = True

            Dim Forma_Calculo As String = ""
            Dim Regra_Markup As String = ""
            Dim Regra_Markup_Minimo As String = ""
            ' An empty value fails IsNumeric later, so no rounding is applied when the
            ' configuration does not set a number of places.
            Dim Casas_Arredondamento As String = String.Empty

            Dim Rst_Parametros As New ADODB.Recordset
            Dim STliSQL As String = ""

            Rst_Parametros.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount report the real row count, which every
            ' RecordCount > 0 test in this method relies on.
            Rst_Parametros.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações Markup."
            ' DoEvents lets the status text repaint while the synchronous database calls block the
            ' UI thread.
            Application.DoEvents()

            With Rst_Parametros
                If .State <> 0 Then .Close()
                ' The query expects one configuration row per company and branch, where
                ' Codigo_Empresa is the module-level company code.
                STliSQL = "SELECT CD_ID, X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO, X_ATUALIZA_TABELA_PRECO, X_CUSTO_ATUALIZA_TABELA_PRECO, X_ICMS, NR_FORMA_CALCULO, " & _
                          "DS_REGRA_MARKUP, DS_REGRA_MARKUP_MINIMO, NR_ARREDONDAMENTO_MARKUP " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP " & _
                          "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")"

                Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parametros, STliSQL)
                STliSQL = String.Empty

                ' With no configuration row, Forma_Calculo and both rules stay empty. The method
                ' then uses the operational cost and the percentage formula.
                If (.RecordCount > 0) Then

                    If Not IsDBNull(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value) Then
                        Dim Aux As Boolean = CBool(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value)
                    End If

                    If Not IsDBNull(.Fields("X_ATUALIZA_TABELA_PRECO").Value) Then
                        Dim Aux As Boolean = CBool(.Fields("X_ATUALIZA_TABELA_PRECO").Value)
                    End If

                    If Not IsDBNull(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value) Then
                        Dim Aux As Boolean = CBool(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value)
                    End If

                    If Not IsDBNull(.Fields("X_ICMS").Value) Then
                        Credita_ICMS_Markup = CBool(.Fields("X_ICMS").Value)
                    End If

                    If Not IsDBNull(.Fields("NR_FORMA_CALCULO").Value) Then
                        Forma_Calculo = CStr(.Fields("NR_FORMA_CALCULO").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_MARKUP").Value) Then
                        Regra_Markup = CStr(.Fields("DS_REGRA_MARKUP").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_REGRA_MARKUP_MINIMO").Value) Then
                        Regra_Markup_Minimo = CStr(.Fields("DS_REGRA_MARKUP_MINIMO").Value)
                    End If

                    If Not IsDBNull(.Fields("NR_ARREDONDAMENTO_MARKUP").Value) Then
                        Casas_Arredondamento = CStr(.Fields("NR_ARREDONDAMENTO_MARKUP").Value)
                    End If

                    ' Called only when a configuration row exists, with its CD_ID, the supplier's
                    ' state and the two rule strings read just above.
                    Get_Regra_Markup_UF(CInt(.Fields("CD_ID").Value), UF_Fornecedor, Regra_Markup_Minimo, Regra_Markup)

                End If

                Rst_Parametros.Close()
                Rst_Parametros = Nothing

            End With

            ' Val of empty or non-numeric text is 0, so a missing setting falls into Case 0. For
            ' example, "2" selects the item's unit purchase price.
            Select Case Val(Forma_Calculo)

                Case 0 'Custo Operacional

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                    Application.DoEvents()

                    ' If the lookup text is not numeric, CDbl throws and the Catch returns zero
                    ' for both outputs.
                    Valor_Produto = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", "", ""))

                Case 1 'Custo Médio

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Médio do Produto."
                    Application.DoEvents()

                    Dim str_Custo_Medio As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", "(CD_LANCAMENTO = " & Codigo_Entrada & ") AND (CD_MATERIAL = " & Codigo_Produto & ") AND (CD_ORIGEM = 1)", "", "")

                    ' Unlike the other cases, a missing or non-numeric kardex average cost becomes
                    ' 0 here instead of raising an error.
                    If IsNumeric(str_Custo_Medio) = False Then str_Custo_Medio = 0

                    Valor_Produto = CDbl(str_Custo_Medio)

                Case 2 'Custo Item

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Unitário de Compra do Produto."
                    Application.DoEvents()

                    Valor_Produto = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_UNITARIO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", "", ""))

                ' Any other form value behaves exactly like Case 0 and uses the item's operational
                ' cost.
                Case Else

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                    Application.DoEvents()

                    Valor_Produto = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", "", ""))

            End Select

            frm_Principal.st_Status.Text = "Aguarde... Carregando Custo Operação do Item."
            Application.DoEvents()

            Dim Valor_Custo_Operacao_Item As Double = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", "", ""))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Item " & Codigo_Item & " Markup."
            Application.DoEvents()

            Dim Descricao_Produto As String = ""
            Dim Unidade_Produto As String = ""
            Dim Codigo_Produto_Kardex As String = String.Empty
            Dim Indice_Produto_Kardex As String = String.Empty

            Rst_Parametros = New ADODB.Recordset

            With Rst_Parametros
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' ISNULL gives the unit a default of 'UN'. AL_PIS and AL_COFINS become part of the
                ' percentage sum in the formula path.
                STliSQL = "SELECT CD_MATERIAL, VL_UNITARIO, DS_MATERIAL, AL_PIS, AL_COFINS, ISNULL(DS_UNIDADE, 'UN') AS DS_UNIDADE, NR_INDICE " & _
                          "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                          "WHERE (CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parametros, STliSQL)
                STliSQL = String.Empty

                ' When the item is not found, PIS and COFINS stay at 0 and the material code stays
                ' empty, so the following IsNumeric block is skipped.
                If (.RecordCount > 0) Then

                    Descricao_Produto = CStr(.Fields("DS_MATERIAL").Value)
                    Unidade_Produto = CStr(.Fields("DS_UNIDADE").Value)
                    ' A NULL rate makes CDbl throw, which ends in the Catch with zero results.
                    Aliquota_Pis = CDbl(.Fields("AL_PIS").Value)
                    Aliquota_Cofins = CDbl(.Fields("AL_COFINS").Value)
                    Codigo_Produto_Kardex = CStr(.Fields("CD_MATERIAL").Value)
                    Indice_Produto_Kardex = CStr(.Fields("NR_INDICE").Value)

                End If

                .Close()
                Rst_Parametros = Nothing

            End With

            'Pesquisando Última Entrada do Produto
            If IsNumeric(Codigo_Produto_Kardex) Then

                Rst_Parametros = New ADODB.Recordset

                With Rst_Parametros

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    STliSQL = " SELECT TOP 1 VL_UNITARIO " &
                              "FROM dbo.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                              "WHERE (CD_ENTRADA <> " & Codigo_Entrada & ") AND (CD_MATERIAL = " & Codigo_Produto_Kardex & ") AND (CD_STATUS = 2) ORDER BY CD_ENTRADA DESC"

                    Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parametros, STliSQL)
                    STliSQL = String.Empty

                    If (.RecordCount > 0) Then
                        Dim valor_kardex As Double = CDbl(.Fields("VL_UNITARIO").Value)
                    End If

                    .Close()
                    Rst_Parametros = Nothing

                End With

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ICMS Dentro UF do Produto."
            Application.DoEvents()

            ' The in-state ICMS rate is a percentage in the same units as PIS, COFINS and the
            ' profit values it is later added to.
            Aliquota_Icms = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", ""))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando % Redução ICMS do Produto."
            Application.DoEvents()

            Dim Percentual_Reducao_Icms As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_PERCENTUAL_RED_ICMS", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", "")

            ' A missing or non-numeric reduction is treated as 0, which leaves the ICMS rate
            ' unchanged.
            If IsNumeric(Percentual_Reducao_Icms) = False Then Percentual_Reducao_Icms = 0

            ' The reduction applies only when both values are positive. For example, a rate of 18
            ' with a reduction of 50 gives 18 - 18 * 0.5 = 9.
            If Aliquota_Icms > 0 And CDbl(Percentual_Reducao_Icms) > 0 Then
                Aliquota_Icms = Aliquota_Icms - ((Aliquota_Icms * (CDbl(Percentual_Reducao_Icms) / 100)))
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor de Venda do Produto."
            Application.DoEvents()

            Dim Codigo_Produto_Venda As Double = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_VENDA", "TBL_MATERIAIS", "(CD_MATERIAL = " & Codigo_Produto & ")", "", ""))

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Percentual de Despesas Fixas Markup."
            Application.DoEvents()

            Dim Percentual_Despesas_Fixas As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_PR_DESPESAS_FIXAS", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")", "", "")

            ' An empty setting means no fixed expenses. Non-empty text that is not numeric makes
            ' CDbl throw.
            Percentual_Despesas_Fixa = If(String.IsNullOrEmpty(Percentual_Despesas_Fixas), 0, CDbl(Percentual_Despesas_Fixas))

            ' This runs after the reduction, so turning off the ICMS credit removes the already
            ' reduced rate completely.
            If Not Credita_ICMS_Markup Then Aliquota_Icms = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Lucro Estimado Material."
            Application.DoEvents()

            Dim Percentual_Lucro_Estimado_Minimo As String

            Dim Rst_Lucro_Estimado As New ADODB.Recordset

            With Rst_Lucro_Estimado

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The material view returns profit percentages at two levels: the material itself
                ' and its subgroup.
                STliSQL = "SELECT NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Codigo_Produto & ")"

                Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Lucro_Estimado, STliSQL)
                STliSQL = String.Empty

                If (.RecordCount > 0) Then
                    ' The material's own percentage wins when it is positive, then the subgroup's,
                    ' then the branch configuration. The minimum always comes from the same level
                    ' as the main percentage, even if it is zero there.
                    If CDbl(.Fields("NR_LUCRO_ESTIMADO").Value) > 0 Then
                        Lucro_Estimado = CDbl(.Fields("NR_LUCRO_ESTIMADO").Value)
                        Lucro_Estimado_Minimo = CDbl(.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value)
                    ElseIf CDbl(.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value) > 0 Then
                        Lucro_Estimado = CDbl(.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value)
                        Lucro_Estimado_Minimo = CDbl(.Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value)
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                        Application.DoEvents()
                        Dim Percentual_Lucro_Estimado As String = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_LUCRO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")", "", "")
                        ' An empty configuration value becomes 0 here, so a material without any
                        ' profit setting still gets a price from taxes and expenses alone.
                        Lucro_Estimado = If(String.IsNullOrEmpty(Percentual_Lucro_Estimado), 0, CDbl(Percentual_Lucro_Estimado))

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                        Application.DoEvents()
                        Percentual_Lucro_Estimado_Minimo = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_LUCRO_MINIMO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")", "", "")
                        Lucro_Estimado_Minimo = If(String.IsNullOrEmpty(Percentual_Lucro_Estimado_Minimo), 0, CDbl(Percentual_Lucro_Estimado_Minimo))
                    End If
                Else
                    ' When the material row is missing, the same configuration fields are read
                    ' without the empty-string guard, so an empty value makes CDbl throw into the
                    ' Catch.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                    Application.DoEvents()
                    Lucro_Estimado = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_LUCRO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")", "", ""))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                    Application.DoEvents()
                    Lucro_Estimado_Minimo = CDbl(Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "NR_LUCRO_MINIMO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial_Entrada & ")", "", ""))
                End If

                .Close()
                Rst_Lucro_Estimado = Nothing

            End With

            Dim Rst_Parametrosx As New ADODB.Recordset

            Rst_Parametrosx.ActiveConnection = ConexaoBd.CnBanco
            Rst_Parametrosx.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' A non-blank rule sends the calculation through SQL evaluation. Otherwise the
            ' percentage formula in the Else branch is used.
            If Trim(Regra_Markup) <> "" Then

                Dim AcumulaImpostos_Percentual As String

                ' The last argument orders by CD_CONTADOR descending, so the most recent kardex
                ' cost row of this entry and material supplies the value.
                AcumulaImpostos_Percentual = Busca_Campo_Tabela(REFLECTION.MethodBase.GetCurrentMethod().Name, "", "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", "(CD_LANCAMENTO = " & Codigo_Entrada & ") AND (CD_MATERIAL = " & Codigo_Produto & ") AND (CD_ORIGEM = 1)", "", " ORDER BY  CD_CONTADOR DESC ")

                'Substitui a etiqueta @VL_CUSTO_MEDIO_KARDEX pelo custo médio do kardex correspondente do produto
                Regra_Markup = Replace(Replace(Regra_Markup, "@VL_CUSTO_MEDIO_KARDEX", AcumulaImpostos_Percentual, 1, -1, vbBinaryCompare), ",", ".", 1, -1, vbBinaryCompare)

                'Substitui a etiqueta @VL_CUSTO_MEDIO pelo valor Custo do produto da entrada
                Regra_Markup = Replace(Replace(Regra_Markup, "@VL_CUSTO_MEDIO", Valor_Produto, 1, -1, vbBinaryCompare), ",", ".", 1, -1, vbBinaryCompare)

                'Substitui as etiquetas também na regra do markup mínimo
                If Trim(Regra_Markup_Minimo) <> "" Then
                    ' @VL_CUSTO_MEDIO_KARDEX must be replaced before @VL_CUSTO_MEDIO, because the
                    ' shorter tag is a prefix of the longer one. Commas then become dots so
                    ' locale-formatted numbers read as SQL decimals. For example, "@VL_CUSTO_MEDIO
                    ' * 1,8" with a cost of 10,5 becomes "10.5 * 1.8".
                    Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, "@VL_CUSTO_MEDIO_KARDEX", AcumulaImpostos_Percentual, 1, -1, vbBinaryCompare), ",", ".", 1, -1, vbBinaryCompare)
                    Regra_Markup_Minimo = Replace(Replace(Regra_Markup_Minimo, "@VL_CUSTO_MEDIO", Valor_Produto, 1, -1, vbBinaryCompare), ",", ".", 1, -1, vbBinaryCompare)
                Else
                    ' A blank minimum rule becomes the literal 0, which keeps the SELECT valid and
                    ' sends the minimum through the profit-percentage fallback below.
                    Regra_Markup_Minimo = "0"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup."
                Application.DoEvents()

                With Rst_Parametrosx
                    If .State <> 0 Then .Close()
                    ' Removing the remaining @ signs turns any other tag into a column name of the
                    ' markup view. For example, "@VL_VENDA * 1.1" is evaluated as VL_VENDA * 1.1
                    ' for this entry item.
                    STliSQL = "SELECT " & Replace(Regra_Markup, "@", "") & " AS VL_REGRA, " & Replace(Regra_Markup_Minimo, "@", "") & " AS VL_REGRA_MINIMO , VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"

                    Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Parametrosx, STliSQL)
                    STliSQL = String.Empty

                    If (.RecordCount > 0) Then
                        Valor_Regra_Calculo_Markup = CDbl(.Fields("VL_REGRA").Value)
                        ' A positive evaluated minimum is used as it stands. Otherwise the minimum
                        ' becomes a share of the main value: a main value of 50 with a minimum
                        ' profit of 80 gives 50 * 0.8 = 40. A minimum profit of zero leaves the
                        ' minimum at 0.
                        If CDbl(.Fields("VL_REGRA_MINIMO").Value) > 0 Then
                            Valor_Regra_Calculo_Markup_Minimo = CDbl(.Fields("VL_REGRA_MINIMO").Value)
                        Else
                            If IsNumeric(Lucro_Estimado_Minimo) = False Then Lucro_Estimado_Minimo = CDbl("0")
                            If Lucro_Estimado_Minimo > 0 Then
                                Valor_Regra_Calculo_Markup_Minimo = (Valor_Regra_Calculo_Markup * (Lucro_Estimado_Minimo / 100))
                            End If
                        End If
                    Else
                        ' When the view has no row for the item, both results are zero.
                        Valor_Regra_Calculo_Markup = CDbl("0")
                        Valor_Regra_Calculo_Markup_Minimo = CDbl("0")
                    End If

                    Fechar_Recordset(Rst_Parametrosx)

                    ' Rounding uses the configured number of places and runs only when that
                    ' setting is numeric, after the fallback minimum has been derived from the
                    ' unrounded main value.
                    If IsNumeric(Casas_Arredondamento) Then Valor_Regra_Calculo_Markup = Arredonda_Valor(Valor_Regra_Calculo_Markup, CInt(Casas_Arredondamento))
                    If IsNumeric(Casas_Arredondamento) Then Valor_Regra_Calculo_Markup_Minimo = Arredonda_Valor(Valor_Regra_Calculo_Markup_Minimo, CInt(Casas_Arredondamento))
                End With
            Else

                ' The price is the cost divided by the fraction of the price left after all
                ' percentages. For example, a cost of 100 with ICMS 12, PIS 1.65, COFINS 7.6,
                ' fixed expenses 10 and profit 30 gives a sum of 61.25, a fraction of 0.3875 and a
                ' price of 258.06.
                Percentuais_Total_Tributos = Aliquota_Icms + Aliquota_Pis + Aliquota_Cofins + Percentual_Despesas_Fixa + Lucro_Estimado
                Valor_Custo_Operacao_Fracionado = 100 - Percentuais_Total_Tributos

                Valor_Custo_Operacao_Fracionado = Valor_Custo_Operacao_Fracionado / 100

                ' A percentage sum of exactly 100 divides by zero, which for Double yields
                ' Infinity rather than an exception. A sum above 100 gives a negative price.
                Valor_Regra_Calculo_Markup = Valor_Produto / Valor_Custo_Operacao_Fracionado

                ' The minimum repeats the formula with the minimum profit. With the figures above
                ' and a minimum profit of 15, the sum is 46.25, the fraction 0.5375 and the
                ' minimum price 186.05.
                Percentuais_Total_Tributos_Minimo = Aliquota_Icms + Aliquota_Pis + Aliquota_Cofins + Percentual_Despesas_Fixa + Lucro_Estimado_Minimo

                Valor_Custo_Operacao_Fracionado_Minimo = 100 - Percentuais_Total_Tributos_Minimo

                Valor_Custo_Operacao_Fracionado_Minimo = Valor_Custo_Operacao_Fracionado_Minimo / 100

                Valor_Regra_Calculo_Markup_Minimo = Valor_Produto / Valor_Custo_Operacao_Fracionado_Minimo

                ' Rounding is applied to both results with the same configured number of places,
                ' and only when that setting is numeric.
                If IsNumeric(Casas_Arredondamento) Then Valor_Regra_Calculo_Markup = Arredonda_Valor(Valor_Regra_Calculo_Markup, CInt(Casas_Arredondamento))
                If IsNumeric(Casas_Arredondamento) Then Valor_Regra_Calculo_Markup_Minimo = Arredonda_Valor(Valor_Regra_Calculo_Markup_Minimo, CInt(Casas_Arredondamento))

            End If

            ' Both results are assigned only after every lookup and calculation has succeeded.
            ValorCalculado = Valor_Regra_Calculo_Markup
            ValorMinimoCalculado = Valor_Regra_Calculo_Markup_Minimo

        Catch ex As Exception
            ' Outputs are zeroed before reporting, so a caller never receives partial values after
            ' an error. The message includes the method name for Trata_Erros.
            ValorCalculado = 0
            ValorMinimoCalculado = 0
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

End Module
