' Maintains the aggregated cost rows in TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS for one produced
' product of the production order that is open in frm_Ordem_Producao. Loading copies the order
' header from that form, fills the produced-products grid and then the cost grid of the selected
' product, and enters new-entry mode. Toolbar buttons send the configured keys, and the form's
' KeyDown handler turns them into Novo, Gravar, Alterar, Excluir or Cancelar. The percentage and
' value fields are kept in step against the order's total pointed consumption cost from
' BuscarValorCustoTotalApontado. State shared across methods includes lbl_ID (zero means unsaved),
' the global Codigo_Pesquisado used by Localizar, and ehCalculadoPorcentagem, which Gravar reads.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.BD.ConnectionAdo
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Informatica
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios

Public Class frm_Produto_Produzido_Custos_Agregados
    ''' <summary>
    ''' Get_Permissao_Usuario fills this in Load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields
    ''' decide, in Controla_Botoes, which buttons and fields open. FormClosed closes it.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Created in code. Carrega_Dados_Cabecalho writes the order's client text into it and disables
    ''' it.
    ''' </summary>
    Dim ed_Entidade As TextBox = New TextBox
    ''' <summary>
    ''' This flag is True only after the percentage field has validated, or the save key has
    ''' recalculated the value, with a percentage above zero. A new entry clears it.
    ''' Gravar uses it to decide whether VL_CUSTO is already a total.
    ''' </summary>
    Private ehCalculadoPorcentagem As Boolean = False

    ''' <summary>
    ''' Turns a value into a numeric SQL literal for the string-built queries below.
    ''' Decimal.TryParse reads the text with the current culture, and the result is written with the
    ''' invariant culture. Under a comma-decimal culture, "12,5" becomes "12.5". Nothing, empty or
    ''' non-numeric input becomes the literal NULL, and a comparison such as CD_ID = NULL matches no
    ''' row under standard SQL comparison.
    ''' </summary>
    Private Function Valor_Sql(valor As Object) As String
        Dim numero As Decimal
        If valor IsNot Nothing AndAlso Decimal.TryParse(Convert.ToString(valor), numero) Then
            Return numero.ToString(Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Takes toolbar images by fixed index from the main form's image list, skipping indexes 3 and
    ''' 4. If an index is missing, the exception stops the remaining assignments, and Trata_Erros
    ''' reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)

        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 is new entry, 3 is edit and 4 is browsing a loaded record. Any other value only
    ''' changes the status text. When the user has none of the three rights, every mode ends with
    ''' the fields locked through Habilita_Campo(2) and the main action buttons off.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text paint before the work continues.
            Application.DoEvents()

            'Se inclui = 0 (False), Exclui = 0 (False) e Altera = 0 (False), então Bloqueia o Todos os Botões.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                'Senão tem permissão total, executa o procedimento normal de TRAVAS.
                Select Case Comando
                    Case 1  'Novo
                        'Se NAO PODE INCLUIR, Bloqueia os Campos.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' In new-entry mode Novo and Editar are always off and Cancelar is on,
                        ' whatever the insert right.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' When no product has been chosen yet, the grid's current product row
                        ' supplies it. Cell 1 is the code and cell 2 is the description, so code
                        ' 15 with description X shows as "15 - X".
                        If Trim(lbl_Item_Producao.Text) = "" Then
                            If dgv_Produtos_Produzido.RowCount > 0 Then
                                ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                                lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                                lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells(2).Value
                            End If
                        End If

                        ' The header is re-read from frm_Ordem_Producao each time new-entry mode
                        ' starts, so ed_Entrada always matches the open order.
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Only the change right alters anything here. Without it the buttons keep
                    ' their previous state, and Alterar then reads btn_Editar.
                    Case 3  'Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Browse mode, used after Localizar. Fields are locked and Salvar, Excluir and
                    ' Cancelar are off. Novo and Editar follow the insert and change rights.
                    Case 4

                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the order code, client, entry date and user from frm_Ordem_Producao and disables
    ''' those fields. ed_Entrada becomes the order key that every query in this form filters on, so
    ''' this has to run before the grids load.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            '################################################################################
            '#                        CARREGA DADOS CABEÇALHO                               #
            '################################################################################

            ed_Entrada.Text = frm_Ordem_Producao.lbl_Cod.Text
            ed_Entrada.Enabled = False
            lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text
            ed_Entidade.Text = frm_Ordem_Producao.txt_Cliente.Text
            ed_Entidade.Enabled = False
            ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            ed_DtEmissao.Enabled = False
            ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text
            ed_Usuario.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the cost rows of the current order and the selected produced product. Each row is
    ''' joined to its cost item, that item's cost header and the item's material, which supplies the
    ''' description. CD_ITEM is a running number 1..n in CD_ID order and is not stored. The grid
    ''' then reselects the row numbered in ed_Item, and the quantity and value totals are
    ''' recomputed.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds_Sql_01 As DataSet = New DataSet
            Dim bs_Sql_01 As BindingSource = New BindingSource
            Dim sSql As String


            Dim sb = New StringBuilder()
            sb.Append("SELECT")
            sb.Append("    ROW_NUMBER() OVER(ORDER BY TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.CD_ID) AS CD_ITEM, ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.CD_ID, ")
            sb.Append("    TBL_MATERIAIS.DS_MATERIAL, ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.CD_ORDEM_PRODUCAO, ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.CD_PRODUTO_PRODUZIDO, ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.PR_CUSTO, ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.VL_CUSTO, ")
            sb.Append("    TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM.CD_CUSTO_ITEM ")
            sb.Append("FROM ")
            sb.Append("    TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS ")
            sb.Append("INNER JOIN ")
            sb.Append("TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM ")
            sb.Append("    ON TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS.CD_CUSTO_AGREGADO = TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM.CD_CUSTO_ITEM ")
            sb.Append("INNER JOIN")
            sb.Append("    TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO ")
            sb.Append("    ON TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO.CD_CUSTO = TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM.CD_CUSTO ")
            sb.Append("INNER JOIN ")
            sb.Append("    TBL_MATERIAIS ")
            sb.Append("    ON TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL ")
            sb.Append("WHERE ")
            sb.Append($"   (CD_ORDEM_PRODUCAO = {Valor_Sql(ed_Entrada.Text)}) ")
            sb.Append("AND ")
            ' The product filter reads the current row of dgv_Produtos_Produzido, so that grid
            ' must already be loaded. If it has no current row, this line throws and Trata_Erros
            ' handles it before any loading starts.
            sb.Append($"   (CD_PRODUTO_PRODUZIDO = {Valor_Sql(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value)}) ")
            sb.Append("ORDER BY")
            sb.Append("    CD_ID")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia()

            Set_Data_Pesquisa(sb.ToString(), ds_Sql_01, "TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS")


            bs_Sql_01.DataSource = ds_Sql_01
            bs_Sql_01.DataMember = ds_Sql_01.Tables("TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS").TableName
            dgv_Detalhamento.AutoGenerateColumns = False
            dgv_Detalhamento.DataSource = bs_Sql_01

            ' ed_Item holds a 1-based item number. Number 3 selects row index 2. A number beyond
            ' the row count selects the last row, so 7 with 5 rows selects index 4. Non-numeric
            ' text selects nothing.
            If dgv_Detalhamento.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    If IsNumeric(ed_Item.Text) Then
                        If ed_Item.Text > dgv_Detalhamento.RowCount Then
                            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                        Else
                            dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                        End If
                    End If
                End If
            End If

            ed_TotalQuantidade.Text = dgv_Detalhamento.Rows.Count

            Dim totalValorCusto As Decimal = 0

            ' Sums VL_CUSTO over every grid row, parsed with the current culture. For example,
            ' 10,00 + 5,50 gives 15,50 in ed_TotalVl_Custos.
            For Each row As DataGridViewRow In dgv_Detalhamento.Rows
                totalValorCusto += Decimal.Parse(row.Cells("VL_CUSTO").Value)
            Next

            ed_TotalVl_Custos.Text = totalValorCusto

            Loading_Fim()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry fields for a new cost. The ID "000000" compares as 0 in Gravar, Cancelar
    ''' and Excluir, which marks the record as unsaved. ed_Item becomes the row count plus one, so 3
    ''' rows give item 4. Clearing ehCalculadoPorcentagem makes Gravar treat a typed value as a
    ''' per-unit cost.
    ''' </summary>
    Private Sub Novo()
        Try
            lbl_ID.Text = "000000"
            txt_Custo_Agregado.Text = ""
            lbl_Custo_Agregado.Text = ""
            ' The comma separator matches what CDbl and Double.Parse read later under a
            ' comma-decimal culture.
            txt_Percentual_Custo.Text = "0,00"
            txt_Valor_Custo.Text = "0,00"
            ehCalculadoPorcentagem = False
            ed_Item.Text = dgv_Detalhamento.Rows.Count + 1
            Controla_Botoes(1)
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when a row already exists for this cost code, produced product and order. If an
    ''' exception occurs, the function falls off the end and returns False.
    ''' </summary>
    Private Function VerificarCustoCadastrado() As Boolean

        Dim existe As Boolean = False

        Try
            Dim TbProduto_Produzido As Recordset = New Recordset
            TbProduto_Produzido.ActiveConnection = CnBanco
            TbProduto_Produzido.CursorLocation = CursorLocationEnum.adUseClient

            Dim _sql As String = "SELECT * FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE CD_CUSTO_AGREGADO = " & Valor_Sql(txt_Custo_Agregado.Text) & " AND CD_PRODUTO_PRODUZIDO = " & Valor_Sql(ed_Item_Producao.Text) & " AND CD_ORDEM_PRODUCAO = " & Valor_Sql(ed_Entrada.Text)

            ' The client-side cursor set above gives ADO an exact RecordCount, which is what the
            ' test below relies on.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProduto_Produzido, _sql)

            _sql = String.Empty

            If TbProduto_Produzido.RecordCount > 0 Then
                existe = True
            End If

            TbProduto_Produzido.Close()
            TbProduto_Produzido = Nothing

            Return existe

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Saves the current entry. It refuses while any field still carries an ErrorProvider error,
    ''' and it requires at least one consumption row for the order. It opens the row by CD_ID for a
    ''' saved record, or by order, product and cost for a new one, and rejects duplicates on new
    ''' entries. After writing the fields, it reloads the grid and returns to new-entry mode.
    ''' </summary>
    Private Sub Gravar()
        Try
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' Counts the order's rows in TBL_ORDEM_PRODUCAO_CONSUMO. Zero means there is
                ' nothing to base an aggregated cost on, so the save stops.
                Dim totalItensesValor As Integer = retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_ENTRADA) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {Valor_Sql(ed_Entrada.Text)}")
                If totalItensesValor = 0 Then
                    MsgBox("Para cálculo do custo agregado são necessários itens de consumo.")
                    Exit Sub
                End If

                Dim TbProduto_Produzido As Recordset = New Recordset
                TbProduto_Produzido.ActiveConnection = CnBanco
                TbProduto_Produzido.CursorLocation = CursorLocationEnum.adUseClient

                ' A newly created Recordset is closed, so this branch always runs here.
                If TbProduto_Produzido.State = 0 Then
                    Dim _sql As String = "SELECT * FROM DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE (CD_ORDEM_PRODUCAO = " & Valor_Sql(ed_Entrada.Text) & ") AND CD_PRODUTO_PRODUZIDO = " & Valor_Sql(ed_Item_Producao.Text) & " AND CD_CUSTO_AGREGADO = " & Valor_Sql(txt_Custo_Agregado.Text)
                    ' The comparison is numeric: "000000" is 0, so new entries are looked up by
                    ' the natural key and saved ones by CD_ID.
                    If lbl_ID.Text <> 0 Then _sql = "SELECT * FROM DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE CD_ID = " & Valor_Sql(lbl_ID.Text)
                    ' With a client-side cursor location, ADO supplies a static cursor whatever
                    ' cursor type is requested here.
                    TbProduto_Produzido.Open(_sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    _sql = String.Empty
                End If

                ' When no row matches, AddNew makes the later Update an insert. Otherwise Update
                ' overwrites the row that was read.
                If TbProduto_Produzido.RecordCount = 0 Then
                    TbProduto_Produzido.AddNew()
                Else
                    ' A saved record (lbl_ID not zero) is read by its CD_ID and overwritten. On a
                    ' new entry, an existing row for the same order, product and cost is
                    ' reported as a duplicate and nothing is written.
                    If lbl_ID.Text = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "Campo Custo Agregado já cadastrado.", ErrorIconAlignment.MiddleLeft)
                        lbl_Custo_Agregado.Text = ""
                        TbProduto_Produzido.Close()
                        Exit Sub
                    End If
                End If

                TbProduto_Produzido.Fields("CD_ORDEM_PRODUCAO").Value = ed_Entrada.Text
                TbProduto_Produzido.Fields("CD_PRODUTO_PRODUZIDO").Value = ed_Item_Producao.Text
                TbProduto_Produzido.Fields("CD_CUSTO_AGREGADO").Value = txt_Custo_Agregado.Text
                TbProduto_Produzido.Fields("PR_CUSTO").Value = FormatDecimalValue(txt_Percentual_Custo.Text)

                ' ehCalculadoPorcentagem is set by the percentage field's Validating handler and
                ' by the save key.
                ' When it is set, the value was already derived from the percentage, so it is
                ' stored as the total without multiplying again.
                If ehCalculadoPorcentagem Then
                    TbProduto_Produzido.Fields("VL_CUSTO").Value = Double.Parse(txt_Valor_Custo.Text)
                Else
                    ' Otherwise the value is taken as a per-unit cost and multiplied by the
                    ' product's produced quantity, so 2,50 with a quantity of 40 stores 100,00.
                    TbProduto_Produzido.Fields("VL_CUSTO").Value = Double.Parse(txt_Valor_Custo.Text) * dgv_Produtos_Produzido.CurrentRow.Cells("NR_QUANTIDADE_PRODUZIDA").Value
                End If

                TbProduto_Produzido.Update()
                TbProduto_Produzido.Close()
                TbProduto_Produzido = Nothing

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' Reloading before Novo means Novo's item number counts the new row. With 3 rows
                ' before the save there are 4 after it, and ed_Item becomes 5.
                Carrega_Grid_Itens()

                Controla_Botoes(1)
                Novo()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one cost row into the fields, using the global Codigo_Pesquisado as its CD_ID. Zero
    ''' means there is nothing to find. The query also requires the current order and the currently
    ''' selected product, so an ID belonging to another product finds nothing. The form then ends in
    ''' browse mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia()

            Dim _sql As String = ""
            Dim TbProduto_Produzido As Recordset = New Recordset
            TbProduto_Produzido.ActiveConnection = CnBanco
            TbProduto_Produzido.CursorLocation = CursorLocationEnum.adUseClient

            If TbProduto_Produzido.State = 1 Then TbProduto_Produzido.Close()

            ' Here the materials join is on P.CD_PRODUTO_PRODUZIDO, so DS_MATERIAL is the produced
            ' product's description. In the grid query it is the cost item's material.
            _sql = "SELECT P.CD_ID, P.CD_CUSTO_AGREGADO, C.DS_CUSTO, P.CD_ORDEM_PRODUCAO, P.CD_PRODUTO_PRODUZIDO, M.DS_MATERIAL, P.PR_CUSTO, P.VL_CUSTO FROM DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS P INNER JOIN TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM I ON P.CD_CUSTO_AGREGADO = I.CD_CUSTO_ITEM INNER JOIN TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO C ON C.CD_CUSTO = I.CD_CUSTO INNER JOIN TBL_MATERIAIS M ON P.CD_PRODUTO_PRODUZIDO = M.CD_MATERIAL WHERE (CD_ORDEM_PRODUCAO = " & Valor_Sql(frm_Ordem_Producao.lbl_Cod.Text) & ") AND (CD_ID = " & Codigo_Pesquisado & ") AND (CD_PRODUTO_PRODUZIDO = " & Valor_Sql(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value) & ")"

            TbProduto_Produzido.Open(_sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The code is cleared as soon as the query is open, so a later call without a new code
            ' exits at the first check.
            Codigo_Pesquisado = 0
            _sql = String.Empty

            If TbProduto_Produzido.RecordCount > 0 Then
                If IsNumeric(TbProduto_Produzido.Fields("CD_ID").Value) Then
                    lbl_ID.Text = TbProduto_Produzido.Fields("CD_ID").Value
                End If

                If IsNumeric(TbProduto_Produzido.Fields("CD_ID").Value) Then
                    ' The item number comes from the cost grid's current row, not from the
                    ' recordset. After a double-click it matches the clicked row.
                    ed_Item.Text = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                End If

                If IsNumeric(TbProduto_Produzido.Fields("CD_PRODUTO_PRODUZIDO").Value) Then
                    ed_Item_Producao.Text = TbProduto_Produzido.Fields("CD_PRODUTO_PRODUZIDO").Value
                End If
                If Not IsDBNull(TbProduto_Produzido.Fields("DS_MATERIAL").Value) Then
                    lbl_Item_Producao.Text = TbProduto_Produzido.Fields("DS_MATERIAL").Value
                End If
                If IsNumeric(TbProduto_Produzido.Fields("CD_CUSTO_AGREGADO").Value) Then
                    txt_Custo_Agregado.Text = TbProduto_Produzido.Fields("CD_CUSTO_AGREGADO").Value
                End If
                If Not IsDBNull(TbProduto_Produzido.Fields("DS_CUSTO").Value) Then
                    ' The label shows the cost description followed by the produced product's
                    ' description.
                    lbl_Custo_Agregado.Text = TbProduto_Produzido.Fields("DS_CUSTO").Value + " - " + TbProduto_Produzido.Fields("DS_MATERIAL").Value
                End If
                If Not IsDBNull(TbProduto_Produzido.Fields("PR_CUSTO").Value) Then
                    txt_Percentual_Custo.Text = TbProduto_Produzido.Fields("PR_CUSTO").Value
                End If
                If Not IsDBNull(TbProduto_Produzido.Fields("VL_CUSTO").Value) Then
                    txt_Valor_Custo.Text = TbProduto_Produzido.Fields("VL_CUSTO").Value
                End If


                TbProduto_Produzido.Close()
                TbProduto_Produzido = Nothing

                Carrega_Dados_Cabecalho()

                ' A loaded record stays locked until the edit key calls Alterar.
                Controla_Botoes(4)
                Loading_Fim()

                dgv_Produtos_Produzido.Enabled = True

                frm_Principal.st_Status.Text = "Pronto."
            Else
                TbProduto_Produzido.Close()
                Controla_Botoes(4)
                Carrega_Dados_Cabecalho()
                Loading_Fim()
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A status of 2 on the order form blocks changes, and the message reports the order as
    ''' finished or invoiced. Otherwise the form enters edit mode.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Producao.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            Else
                Controla_Botoes(3)
                ' A successful switch to edit mode turns btn_Editar off, and so does having no
                ' rights at all. In both cases this exits, and Controla_Botoes has already set the
                ' status text.
                If btn_Editar.Enabled = False Then Exit Sub
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record (ID above zero) is reloaded from the database, which discards unsaved edits
    ''' and returns to browse mode. An unsaved entry resets the form to new-entry mode with the ID
    ''' back at "000000".
    ''' </summary>
    Private Sub Cancelar()
        Try
            If lbl_ID.Text > 0 Then
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
                Carrega_Dados_Cabecalho()
                lbl_ID.Text = "000000"
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the delete button is enabled. With a numeric cost code it deletes the stored
    ''' row. Otherwise it asks whether to abandon the entry. After either confirmed path, the grid
    ''' is reloaded and a new entry starts.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                ' With a numeric cost code, the row deleted is the loaded record's CD_ID,
                ' not the typed code. The delete is also limited to this order and produced
                ' product.
                If IsNumeric(txt_Custo_Agregado.Text) Then

                    If (MsgBox("Confirma Exclusão do Item referente ao Custo Agregado: " & lbl_Custo_Agregado.Text & "?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                        Exit Sub
                    Else
                        Loading_Inicia()

                        CnBanco.Execute("DELETE FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE (CD_ORDEM_PRODUCAO = " & Valor_Sql(ed_Entrada.Text) & ") AND (CD_ID = " & Valor_Sql(lbl_ID.Text) & ") AND (CD_PRODUTO_PRODUZIDO = " & Valor_Sql(ed_Item_Producao.Text) & ")")

                        Loading_Fim()

                    End If
                Else
                    ' A non-numeric cost code means no stored row is involved, so the prompt only
                    ' confirms discarding the typed entry.
                    If (MsgBox("Cancelar Cadastro?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                        Exit Sub
                    End If

                End If

                Carrega_Grid_Itens()

                Novo()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every cost row of the current order and produced product with one statement after a
    ''' single confirmation. Rows of other products in the same order are untouched.
    ''' </summary>
    Private Sub ExcluirTodos()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If (MsgBox("Confirma Exclusão dos Itens referentes aos Custos Agregados?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                    Exit Sub
                Else
                    Loading_Inicia()

                    CnBanco.Execute("DELETE FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE (CD_ORDEM_PRODUCAO = " & Valor_Sql(ed_Entrada.Text) & ") AND (CD_PRODUTO_PRODUZIDO = " & Valor_Sql(ed_Item_Producao.Text) & ")")

                    Loading_Fim()

                End If

                Carrega_Grid_Itens()

                Novo()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the produced-products grid for the order from SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO,
    ''' ordered by CD_ITEM. Carrega_Grid_Itens reads this grid's current row, so this must run
    ''' first.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Produzido()
        Try
            Dim ds_Sql_02 As DataSet = New DataSet
            Dim bs_Sql_02 As BindingSource = New BindingSource

            Dim Sql As String = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & Valor_Sql(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia()

            Set_Data_Pesquisa(Sql, ds_Sql_02, "SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")

            bs_Sql_02.DataSource = ds_Sql_02
            bs_Sql_02.DataMember = ds_Sql_02.Tables("SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO").TableName

            dgv_Produtos_Produzido.AutoGenerateColumns = False
            dgv_Produtos_Produzido.DataSource = bs_Sql_02

            If dgv_Produtos_Produzido.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            End If

            Loading_Fim()

            Dim _sql As String
            _sql = String.Empty

            ' The same default product fill as in Controla_Botoes uses cell positions 1 and 2
            ' here. The double-click handler uses the named columns, so reordering the grid's
            ' columns changes what lands here.
            If Trim(lbl_Item_Producao.Text) = "" Then
                If dgv_Produtos_Produzido.RowCount > 0 Then
                    ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                    lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                    lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells(2).Value
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the tab order, reads permissions, and prepares the toolbar, settings and focus helpers.
    ''' It then loads the header and both grids. An order with status 2 locks every field and
    ''' button. Any other status starts a new entry.
    ''' </summary>
    Private Sub frm_Produto_Produzido_Custos_Agregados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim manager As TabOrderManager = New TabOrderManager(Me)

        Try
            Dim scheme As TabOrderManager.TabScheme

            scheme = TabOrderManager.TabScheme.AcrossFirst

            manager.SetTabOrder(scheme)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The header must come before the grids because ed_Entrada feeds both grid queries.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens_Produzido()

            'Exibe a linha inicial do Grid na hora que exibe a tela.
            Carrega_Grid_Itens()

            ' The inner test repeats this condition, so the message is always shown when the order
            ' is locked.
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                ed_Item.Enabled = False
                ed_Item_Producao.Enabled = False
                txt_Custo_Agregado.Enabled = False
                btn_Custo_Agregado.Enabled = False
                txt_Percentual_Custo.Enabled = False
                txt_Valor_Custo.Enabled = False
                dgv_Detalhamento.Enabled = False

                ed_TotalQuantidade.Enabled = False
                ed_TotalVl_Custos.Enabled = False

                btn_Novo.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                btn_Excluir_Item.Enabled = False
                btn_Salvar.Enabled = False
                btn_Cancelar.Enabled = False

                If frm_Ordem_Producao.ed_Status.Text = 2 Then
                    MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Producao.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                Controla_Botoes(1)
                Novo()
            End If

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is the ADO open state, so only an open permissions recordset is closed before
    ''' Libera_Form runs.
    ''' </summary>
    Private Sub frm_Produto_Produzido_Custos_Agregados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub frm_Produto_Produzido_Custos_Agregados_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            'Coloca Form Maximizado.
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the configured action keys, and only without Shift. e.Handled stays False, so the
    ''' key still reaches the focused control.
    ''' </summary>
    Private Sub frm_Produto_Produzido_Custos_Agregados_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                ' For the save key the percentage is applied first. For example, 10 against a
                ' consumption total of 1.500,00 gives 150,00, and the value is marked as a total.
                ' The value then recomputes the percentage.
                If Not String.IsNullOrEmpty(txt_Percentual_Custo.Text) AndAlso CDbl(txt_Percentual_Custo.Text) > 0 Then
                    Dim percentualCusto = Double.Parse(txt_Percentual_Custo.Text)
                    Dim totalValorConsumo = BuscarValorCustoTotalApontado()
                    ' {0:N} writes two decimals with group separators in the current culture, such
                    ' as "1.234,50" under a comma-decimal culture. Double.Parse in Gravar accepts
                    ' the separators.
                    txt_Valor_Custo.Text = String.Format("{0:N}", ((percentualCusto / 100) * totalValorConsumo))
                    ehCalculadoPorcentagem = True
                Else
                    ehCalculadoPorcentagem = False
                End If

                ' Recomputing from the rounded value can shift the percentage. 7,333% of 1.000,00
                ' shows 73,33, which turns the percentage into 7,33.
                If CDbl(txt_Valor_Custo.Text) > 0 Then
                    Dim valorCusto = Double.Parse(txt_Valor_Custo.Text)
                    Dim totalValorConsumo = BuscarValorCustoTotalApontado()
                    If totalValorConsumo > 0 Then
                        txt_Percentual_Custo.Text = String.Format("{0:N}", (valorCusto / totalValorConsumo) * 100)
                    End If
                End If

                Gravar()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in the global frm_Nome and opens the standard search form through
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Custo_Agregado_Click(sender As Object, e As EventArgs) Handles btn_Custo_Agregado.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, frm_Nome)
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A percentage above zero sets ehCalculadoPorcentagem and derives the value from the
    ''' consumption total. 5 against 2.000,00 gives 100,00. With no consumption total, the field is
    ''' flagged with an error, the value is set to "0.00" and the flag stays set. Zero or empty text
    ''' clears the flag. e.Cancel is never set, so focus can still leave the field.
    ''' </summary>
    Private Sub txt_Percentual_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Percentual_Custo.Validating
        Try
            If Not String.IsNullOrEmpty(txt_Percentual_Custo.Text) Then

                If CDbl(txt_Percentual_Custo.Text) > 0 Then
                    Dim percentualCusto = Double.Parse(txt_Percentual_Custo.Text)
                    ehCalculadoPorcentagem = True

                    Dim totalValorConsumo = BuscarValorCustoTotalApontado()

                    If totalValorConsumo > 0 Then
                        txt_Valor_Custo.Text = String.Format("{0:N}", ((percentualCusto / 100) * totalValorConsumo))
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Percentual_Custo, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Percentual_Custo, "Para cálculo do custo agregado são necessários itens de consumo.", ErrorIconAlignment.MiddleLeft)
                        txt_Valor_Custo.Text = "0.00"
                    End If

                Else
                    ehCalculadoPorcentagem = False
                End If
            Else
                ehCalculadoPorcentagem = False
            End If

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sums VL_CUSTO_TOTAL_QUANTIDADE_APONTADA from the consumption view for the order. Any
    ''' exception is reported and the function returns 0, which callers read as "no consumption".
    ''' </summary>
    Private Function BuscarValorCustoTotalApontado() As Double
        Dim totalValorConsumo As Double = 0

        Try
            totalValorConsumo = retornarValorConsulta(Of Double)($"SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = {Valor_Sql(ed_Entrada.Text)}) ")

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try

        Return totalValorConsumo

    End Function


    ''' <summary>
    ''' The configured search key opens the same search form as the button beside the field.
    ''' </summary>
    Private Sub txt_Custo_Agregado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Custo_Agregado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Custo_Agregado_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character's code passes through Numeros, and the returned code replaces the
    ''' character.
    ''' </summary>
    Private Sub txt_Custo_Agregado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Custo_Agregado.KeyPress
        Try
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press at form level goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_Produto_Produzido_Custos_Agregados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A value above zero recomputes the percentage as value divided by the consumption total times
    ''' 100, so 150,00 of 1.500,00 gives 10,00. ehCalculadoPorcentagem is left as it was. Empty text
    ''' makes CDbl throw, and the handler reports it.
    ''' </summary>
    Private Sub txt_Valor_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Valor_Custo.Validating
        Try
            If CDbl(txt_Valor_Custo.Text) > 0 Then
                Dim valorCusto = Double.Parse(txt_Valor_Custo.Text)
                Dim totalValorConsumo = BuscarValorCustoTotalApontado()
                If totalValorConsumo > 0 Then
                    txt_Percentual_Custo.Text = String.Format("{0:N}", (valorCusto / totalValorConsumo) * 100)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Valor_Custo, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Valor_Custo, "Para cálculo do custo agregado são necessários itens de consumo.", ErrorIconAlignment.MiddleLeft)
                    txt_Percentual_Custo.Text = "0.00"
                End If
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code is looked up among the aggregated cost items. If none is found, the field is
    ''' flagged and e.Cancel keeps focus there. If one is found, the label is filled and the item's
    ''' default PR_CUSTO and VL_CUSTO overwrite the typed fields. A non-numeric code clears the
    ''' label and the error.
    ''' </summary>
    Private Sub txt_Custo_Agregado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Custo_Agregado.Validating
        Try
            If IsNumeric(txt_Custo_Agregado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Agregado."
                Application.DoEvents()

                Dim Tb_Custo_Agregado As Recordset = New Recordset
                Dim _sql As String
                Tb_Custo_Agregado.ActiveConnection = CnBanco
                Tb_Custo_Agregado.CursorLocation = CursorLocationEnum.adUseClient

                _sql = "SELECT I.CD_CUSTO_ITEM AS CD_CODIGO, C.DS_CUSTO AS DS_NOME, M.DS_MATERIAL AS DS_MATERIAL, I.PR_CUSTO AS PR_CUSTO, I.VL_CUSTO AS VL_CUSTO FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM I INNER JOIN TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO C ON I.CD_CUSTO = C.CD_CUSTO INNER JOIN TBL_MATERIAIS M ON I.CD_MATERIAL = M.CD_MATERIAL WHERE I.CD_CUSTO_ITEM = " & txt_Custo_Agregado.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Custo_Agregado, _sql)

                _sql = String.Empty

                If Tb_Custo_Agregado.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Custo_Agregado.Text = Tb_Custo_Agregado.Fields("DS_NOME").Value + " - " + Tb_Custo_Agregado.Fields("DS_MATERIAL").Value
                    txt_Percentual_Custo.Text = Tb_Custo_Agregado.Fields("PR_CUSTO").Value
                    txt_Valor_Custo.Text = Tb_Custo_Agregado.Fields("VL_CUSTO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb_Custo_Agregado.Close()
                Tb_Custo_Agregado = Nothing
            Else
                lbl_Custo_Agregado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Custo_Agregado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The button calls Gravar directly, so the save key's recalculation of percentage and value
    ''' does not run on a click.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            Gravar()
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked row's CD_ID to Localizar through the global Codigo_Pesquisado.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
                Localizar()
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    '############################################################
    '                      Clique dos Botões 
    '############################################################
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            ' Toolbar buttons send the configured key to the form, so a click follows the same
            ' KeyDown path as the key itself. Busca_Descricao_Tecla supplies the key name placed
            ' in SendKeys braces.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' Unlike the other buttons, this calls ExcluirTodos directly, with no key behind it.
            ExcluirTodos()
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    '############################################################

    Private Sub dgv_Produtos_Produzido_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Produtos_Produzido.DoubleClick
        ' Choosing a product starts a new entry unless the order is locked, makes that product
        ' current and reloads its costs. The item number is set again afterwards because Novo
        ' counted the previous product's rows.
        Try
            If dgv_Produtos_Produzido.RowCount > 0 Then
                If frm_Ordem_Producao.ed_Status.Text <> 2 Then
                    Novo()
                End If
                ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value
                lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value
                lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells("DS_MATERIAL_PRODUZIR").Value
            End If

            Carrega_Grid_Itens()

            ed_Item.Text = dgv_Detalhamento.Rows.Count + 1

        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enter asks for confirmation, recomputes the percentage from the value, saves, and returns
    ''' focus to the cost code for the next entry. ehCalculadoPorcentagem is not changed here.
    ''' </summary>
    Private Sub txt_Valor_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Valor_Custo.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If (MsgBox("Confirma Gravar o Registro?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbYes) Then
                    Dim TbProduto_Produzido As Recordset = New Recordset
                    If CDbl(txt_Valor_Custo.Text) > 0 Then
                        Dim valorCusto = Double.Parse(txt_Valor_Custo.Text)
                        Dim totalValorConsumo = BuscarValorCustoTotalApontado()
                        If totalValorConsumo > 0 Then
                            txt_Percentual_Custo.Text = String.Format("{0:N}", (valorCusto / totalValorConsumo) * 100)
                        End If
                    End If
                    Gravar()

                    txt_Custo_Agregado.Focus()
                End If

            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' KeyDown fires before the pressed character enters the text, so the value is computed from
    ''' the previous percentage text. Typing "5" after "1" computes from "1". A zero consumption
    ''' total gives 0,00 with no error mark, and the flag is not touched.
    ''' </summary>
    Private Sub txt_Percentual_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Percentual_Custo.KeyDown
        Try
            If Not String.IsNullOrEmpty(txt_Percentual_Custo.Text) AndAlso CDbl(txt_Percentual_Custo.Text) > 0 Then
                Dim percentualCusto = Double.Parse(txt_Percentual_Custo.Text)
                Dim totalValorConsumo = BuscarValorCustoTotalApontado()
                txt_Valor_Custo.Text = String.Format("{0:N}", ((percentualCusto / 100) * totalValorConsumo))
            End If
        Catch Ex As Exception
            Trata_Erros($"{Ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
End Class
