' Builds a pricing formula for the invoice entry item selected in dgv_Pesquisa by replacing
' placeholder tokens in the formula text with numbers read from the database. The markup settings
' for the current company and branch decide which cost source is used, whether ICMS and PIS/COFINS
' rates count, and which of two token styles applies. Each value comes from a separate query, and
' the status bar is updated before each one. The result is the substituted formula as a string,
' not a computed price.
Imports System.Runtime.InteropServices

Imports Microsoft.VisualBasic
Imports System
Imports System.IO.StringReader
Imports System.Drawing.Image
Imports System.Drawing.Color
Partial Public Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

#Region " Rotinas Sistemicas "
    ''' <summary>
    ''' Takes the formula text and returns it with its tokens replaced, using the entry, item and
    ''' material codes of the grid's current row plus Codigo_Empresa and Codigo_Filial. If
    ''' DS_REGRA_MARKUP is set for the branch, "@"-prefixed tokens are filled from the markup view.
    ''' Otherwise the plain names Vlr_Custo, Pr_Icms_Venda, Pr_Pis_Venda, Pr_Cofins_Venda,
    ''' Pr_Despesas_Fixas and Pr_Lucro_Estimado are used.
    ''' </summary>
    Private Function Busca_Valor_Formula(ByVal Ds_Regra_Valor As String) As String

        ' Any exception from the queries or conversions below is handled by the single Catch,
        ' which returns "True" or "False" instead of a formula.
        Try
            '' Declarar Variáveis
            Dim Vl_Custo As String = String.Empty

            ' These rates are kept as strings because they are spliced straight into the formula
            ' text. Each stays empty if its lookup finds nothing.
            Dim Pr_Icms_Venda As String = String.Empty
            Dim Pr_Pis_Venda As String = String.Empty
            Dim Pr_Cofins_Venda As String = String.Empty
            Dim Pr_Despesas_Fixas As String = String.Empty
            Dim Pr_Lucro_Estimado As String = String.Empty
            Dim Ds_Campo_Valor As String = String.Empty
            ' Both flags default to True, so if the branch has no markup configuration row, or the
            ' column is null, the ICMS and PIS/COFINS rates are kept.
            Dim X_Icms = True
            Dim X_PisCofins = True
            Dim X_Atualiza_Custo_Para_Custo_Operacao As Boolean
            Dim X_Atualiza_Tabela_Preco As Boolean
            Dim X_Custo_Atualiza_Tabela_Preco As Boolean

            ' Selects the cost source in the Select Case below. A non-blank Ds_Regra_Markup
            ' selects the "@" token style.
            Dim Nr_Forma_Calculo As String = ""
            Dim Ds_Regra_Markup As String = ""

            ' All later queries are keyed on these three cells. With no current row, CurrentRow is
            ' Nothing and the method ends in the Catch.
            Dim Cd_Entrada As String = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
            Dim Cd_Item As String = Me.dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value
            Dim Cd_Material As String = Me.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value

            Dim Rs_Entradas As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String = ""

            '' Montar Conexão
            With Rs_Entradas
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor. It gives a real RecordCount, which every
                ' "RecordCount > 0" test in this method depends on.
                .CursorLocation = 3
            End With

            ' DoEvents lets the status text repaint before the blocking query that follows. The
            ' same pairing comes before each later lookup.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações Markup."
            Application.DoEvents()

            '' Buscar Configurações Markup Empresa/Filial.
            With Rs_Entradas
                ' Closing first lets the same recordset be opened again without an "already open"
                ' error.
                If .State <> 0 Then .Close()

                Sql = "SELECT X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO, " & _
                             "X_ATUALIZA_TABELA_PRECO, " & _
                             "X_CUSTO_ATUALIZA_TABELA_PRECO, " & _
                             "X_ICMS, " & _
                             "X_PIS_COFINS, " & _
                             "NR_FORMA_CALCULO, " & _
                             "DS_REGRA_MARKUP, " & _
                             "DS_REGRA_MARKUP_MINIMO " & _
                       "FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP " & _
                      "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                            "(CD_FILIAL = " & Codigo_Filial & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Entradas, Sql) : Sql = String.Empty

                ' With no configuration row, every flag and the formula settings keep their
                ' defaults set above.
                If .RecordCount > 0 Then

                    If Not IsDBNull(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value) Then X_Atualiza_Custo_Para_Custo_Operacao = CBool(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value)
                    If Not IsDBNull(.Fields("X_ATUALIZA_TABELA_PRECO").Value) Then X_Atualiza_Tabela_Preco = CBool(.Fields("X_ATUALIZA_TABELA_PRECO").Value)
                    If Not IsDBNull(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value) Then X_Custo_Atualiza_Tabela_Preco = CBool(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value)
                    If Not IsDBNull(.Fields("X_ICMS").Value) Then X_Icms = CBool(.Fields("X_ICMS").Value)
                    If Not IsDBNull(.Fields("X_PIS_COFINS").Value) Then X_PisCofins = CBool(.Fields("X_PIS_COFINS").Value)
                    If Not IsDBNull(.Fields("NR_FORMA_CALCULO").Value) Then Nr_Forma_Calculo = CStr(.Fields("NR_FORMA_CALCULO").Value)
                    If Not IsDBNull(.Fields("DS_REGRA_MARKUP").Value) Then Ds_Regra_Markup = CStr(.Fields("DS_REGRA_MARKUP").Value)

                End If
                ' The recordset is released here. Later queries each create their own.
                Call .Close() : Rs_Entradas = Nothing
            End With

            ' The cost source is 0 for the item's operation cost, 1 for the average cost posted to
            ' the material cost ledger by this entry (CD_ORIGEM = 1), and 2 for the purchase unit
            ' price. Any other value behaves like 0.
            Select Case Nr_Forma_Calculo
                Case 0
                    '' Custo Item/Produto.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                    Application.DoEvents()
                    Vl_Custo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Cd_Entrada & ") AND " & _
                                                                                                                "(CD_ITEM = " & Cd_Item & ")", "", "")
                Case 1
                    '' Custo Médio do Produto.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Médio do Produto."
                    Application.DoEvents()

                    '' Realiza a Pesquisa do Custo Médio.
                    Dim Vl_Custo_Medio As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", "(CD_LANCAMENTO = " & Cd_Entrada & ") AND " & _
                                                                                                               "(CD_MATERIAL = " & Cd_Material & ") AND " & _
                                                                                                                "(CD_ORIGEM = 1)", "", "")
                    ' A missing or non-numeric average cost becomes 0. CDbl then turns the value
                    ' back into a culture-formatted string: with pt-BR, 12.5 becomes "12,5".
                    If Not IsNumeric(Vl_Custo_Medio) Then Vl_Custo_Medio = 0
                    Vl_Custo = CDbl(Vl_Custo_Medio)
                Case 2
                    '' Valor Unitário de Compra do Produto.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Unitário de Compra do Produto."
                    Application.DoEvents()
                    Vl_Custo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_UNITARIO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Cd_Entrada & ") AND " & _
                                                                                                         "(CD_ITEM = " & Cd_Item & ")", "", "")
                ' Unknown calculation codes fall back to the operation cost, the same as case 0.
                Case Else
                    '' Custo Item/Produto.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                    Application.DoEvents()
                    Vl_Custo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Cd_Entrada & ") AND " & _
                                                                                                                "(CD_ITEM = " & Cd_Item & ")", "", "")
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Carregando Custo Operação do Item."
            Application.DoEvents()
            Dim Vl_Operacao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_OPERACAO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "(CD_ENTRADA = " & Cd_Entrada & ") AND " & _
                                                  "(CD_ITEM = " & Cd_Item & ")", "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Item " & Cd_Item & " Markup."
            Application.DoEvents()
            '' Carrega Pis Cofins Aliquota.
            Dim Vl_Unitario As String = String.Empty

            ' A fresh recordset reads the PIS and COFINS rates of this item from the invoice-items
            ' view.
            Dim Rs_Itens As ADODB.Recordset = New ADODB.RecordsetClass
            '' Montar Conexão
            With Rs_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            With Rs_Itens
                '' Consulta SQL de Itens NF Entrada
                Sql = "SELECT VL_UNITARIO, " & _
                             "AL_PIS, " & _
                             "AL_COFINS " & _
                        "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                       "WHERE (CD_ENTRADA = " & Cd_Entrada & ") AND " & _
                             "(CD_ITEM = " & Cd_Item & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Itens, Sql)
                Sql = String.Empty

                ' If the item is not found, both rates stay empty strings. That is what gets
                ' substituted in the plain-name branch.
                If .RecordCount > 0 Then

                    ''Carrega Fixo Total
                    If Not IsDBNull(.Fields("AL_PIS").Value) Then Pr_Pis_Venda = .Fields("AL_PIS").Value
                    If Not IsDBNull(.Fields("AL_COFINS").Value) Then Pr_Cofins_Venda = .Fields("AL_COFINS").Value

                End If
                Call .Close() : Rs_Itens = Nothing
            End With

            '' Carrega ICMS Aliquota Dentro UF
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ICMS Dentro UF do Produto."
            Application.DoEvents()
            ' The in-state ICMS rate comes from the material record, not from the invoice item.
            Pr_Icms_Venda = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "(CD_MATERIAL = " & Cd_Material & ")", "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando % Redução ICMS do Produto."
            Application.DoEvents()
            Dim Nr_Percentual_Red_ICMS As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_PERCENTUAL_RED_ICMS", "TBL_MATERIAIS", "(CD_MATERIAL = " & Cd_Material & ")", "", "")
            ' A missing or non-numeric reduction counts as 0, which leaves the ICMS rate
            ' unchanged.
            If Not IsNumeric(Nr_Percentual_Red_ICMS) Then Nr_Percentual_Red_ICMS = 0

            '' Verica se há redução de base de ICMS.
            If CDbl(Pr_Icms_Venda) > 0 And CDbl(Nr_Percentual_Red_ICMS) > 0 Then
                ' Applies the base reduction as a share of the rate. For example, 18 with a 50%
                ' reduction gives 18 - 18 × 0.5 = 9. The result is stored back as a
                ' culture-formatted string. If the ICMS rate is not numeric, the CDbl in the test
                ' above raises and the method ends in the Catch.
                Pr_Icms_Venda = CDbl(Pr_Icms_Venda) - (CDbl(Pr_Icms_Venda) * (CDbl(Nr_Percentual_Red_ICMS) / 100))
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Percentual de Despesas Fixas Markup."
            Application.DoEvents()
            ' The fixed-expense percentage is a branch-level setting, the same for every item.
            Pr_Despesas_Fixas = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_PR_DESPESAS_FIXAS", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")

            ' The switches are applied after the rates are loaded. The lookups always run, and a
            ' disabled tax is simply replaced by 0.
            If Not X_Icms Then Pr_Icms_Venda = 0

            If Not X_PisCofins Then
                Pr_Pis_Venda = 0
                Pr_Cofins_Venda = 0
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Lucro Estimado Material."
            Application.DoEvents()

            ''Ativar Base de Dados Materiais
            Dim Rs_Materiais As New ADODB.Recordset
            '' Montar Conexão
            With Rs_Materiais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            With Rs_Materiais
                '' Consultar Bases de Dados Materiais
                Sql = "SELECT NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO " & _
                      "FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cd_Material & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Materiais, Sql)
                Sql = String.Empty

                ' The estimated profit is chosen in order of precedence: the material's own value
                ' if positive, then its subgroup's value if positive, then the branch markup
                ' setting.
                If .RecordCount > 0 Then

                    '' Carregar Indice Lucro Estimado
                    If Not IsDBNull(.Fields("NR_LUCRO_ESTIMADO").Value) AndAlso CDbl(.Fields("NR_LUCRO_ESTIMADO").Value) > 0 Then
                        ''Carrega Pr_Lucro_Estimado
                        Pr_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO").Value
                        Dim Pr_Mim As String = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value & ""
                        '' Carrega Indice Lucro Estimado Subgrupo.
                    ElseIf Not IsDBNull(.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value) AndAlso CDbl(.Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value) > 0 Then
                        ''Carrega Pr_Lucro_Estimado
                        Pr_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value
                        Dim Pr_Mim As String = .Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value & ""
                    Else
                        '' Carrega Estimado da Configuração Markup.
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                        Application.DoEvents()
                        ' Neither the material nor the subgroup has a positive profit value, so
                        ' the branch default is used.
                        Pr_Lucro_Estimado = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_LUCRO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                        Application.DoEvents()
                        Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_LUCRO_MINIMO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")

                    End If

                Else
                    '' Carrega Estimado da Configuração Markup.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Estimado Markup."
                    Application.DoEvents()
                    ' The material row was not found, so the branch default applies here too.
                    Pr_Lucro_Estimado = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_LUCRO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                    Application.DoEvents()
                    Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_LUCRO_MINIMO_ESTIMADO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")
                End If

                Call .Close() : Rs_Materiais = Nothing
            End With

            '' Calcular Embutido Formula
            Dim Rs_Calcula_Markup As ADODB.Recordset
            ' This recordset supplies the values for the "@" tokens and is used only in that
            ' branch.
            Rs_Calcula_Markup = New ADODB.RecordsetClass
            '' Montar Conexão
            With Rs_Calcula_Markup
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' A non-blank markup rule switches to the "@" token style. A blank one uses the
            ' plain-name tokens in the Else branch.
            If Not Trim(Ds_Regra_Markup) = "" Then
                ' Commas become dots after all values are inserted, so this covers the rule text,
                ' the cost inserted here and the values inserted below. With a pt-BR cost such
                ' as "12,5", the formula gets "12.5".
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_CUSTO_MEDIO", Vl_Custo)

                frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup."
                Application.DoEvents()

                With Rs_Calcula_Markup
                    If .State <> 0 Then .Close()

                    ' The markup view holds one row per entry and item, with every value a token
                    ' can refer to.
                    Sql = String.Format("SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = {0}) AND (CD_ITEM = {1})", Cd_Entrada, Cd_Item)
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Calcula_Markup, Sql) : Sql = String.Empty

                    ' If the view has no row, only @VL_CUSTO_MEDIO has been replaced. The other
                    ' "@" tokens stay in the text, though commas are still turned into dots below.
                    If .RecordCount > 0 Then

                        '' Definindo Variaveis
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_TOTAL", .Fields("VL_TOTAL").Value)
                        ' @VL_ICMS_SUBST is replaced before @VL_ICMS. In the other order,
                        ' "@VL_ICMS_SUBST" would become the ICMS value followed by "_SUBST".
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_ICMS_SUBST", .Fields("VL_ICMS_SUBST").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_ICMS", .Fields("VL_ICMS").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_ST_GUIA", .Fields("VL_ST_GUIA").Value)
                        ' @VL_FRETEAP is replaced before @VL_FRETE for the same prefix reason.
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_FRETEAP", .Fields("VL_FRETEAP").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_IPI", .Fields("VL_IPI").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_FRETE", .Fields("VL_FRETE").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_SEGURO", .Fields("VL_SEGURO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_OUTRAS", .Fields("VL_OUTRAS").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_DESCONTO_RATEADO", .Fields("VL_DESCONTO_RATEADO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_DESCONTO_ITEM", .Fields("VL_DESCONTO_ITEM").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_DESPESAS_ACESSORIAS", .Fields("VL_DESPESAS_ACESSORIAS").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_CUSTO_OPERACAO", .Fields("VL_CUSTO_OPERACAO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_UNITARIO", .Fields("VL_UNITARIO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_VENDA", .Fields("VL_VENDA").Value)
                        ' @VL_CUSTO_FINAL_MEDIO must come before @VL_CUSTO_FINAL.
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_CUSTO_FINAL_MEDIO", .Fields("VL_CUSTO_FINAL_MEDIO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@VL_CUSTO_FINAL", .Fields("VL_CUSTO_FINAL").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_ICMS_DENTRO_UF", .Fields("AL_ICMS_DENTRO_UF").Value)
                        ' @PR_DESPESAS_FIXAS_ST is replaced before its prefix @PR_DESPESAS_FIXAS.
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@PR_DESPESAS_FIXAS_ST", .Fields("PR_DESPESAS_FIXAS_ST").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@PR_DESPESAS_FIXAS", .Fields("PR_DESPESAS_FIXAS").Value)
                        ' The _MATERIAL and _SUBGRUPO variants are replaced before the bare
                        ' @NR_LUCRO_ESTIMADO, which is a prefix of both. The minimum-profit tokens
                        ' below follow the same order.
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_ESTIMADO_MATERIAL", .Fields("NR_LUCRO_ESTIMADO_MATERIAL").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_ESTIMADO_SUBGRUPO", .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_ESTIMADO", .Fields("NR_LUCRO_ESTIMADO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_MINIMO_ESTIMADO_MATERIAL", .Fields("NR_LUCRO_MINIMO_ESTIMADO_MATERIAL").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO", .Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_LUCRO_MINIMO_ESTIMADO", .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value)
                        ' The DACON entry and exit rates are replaced before the bare @AL_PIS and
                        ' @AL_COFINS tokens, which are their prefixes.
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_PIS_DACON_ENTRADA", .Fields("AL_PIS_DACON_ENTRADA").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_COFINS_DACON_ENTRADA", .Fields("AL_COFINS_DACON_ENTRADA").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_PIS_DACON_SAIDA", .Fields("AL_PIS_DACON_SAIDA").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_COFINS_DACON_SAIDA", .Fields("AL_COFINS_DACON_SAIDA").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_PIS", .Fields("AL_PIS").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_COFINS", .Fields("AL_COFINS").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@PR_CUSTO_ALOCADO_MARKUP", .Fields("PR_CUSTO_ALOCADO_MARKUP").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@PR_DESPESA_ALOCADA_MARKUP", .Fields("PR_DESPESA_ALOCADA_MARKUP").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_II_MATERIAL", .Fields("AL_II_MATERIAL").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_MARGEM_ST_MATERIAL", .Fields("NR_MARGEM_ST_MATERIAL").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@AL_IPI", .Fields("AL_IPI").Value)
                        Ds_Regra_Valor = Replace(Ds_Regra_Valor, "@NR_PERCENTUAL_RED_ICMS", .Fields("NR_PERCENTUAL_RED_ICMS").Value)
                    End If
                    ' The view recordset is closed inside the branch, since only this branch opens
                    ' it.
                    Call .Close() : Rs_Calcula_Markup = Nothing
                End With

                Ds_Regra_Valor = Replace(Ds_Regra_Valor, ",", ".")

            Else
                ' The plain-name branch gets no comma-to-dot pass. Values formatted in pt-BR keep
                ' their decimal comma in the result, for example "12,5".
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Vlr_Custo", Vl_Custo)
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Pr_Icms_Venda", Pr_Icms_Venda)
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Pr_Pis_Venda", Pr_Pis_Venda)
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Pr_Cofins_Venda", Pr_Cofins_Venda)
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Pr_Despesas_Fixas", Pr_Despesas_Fixas)
                Ds_Regra_Valor = Replace(Ds_Regra_Valor, "Pr_Lucro_Estimado", Pr_Lucro_Estimado)
            End If

            ' The return value is the substituted text. Tokens without a matching value stay as
            ' they are.
            Busca_Valor_Formula = Ds_Regra_Valor

        Catch ex As Exception

            ' The error is reported with this method's name and the form name so the message shows
            ' where it happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' The Boolean comparison is converted to the String return type. An empty formula
            ' returns "True", and any non-empty, possibly half-substituted formula returns
            ' "False".
            Busca_Valor_Formula = (Ds_Regra_Valor = "")

        End Try

    End Function
#End Region


End Class
