Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()

        Try

            '## Verifica se existe um código passado em pesquisa ...
            If (Variaveis.Codigo_Pesquisado = 0) Then Exit Sub

            '## Buscando informações de um produto ...
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            '## Inicializa a barra de progressão ...
            Loading_Inicia(False)

            '## Monta o SQL de Pesquisa ...
            Dim SQL As String
            With TbFicha_Tecnica_Itens

                '## Inicializa o Recordset ...
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Val returns 0 for non-numeric text, so the filter is always a number; an empty
                ' material field searches CD_MATERIAL = 0.
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " + CStr(Val(ed_Material.Text)) + ") AND (CD_ITEM = " & Variaveis.Codigo_Pesquisado & ")"

                '## Abre o Recordset ...
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' This is cleared right after the Open, so calling Localizar again without a new
                ' search exits at the zero check. If the Open throws, the code is not cleared.
                Variaveis.Codigo_Pesquisado = 0

                '## Limpa a variável ...
                SQL = String.Empty

                '## Caso não tenha registros ...
                If .RecordCount <= 0 Then

                    Controla_Botoes(4)

                    '## Finaliza a barra de progressão ...
                    Loading_Fim(False)
                    ' With no match, the buttons are still reset and the fields keep what
                    ' Type_Cast left.
                    Exit Sub

                End If

                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL_FICHA_TECNICA").Value) = True Then txt_Produto.Text = .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                ' CD_TIPO_CUSTO starts at 1 and the combo index at 0; type 3 selects index 2,
                ' which Busca_Valor_Custo maps to the average cost.
                If IsNumeric(.Fields("CD_TIPO_CUSTO").Value) = True Then cmb_TipoCalculo.SelectedIndex = .Fields("CD_TIPO_CUSTO").Value - 1
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) = True Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_CUSTO").Value) = True Then txt_VlCusto.Text = .Fields("VL_CUSTO").Value
                If IsNumeric(.Fields("PR_PERDA").Value) = True Then txt_PrPerda.Text = .Fields("PR_PERDA").Value
                If IsNumeric(.Fields("CD_TABELA").Value) = True Then txt_Tabela_Consumo.Text = .Fields("CD_TABELA").Value
                If IsNumeric(.Fields("CD_SETOR").Value) = True Then txt_Setor.Text = .Fields("CD_SETOR").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) = True Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                ' This is a text field, so it is checked for DBNull instead of IsNumeric.
                If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then txt_Regra_Tabela_Consumo.Text = .Fields("DS_REGRA_TABELA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' Convert.ToInt32 throws on DBNull, so these five flags must be non-null. A null
                ' jumps to the catch, and the login labels, descriptions, header and totals below
                ' are not loaded.
                cmb_Produto_PrincipalNF.SelectedIndex = Convert.ToInt32(.Fields("X_PRODUTO_NF").Value)
                cmb_Usado_Producao.SelectedIndex = Convert.ToInt32(.Fields("X_USADO_PRODUCAO").Value)
                cmb_Gerar_NF_Faturamento.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ITEM_NFE").Value)
                Cmb_ValorCusto_Como_ValorFaturamento.SelectedIndex = Convert.ToInt32(.Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value)
                cmbOrdemCascata.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ORDEM_CASCATA").Value)

                '## Abre o relacionamento com outras tabelas ...
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                '## Login ...
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                '## Login da última atualização ...
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                '## Busca informações do Produto ...
                If Not IsDBNull(.Fields("DS_MATERIAL_FICHA_TECNICA_NOME").Value) = True Then lbl_Produto.Text = .Fields("DS_MATERIAL_FICHA_TECNICA_NOME").Value & "  -  " & .Fields("DS_UNIDADE").Value

                '## Busca informações da Tabela de Consumo ...
                If Not IsDBNull(.Fields("DS_TABELA").Value) = True Then lbl_Tabela_Consumo.Text = .Fields("DS_TABELA").Value

                '## Busca informações do Setor ...
                If Not IsDBNull(.Fields("DS_SETOR").Value) Then lbl_Setor.Text = .Fields("DS_SETOR").Value

                '## Busca informações do Almoxarifado ...
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value

            End With

            ' The header must load before the totals, because Carrega_Totais_Itens and the grid
            ' filter by ed_Material, which this call overwrites from frm_Materiais. The
            ' single-line query above used the value from before that overwrite.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            '## Controle de Botões ...
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try

            '## Muda o Status da janela ...
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            '## Evento acionado pela saída de usuário do grid de Users ...
            If Comando = 0 Then

                '## Não pode estar com os botões de Novo e e Edição desativados ...
                If btn_Novo.Enabled = False Then Exit Sub

                '## Verifica se está em modo de alteração ou de inclusão de dados ...
                '## Está em inclusão de dados, pergunta se pode ou não salvar o registro atual ...
                If btn_Editar.Enabled = False Then
                    ' Comando 0 with Editar disabled means a record is being added; the user may
                    ' save it before the form is cleared.
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If

            End If

            '## Limpa as caixas de texto ...
            If Comando = 2 Then

                ' The value 1 is adStateOpen.
                If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()

            End If

            ' After Type_Cast, Formata_Campos turns blank quantity, cost, loss and totals into
            ' formatted zeros.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            '## Material ..
            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            '## Inicializa totais ...
            '## Monta o SQL para pesquisa ...
            Dim SQL As String

            '##################################################################################
            '## RECORDSET ATUALIZADA ...
            '##################################################################################
            '## Caso já exista recordset ativa, não executa o bloco abaixo ...
            If TbFicha_Tecnica_Total.Source = "" Then

                With TbFicha_Tecnica_Total

                    '## Inicializa o Recordset ...
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    ' COUNT is never null, but SUM over no rows is NULL; ISNULL makes an empty
                    ' sheet show 0 for both totals.
                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_CUSTO),0) AS VL_CUSTO " +
                          "FROM DBO.TBL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " + CStr(Val(ed_Material.Text)) + ")"

                    '## Abre o recordset de Itens ...
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFicha_Tecnica_Total, SQL)

                    '## Limpa a variável ...
                    SQL = String.Empty

                End With

            End If

            With TbFicha_Tecnica_Total

                '#################################################################################################################################
                '## INICIA A CONTABILIZAÇÃO DOS TOTAIS ...
                '#################################################################################################################################
                '## Sempre abrimos o Recordset ...
                .Requery()

                '## Carrega todos os campos de total ...
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_CUSTO").Value

            End With

            '## Carrega os itens da Ficha Cadastral ...
            Carrega_Grid_Itens()

            '## Formata ...
            Formata_Campos()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            '## Retira a máscara do campo antes de formatá-lo ...
            If IsNumeric(txt_VlCusto.Text) = False Then txt_VlCusto.Text = 0
            If IsNumeric(txt_PrPerda.Text) = False Then txt_PrPerda.Text = 0
            If IsNumeric(txt_NrQuantidade.Text) = False Then txt_NrQuantidade.Text = 0

            If IsNumeric(ed_TotalQuantidade.Text) = False Then ed_TotalQuantidade.Text = 0
            If IsNumeric(ed_TotalVl_Produtos.Text) = False Then ed_TotalVl_Produtos.Text = 0

            '## Aplica as máscaras ...
            Select Case Numero_Casas_Decimais_Quantidade
                ' The quantity uses 0 to 7 decimals. With 2, a quantity of 1234.5 shows as
                ' 1,234.50 in the current culture's separators. Any other value leaves the text
                ' unformatted.
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' The cost always shows four decimals, so 12.5 becomes 12.5000.
            txt_VlCusto.Text = Format(CDbl(txt_VlCusto.Text), "#,####0.0000")
            ' "Standard" gives thousands separators and two decimals, so 3.456 shows as 3.46.
            txt_PrPerda.Text = Format(CDbl(txt_PrPerda.Text), "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()

        Try

            '## Inicializa as fontes de dados utilizadas ...
            Dim DsGrid As New DataSet
            Dim BsGrid As New BindingSource

            '## Define os comandos SQLs a serem utilizados ...
            Dim SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " + CStr(Val(ed_Material.Text)) + ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            '## Inicializa a barra de progressão ...
            Loading_Inicia(False)

            '## Executa os comando ...
            Call Set_Data_Pesquisa(SQL, DsGrid, "DBO.SEL_MATERIAIS_FICHA_TECNICA", 0)

            '## Monta o dataSource para a BindingSource ...
            BsGrid.DataSource = DsGrid
            ' This name must match the table name passed to Set_Data_Pesquisa.
            BsGrid.DataMember = DsGrid.Tables("DBO.SEL_MATERIAIS_FICHA_TECNICA").TableName

            dgv_Detalhamento.DataSource = BsGrid

            '## Finaliza a barra de progressão ...
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else

                '## Posiciona no último registro pesquisado ...
                If Linha_Atual > 0 Then
                    ' Binding leaves the first row selected; it is cleared so that only the
                    ' remembered row stays highlighted.
                    dgv_Detalhamento.Rows(0).Selected = False
                    ' Linha_Atual must be below RowCount. Otherwise the indexer throws, and the
                    ' catch skips Loading_Fim and the cost total.
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If

            '## Finaliza a barra de progressão ...
            Loading_Fim(False)

            '## Atualiza o Custo Total de Itens da Ficha ...
            Call Calcula_Custo_Total(ed_Material.Text, ed_VlCusto_Total.Text)

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Atualiza_Item()

        Try

            '## Reorganiza os itens para que não fique buracos nos números das linhas ...
            Dim TbAtualiza As New ADODB.Recordset
            With TbAtualiza

                .ActiveConnection = CnBanco
                ' A client cursor is requested so that RecordCount is a real row count and the
                ' rows read stay fixed while they are being renumbered.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                '## Monta o SQL de Pesquisa ...
                Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " + CStr(Val(ed_Material.Text)) + ") ORDER BY CD_ITEM"

                '## Executa a Pesquisa ...
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAtualiza, SQL)

                '## Limpa a variável ...
                SQL = String.Empty

                '## Caso tenha registros ...
                If .RecordCount > 0 Then

                    Dim CD_ITEM As Integer = 1

                    .MoveFirst()
                    ' The recordset is read client side, so the UPDATEs sent through CnBanco do
                    ' not change the values being walked. Each UPDATE matches the number as it was
                    ' read. For example, lines numbered 1, 2, 4 become 1, 2, 3, read in ascending
                    ' order of their current item number.
                    While .EOF = False
                        '## Atualiza o Item caso exista uma variação na ordem de exibição .
                        Call CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET CD_ITEM = " + CStr(CD_ITEM) + " WHERE (CD_MATERIAL = " + CStr(Val(ed_Material.Text)) + ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        '## Obtém o próximo Item na sequência de acordo com a exibição da linha ...
                        CD_ITEM = CD_ITEM + 1

                        .MoveNext()

                    End While
                End If

                '## Fecha o Recordset Temporário ...
                .Close()

            End With

            '## Deleta o componente da memória ...
            TbAtualiza = Nothing

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL_FICHA_TECNICA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL_FICHA_TECNICA_NOME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_CUSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' This runs after the columns exist, so later rebinding keeps them. The named columns
            ' above must already be in the grid, or the lookup throws.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Busca_Valor_Custo()

        Try

            ' The product code is concatenated into the SQL filters below, so a non-numeric code
            ' stops here before any lookup.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub

            '## Muda o Status da janela ...
            st_Status.Text = "Aguarde... Buscando Valor do Custo."
            Application.DoEvents()

            '## procura em todos os Fornecedores, pelo Menor Preço de Compra ...
            Select Case cmb_TipoCalculo.SelectedIndex
                ' The index is CD_TIPO_CUSTO - 1 (see Localizar). Index 1 has no lookup and always
                ' sets the cost to 0.
                Case 0
                    txt_VlCusto.Text = Busca_Valor_Ultima_Compra(txt_Produto.Text, Variaveis.Codigo_Filial)
                Case 1
                    txt_VlCusto.Text = 0
                Case 2
                    txt_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)
                Case 3
                    txt_VlCusto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_REPOSICAO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                Case 4
                    txt_VlCusto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_CUSTO_FINAL", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
            End Select

            '## Formata a área do custo ...
            Formata_Campos()

        Catch EX As Exception
            Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
