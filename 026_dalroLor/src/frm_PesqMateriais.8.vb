' Sets up the result grids of the material search form and loads the selected material's stock,
' one row per branch plus a totals row. Alinha_Header aligns each grid's headers, turns off
' AutoGenerateColumns and passes the grid to Procedures.ConfigurarExibicaoColunasGrid. It then
' copies column visibility and width from dgv_Estoque to dgv_Estoque_Totais so the totals line up
' under the branch columns. Get_Estoque reads CD_MATERIAL from the current row of dgv_Pesquisa,
' queries SEL_CONSULTA_ESTOQUE_KARDEX into Ds_Estoque_Filiais and binds it. Only then does it call
' Get_Estoque_Total, which sums the same view with the same filter into Ds_Estoque_Filiais_Total.
' Both query methods report progress on frm_Principal.st_Status and send any exception to
' Trata_Erros.
Imports System.Math
Imports Mivorio.Empresarial.IntegracaoBigData.nMivorioWebServices
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Mivorio.Empresarial.Bibliotecas.Integracao
Imports Mivorio.Empresarial.IntegracaoBigData.nMivorioWebServices.BigDataServices.Models.Produtos
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoBigData.nMivorioWebServices.BigDataServices

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

#Region "   Rotinas diversas"
    ''' <summary>
    ''' Sets header alignment for every result grid on the form, grid by grid. Each grid's section
    ''' turns off AutoGenerateColumns and ends with the configuration call. Text and code columns
    ''' are centred or left-aligned, and quantity, value and percentage columns are right-aligned.
    ''' It must run before the grids are bound, because the AutoGenerateColumns settings it makes
    ''' decide which columns a later binding creates.
    ''' </summary>
    Private Sub Alinha_Header()
        ' Columns("name") gives Nothing when no column has that name, so reading HeaderCell then
        ' throws. The Catch stops the whole routine at that point. Every grid section after the
        ' failing line, and the width copy at the end, is then skipped.
        Try
            '----------------------PRODUTOS----------------------
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ABREVIATURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_TIPO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_TIPO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("_VL_CUSTO_REPOSICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_MINIMO_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ESTOQUE_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_ICMS_DENTRO_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DT_ULTIMA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_ULTIMA_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_ATUALIZACAO_VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("X_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_SITTRIBUTARIA_ECF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_LUCRO_ESTIMADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("_NR_PERCENTUAL_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_INTEGRACAO_PEDIDO_WEB").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
             'ESTOQUE_LIBERADO
             dgv_Pesquisa.Columns("NR_ESTOQUE_LIBERADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
             'Alinha colunas exibidas conforme definido no BD
             dgv_Pesquisa.AutoGenerateColumns = False
             ' The same call follows each grid below, always with Me.Name and True. The grid is
             ' passed after its alignment lines have run.
             Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Pesquisa, True)
             '-----------------------------------------------------------------------------------------------------------------------------------------------
             '----------------------ESTOQUE-------------------------
            dgv_Estoque.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The column names in this section follow the same order as the _TOTAL columns of
            ' dgv_Estoque_Totais further down. The loop at the end of the routine pairs the two
            ' grids by position, not by name.
            dgv_Estoque.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_PEDIDOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_PRE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Estoque.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Estoque, True)
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            '----------------------ESTOQUE TOTAIS -------------------------
            dgv_Estoque_Totais.Columns("CD_FILIAL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' These names are the dgv_Estoque names with a _TOTAL suffix. Keep the designer order
            ' of the two grids identical so the copied widths land on the matching column.
            dgv_Estoque_Totais.Columns("DS_FILIAL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque_Totais.Columns("NR_ESTOQUE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_COMPRA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORCAMENTO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_PEDIDOS_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_SERVICO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_PRE_VENDA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_REQUISICAO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_TRANSFERENCIA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ALMOXARIFADO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ENTREGA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Estoque_Totais.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Estoque_Totais, True)
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            '----------------------TABELA DE PRECO ----------------------------   
            dgv_Tabela_Preco.Columns("CD_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Price table grid: codes and unit are centred, and the unit, minimum, net values and
            ' the commission and discount percentages are right-aligned.
            dgv_Tabela_Preco.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Tabela_Preco.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Tabela_Preco.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("VL_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("PR_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("VL_UNITARIO_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Tabela_Preco.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Tabela_Preco, True)
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            '----------------------SERIE ----------------------------  
            dgv_Series.Columns("CD_FILIAL_SERIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Serial-number grid: only the three code and unit columns get a header alignment
            ' here.
            dgv_Series.Columns("CD_MATERIAL_SERIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Series.Columns("DS_UNIDADE_SERIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Series.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Series, True)
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            '------------------------- LOTE -----------------
            dgv_Lotes.Columns("CD_LOTE_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Lot grid: the manufacture and expiry dates are centred, and the lot prices and stock
            ' are right-aligned.
            dgv_Lotes.Columns("DT_FABRICACAO_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_VENCIMENTO_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("VL_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Lotes.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Lotes, True)
            '--------------------------------------------------
            '------------------------- ALMOXARIFADO -----------
            dgv_Almoxarifado.Columns("NR_ESTOQUE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Almoxarifado.AutoGenerateColumns = False
            ' Only NR_ESTOQUE_ALMOXARIFADO has its header aligned in this grid. All other headers
            ' keep their designer alignment.
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Almoxarifado, True)
            '--------------------------------------------------
            '------------------------- TABELAS PREÇOS / INDICE PAGAMENTO -----------
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_CALCULADO_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("PR_INDICE_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_VlVenda_Indice_Pagamento.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_VlVenda_Indice_Pagamento, True)
            '----------------------------------------------------------------------------------------
            '------------------------- AGREGADOS -----------
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Agregados.Columns("CD_FILIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' dgv_Agregados follows the stock layout, with centred codes, left-aligned
            ' descriptions and unit, and right-aligned costs, prices and quantities. Here
            ' AutoGenerateColumns is set after the alignment lines, which makes no difference to
            ' the headers.
            dgv_Agregados.Columns("DS_FILIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Agregados.Columns("CD_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Agregados.Columns("DS_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Agregados.Columns("DS_UNIDADE_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Agregados.Columns("VL_CUSTO_MEDIO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("VL_MINIMO_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("VL_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_ESTOQUE_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_ESTOQUE_RESERVADO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_QUANTIDADE_PEDIDOS_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_QUANTIDADE_PRE_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.Columns("NR_ESTOQUE_DISPONIVEL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Agregados.AutoGenerateColumns = False
            'AGREGADOS
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Agregados, True)
            '----------------------------------------------------------------------------------------
            '------------------------- GENERICOS -----------
            dgv_Genericos.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Columns of dgv_Genericos are reached by position here. Reordering or inserting
            ' designer columns changes which header gets which alignment, and fewer than 15
            ' columns makes Columns(14) throw.
            dgv_Genericos.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Genericos.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Genericos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Genericos.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Genericos.Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' This one column is looked up by name, so its right alignment follows it wherever it
            ' sits in the grid.
            dgv_Genericos.Columns("NR_QUANTIDADE_PRE_VENDA_SIMILAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            'Alinha colunas exibidas conforme definido no BD
            '-----------------------------------------------------------------------------------------------------------------------------------------------
            dgv_Genericos.AutoGenerateColumns = False
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Genericos, True)
            '----------------------------------------------------------------------------------------
            '------------------------- CODIGOS IDENTIFICACAO -----------
            dgv_Codigos_Identificacao.AutoGenerateColumns = False
            ' AutoGenerateColumns is switched off before the alignments in this section. All five
            ' identification columns are left-aligned.
            dgv_Codigos_Identificacao.Columns("CD_ID_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Codigos_Identificacao.Columns("CD_ITEM_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Codigos_Identificacao.Columns("CD_MATERIAL_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Codigos_Identificacao.Columns("DS_MATERIAL_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Codigos_Identificacao.Columns("CD_IDENTIFICACAO_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' dgv_Codigo_Fornecedor, handled next, gets only the configuration call. None of its
            ' headers are aligned and its AutoGenerateColumns is not changed here.
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Codigos_Identificacao, True)
            '----------------------------------------------------------------------------------------
            '------------------------- CODIGOS FORNECEDOR -----------
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Codigo_Fornecedor, True)
            '----------------------------------------------------------------------------------------

            ShowScrollBar(dgv_Estoque_Totais.Handle, 1, True) 'O grid tem que estar com a propriedade: RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing. Evita que duas linhas sejam exibidas
            ' Copies Visible and Width from dgv_Estoque to the column at the same index of
            ' dgv_Estoque_Totais. This runs after both grids have been configured, so the totals
            ' grid mirrors whatever dgv_Estoque shows. If the totals grid has fewer columns, the
            ' index goes out of range and the Catch below reports it.
            For iINT1 As Integer = 0 To dgv_Estoque.ColumnCount - 1
                dgv_Estoque_Totais.Columns(iINT1).Visible = dgv_Estoque.Columns(iINT1).Visible
                dgv_Estoque_Totais.Columns(iINT1).Width = dgv_Estoque.Columns(iINT1).Width
            Next

        Catch ex As Exception
            ' The report passes the exception message plus the name of the running method,
            ' obtained through reflection, together with the form's Name.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the per-branch stock of the material selected in dgv_Pesquisa into dgv_Estoque and
    ''' then refreshes the totals grid. It reads the material from CurrentRow, so it must run while
    ''' the wanted row is current.
    ''' </summary>
    Private Sub Get_Estoque()
        Try
            ' DoEvents lets the status bar repaint before the query runs. Other queued window
            ' messages are also processed at this point.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            Application.DoEvents()
            Dim _Filtro_Basico As String = ""
            ' With no search results there is no material to query. The routine returns before any
            ' query, and dgv_Estoque and its totals keep their previous data.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If
            ' CLng turns the cell value into a whole number before it is concatenated, so only
            ' digits reach the SQL. A value CLng cannot convert throws and ends in the Catch. For
            ' material 1234 the text becomes "(CD_MATERIAL = 1234) AND (X_ATIVA = 1)".
            _Filtro_Basico = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ") AND (X_ATIVA = 1)"
            ' The branch filter is appended right after the closing parenthesis with no separator.
            ' Its text must therefore start with its own connector, or be empty, for the WHERE
            ' clause to stay valid.
            _Filtro_Basico += Funcoes.ObterFiltroFilial("CD_FILIAL")
            '-----------------------------------------------------------------------------------------------------
            Dim BndS As New BindingSource
            ' A new DataSet is created on each call and the field is reassigned. The new
            ' BindingSource below points at this instance, not at the one from the previous
            ' material.
            Ds_Estoque_Filiais = New DataSet : Ds_Estoque_Filiais.Clear()
            ' The whole filter is wrapped in one pair of parentheses inside WHERE, and the rows
            ' come back ordered by CD_FILIAL.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (" + _Filtro_Basico + ")" + " ORDER BY CD_FILIAL", Ds_Estoque_Filiais, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)
            BndS.DataSource = Ds_Estoque_Filiais
            ' Binds to the first table of the set by its name. This needs Set_Data_Pesquisa to
            ' have added at least one table; otherwise Tables(0) throws.
            BndS.DataMember = Ds_Estoque_Filiais.Tables(0).TableName
            ' dgv_Estoque is bound before Get_Estoque_Total runs below, because that method
            ' decides whether to query at all from this grid's RowCount.
            dgv_Estoque.DataSource = BndS
            ' When the ordering option is 0, the view's sort by NR_INDICE_FILIAL replaces the SQL
            ' ORDER BY CD_FILIAL. With any other value, the SQL order stays.
            If Variaveis.Nr_Padrao_Ordenacao_Estoque_Pesquisa_Materiais = 0 Then 'Se Exibe no Codigo da Filial
                If dgv_Estoque.RowCount > 1 Then
                    ' Sorting is skipped for a single row, since it cannot change anything.
                    ' Example: branches 1, 2 and 3 with NR_INDICE_FILIAL 3, 1 and 2 are shown in
                    ' the order 2, 3, 1.
                    BndS.Sort = "NR_INDICE_FILIAL ASC"
                End If
            End If
            '-----------------------------------------------------------------------------------------------------
            Call Get_Estoque_Total()
            Dim _DS_Filial_FTC As String = String.Empty
            '-----------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills dgv_Estoque_Totais with one row holding the sums over all branches that the per-branch
    ''' query returned. It is called from Get_Estoque after dgv_Estoque has been bound.
    ''' </summary>
    Private Sub Get_Estoque_Total()
        Try
            ' When the per-branch grid is empty nothing is queried, and dgv_Estoque_Totais is
            ' cleared.
            If dgv_Estoque.RowCount <= 0 Then
                dgv_Estoque_Totais.DataSource = Nothing
                Exit Sub
            End If
            '-----------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()
            Dim _Filtro_Basico As String = ""
            ' As in Get_Estoque, this filter has X_ATIVA = 1 and the branch filter, so the totals
            ' cover the same branches as the rows shown in dgv_Estoque.
            _Filtro_Basico = "(CD_MATERIAL = " & CLng(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value) & ") AND (X_ATIVA = 1)"
            _Filtro_Basico += Funcoes.ObterFiltroFilial("CD_FILIAL")
            '-----------------------------------------------------------------------------------------------------
            Dim RsAux As New ADODB.Recordset
            Dim BndS As New BindingSource
            ' A fresh DataSet per call, as in Get_Estoque, so the totals grid never shows sums
            ' left over from an earlier material.
            Ds_Estoque_Filiais_Total = New DataSet : Ds_Estoque_Filiais_Total.Clear()
            ' SUM without GROUP BY always yields exactly one row, and each alias keeps the source
            ' column name. Example: three branches with NR_ESTOQUE 10, 5 and 0 give NR_ESTOQUE 15.
            ' If no branch row matches, the row still comes back with every sum NULL.
            Call Set_Data_Pesquisa("SELECT SUM(NR_QUANTIDADE_ALMOXARIFADO) AS NR_QUANTIDADE_ALMOXARIFADO," +
                                   "SUM(NR_QUANTIDADE_ENTREGA) as NR_QUANTIDADE_ENTREGA, " +
                                   "SUM(NR_ESTOQUE) AS NR_ESTOQUE, " +
                                  "SUM(NR_ESTOQUE_DISPONIVEL) AS NR_ESTOQUE_DISPONIVEL, " +
                                  "SUM(NR_QUANTIDADE_TRANSFERENCIA) AS NR_QUANTIDADE_TRANSFERENCIA, " +
                                  "SUM(NR_QUANTIDADE_PEDIDOS) AS NR_QUANTIDADE_PEDIDOS, " +
                                  "SUM(NR_QUANTIDADE_ORDEM_SERVICO) AS NR_QUANTIDADE_ORDEM_SERVICO, " +
                                  "SUM(NR_QUANTIDADE_PRE_VENDA) AS NR_QUANTIDADE_PRE_VENDA, " +
                                  "SUM(NR_QUANTIDADE_REQUISICAO) AS NR_QUANTIDADE_REQUISICAO, " +
                                  "SUM(NR_QUANTIDADE_ORCAMENTO) AS NR_QUANTIDADE_ORCAMENTO, " +
                                  "SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, " +
                                  "SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, " +
                                  "SUM(NR_QUANTIDADE_ORDEM_COMPRA) AS NR_QUANTIDADE_ORDEM_COMPRA, " +
                                  "SUM(NR_ESTOQUE_RESERVADO) AS NR_ESTOQUE_RESERVADO" +
                                  " FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX" +
                                  " WHERE (" + _Filtro_Basico + ")", Ds_Estoque_Filiais_Total, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)
            BndS.DataSource = Ds_Estoque_Filiais_Total
            ' As in Get_Estoque, this relies on the query having produced at least one table in
            ' the set.
            BndS.DataMember = Ds_Estoque_Filiais_Total.Tables(0).TableName
            ' Alinha_Header has turned AutoGenerateColumns off, so binding adds no columns for the
            ' summed fields. Each sum appears only in a designer column whose DataPropertyName
            ' matches its alias.
            dgv_Estoque_Totais.DataSource = BndS
            '-----------------------------------------------------------------------------------------------------
            Dim _DS_Filial_FTC As String = String.Empty
            ' The status is reset to "Pronto." only on this path. An exception skips this line and
            ' goes to the Catch.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are reported with this method's name, the same way as in the other two
            ' routines.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
