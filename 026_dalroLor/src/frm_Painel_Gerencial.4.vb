' Builds the inventory data behind a management panel and shows it as grids and charts.
' Gerar_Dados_Estoque writes one stock-and-average-cost row per filtered material into
' TMP_PAINEL_GERENCIAL_ESTOQUE for the current user at the search date. When a product is filtered
' and X_Maior_Valor is set, it also fills that row's period fields and adds one row for the end of
' each earlier month in the range. Criar_Groups_Box_Estoque then lays out group boxes, grids and
' charts on a panel, and the loader methods fill them through the shared Linha_Grid list.
' Carregar_Dados_Estocagem turns the same user's rows into average stock value, cost of goods sold
' and storage days, so the data must be generated first.
Imports System.Data.OleDb
Imports System.Data.Linq.SqlClient
Imports System.Math
Imports System.Data.Linq.Mapping
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports dalroLor.Painel_Estoque

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the filters from the form's text boxes and inserts the snapshot rows with one
    ''' set-based statement. For a single product it then walks month by month from the initial
    ''' date, issuing per-month lookups and inserts.
    ''' </summary>
    Sub Gerar_Dados_Estoque()

        Try

            ' Dt_Processamento is the month cursor and starts at the initial date. Dt_Pesquisa is
            ' the final date capped at the current moment, so a final date in the future is
            ' replaced by Now().
            Dim Dt_Pesquisa, Dt_Processamento As Date
            Dt_Processamento = CDate(txt_DtInicial.Text)
            If CDate(txt_DtFinal.Text).CompareTo(Now()) <= 0 Then
                Dt_Pesquisa = CDate(txt_DtFinal.Text)
            Else
                Dt_Pesquisa = Now()
            End If

            ' The CLng round trip accepts only numeric text and normalises it, for example "007"
            ' becomes "7". Non-numeric input throws and is reported by the Catch at the end.
            Dim Cd_Empresa As String = CStr(CLng(txt_Empresa.Text))
            Dim Cd_Filial As String = CStr(CLng(txt_Filial.Text))

            ' The same filter text is reused by the monthly inserts below, so every row added
            ' later is restricted to the same company, branch, group, subgroup, product and item
            ' types.
            Dim _Filtro As String = " CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND X_EXIBIR_RELATORIO_INVENTARIO = 1 "
            If txt_Grupo.Text <> "" Then _Filtro = _Filtro & " AND CD_GRUPO = " & CStr(CLng(txt_Grupo.Text))
            If txt_SubGrupo.Text <> "" Then _Filtro = _Filtro & " AND CD_SUBGRUPO = " & CStr(CLng(txt_SubGrupo.Text))
            If txt_Produto.Text <> "" Then _Filtro = _Filtro & " AND CD_MATERIAL = " & CStr(CLng(txt_Produto.Text))
            ' Semicolon-separated codes become an IN list, for example "1;3" gives " AND
            ' CD_TIPO_ITEM IN (1,3) ". An empty entry such as a trailing ";" makes CLng fail and
            ' aborts the method.
            If txt_TipoItem.Text <> "" Then _Filtro = _Filtro & String.Format(" AND CD_TIPO_ITEM IN ({0}) ", String.Join(",", txt_TipoItem.Text.Split(";"c).Select(Function(item) CStr(CLng(item)))))

            Dim mensagem As String = "Gerado dados estoque. Período: " & Dt_Pesquisa

            Atualizar_Menu_Status(mensagem)

            ' Each correlated subquery takes the kardex row with the highest CD_CONTADOR posted up
            ' to 23:59:59 of Dt_Pesquisa. ISNULL turns a material with no such row into 0 balance
            ' and 0 cost. DT_POSICAO stores that same end-of-day moment.
            Dim X_Sql As String = "INSERT INTO dbo.TMP_PAINEL_GERENCIAL_ESTOQUE( CD_USUARIO, " & _
                                                                               "CD_MATERIAL, " & _
                                                                               "NR_QUANTIDADE_DISPONIVEL, " & _
                                                                               "VL_CUSTO_MEDIO, " & _
                                                                               "DT_POSICAO) " & _
                                  "Select " & Codigo_Usuario & ", " & _
                                  "CD_MATERIAL, " & _
                                  "ISNULL((Select TOP 1 NR_SALDO              " & _
                                          "FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE   " & _
                                          "WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) And (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) And (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) And (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd 23:59:59.000") & "', 102)) AND (CD_CONTADOR > 0) " & _
                                          "ORDER BY CD_CONTADOR DESC),0), " & _
                                  "ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO        " & _
                                          "FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO     " & _
                                          "WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd 23:59:59.000") & "', 102)) AND (CD_CONTADOR > 0) " & _
                                          "ORDER BY CD_CONTADOR DESC),0), " & _
                                  "CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd 23:59:59.000") & "', 102) " & _
                          "FROM DBO.SEL_MATERIAIS_ESTOQUE " & _
                          "WHERE (" & _Filtro & ")"

            CnBanco.Execute(X_Sql)

            ' The monthly detail runs only for a single product, which matches the condition
            ' Criar_Groups_Box_Estoque uses before showing the storage-period box.
            If txt_Produto.Text <> "" And X_Maior_Valor = True Then
                'Atualizando os quantitativos, custos, e demais medias mensais de acordo com o periodo informados.
                mensagem = "Gerando dados mensais."
                Atualizar_Menu_Status(mensagem)


                Dim rs As New ADODB.Recordset
                Dim sSQL As String = String.Empty

                rs.ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount is known before the loop and
                ' the rows can be edited and saved with Update.
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Try
                With rs
                    If .State = 1 Then .Close()

                    ' Reads back every row stored for this user, with the stock value computed as
                    ' quantity times average cost, ordered by material.
                    sSQL = "SELECT (NR_QUANTIDADE_DISPONIVEL * VL_CUSTO_MEDIO) AS VL_CALCULO_CUSTO_TOTAL, " & _
                           "* " & _
                           "FROM dbo.TMP_PAINEL_GERENCIAL_ESTOQUE " & _
                           "WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                           "ORDER BY CD_MATERIAL"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, rs, sSQL)

                    sSQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Despite its name, qt_mensal__Saida holds the invoice view's sum of
                        ' quantity times average cost. VL_USO_MENSAL first holds the PDV view's
                        ' sum and then the combined total.
                        Dim qt_mensal__Saida, VL_USO_MENSAL As Double
                        Dim Sc As Integer = 1
                        ' These are declared as String because the kardex lookups return text.
                        ' They are converted with CDbl only when the insert is built.
                        Dim custo_total, quantidade_total As String
                        custo_total = 0
                        quantidade_total = 0
                        Dim Total_Registros As Integer = .RecordCount

                        While Not .EOF

                            ' The window runs from the first day of Dt_Pesquisa's month to
                            ' Dt_Pesquisa itself, for example 15/03/2024 gives 2024-03-01 to
                            ' 2024-03-15. The first-day date is built as day/month/year text, so
                            ' it relies on a day-first culture to parse.
                            qt_mensal__Saida = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "SRE_REL_FATURAMENTO", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate("01/" & Dt_Pesquisa.Month & "/" & Dt_Pesquisa.Year), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd") & "', 102)) AND (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)", "ISNULL(SUM(ROUND(NR_QUANTIDADE, 2) * ROUND(VL_CUSTO_MEDIO, 2)), 0)", "")
                            VL_USO_MENSAL = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "SRE_REL_FATURAMENTO_PDV", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate("01/" & Dt_Pesquisa.Month & "/" & Dt_Pesquisa.Year), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(Dt_Pesquisa, "yyyy-MM-dd") & "', 102)) AND (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)", "ISNULL(SUM(ROUND(NR_QUANTIDADE, 2) * ROUND(VL_CUSTO_MEDIO, 2)), 0)", "")

                            VL_USO_MENSAL = qt_mensal__Saida + VL_USO_MENSAL


                            'Atualizando o quantitativo custo total

                            .Fields("VL_TOTAL_CUSTO").Value = Replace(.Fields("VL_CALCULO_CUSTO_TOTAL").Value, ",", ".")
                            'Atual inserindo as medias mensais
                            .Fields("NR_QUANTIDADE_VENDA_PERIODO").Value = Replace(VL_USO_MENSAL, ",", ".")
                            ' Both period fields receive the same combined value. The comma-to-dot
                            ' Replace turns the culture-formatted number into a dot-decimal string
                            ' before it is assigned.
                            .Fields("VL_CUSTO_PERIODO").Value = Replace(VL_USO_MENSAL, ",", ".")
                            ' Saves the computed fields to the current row before any monthly rows
                            ' for this material are inserted.
                            .Update()
                            ' Example with initial date 10/01/2024 and Dt_Pesquisa 15/03/2024: the
                            ' loop runs for 10/01, 10/02 and 10/03, and Data_Final becomes 31/01,
                            ' 29/02 and 31/03.
                            While Dt_Processamento < Dt_Pesquisa

                                Dim Data_Final As Date = Dt_Processamento.AddMonths(1) 'Adicionado mais um mes na data atual
                                ' The first day of that following month minus one day gives the
                                ' last day of the start month. Example: 2024-01-31 gives
                                ' 2024-02-29, then 2024-02-01, minus 1 day is 2024-01-31.
                                Data_Final = New Date(Data_Final.Year, Data_Final.Month, 1).AddDays(-1)

                                'Alterando o status do status bar
                                mensagem = "Gerando dados mensais. Produto:  " & .Fields("CD_MATERIAL").Value & " - " & Sc & "/" & Total_Registros

                                Atualizar_Menu_Status(mensagem)

                                ' The month containing Dt_Pesquisa fails this test and is skipped,
                                ' because the row updated above already covers it. In the example,
                                ' only 31/01 and 29/02 get rows.
                                If Data_Final < Dt_Pesquisa Then 'Condicao para validar se a data utilizada não é maior que a data de conclusão da busca  

                                    ' Here the window is the whole month ending at Data_Final,
                                    ' from its first day to its last.
                                    qt_mensal__Saida = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "SRE_REL_FATURAMENTO", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate("01/" & Data_Final.Month & "/" & Data_Final.Year), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(Data_Final, "yyyy-MM-dd") & "', 102)) AND (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)", "ISNULL(SUM(ROUND(NR_QUANTIDADE, 2) * ROUND(VL_CUSTO_MEDIO, 2)), 0)", "")
                                    VL_USO_MENSAL = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "SRE_REL_FATURAMENTO_PDV", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & Cd_Filial & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate("01/" & Data_Final.Month & "/" & Data_Final.Year), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(Data_Final, "yyyy-MM-dd") & "', 102)) AND (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)", "ISNULL(SUM(ROUND(NR_QUANTIDADE, 2) * ROUND(VL_CUSTO_MEDIO, 2)), 0)", "")

                                    VL_USO_MENSAL = qt_mensal__Saida + VL_USO_MENSAL

                                    'Obtendo o saldo e o valor médio do custo médio (Conforme data final)
                                    custo_total = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_MEDIO", "TBL_MATERIAIS_KARDEX_CUSTO", "(CD_EMPRESA = " & Cd_Empresa & ") AND (CD_FILIAL = " & Cd_Filial & ") AND (CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & ") AND (DT_LANCAMENTO <= Convert(DateTime, '" & Format(Data_Final, "yyyy-MM-dd") & "', 102)) AND (CD_CONTADOR > 0)", "TOP 1 ISNULL(VL_CUSTO_MEDIO, 0)", "ORDER BY CD_CONTADOR DESC")
                                    ' An empty result means no kardex entry up to that date, so it
                                    ' becomes "0". This keeps the CDbl calls in the insert from
                                    ' failing.
                                    If custo_total = "" Then custo_total = "0"
                                    quantidade_total = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_SALDO", "TBL_MATERIAIS_KARDEX_ESTOQUE", "(CD_EMPRESA = " & Cd_Empresa & ") AND (CD_FILIAL = " & Cd_Filial & ") AND (CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & ") AND (DT_LANCAMENTO <= Convert(DateTime, '" & Format(Data_Final, "yyyy-MM-dd") & "', 102)) AND (CD_CONTADOR > 0)", "TOP 1 ISNULL(NR_SALDO, 0)", "ORDER BY CD_CONTADOR DESC")
                                    If quantidade_total = "" Then quantidade_total = "0"

                                    ' The values are literals computed in this loop. Selecting
                                    ' them from SEL_MATERIAIS_ESTOQUE under the shared filter plus
                                    ' this material inserts one row per matching view row.
                                    ' VL_TOTAL_CUSTO is balance times cost, for example 10 × 2.5
                                    ' gives 25. DT_POSICAO is midnight of the month end, unlike
                                    ' the snapshot's 23:59:59.
                                    Dim ComandoSql = "INSERT INTO dbo.TMP_PAINEL_GERENCIAL_ESTOQUE( CD_USUARIO, " _
                                                                                                                 & "CD_MATERIAL, " _
                                                                                                                 & "NR_QUANTIDADE_DISPONIVEL, " _
                                                                                                                 & "VL_CUSTO_MEDIO, " _
                                                                                                                 & "DT_POSICAO, " _
                                                                                                                 & "NR_QUANTIDADE_VENDA_PERIODO, " _
                                                                                                                 & "VL_CUSTO_PERIODO, " _
                                                                                                                 & "VL_TOTAL_CUSTO) " _
                                                                 & "Select " & Codigo_Usuario & ", " _
                                                                   & "CD_MATERIAL, " _
                                                                   & Replace(CDbl(quantidade_total), ",", ".") & "," _
                                                                   & Replace(CDbl(custo_total), ",", ".") & "," _
                                                                   & "CONVERT(DATETIME, '" & Format(Data_Final, "yyyy-MM-dd") & "', 102), " _
                                                                   & Replace(VL_USO_MENSAL, ",", ".") & "," _
                                                                   & Replace(VL_USO_MENSAL, ",", ".") & ", " _
                                                                   & Replace(CDbl(quantidade_total) * CDbl(custo_total), ",", ".") _
                                                                & "FROM DBO.SEL_MATERIAIS_ESTOQUE " _
                                                                & "WHERE (" & _Filtro & _
                                                                    " And CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & ")"


                                    ' These new rows are not added to the open recordset, which
                                    ' was read before the loop, so the outer loop never visits
                                    ' them.
                                    CnBanco.Execute(ComandoSql)
                                End If

                                ' AddMonths keeps the day of the month where it can and clamps it
                                ' otherwise, so 31/01 moves to 29/02 and then to 29/03. Data_Final
                                ' is still recomputed as the true month end.
                                Dt_Processamento = Dt_Processamento.AddMonths(1)

                            End While

                            ' Resets the cursor so the next material repeats the same months.
                            Dt_Processamento = CDate(txt_DtInicial.Text)

                            Sc += 1
                            .MoveNext()

                        End While

                    End If

                    .Close()

                    rs = Nothing

                End With
                Finally
                    ' Runs even when a lookup or insert throws inside the loop, before the outer
                    ' Catch reports the error.
                    Fechar_Recordset(rs)
                End Try

            End If
        Catch ex As Exception
            ' Errors are reported and not rethrown. Rows already inserted or updated before the
            ' failure stay in the temporary table.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:    " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Inserir_Dados_Estoque_Inventario(ByVal ds_Filtro As String, ByRef dataPesquisa As Date)
        'Projeto: #1829 - Relatório gerencial

    End Sub

    ''' <summary>
    ''' Only builds the page and stores it in the shared tabPage field. Its name is DS_TAB_PAGE
    ''' followed by the tab text.
    ''' </summary>
    Private Sub Criar_Tab(ByRef Ds_Aba As String)

        tabPage = New System.Windows.Forms.TabPage()
        tabPage.Name = DS_TAB_PAGE & Ds_Aba
        tabPage.Text = Ds_Aba

    End Sub

    ''' <summary>
    ''' Replaces the shared panel. It fills its parent, and AutoScroll lets the stacked group boxes
    ''' scroll when they exceed the visible area.
    ''' </summary>
    Private Sub Criar_Panel(ByRef Ds_Aba As String)

        panel = Nothing
        panel = New System.Windows.Forms.Panel()
        panel.Name = DS_PANEL & Ds_Aba
        panel.Dock = DockStyle.Fill
        panel.AutoScroll = True

    End Sub

    Private Sub Adicionar_Panel_A_Tab()

        ' The panel goes to whichever tab is selected at the time, not necessarily the page made
        ' by Criar_Tab.
        tab_Principal.TabPages(tab_Principal.SelectedIndex).Controls.Add(panel)

    End Sub


    ''' <summary>
    ''' Every section follows the same order: create the group box, add it to the panel, create a
    ''' grid named from the tab and box, attach the grid, define the columns, load Linha_Grid and
    ''' populate the grid. A chart is added only when rows were loaded.
    ''' </summary>
    Private Sub Criar_Groups_Box_Estoque(ByRef Ds_Aba As String)
        Dim _Estoque As Painel_Estoque

        ' Localizacao is reset to 0 at the start of each call, before the first group box is
        ' created.
        Localizacao = 0
        _Estoque = painelEstoque

        With _Estoque

            If .X_Maior_Estoque Then

                Criar_Group_Box(DS_GB_MAIOR_QUANTIDADE_ESTOQUE, 360, 0)
                Adicionar_Group_Box_No_Panel(Ds_Aba)
                Criar_Grid(Ds_Aba & DS_GB_MAIOR_QUANTIDADE_ESTOQUE, 274)
                Adicionar_Grid_Ao_GroupBox()
                'carregando as colunas do grid.
                Adicionar_Colunas(3, DS_GB_MAIOR_QUANTIDADE_ESTOQUE)
                Carregar_Dados_Estoque_Temporaria(DS_GB_MAIOR_QUANTIDADE_ESTOQUE)
                Popular_Colunas(Linha_Grid)

                If Linha_Grid.Count > 0 Then
                    Criar_Area_Grafico(Ds_Aba & DS_GB_MAIOR_QUANTIDADE_ESTOQUE)
                    Definir_Propriedades_Graficas(DS_GB_MAIOR_QUANTIDADE_ESTOQUE)
                    Adicionar_Graficos_Ao_GroupBox()
                End If

                Criar_Group_Box(DS_GB_MAIOR_VALOR_ESTOQUE, 360, 0)
                Adicionar_Group_Box_No_Panel(Ds_Aba)
                Criar_Grid(Ds_Aba & DS_GB_MAIOR_VALOR_ESTOQUE, 274)
                Adicionar_Grid_Ao_GroupBox()
                'carregando as colunas do grid.
                Adicionar_Colunas(3, DS_GB_MAIOR_VALOR_ESTOQUE)
                Carregar_Dados_Estoque_Temporaria(DS_GB_MAIOR_VALOR_ESTOQUE)
                Popular_Colunas(Linha_Grid)

                If Linha_Grid.Count > 0 Then
                    Criar_Area_Grafico(Ds_Aba & DS_GB_MAIOR_VALOR_ESTOQUE)
                    Definir_Propriedades_Graficas(DS_GB_MAIOR_VALOR_ESTOQUE)
                    Adicionar_Graficos_Ao_GroupBox()
                End If

            End If

            ' This reads the X_Maior_Valor flag from painelEstoque and also requires a product
            ' filter. That matches the condition under which Gerar_Dados_Estoque filled the period
            ' and total-cost fields.
            If .X_Maior_Valor And txt_Produto.Text <> "" Then

                Criar_Group_Box(DS_GB_PRAZO_MEDIO_ESTOCAGEM, 150, 0)
                Adicionar_Group_Box_No_Panel(Ds_Aba)
                Criar_Grid(Ds_Aba & DS_GB_PRAZO_MEDIO_ESTOCAGEM, 274)
                Adicionar_Grid_Ao_GroupBox()
                'carregando as colunas do grid.
                Adicionar_Colunas(2, DS_GB_PRAZO_MEDIO_ESTOCAGEM)
                Carregar_Dados_Estocagem(DS_GB_PRAZO_MEDIO_ESTOCAGEM)
                Popular_Colunas(Linha_Grid)

            End If

        End With

        ' Empties the shared list so the next loader starts with no leftover rows.
        Linha_Grid.Clear()

    End Sub

    ''' <summary>
    ''' Produces three label/value rows in Linha_Grid for the storage-period grid, using totals over
    ''' all rows stored for the current user.
    ''' </summary>
    Private Sub Carregar_Dados_Estocagem(ByRef Ds_Box As String)

        Atualizar_Menu_Status("Agrupando dados de " & Ds_Box)

        'Pegar a quantidade de meses de um determinado periodo
        Try

            Dim Total_Quantidade, Total_Valor As Double

            Dim Dt_Pesquisa As Date

            If CDate(txt_DtFinal.Text).CompareTo(Now()) <= 0 Then
                Dt_Pesquisa = CDate(txt_DtFinal.Text)
            Else
                Dt_Pesquisa = Now()
            End If

            Dim Qt_Meses, Qt_Dias As Integer

            ' DateDiff "m" counts month boundaries crossed, and the +1 makes the range inclusive.
            ' For 10/01/2024 to 15/03/2024 this gives 3 months and 66 days.
            Qt_Meses = DateDiff("m", txt_DtInicial.Text, Dt_Pesquisa) + 1

            Qt_Dias = DateDiff("d", txt_DtInicial.Text, Dt_Pesquisa) + 1

            Total_Quantidade = 0
            Total_Valor = 0

            Linha_Grid = New List(Of String())

            ' Overwrites the shared Filtro field, which later readers will see.
            Filtro = "CD_USUARIO = " & Codigo_Usuario

            ' Sums stock values across the snapshot row and every month-end row, so dividing by
            ' Qt_Meses gives an average per month.
            Total_Valor = Sum_Campo_Tabela("VL_TOTAL_CUSTO", "SEL_TMP_PAINEL_GERENCIAL_ESTOQUE", Filtro)

            ' Despite its name, Total_Quantidade holds the summed VL_CUSTO_PERIODO values, which
            ' is the cost of goods sold over the period.
            Total_Quantidade = Sum_Campo_Tabela("VL_CUSTO_PERIODO", "SEL_TMP_PAINEL_GERENCIAL_ESTOQUE", Filtro)

            ' Example: a total of 3000 over 3 months gives an average stock value of 1000.
            Dim Dados_Grid As String() = {"Valor Médio dos Estoques do Periodo", "R$ " & Format(Total_Valor / Qt_Meses, "standard")}
            Linha_Grid.Add(Dados_Grid)

            Dados_Grid = {"Custo Médio das Mercadorias Vendidas no Período", "R$ " & Format(Total_Quantidade, "standard")}
            Linha_Grid.Add(Dados_Grid)

            ' Days divided by turnover, where turnover is cost sold over average stock. For
            ' example, 66 / (500 / 1000) gives 132 days. The operands are Double, so zero totals
            ' do not raise an exception.
            Dados_Grid = {"Prazo Médio de Estocagem - Dias", Format(Qt_Dias / (Total_Quantidade / (Total_Valor / Qt_Meses)), "standard")}
            Linha_Grid.Add(Dados_Grid)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
