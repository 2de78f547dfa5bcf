' Builds the contents of the panel tabs. For each box chosen in a tab's settings object, it stacks
' a GroupBox holding a read-only grid on the left and, when data came back, a chart. The routines
' pass work through shared fields rather than arguments: groupBox, dataGridView and panel hold the
' controls being assembled, and the loaders fill Linha_Grid, Eixo_X and Eixo_Y for Popular_Colunas
' and the chart routines to read. Each box therefore needs its steps in this order: create and add
' the box, create and add the grid, add the columns, load the data, fill the grid, then add the
' chart. The finance totals are sums over the title tables under the Filtro fields.
Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a new box for one group of the panel, stacked under the previous one (see
    ''' Definir_Localizacao). Posicao_X is its left edge.
    ''' </summary>
    Private Sub Criar_Group_Box(ByRef Ds_Descricao As String, ByVal Altura As Integer, ByVal Posicao_X As Integer)
        ' Localizacao is updated before the new box reads it as its top edge; each tab builder
        ' sets it to 0 first.
        Definir_Localizacao()

        groupBox = New System.Windows.Forms.GroupBox()
        groupBox.Name = DS_GROUP_BOX & Ds_Descricao
        groupBox.Text = Ds_Descricao
        groupBox.Location = New Point(Posicao_X, Localizacao)
        ' The width is fixed at 1250; callers pass a height of 360 for boxes with a chart area and
        ' 150 for the finance term boxes.
        groupBox.Size = New Size(1250, Altura)
    End Sub

    ''' <summary>
    ''' Puts the current box on the panel of the tab Ds_Aba (the panel made by Criar_Panel).
    ''' </summary>
    Private Sub Adicionar_Group_Box_No_Panel(ByRef Ds_Aba As String)
        panel.Controls.Add(groupBox)
    End Sub

    ''' <summary>
    ''' Starts a new grid for the current box, on its left half (the chart takes the right half).
    ''' </summary>
    Private Sub Criar_Grid(ByRef Ds_Descricao As String, ByVal Altura As Integer)
        dataGridView = New System.Windows.Forms.DataGridView()
        dataGridView.Name = DS_DATA_GRID_VIEW & Ds_Descricao
        ' The grid sits 20 pixels down, below the box caption, and is 26 pixels shorter than its
        ' box: 334 in a 360 box and 124 in a 150 box. Its 605 width leaves the right side for the
        ' chart.
        dataGridView.Location = New Point(5, 20)
        dataGridView.Size = New Size(605, Altura)
        dataGridView.AllowUserToAddRows = False
        dataGridView.AllowUserToDeleteRows = False
        dataGridView.ReadOnly = True
        dataGridView.RowHeadersVisible = False
        dataGridView.BackgroundColor = SystemColors.Control
        dataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    Private Sub Adicionar_Grid_Ao_GroupBox()
        groupBox.Controls.Add(dataGridView)
    End Sub

    ''' <summary>
    ''' Builds the boxes of the billing tab chosen in painelFaturamento, each with its grid and, when
    ''' rows were loaded, its chart. The period box is a chart only.
    ''' </summary>
    Private Sub Criar_Groups_Box_Faturamento(ByRef Ds_Aba As String)
        Dim _Faturamento As Painel_Faturamento

        ' The first box of this tab starts at the top of its panel.
        Localizacao = 0
        _Faturamento = painelFaturamento

        With _Faturamento
            ' The last argument is the column count given to Adicionar_Colunas; products and
            ' cities take 5, and the other billing boxes take 4.
            If .X_Clientes Then Criar_Box_Faturamento(Ds_Aba, DS_GB_CLIENTE, 4)
            If .X_Produtos Then Criar_Box_Faturamento(Ds_Aba, DS_GB_PRODUTO, 5)
            If .X_Prazo_AVista Then Criar_Box_Faturamento(Ds_Aba, DS_GB_PRAZOAVISTA, 4)
            If .X_Forma_Pgto Then Criar_Box_Faturamento(Ds_Aba, DS_GB_FORMAPGTO, 4)
            If .X_Estados Then Criar_Box_Faturamento(Ds_Aba, DS_GB_ESTADO, 4)
            If .X_Cidades Then Criar_Box_Faturamento(Ds_Aba, DS_GB_CIDADES, 5)
            If .X_Vendedores Then Criar_Box_Faturamento(Ds_Aba, DS_GB_VENDEDORES, 4)

            ' The period data is loaded before any box exists, and an empty Eixo_X adds no box at
            ' all; this box has no grid.
            If .X_Periodos Then
                Carregar_Dados_Faturamento_Temporaria(DS_GB_PERIODO)
                If Eixo_X.Count > 0 Then
                    Criar_Group_Box(DS_GB_PERIODO, 360, 0)
                    Adicionar_Group_Box_No_Panel(Ds_Aba)
                    Criar_Area_Grafico(Ds_Aba & DS_GB_PERIODO)
                    Definir_Propriedades_Graficas(DS_GB_PERIODO)
                    Adicionar_Graficos_Ao_GroupBox()
                End If
            End If
        End With

        ' The rows of the last box are emptied once the tab is built; the guard covers a tab where
        ' no loader assigned the list.
        If Linha_Grid IsNot Nothing Then Linha_Grid.Clear()
    End Sub

    ''' <summary>
    ''' The box is placed on the panel before its grid exists. The loader must run before
    ''' Popular_Colunas, which reads the Linha_Grid that the loader fills.
    ''' </summary>
    Private Sub Criar_Box_Faturamento(ByRef Ds_Aba As String, ByVal Ds_Box As String, ByVal Nr_Colunas As Integer)
        Criar_Group_Box(Ds_Box, 360, 0)
        Adicionar_Group_Box_No_Panel(Ds_Aba)
        Criar_Grid(Ds_Aba & Ds_Box, 334)
        Adicionar_Grid_Ao_GroupBox()
        Adicionar_Colunas(Nr_Colunas, Ds_Box)
        Carregar_Dados_Faturamento_Temporaria(Ds_Box)
        Popular_Colunas(Linha_Grid)

        ' Here the chart depends on grid rows, while the period and finance boxes test Eixo_X.
        If Linha_Grid.Count > 0 Then
            Criar_Area_Grafico(Ds_Aba & Ds_Box)
            Definir_Propriedades_Graficas(Ds_Box)
            Adicionar_Graficos_Ao_GroupBox()
        End If
    End Sub

    ''' <summary>
    ''' Builds the boxes of the purchases tab chosen in painelCompras. The period box is a chart
    ''' only.
    ''' </summary>
    Private Sub Criar_Groups_Box_Compras(ByRef Ds_Aba As String)
        Dim _Compras As Painel_Compras

        Localizacao = 0
        _Compras = painelCompras

        With _Compras
            ' Both purchase boxes have three columns.
            If .X_Fornecedor_Mais_Compras Then Criar_Box_Compras(Ds_Aba, DS_GB_FORNECEDOR_MAIS_COMPRAS, 3)
            If .X_Produtos_Mais_Compras Then Criar_Box_Compras(Ds_Aba, DS_GB_PRODUTOS_MAIS_COMPRAS, 3)

            If .X_Compras_Periodo Then
                Carregar_Dados_Compras_Temporario(DS_GB_COMPRAS_PERIODO)
                If Eixo_X.Count > 0 Then
                    Criar_Group_Box(DS_GB_COMPRAS_PERIODO, 360, 0)
                    Adicionar_Group_Box_No_Panel(Ds_Aba)
                    Criar_Area_Grafico(Ds_Aba & DS_GB_COMPRAS_PERIODO)
                    Definir_Propriedades_Graficas(DS_GB_COMPRAS_PERIODO)
                    Adicionar_Graficos_Ao_GroupBox()
                End If
            End If
        End With

        If Linha_Grid IsNot Nothing Then Linha_Grid.Clear()
    End Sub

    Private Sub Criar_Box_Compras(ByRef Ds_Aba As String, ByVal Ds_Box As String, ByVal Nr_Colunas As Integer)
        Criar_Group_Box(Ds_Box, 360, 0)
        Adicionar_Group_Box_No_Panel(Ds_Aba)
        Criar_Grid(Ds_Aba & Ds_Box, 334)
        Adicionar_Grid_Ao_GroupBox()
        Adicionar_Colunas(Nr_Colunas, Ds_Box)
        Carregar_Dados_Compras_Temporario(Ds_Box)
        Popular_Colunas(Linha_Grid)

        If Linha_Grid.Count > 0 Then
            Criar_Area_Grafico(Ds_Aba & Ds_Box)
            Definir_Propriedades_Graficas(Ds_Box)
            Adicionar_Graficos_Ao_GroupBox()
        End If
    End Sub

    ''' <summary>
    ''' Builds the boxes of the finance tab chosen in painelFinanceiro: receivables and payables
    ''' (issued, open not yet due, open overdue) and the average terms, from the filters of
    ''' Monta_Filtro_Financeiro.
    ''' </summary>
    Private Sub Criar_Groups_Box_Financeiro(ByRef Ds_Aba As String)
        Dim _Financeiro As Painel_Financeiro

        Localizacao = 0
        _Financeiro = painelFinanceiro

        With _Financeiro
            If .X_ContasAReceber Then Criar_Box_Financeiro(Ds_Aba, DS_GB_CONTASARECEBER, True)
            If .X_ContasAPagar Then Criar_Box_Financeiro(Ds_Aba, DS_GB_CONTASAPAGAR, True)
            If .X_PrazoMedioRecebimento Then Criar_Box_Financeiro(Ds_Aba, DS_GB_PRAZOMEDIORECEBIMENTO, False)
            If .X_PrazoMedioPagamento Then Criar_Box_Financeiro(Ds_Aba, DS_GB_PRAZOMEDIOPAGAMENTO, False)
        End With

        If Linha_Grid IsNot Nothing Then Linha_Grid.Clear()
    End Sub

    Private Sub Criar_Box_Financeiro(ByRef Ds_Aba As String, ByVal Ds_Box As String, ByVal X_Grafico As Boolean)
        ' X_Grafico chooses either the tall 360/334 layout with room for a chart, or the short
        ' 150/124 layout with the grid only.
        Criar_Group_Box(Ds_Box, If(X_Grafico, 360, 150), 0)
        Adicionar_Group_Box_No_Panel(Ds_Aba)
        Criar_Grid(Ds_Aba & Ds_Box, If(X_Grafico, 334, 124))
        Adicionar_Grid_Ao_GroupBox()
        ' There are two columns: the description and the formatted value written by
        ' Carregar_Dados_Financeiro.
        Adicionar_Colunas(2, Ds_Box)
        Carregar_Dados_Financeiro(Ds_Box)
        Popular_Colunas(Linha_Grid)

        ' Eixo_X holds only positive totals marked for the chart, so a box whose totals are all
        ' zero shows its grid without a chart.
        If X_Grafico AndAlso Eixo_X.Count > 0 Then
            Criar_Area_Grafico(Ds_Aba & Ds_Box)
            Definir_Propriedades_Graficas(Ds_Box)
            Adicionar_Graficos_Ao_GroupBox()
        End If
    End Sub

    ''' <summary>
    ''' Totals of the finance boxes. The average term is weighted by value: the sum of days times
    ''' value over the sum of values (issue to due date for the titles issued in the period).
    ''' </summary>
    Private Sub Carregar_Dados_Financeiro(ByRef Ds_Box As String)

        Atualizar_Menu_Status("Agrupando dados de " & Ds_Box)

        Try
            ' Fresh lists are created on each call, so the rows of one box never appear in
            ' another.
            Linha_Grid = New List(Of String())
            Eixo_X = New List(Of String())
            Eixo_Y = New List(Of Double())

            Const TITULOS_RECEBER As String = "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA"
            Const TITULOS_PAGAR As String = "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA"
            ' This is passed to Sum_Campo_Tabela as the summed expression: the days from issue to
            ' due date of each title times its value.
            Const PRAZO_PONDERADO As String = "DATEDIFF(DAY, DT_EMISSAO, DT_VENCIMENTO) * VL_PARCELA"

            If Ds_Box = DS_GB_CONTASARECEBER Then
                ' The issued total appears in the grid but never in the chart; the open and
                ' received totals are charted when positive.
                Adicionar_Linha_Financeiro("Emitidos no Período", Sum_Campo_Tabela("VL_PARCELA", TITULOS_RECEBER, FiltroReceber), False)
                Adicionar_Linha_Financeiro("Em Aberto a Vencer", Sum_Campo_Tabela("VL_SALDO", TITULOS_RECEBER, FiltroEmAbertoNaoVencido), True)
                Adicionar_Linha_Financeiro("Em Aberto Vencidos", Sum_Campo_Tabela("VL_SALDO", TITULOS_RECEBER, FiltroEmAbertoVencidos), True)
                Adicionar_Linha_Financeiro("Recebidos", Sum_Campo_Tabela("VL_RECEBIDO", TITULOS_RECEBER, FiltroBaixados), True)
            End If

            If Ds_Box = DS_GB_CONTASAPAGAR Then
                ' Payables have no paid row, so their grid has three rows against four for
                ' receivables.
                Adicionar_Linha_Financeiro("Emitidos no Período", Sum_Campo_Tabela("VL_PARCELA", TITULOS_PAGAR, FiltroPagarAPagar), False)
                Adicionar_Linha_Financeiro("Em Aberto a Vencer", Sum_Campo_Tabela("VL_SALDO", TITULOS_PAGAR, FiltroPagarEmAbertoNaoVencidos), True)
                Adicionar_Linha_Financeiro("Em Aberto Vencidos", Sum_Campo_Tabela("VL_SALDO", TITULOS_PAGAR, FiltroPagarEmAbertoVencidos), True)
            End If

            If Ds_Box = DS_GB_PRAZOMEDIORECEBIMENTO Or Ds_Box = DS_GB_PRAZOMEDIOPAGAMENTO Then
                Dim Tabela As String = If(Ds_Box = DS_GB_PRAZOMEDIORECEBIMENTO, TITULOS_RECEBER, TITULOS_PAGAR)
                ' Both sums use the same table's filter for titles issued in the period.
                Dim Filtro_Prazo As String = If(Ds_Box = DS_GB_PRAZOMEDIORECEBIMENTO, FiltroReceber, FiltroPagarAPagar)
                Dim Total_Valor As Double = Sum_Campo_Tabela("VL_PARCELA", Tabela, Filtro_Prazo)
                Dim Total_Dias_Valor As Double = Sum_Campo_Tabela(PRAZO_PONDERADO, Tabela, Filtro_Prazo)

                Linha_Grid.Add({"Valor dos Títulos Emitidos no Período", "R$ " & Format(Total_Valor, "standard")})
                ' For titles of 1000 at 30 days and 3000 at 60 days, Total_Valor is 4000 and
                ' Total_Dias_Valor is 210000, so the term is 52.5 days. With no value issued, the
                ' literal zero is shown instead of dividing by zero.
                Linha_Grid.Add({"Prazo Médio - Dias", If(Total_Valor > 0, Format(Total_Dias_Valor / Total_Valor, "standard"), "0,00")})
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Adicionar_Linha_Financeiro(ByVal Ds_Descricao As String, ByVal Vl_Total As Double, ByVal X_Grafico As Boolean)
        Linha_Grid.Add({Ds_Descricao, "R$ " & Format(Vl_Total, "standard")})
        ' Zero or negative totals are listed in the grid but not charted.
        If X_Grafico AndAlso Vl_Total > 0 Then
            Eixo_X.Add({Ds_Descricao})
            Eixo_Y.Add({Vl_Total})
        End If
    End Sub

End Class
