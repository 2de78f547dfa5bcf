' Searches materials and, for the row selected in the results grid dgv_Pesquisa, loads detail
' grids: price table, payment-method index values, lots, warehouse stock and serial numbers. Each
' loader follows the same path: it builds a WHERE clause from that row's CD_MATERIAL, shows a wait
' message, calls Loading_Inicia, fills a DataSet through Set_Data_Pesquisa, binds it to its grid
' through a BindingSource, then calls Loading_Fim and shows "Pronto."; any exception goes to
' Trata_Erros with the method name. The serial-number loader first rebuilds this user's rows in a
' temporary table with a fixed sequence of statements on CnBanco, and that sequence must finish
' before its final select. Keyboard handlers route Enter and the search key to Pesquisar and Esc
' closes the form, while closing resets shared form state and trims a trailing semicolon from the
' labels form's product box.
Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads dgv_Pesquisa.CurrentRow without first checking the row count, so with no current row
    ''' the cell access throws and the Catch reports it through Trata_Erros instead of returning
    ''' quietly.
    ''' </summary>
    Private Sub Get_Tabela_Preco()                                                              '' Visualização da Tabela de Preços do Item Selecionado.
        Try
            Dim Ds_Itens_Tabela_Preco As DataSet
            ' A new DataSet and BindingSource are built on each call, so dgv_Tabela_Preco is
            ' rebound to fresh objects and never shows rows left from an earlier material.
            Ds_Itens_Tabela_Preco = New DataSet
            Dim Bs_Itens_Tabela_Preco As BindingSource
            Bs_Itens_Tabela_Preco = New BindingSource
            Dim sSQL_Criterio As String
            ' The code is concatenated without quotes, so it reaches SQL as a numeric literal:
            ' material 1520 gives (CD_MATERIAL = 1520), and the query becomes SELECT * FROM
            ' DBO.SEL_TABELA_PRECOS_ITENS WHERE ((CD_MATERIAL = 1520)) ORDER BY CD_ITEM.
            sSQL_Criterio = ""
            '' CD_MATERIAL
            sSQL_Criterio = "(" & "CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            txt_Texto.Text = Replace(txt_Texto.Text, "'", "")
            Dim SQL_Esp_Tabela_Preco As String
            SQL_Esp_Tabela_Preco = "SELECT * FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                   "WHERE " & _
                                   "(" & sSQL_Criterio & ") " & _
                                   "ORDER BY " & _
                                   "CD_ITEM"
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text repaint before the blocking query starts; without it
            ' the wait message would not appear until the query had finished.
            System.Windows.Forms.Application.DoEvents()
            ' Loading_Inicia and Loading_Fim bracket the query; if Set_Data_Pesquisa or the
            ' binding throws, control jumps to the Catch and Loading_Fim is not reached.
            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa stores the result under the table name passed here, and the next
            ' lines look the table up by that same string, so the two must stay identical or
            ' Tables(...) returns Nothing and .TableName throws.
            Call Set_Data_Pesquisa(SQL_Esp_Tabela_Preco, Ds_Itens_Tabela_Preco, "SEL_TABELA_PRECOS_ITENS", 0)
            Bs_Itens_Tabela_Preco.DataSource = Ds_Itens_Tabela_Preco
            Bs_Itens_Tabela_Preco.DataMember = Ds_Itens_Tabela_Preco.Tables("SEL_TABELA_PRECOS_ITENS").TableName
            dgv_Tabela_Preco.DataSource = Bs_Itens_Tabela_Preco
            Call Loading_Fim(False)
            sSQL_Criterio = String.Empty
            SQL_Esp_Tabela_Preco = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the lots and warehouse loaders, this one reuses the form-level
    ''' Ds_VlVenda_Indice_FrPagto and Bs_VlVenda_Indice_FrPagto, and it writes progress to
    ''' frm_Principal.st_Status rather than this form's st_Pesquisa.
    ''' </summary>
    Private Sub Get_Valor_Indice_Forma_Pagamento()
        Try
            ' Leaving when the results grid is empty keeps CurrentRow from being read while it is
            ' Nothing.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub																			                    '' Não há ocorrência p/ O USUÁRIO
            Dim sSQL_Criterio As String
            sSQL_Criterio = ""                                                                      '' Variável utilizada como cláusula WHERE para determinação do Select ser Executado.
            sSQL_Criterio = "(" & "CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            Dim SQL_Esp_Estoque As String
            SQL_Esp_Estoque = "SELECT * FROM DBO.SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO WHERE " & _
                                    "(" & sSQL_Criterio & ")"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            ' The DataSet outlives each call, so it is cleared before the fill; otherwise the rows
            ' of the previously selected material would stay in the grid next to the new ones.
            Ds_VlVenda_Indice_FrPagto.Clear()
            Call Set_Data_Pesquisa(SQL_Esp_Estoque, Ds_VlVenda_Indice_FrPagto, "SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO", 0)
            Bs_VlVenda_Indice_FrPagto.DataSource = Ds_VlVenda_Indice_FrPagto
            Bs_VlVenda_Indice_FrPagto.DataMember = Ds_VlVenda_Indice_FrPagto.Tables("SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO").TableName
            dgv_VlVenda_Indice_Pagamento.DataSource = Bs_VlVenda_Indice_FrPagto
            Call Loading_Fim(False)
            sSQL_Criterio = String.Empty
            SQL_Esp_Estoque = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses a DataSet and BindingSource local to the call, so every selection starts from an empty
    ''' set and the grid is rebound to new objects.
    ''' </summary>
    Private Sub Get_Estoque_Lotes()																					'' Visualização dos Lotes do Item Selecionado.
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub																			                    '' Não há ocorrência p/ O USUÁRIO

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            System.Windows.Forms.Application.DoEvents()

            Dim sSQL_Criterio As String = ""
            sSQL_Criterio = "(" & "CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            Dim Ds_Estoque_Lotes As New DataSet()
            Dim Bs_Estoque_Lotes As New BindingSource()
            Call Loading_Inicia(False)
            Ds_Estoque_Lotes.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_LOTES WHERE " & _
                                "(" & sSQL_Criterio & ")", Ds_Estoque_Lotes, "SEL_MATERIAIS_ESTOQUE_LOTES", 0)
            Bs_Estoque_Lotes.DataSource = Ds_Estoque_Lotes
            ' Binding takes the first table by position, so it works whatever table name
            ' Set_Data_Pesquisa was given.
            Bs_Estoque_Lotes.DataMember = Ds_Estoque_Lotes.Tables(0).TableName
            dgv_Lotes.DataSource = Bs_Estoque_Lotes
            Call Loading_Fim(False)

            sSQL_Criterio = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same path as the lots loader, with the material condition narrowed by the branch filter
    ''' before the query runs.
    ''' </summary>
    Private Sub Get_Estoque_Almoxarifado()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub																			                    '' Não há ocorrência p/ O USUÁRIO

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Almoxarifado."
            System.Windows.Forms.Application.DoEvents()

            Dim sSQL_Criterio As String = ""
            sSQL_Criterio = "(" & "CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            ' The returned text is appended straight after the closing parenthesis, so it has to
            ' carry its own leading connector or be empty for the SQL to stay valid; material 1520
            ' gives (CD_MATERIAL = 1520) followed directly by that text, all wrapped in one more
            ' pair of parentheses.
            sSQL_Criterio &= Funcoes.ObterFiltroFilial("CD_FILIAL")
            Dim Ds_Estoque_Almoxarifado As New DataSet()
            Dim Bs_Estoque_Almoxarifado As New BindingSource()
            Call Loading_Inicia(False)
            Ds_Estoque_Almoxarifado.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE " & _
                                "(" & sSQL_Criterio & ")", Ds_Estoque_Almoxarifado, "SEL_MATERIAIS_ESTOQUE_LOTES", 0)
            Bs_Estoque_Almoxarifado.DataSource = Ds_Estoque_Almoxarifado
            ' Tables(0) is used for binding, so the grid does not depend on the table name passed
            ' to Set_Data_Pesquisa above.
            Bs_Estoque_Almoxarifado.DataMember = Ds_Estoque_Almoxarifado.Tables(0).TableName
            dgv_Almoxarifado.DataSource = Bs_Estoque_Almoxarifado
            Call Loading_Fim(False)

            sSQL_Criterio = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds this user's rows in TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE before showing them:
    ''' delete, seven inserts from the source views, four updates that mark X_SAIU = 1, then a
    ''' select of the rows still at X_SAIU = 0. The order matters: deleting first stops earlier runs
    ''' from duplicating rows, and the updates only find rows the inserts have already written.
    ''' </summary>
    Private Sub Get_Estoque_Series()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub																			                    '' Não há ocorrência p/ O USUÁRIO

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Séries."
            System.Windows.Forms.Application.DoEvents()

            Dim sSQL_Criterio As String = ""                                                                                     '' Variável utilizada como cláusula WHERE para determinação do Select ser Executado.
            sSQL_Criterio = "(" & "CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ")"
            ' The serial condition is part of the shared criterion, so it narrows every insert,
            ' every update subquery and the final select; typing AB'1 adds (DS_NR_SERIE Like
            ' 'AB''1%'), a prefix match with the quote doubled so the literal stays intact.
            If Trim(txt_Serie.Text) <> "" Then                                                                                   '' Pesquisar a partir do Número de Série Digigato.
                sSQL_Criterio &= " AND " & "(DS_NR_SERIE Like '" & Replace(txt_Serie.Text, "'", "''") & "%')"
            End If
            Call Loading_Inicia(False)                                                                                           '' Preciso Deletar e Inserir dados na tabela TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE, para controle dos Itens com Série X_SAIU = 0 - em estoque, X_SAIU = 1 - saida de estoque

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()
            ' The delete is scoped to Codigo_Usuario, so rows built by other users are left alone;
            ' skipping it would make serials from the previous search appear again.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Ds_Estoque_Series lives on the form, so it is emptied here so that the final fill
            ' replaces the old grid contents instead of adding to them.
            Ds_Estoque_Series.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Compra."
            System.Windows.Forms.Application.DoEvents()
            ' Each insert tags its rows with an origin code in DS_ORIGEM and maps its source key
            ' into CD_LANCAMENTO by position, so the column and select lists must stay aligned.
            ' X_SAIU is not in the column list, so its value on insert comes from the table
            ' definition, and the final select keeps only rows where it is 0.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFE',      CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")		'' Entradas - Compra

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Entradas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOE',     CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")	'' Entradas - Devoluções de Vendas / Prestação de Serviços

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_NOTA,       CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFOS',     CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")  '' Saídas - Outras Notas Fiscais

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Notas Venda."
            System.Windows.Forms.Application.DoEvents()
            ' The source key column differs per view (CD_ENTRADA, CD_NOTA, CD_LANCAMENTO,
            ' CD_REQUISICAO), but every source lands in CD_LANCAMENTO, and each is limited by the
            ' same criterion plus CD_STATUS = 2.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'NFV',      CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")  '' Saídas - Notas Fiscais de Vendas / Prestação de Serviços
            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - Requisições."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'RQ',       CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")  '' Saídas - Requisições

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Consumo."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPS',      CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")  '' Saídas - Produto Aplicado em produção

            frm_Principal.st_Status.Text = "Aguarde... Gerando Séries Saídas - OP Produzido."
            System.Windows.Forms.Application.DoEvents()
            ' This source has no matching update below, so its rows keep their insert value of
            ' X_SAIU unless the same serial turns up in one of the four views the updates read.
            CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,          DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE)" & _
                            "SELECT                                               CD_ENTRADA,    CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", 'OPE',      CD_MATERIAL, DS_NR_SERIE " & _
                            "FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2)")  '' Entradas - Produto Produzido na Produção

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Séries Saídas - Outras Notas."
            System.Windows.Forms.Application.DoEvents()
            ' The updates match on DS_NR_SERIE and CD_USUARIO only, not on origin, so a serial
            ' found in any of the four views marks every row this user has for it. For example,
            ' serial S1 inserted once as NFE and once as NFV gets X_SAIU = 1 on both rows, and
            ' neither shows in the grid.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " & _
                            "SET X_SAIU = 1 WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN " & _
                            "(SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS_SAIDAS " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2))")  '' Saídas - Outras Notas Fiscais

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Notas Venda."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " & _
                            "SET X_SAIU = 1 WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN " & _
                            "(SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2))")  '' Saídas - Notas Fiscais de Vendas / Prestação de Serviços

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - Requisições."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " & _
                            "SET X_SAIU = 1 WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN " & _
                            "(SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2))")  '' Saídas - Requisições

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Saídas - OP Consumo."
            System.Windows.Forms.Application.DoEvents()
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE " & _
                            "SET X_SAIU = 1 WHERE CD_USUARIO = " & Codigo_Usuario & " AND DS_NR_SERIE IN " & _
                            "(SELECT DS_NR_SERIE FROM DBO.SEL_CONSULTA_ESTOQUE_SERIES_ORDEM_PRODUCAO " & _
                            "WHERE " & sSQL_Criterio & " AND (CD_STATUS = 2))")  '' Saídas - Produto Aplicado em produção
            ' X_SAIU is appended only after all the statements above have run, so the condition
            ' reaches only the final select on SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE and not the
            ' source views queried earlier.
            sSQL_Criterio &= " AND (X_SAIU = 0)"
            ' The branch filter applies only to the final select, so the temporary table holds
            ' serials of every branch while the grid shows only those the filter lets through.
            sSQL_Criterio &= Funcoes.ObterFiltroFilial("CD_FILIAL")
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE " & _
                                   "(" & sSQL_Criterio & ")", Ds_Estoque_Series, "SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", 0)
            Bs_Estoque_Series.DataSource = Ds_Estoque_Series
            ' The grid is bound to the first table by position, as in the other stock loaders.
            Bs_Estoque_Series.DataMember = Ds_Estoque_Series.Tables(0).TableName
            dgv_Series.DataSource = Bs_Estoque_Series
            Call Loading_Fim(False)

            sSQL_Criterio = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After ComFocus, shows a hint for the field chosen in cmb_Campos; the cases follow that
    ''' combo's item order, so reordering the items means renumbering these cases. Any index outside
    ''' 0 to 15, including -1 with nothing selected, leaves the status text as it was.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0          '' Código
                    st_Pesquisa.Text = "Código do Produto."
                Case 1          '' Nome
                    st_Pesquisa.Text = "Nome do Produto."
                Case 2          '' Nome p/ Nota Fiscal
                    st_Pesquisa.Text = "Nome do Produto NF."
                Case 3          '' Código de Barras
                    st_Pesquisa.Text = "Código de Barras."
                Case 4          '' Código de Identificação
                    st_Pesquisa.Text = "Código de Identificação."
                Case 5          '' Subgrupo
                    st_Pesquisa.Text = "Nome SubGrupo."
                Case 6          '' Nome Marca
                    st_Pesquisa.Text = "Nome da Marca."
                Case 7          '' Observações do Produto
                    st_Pesquisa.Text = "Observações do Produto."
                Case 8          '' Código Inteligente
                    st_Pesquisa.Text = "Código Inteligente."
                Case 9          '' CD_TIPO_ITEM
                    st_Pesquisa.Text = "Código do Tipo de Item."
                Case 10          '' TP_PRODUTO
                    st_Pesquisa.Text = "Tipo de Produto."
                Case 11          '' FORNECEDOR PRINCIPAL
                    st_Pesquisa.Text = "Fornecedor Principal."
                Case 12
                    st_Pesquisa.Text = "Fornecedores em Geral."
                Case 13          '' ITENS DA MEDIDA
                    st_Pesquisa.Text = "Medida do Produto."
                Case 14          '' ITENS DA CEOR
                    st_Pesquisa.Text = "Cor do Produto."
                Case 15          '' ITENS DA TAMANHO
                    st_Pesquisa.Text = "Tamanho do Produto."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared values set while the form was open, so the next opening does not inherit
    ''' the caller name, form name, typed-name flag or stock images.
    ''' </summary>
    Private Sub frm_PesqMateriais_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
            X_Pesquisa_Nome_Digitado = False
            img_Estoque_Green = Nothing
            img_Estoque_Yellow = Nothing
            img_Estoque_Red = Nothing
            ' The empty check must come first, because Last throws on an empty string; with text
            ' "A;B;" the box becomes "A;B", and text not ending in ";" is left unchanged.
            If frm_Materiais_Etiquetas.txt_Produto.Text <> "" Then
                If frm_Materiais_Etiquetas.txt_Produto.Text.Last = ";" Then
                    frm_Materiais_Etiquetas.txt_Produto.Text = Microsoft.VisualBasic.Left(frm_Materiais_Etiquetas.txt_Produto.Text, frm_Materiais_Etiquetas.txt_Produto.Text.Length - 1)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqMateriais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is a Boolean, so comparing it to 0 is true only when Shift is not held; the
            ' search key pressed with Shift does not trigger Pesquisar.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then e.Handled = False : Pesquisar(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_PesqMateriais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Marking Enter as handled stops the character from going on to later handlers, while
            ' Esc closes the form from any focused control that lets the key reach here.
            Select Case Asc(e.KeyChar)
                Case 13										                                                '' Enter
                    e.Handled = True
                Case 27 : Me.Close()                                                                    '' Esc
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            ' KeyDown fires before KeyPress, so the search runs before the form-level KeyPress
            ' swallows the Enter character.
            If e.KeyCode = Keys.Enter Then Pesquisar(False)                                                              '' Aqui é que efetivamente é realizado a Pesquisa
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            ' The code field filters each keystroke through Numeros on its character code, while
            ' every other field goes through Letras. When called from frm_Compras_Cotacao_Itens
            ' with the "COMPRAS FORNEC. ATUAL" filter, typing is refused with a message and the
            ' key is marked handled, and KeyChar still passes through Letras afterwards.
            Select Case cmb_Campos.SelectedIndex
                Case 0          '' Código
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    Select Case frm_Chamou
                        Case "frm_Compras_Cotacao_Itens"
                            If cmb_Campos.Text = "COMPRAS FORNEC. ATUAL" Then
                                MsgBox("DIGITAÇÃO NÃO PERMITIDA!" & vbNewLine & _
                                "O FILTRO ATUAL EXIBIRÁ TODOS OS PRODUTOS JÁ ADQUIRIDOS DO FORNECEDOR ATUAL.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                e.Handled = True                                '' 12/05/2011
                            End If
                    End Select
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the search method re-runs the search only when the text box holds something
            ' other than spaces, so an empty box never starts a query.
            If Trim(txt_Texto.Text) <> "" Then Pesquisar(False)                                                          '' Aqui é que efetivamente é realizado a Pesquisa
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
