' Routines of the materials history form that turn the form's filter boxes into SQL, load results
' into datasets behind the grids, turn a serial number into a filter expression, and set up grid
' headers. Each search puts a waiting message on frm_Principal's status bar, calls DoEvents so it
' paints, runs between Procedures.Loading_Inicia and Loading_Fim, and resets the status to
' "Pronto." whether it succeeds or fails. The two searches share nav_Bar, so whichever ran last
' decides which rows it moves through. Errors go to Trata_Erros with the failing method's name
' added.
Imports System.Windows.Forms.DataVisualization.Charting
Imports Mivorio.Empresarial.Models.Dtos.Token

Imports nMivorio.TabOrder
Imports System.Windows.Forms

Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

#Region "Rotinas Gerais"

    ''' <summary>
    ''' Loads the requests that match the company, branch, material and date boxes into
    ''' Ds_Solicitacao and shows them in dgv_Solicitacao and nav_Bar through Bs_Solicitacao.
    ''' </summary>
    Private Sub Get_Solicitacao()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotações do Material."

            ' Lets the form repaint so the waiting message shows before the blocking query runs.
            Application.DoEvents()

            ' Seed condition, so each optional filter below can always be appended starting with "
            ' AND ".
            Dim ls_Sql As String = "(CD_SOLICITACAO > 0)"

            ' Only numeric text is added, so an empty or non-numeric box drops that filter. With
            ' company 3 and branch empty the condition becomes "(CD_SOLICITACAO > 0) AND
            ' (CD_EMPRESA = 3)".
            If IsNumeric(txt_Empresa.Text) = True Then

                ls_Sql += " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"

            End If

            If IsNumeric(txt_Filial.Text) = True Then

                ls_Sql += " AND (CD_FILIAL = " & txt_Filial.Text & ")"

            End If

            If IsNumeric(txt_Produto.Text) = True Then

                ls_Sql += " AND (CD_MATERIAL = " & txt_Produto.Text & ")"

            End If

            ' The date range is applied only when the final date parses. The start comes from
            ' Data_Inicial_Filtro. DT_EMISSAO is turned into yyyy-mm-dd text by style 23 and the
            ' end date is formatted the same way, so BETWEEN compares strings whose order matches
            ' date order.
            If IsDate(txt_DtFinal.Text) = True Then

                ls_Sql += " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND " & "CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            End If

            Dim Rst_TMP As ADODB.Recordset = New ADODB.Recordset

            Procedures.Loading_Inicia(False)

            ' Clears the dataset first so rows from an earlier search are not left beside the new
            ' ones.
            Ds_Solicitacao.Clear()

            ' Fills the table named SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO inside
            ' Ds_Solicitacao. That name must match the Tables lookup below. Rows come back oldest
            ' emission first.
            Procedures.Set_Data_Pesquisa("SELECT CD_SOLICITACAO, CD_FILIAL, CD_EMPRESA, DS_SOLICITANTE, DT_EMISSAO, NR_QUANTIDADE FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO WHERE (" + ls_Sql + ") ORDER BY DT_EMISSAO", Ds_Solicitacao, "SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO", 0)

            Bs_Solicitacao.DataSource = Ds_Solicitacao

            ' Points the binding source at the filled table rather than at the dataset as a whole.
            Bs_Solicitacao.DataMember = Ds_Solicitacao.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO").TableName

            ' Makes the shared navigator follow this grid's rows, replacing whatever binding the
            ' last search left on it.
            nav_Bar.BindingSource = Bs_Solicitacao

            dgv_Solicitacao.DataSource = Bs_Solicitacao

            ' Closes the loading indicator opened above. The Catch closes it too, so a failed
            ' query does not leave it showing.
            Procedures.Loading_Fim(False)

            Dim sSql As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Same cleanup as the success path, because an exception skips the Loading_Fim and
            ' status reset in the Try.
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads each material's last sale value for the client, company and branch boxes into
    ''' Ds_Produtos_Ult_Vendas and binds it to Bs_Produtos_Ult_Vendas and nav_Bar.
    ''' </summary>
    Private Sub Produtos_Ultima_Venda()

        Try


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimas Vendas."

            Application.DoEvents()

            ' Seed condition so the optional filters can be chained with " AND ".
            Dim ls_Sql As String = "(CD_MATERIAL > 0)"

            ' The entity box filters on the CD_CLIENTE column. This search has no date filter.
            If IsNumeric(txt_Entidade.Text) = True Then

                ls_Sql += " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"

            End If

            If IsNumeric(txt_Empresa.Text) = True Then

                ls_Sql += " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"

            End If

            If IsNumeric(txt_Filial.Text) = True Then

                ls_Sql += " AND (CD_FILIAL = " & txt_Filial.Text & ")"

            End If

            Dim Rst_TMP As ADODB.Recordset = New ADODB.Recordset

            Procedures.Loading_Inicia(False)

            ' Empties the dataset so only this search's rows remain after the fill.
            Ds_Produtos_Ult_Vendas.Clear()

            ' There is no ORDER BY, so rows appear in whatever order the database returns them.
            Procedures.Set_Data_Pesquisa("SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_ULTIMA_VENDA FROM DBO.SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO WHERE (" + ls_Sql + ")", Ds_Produtos_Ult_Vendas, "SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO", 0)

            Bs_Produtos_Ult_Vendas.DataSource = Ds_Produtos_Ult_Vendas

            Bs_Produtos_Ult_Vendas.DataMember = Ds_Produtos_Ult_Vendas.Tables("SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO").TableName

            ' Moves the shared navigator to this result set, taking it away from the requests
            ' grid.
            nav_Bar.BindingSource = Bs_Produtos_Ult_Vendas

            Procedures.Loading_Fim(False)

            Dim sSql As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns a filter expression on the active tab's document key listing every document that
    ''' carries the serial number in txt_Serie. Returns "" for a tab it does not handle, and a key =
    ''' -1 condition when the serial is not found.
    ''' </summary>
    Private Function Verifica_Numero_Serie() As String

        ' Declared outside the Try so the Catch can still return whatever was built before the
        ' error.
        Dim ls_Filtro As String = ""

        Try

            Dim ls_Sql As String = ""

            ' Doubles single quotes so the serial stays inside its SQL literal, for example A'1
            ' becomes 'A''1'.
            Dim ls_Serie As String = Replace(txt_Serie.Text, "'", "''")

            ' The tab caption picks both the serial table and its key column. A tab not listed
            ' leaves ls_Sql empty, so no query runs and "" is returned.
            Select Case tab_Historico.SelectedTab.Text

                Case "Vendas"

                    ls_Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ' Default kept when the lookup finds nothing, so a search with no match gives
                    ' a condition on key -1 instead of an empty string.
                    ls_Filtro = "CD_LANCAMENTO" & " = -1"

                Case "Outras NF"

                    ls_Sql = "SELECT CD_NOTA FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_NOTA" & " = -1"

                Case "Compras"

                    ls_Sql = "SELECT CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_ENTRADA" & " = -1"


                Case "Pedidos"

                    ls_Sql = "SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_PEDIDO" & " = -1"

                Case "Ordem Prod. Produzidos"

                    ls_Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_ENTRADA" & " = -1"

                Case "Ordem Prod. Consumo"

                    ls_Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_ENTRADA" & " = -1"

                Case "Ordem de Serviço"

                    ls_Sql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_ORDEM" & " = -1"


                Case "Requisições"

                    ls_Sql = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE DS_NR_SERIE = '" & ls_Serie & "'"
                    ls_Filtro = "CD_REQUISICAO" & " = -1"


            End Select

            ' Only queries when one of the tab cases above set a statement.
            If Trim(ls_Sql) <> "" Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Números de Série."

                Application.DoEvents()

                Dim Rst_Tmp As New ADODB.Recordset

                With Rst_Tmp
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount the real row count. A server-side
                    ' forward-only cursor would report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Tmp, ls_Sql)

                    ls_Sql = String.Empty

                    If .RecordCount > 0 Then

                        ' Drops the -1 default before building the list of matching keys.
                        ls_Filtro = ""

                        Dim ls_Match_Field As String = ""

                        ' Maps each tab to the same key column chosen in the first Select. Both
                        ' Selects must be changed together or the field lookup below will fail.
                        Select Case tab_Historico.SelectedTab.Text

                            Case "Vendas"

                                ls_Match_Field = "CD_LANCAMENTO"


                            Case "Outras NF"

                                ls_Match_Field = "CD_NOTA"


                            Case "Compras"

                                ls_Match_Field = "CD_ENTRADA"

                            Case "Pedidos"

                                ls_Match_Field = "CD_PEDIDO"


                            Case "Ordem Prod. Produzidos"

                                ls_Match_Field = "CD_ENTRADA"


                            Case "Ordem Prod. Consumo"

                                ls_Match_Field = "CD_ENTRADA"

                            Case "Ordem de Serviço"

                                ls_Match_Field = "CD_ORDEM"


                            Case "Requisições"

                                ls_Match_Field = "CD_REQUISICAO"


                        End Select

                        While Not .EOF

                            ' Adds one "KEY = value OR " term per row. The value goes in unquoted,
                            ' so the key is treated as a number.
                            ls_Filtro = ls_Filtro + ls_Match_Field & " = " & .Fields(ls_Match_Field).Value & " OR "

                            .MoveNext()

                        End While

                        ' Removes the trailing " OR " (4 characters). Rows 10 and 12 on Outras NF
                        ' give "CD_NOTA = 10 OR CD_NOTA = 12 OR ", which is trimmed to "CD_NOTA =
                        ' 10 OR CD_NOTA = 12".
                        ls_Filtro = Mid(ls_Filtro, 1, Len(ls_Filtro) - 4)

                    End If

                    ' Closes the recordset before the reference is released.
                    .Close()

                    Rst_Tmp = Nothing
                End With

            End If

            Verifica_Numero_Serie = ls_Filtro

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' On error the caller gets the default -1 condition, or a list that is partly built
            ' and may still end in " OR ".
            Verifica_Numero_Serie = ls_Filtro

        End Try

    End Function

    ''' <summary>
    ''' Makes the grids show only their designer-defined columns and sets header alignment for
    ''' numeric and date columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            ' With auto generation off, bound data fills only the columns already in the grid,
            ' matched by their DataPropertyName.
            dgv_Vendas.AutoGenerateColumns = False
            dgv_OutrasNF.AutoGenerateColumns = False
            dgv_Compras.AutoGenerateColumns = False
            dgv_Cotacao.AutoGenerateColumns = False
            dgv_Solicitacao.AutoGenerateColumns = False
            dgv_OrdemCompra.AutoGenerateColumns = False
            dgv_Orcamentos.AutoGenerateColumns = False
            dgv_Requisicoes.AutoGenerateColumns = False
            dgv_Pedidos.AutoGenerateColumns = False

            dgv_PDV.AutoGenerateColumns = False
            dgv_Pre_Venda.AutoGenerateColumns = False
            dgv_Ordem_Producao_Produzido.AutoGenerateColumns = False
            dgv_Ordem_Producao_Consumo.AutoGenerateColumns = False
            dgv_Ordem_Servico.AutoGenerateColumns = False
            dgvContagemEstoque.AutoGenerateColumns = False

            ' Columns are looked up by name. A name that is not in the grid makes its line throw,
            ' and the Catch then skips every alignment after it.
            dgv_Cotacao.Columns("AL_ICMS_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("VL_ICMS_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("VL_ICMS_SUBST_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("AL_IPI_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("PR_REDUCAO_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("VL_CUSTO_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Cotacao.Columns("VL_FRETE_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_OrdemCompra.Columns("VL_CUSTO_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OrdemCompra.Columns("NR_FATOR_CONVERSAO_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OrdemCompra.Columns("NR_QUANTIDADE_CONVERTIDA_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OrdemCompra.Columns("VL_UNITARIO_CONVERTIDO_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OrdemCompra.Columns("DS_STATUS_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Requisicoes.Columns("NR_FATOR_CONVERSAO_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Requisicoes.Columns("NR_QUANTIDADE_CONVERTIDA_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Requisicoes.Columns("VL_UNITARIO_CONVERTIDO_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_OutrasNF.Columns("NR_FATOR_CONVERSAO_OUTRAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OutrasNF.Columns("NR_QUANTIDADE_CONVERTIDA_OUTRAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OutrasNF.Columns("VL_UNITARIO_CONVERTIDO_OUTRAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Ordem_Producao_Produzido.Columns("VL_UNITARIO_CUSTO_CONSUMO_OP_PRODUCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Producao_Produzido.Columns("NR_QUANTIDADE_PRODUZIDA_OP_PRODUCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Ordem_Producao_Consumo.Columns("NR_QUANTIDADE_APONTADA_OP_CONSUMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ordem_Producao_Consumo.Columns("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA_OP_CONSUMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Orcamentos.Columns("VL_UNITARIO_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos.Columns("VL_DESCONTO_ITENS_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos.Columns("VL_TOTAL_LIQUIDO_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos.Columns("NR_QUANTIDADE_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Compras.Columns("VL_CUSTO_OPERACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("NR_QUANTIDADE_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("NR_QUANTIDADE_CONVERTIDA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_UNITARIO_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_UNITARIO_CONVERTIDO_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("AL_IPI_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_FRETE_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_FRETEAP_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("AL_ICMS_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_ICMS_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("AL_ICMS_ST_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_ICMS_ST_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("MVA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("NR_FATOR_CONVERSAO_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("NR_QUANTIDADE_CONVERTIDA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Compras.Columns("VL_UNITARIO_CONVERTIDO_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' This grid is set here rather than with the others above, before its headers are
            ' aligned.
            dgv_Historico_Vl_Venda.AutoGenerateColumns = False

            dgv_Historico_Vl_Venda.Columns("DT_ATUALIZACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_ANTERIOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_ATUALIZADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_ULTIMA_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_PIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_COFINS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_FRETE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("VL_OUTRAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("NR_PR_LUCRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Historico_Vl_Venda.Columns("NR_PR_DESPESAS_FIXAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The stock count grid uses left and centre alignment instead of right.
            dgvContagemEstoque.Columns("CD_LANCAMENTO_CONTAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgvContagemEstoque.Columns("CD_FILIAL_CONTAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgvContagemEstoque.Columns("DT_LANCAMENTO_CONTAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvContagemEstoque.Columns("DS_OBS_CONTAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Centres the date cells as well as their header, so the values line up under the
            ' centred caption.
            dgvContagemEstoque.Columns("DT_LANCAMENTO_CONTAGEM").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only shows a waiting message, lets it paint and sets the status back to "Pronto."
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
