' Sets up the display of the stock query form and prints one of its reports. Alinha_Header sets
' header alignment on the form's grids and turns off automatic column generation, Formata_Campos
' rewrites the warehouse balance label as a formatted number, and Relatorio sets a shared report
' formula and opens a report layout. Formata_Campos and Relatorio show progress through the status
' text on frm_Principal and call Application.DoEvents so it repaints. All three catch every
' exception and pass Trata_Erros the message, the failing method's name from
' MethodInfo.GetCurrentMethod (the reason System.Reflection is imported) and the form's Name.
Imports System.Reflection

Partial Public Class frm_Consulta_Estoque
    Inherits Form

    ''' <summary>
    ''' Every statement below is inside one Try, so if any column name or index doesn't exist on its
    ''' grid, that lookup fails, control jumps to the Catch, and every later line is skipped,
    ''' including the AutoGenerateColumns settings at the end. A new or renamed column therefore has
    ''' to be changed here too, or the grids further down keep their default headers and can
    ''' generate columns on binding.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            ' The same layout is used across the grids: code (CD_), date (DT_) and index columns
            ' are centered, description columns (DS_) are left-aligned, and value (VL_) and
            ' quantity (NR_) columns are right-aligned so the digits line up under their header.
            dgv_Estoque.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DS_MARCA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DT_ULTIMA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("NR_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("VL_CUSTO_MEDIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_CUSTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_MINIMO_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_RESERVADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_PEDIDOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_CUSTO_REPOSICAO_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("VL_CUSTO_MEDIO_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_PRE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_VENDA_ANO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_VENDA_MES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_VENDAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_FATURADO_ANO_PASSADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' These columns are addressed by position, not by name, so the alignment follows the
            ' column order. Moving a column in the designer changes which header gets which
            ' alignment. Positions 0 to 3 repeat the center, left, center, left layout of the
            ' first four columns of dgv_Estoque.
            dgv_Estoque_Totais.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque_Totais.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque_Totais.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque_Totais.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque_Totais.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns(15).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' These named lookups run after the positional ones. If a named column also sits at
            ' positions 0 to 15, the setting made here is the one that stays, for example center
            ' rather than right for NR_INDICE_TOTAL.
            dgv_Estoque_Totais.Columns("NR_INDICE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque_Totais.Columns("VL_CUSTO_MEDIO_ESTOQUE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("VL_CUSTO_REPOSICAO_ESTOQUE_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_SERVICO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_PRE_VENDA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_REQUISICAO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_TRANSFERENCIA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_VENDA_ANO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_VENDA_MES_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' This grid uses the same positional layout as dgv_Estoque_Totais. Only
            ' NR_QUANTIDADE_PRE_VENDA_SIMILAR is looked up by name, so that header stays
            ' right-aligned wherever the column sits.
            dgv_Genericos.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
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
            dgv_Genericos.Columns("NR_QUANTIDADE_PRE_VENDA_SIMILAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' These column names carry the _AGREGADO suffix, which gives them names separate from
            ' the main stock grid's columns. They follow the same code, description and value
            ' layout.
            dgv_Agregados.Columns("CD_FILIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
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

            ' Only positions 0, 2 and 4 are set. The other headers of this grid keep whatever
            ' alignment they already had.
            dgv_Series.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Series.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Series.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Batch code and both dates are centered. Prices and the batch quantity columns are
            ' right-aligned.
            dgv_Lotes.Columns("CD_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_FABRICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("VL_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_REQUISICAO_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_PEDIDOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_ORCAMENTOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_TOTAL_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Each of these two grids has only its material code header centered here. Their other
            ' columns keep their current header alignment.
            dgv_Localizacao_Estoque_Filial.Columns("CD_MATERIAL_LOCALIZACAO_ESTOQUE_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Codigos_Identificacao.Columns("CD_MATERIAL_CODIGO_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Almoxarifado.Columns("CD_FILIAL_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Almoxarifado.Columns("NR_ESTOQUE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Tabela_Preco.Columns("CD_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Tabela_Preco.Columns("DS_UNIDADE_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Tabela_Preco.Columns("CD_ITEM_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Tabela_Preco.Columns("VL_UNITARIO_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("VL_MINIMO_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Tabela_Preco.Columns("PR_COMISSAO_TABELA_PRECO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' This price header is centered, not right-aligned like the other VL_ headers in this
            ' method.
            dgv_Pesquisa_Foto.Columns("VL_VENDA_FOTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_CALCULADO_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("PR_INDICE_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_VlVenda_Indice_Pagamento.Columns("VL_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding a DataSource later only fills columns already
            ' defined on the grid. Fields with no matching column are not added. The setting only
            ' matters for bindings made after it runs, so this method has to run before the grids
            ' get their data. dgv_Caracteristicas and dgvDetalhamentoMovimentacaoSeries are
            ' switched here even though no header of theirs is aligned above.
            dgv_VlVenda_Indice_Pagamento.AutoGenerateColumns = False
            dgv_Tabela_Preco.AutoGenerateColumns = False
            dgv_Lotes.AutoGenerateColumns = False
            dgv_Estoque.AutoGenerateColumns = False
            dgv_Estoque_Totais.AutoGenerateColumns = False
            dgv_Genericos.AutoGenerateColumns = False
            dgv_Agregados.AutoGenerateColumns = False
            dgv_Series.AutoGenerateColumns = False
            dgv_Caracteristicas.AutoGenerateColumns = False
            dgv_Localizacao_Estoque_Filial.AutoGenerateColumns = False
            dgv_Codigos_Identificacao.AutoGenerateColumns = False
            dgv_Almoxarifado.AutoGenerateColumns = False
            dgv_Pesquisa_Foto.AutoGenerateColumns = False
            dgvDetalhamentoMovimentacaoSeries.AutoGenerateColumns = False

        Catch ex As Exception

            ' The message is built with the exception text, a line break and the method name, so
            ' the report names Alinha_Header without hard-coding it.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Brings lbl_VlSaldo_Almoxarifado to a consistent numeric display whatever text it held
    ''' before.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            ' DoEvents handles pending window messages so the new status text is painted before
            ' the work continues. It also lets other queued user input run at this point.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' IsNumeric guards the CDbl below. Text that can't be read as a number, such as "abc",
            ' is replaced by 0 first, so the label shows 0 in the standard format instead of
            ' raising a conversion error.
            If Not IsNumeric(lbl_VlSaldo_Almoxarifado.Text) Then

                ' The integer 0 is converted implicitly to the string "0" when assigned to Text.
                lbl_VlSaldo_Almoxarifado.Text = 0

            End If

            ' The named format "Standard" gives thousands separators and two decimal places under
            ' the current culture. For example, 1234.5 becomes "1,234.50" in an English culture.
            ' Running the method again parses "1,234.50" back through IsNumeric and CDbl and gives
            ' the same text.
            lbl_VlSaldo_Almoxarifado.Text = Format(CDbl(lbl_VlSaldo_Almoxarifado.Text), "Standard")

            ' The status is only reset on success. If an exception is raised, the Catch leaves
            ' "Aguarde... Formatando Campos." in the status bar.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Cod_Relatorio picks the report to print. Only 0 has a case. Any other value still updates
    ''' the status text and calls Centra_Pesquisa_Sem_Maximizar, and then does nothing more.
    ''' </summary>
    Private Sub Relatorio(Cod_Relatorio As Long)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' The status text is repainted before the report setup starts. This method never sets
            ' the status back, so the message stays after it returns.
            Application.DoEvents()

            ' This call comes before the Select Case, so it runs for every value of Cod_Relatorio,
            ' including ones with no report case.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Select Case Cod_Relatorio

                Case 0

                    ' The record-selection formula uses {TABLE.FIELD} syntax and limits the series
                    ' table to the current user's rows. For example, with Codigo_Usuario = 15 the
                    ' string is "{SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_USUARIO} = 15".
                    ' Ds_Formula_Relatorio is shared state, and it is assigned before
                    ' Centra_Relatorio is called so the value is already set during that call.
                    Ds_Formula_Relatorio = "{SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE.CD_USUARIO} = " & Codigo_Usuario

                    ' The arguments are the layout file, an upper-case title and a mixed-case
                    ' title, followed by Nothing, an empty string and 0 for the remaining
                    ' parameters.
                    Centra_Relatorio("rel_Materiais_Consulta_Estoque_Series.lay", "CONSULTA ESTOQUE - SÉRIES.", "Consulta Estoque - Séries", Nothing, "", 0)

            End Select

        Catch ex As Exception

            ' This has the same reporting path as the other methods. Any failure in the status
            ' update, the Centra_Pesquisa_Sem_Maximizar call or the report call ends up here with
            ' this method's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

End Class
