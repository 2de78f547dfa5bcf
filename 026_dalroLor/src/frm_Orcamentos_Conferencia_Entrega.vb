' Windows form that checks and records the delivery of the items of one order (CD_ORCAMENTO).
' Entering an order number rebuilds a per-user working table,
' TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA, from the order's undelivered items and shows it beside
' the items already delivered. Products are counted by typing codes into txt_Produto, or by
' importing a collector text file whose lines are replayed through that same validation, which
' adds to NR_QUANTIDADE_COLETOR and updates NR_QUANTIDADE_DIFERENCA. Executing the delivery stamps
' DT_ENTREGA in TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA and reloads the order, so delivered items
' drop out. Shared state is mostly database rows filtered by CD_USUARIO, plus configuration flags
' read at load and an import flag that changes how validation reports problems and shows progress.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Text
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento

Public Class frm_Orcamentos_Conferencia_Entrega
    '=================================================================================================================================
    ' DECLARAÇÃO DE VARIÁVEIS
    '=================================================================================================================================
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Ds_Titulos and Bs_Titulos hold the working rows of TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA for
    ''' the current user, bound to dgv_Produtos and to the navigation bar.
    ''' </summary>
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Delivered rows for the order in txt_Pedido, bound to dgv_Produtos_Entregues. The adapter is
    ''' created again on every reload.
    ''' </summary>
    Dim Ds_Titulos_Entregue As New DataSet
    Dim Bs_Titulos_Entregue As New BindingSource
    Dim Dt_Adapter_Entregue As OleDbDataAdapter
    ''' <summary>
    ''' Set from the system defaults at load. When True, every matched product opens the quantity
    ''' dialog instead of counting one unit.
    ''' </summary>
    Dim X_Digitar_Quantidade As Boolean = False
    ''' <summary>
    ''' When True and a code matches nothing, the product lookup is run a second time with the extra
    ''' identification criteria from Get_Materiais_Codigo_Identificacao.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' True while a collector file is being replayed, and reset by Get_Documento. It stops
    ''' Carrega_Grid from starting its own loading indicator inside the import's, and it makes
    ''' unmatched codes go to the inconsistency tree.
    ''' </summary>
    Dim X_Importou_Coletor As Boolean = False
    ''' <summary>
    ''' From the billing configuration. When True, Entregar_Produtos asks for the delivery date
    ''' instead of always using the server date.
    ''' </summary>
    Dim X_Informar_Data_Conferencia As Boolean = False
    Dim Linha_Atual As Integer
    Dim Ds_Observacoes As String
    ''' <summary>
    ''' Conference mode, read from the user configuration at load. It enables product counting,
    ''' shows the collector and difference columns, colours the rows and changes how Executa_Entrega
    ''' posts quantities.
    ''' </summary>
    Dim X_Conferencia As Boolean = False
    ''' <summary>
    ''' Service used to recalculate differences, read quantities already delivered and insert
    ''' counted quantities for an item.
    ''' </summary>
    Dim _orcamentoControleEntrega As New OrcamentoControleEntregaServico()

    '=================================================================================================================================
    ' ROTINAS
    '=================================================================================================================================
    Private Sub Carrega_Imagens()
        ' Every button icon is taken by index from the main form's shared image list, so the
        ' indexes must match that list's order.
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Digitar_Quantidade.Image = frm_Principal.img_Menus.Images.Item(119)
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images.Item(130)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the permission row for this form and user from SEL_PESQUISA_PERMISSOES_USUARIOS. When
    ''' include, delete and alter are all False, the caption gets " - SOMENTE LEITURA". The load
    ''' event uses Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' Reads the fields of the first record only. An empty result would make the field
            ' access throw, and the catch would report it.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reloads the working grid from TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA for the current user. In
    ''' conference mode it colours each row: light green when the row is checked and the counted
    ''' quantity equals the ordered quantity, otherwise MistyRose. Example: ordered 10, counted 10
    ''' and checked gives green; counted 9, or not checked, gives MistyRose. Passing
    ''' X_Ocultar_Conferido = True paints every row MistyRose.
    ''' </summary>
    Private Sub Carrega_Grid(Optional X_Ocultar_Conferido As Boolean = False)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            Application.DoEvents()

            ' Skipped during a collector import, because Importar_Produtos_Coletor already holds
            ' the loading indicator open while each replayed line reloads this grid.
            If X_Importou_Coletor = False Then Call Loading_Inicia(False)

            ' Cleared before refilling so rows from an earlier order or reload do not pile up in
            ' the same table.
            Ds_Titulos.Clear()

            ' The constant 'PD' AS DS_ORIGEM gives every row the same origin label for the
            ' DS_ORIGEM grid column. The filter on CD_USUARIO keeps other users' working rows out.
            Set_Data_Pesquisa("SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_ID_ITEM, CD_MATERIAL, CD_USUARIO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, NR_QUANTIDADE_COLETOR, NR_QUANTIDADE_DIFERENCA, VL_UNITARIO, VL_TOTAL, X_GERAR, 'PD' AS DS_ORIGEM FROM DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO = " & Codigo_Usuario, Ds_Titulos, "DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", 0)

            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA").TableName

            nav_Bar.BindingSource = Bs_Titulos
            dgv_Produtos.DataSource = Bs_Titulos

            ' Colouring runs after binding because it reads cell values from the grid rows, not
            ' from the DataSet.
            If X_Conferencia = True Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect

                Dim Cor As Color = System.Drawing.ColorTranslator.FromHtml("#D2FAD9")

                For Item As Long = 0 To (dgv_Produtos.RowCount - 1)
                    If X_Ocultar_Conferido = True Then
                        dgv_Produtos.Rows(Item).DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        If dgv_Produtos.Rows(Item).Cells.Item("X_GERAR").Value = True Then
                            If dgv_Produtos.Rows(Item).Cells("NR_QUANTIDADE_COLETOR").Value = dgv_Produtos.Rows(Item).Cells("NR_QUANTIDADE").Value Then
                                dgv_Produtos.Rows(Item).DefaultCellStyle.BackColor = Cor
                            Else
                                dgv_Produtos.Rows(Item).DefaultCellStyle.BackColor = Color.MistyRose
                            End If
                        Else
                            dgv_Produtos.Rows(Item).DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    End If
                Next
            End If


            If X_Importou_Coletor = False Then Call Loading_Fim(False)

            Dim Sql As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads items already marked X_ENTREGUE = 1 for the order typed in txt_Pedido into the lower
    ''' grid.
    ''' </summary>
    Private Sub Carrega_Grid_Entregues()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos Entregue."
            Application.DoEvents()

            Dim Sql As String = ""
            Dim Filtro As String = ""

            ' Leaves before the loading indicator starts, so the indicator is never left open for
            ' a blank or non-numeric order. The status text still shows the waiting message.
            If IsNumeric(txt_Pedido.Text) = False Then
                Exit Sub
            End If

            If IsNumeric(txt_Pedido.Text) Then
                Filtro = Filtro & "(CD_ORCAMENTO = " & txt_Pedido.Text & ")"
            End If

            Call Loading_Inicia(False)

            Ds_Titulos_Entregue.Clear()

            ' Busca Entregas Parciais
            Sql = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE X_ENTREGUE = 1 AND " & Filtro

            Dt_Adapter_Entregue = New OleDb.OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter_Entregue.Fill(Ds_Titulos_Entregue, "DBO.SEL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA")

            Bs_Titulos_Entregue.DataSource = Ds_Titulos_Entregue
            Bs_Titulos_Entregue.DataMember = Ds_Titulos_Entregue.Tables("DBO.SEL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA").TableName

            dgv_Produtos_Entregues.DataSource = Bs_Titulos_Entregue

            Call Loading_Fim(False)

            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the working set for the order in txt_Pedido. It validates the number, clears this
    ''' user's working rows, and copies any order items not yet tracked into the permanent control
    ''' table. It then copies the items that are still undelivered into the working table,
    ''' recalculates the differences through the service, and reloads both grids.
    ''' </summary>
    Sub Get_Documento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
            Application.DoEvents()

            ' A new order ends any collector session, so later validations stop writing to the
            ' inconsistency tree and the loading indicator works normally again.
            X_Importou_Coletor = False

            tv_Inconsistencias.Nodes.Clear()

            pn_Inconsistencias.Visible = False
            dgv_Produtos_Entregues.Visible = True
            lab_Produtos_Entregues.Visible = True

            ' Clears any earlier error on the field first, so that only the numeric check below
            ' decides whether the search goes on.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

            If IsNumeric(txt_Pedido.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Filtro As String = ""
            ' Only items of unfinished orders (X_FINALIZACAO = 0) with a positive total are taken.
            ' Example for order 150: "(X_FINALIZACAO = 0) AND (VL_TOTAL > 0) AND (CD_ORCAMENTO =
            ' 150)".
            Filtro = "(X_FINALIZACAO = 0) AND (VL_TOTAL > 0)"

            If IsNumeric(txt_Pedido.Text) Then
                Filtro = Filtro & " AND (CD_ORCAMENTO = " & txt_Pedido.Text & ")"
            End If

            Dim Filtro_Entrega As String = ""

            ' Verifica se Existe Item Gravado
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens Gravados."
            Application.DoEvents()

            If IsNumeric(txt_Pedido.Text) Then
                Filtro_Entrega = Filtro_Entrega & "(CD_ORCAMENTO = " & txt_Pedido.Text & ")"
            End If

            ' Limpa Tabela Temporária
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' The working table is shared by users and keyed by CD_USUARIO. Deleting this user's
            ' rows before the insert below stops rows of the same item from being duplicated when
            ' an order is loaded again.
            CnBanco.Execute("DELETE FROM DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE CD_USUARIO  = " & Codigo_Usuario)

            ' Verifica se Existe Controle Entrega - Venda
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Controle Entrega - Venda."
            Application.DoEvents()
            ' First load of an order: when Busca_Count returns zero or less for this order, every
            ' qualifying item is copied into the permanent control table, with the current user
            ' recorded in CD_USUARIO.
            If Busca_Count("TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", Filtro_Entrega) <= 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                Application.DoEvents()
                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA (CD_ORCAMENTO, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                "SELECT                                                 CD_ORCAMENTO, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORCAMENTOS_ITENS WHERE " & Filtro)
            Else
                ' Insere Novos Itens
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a serem Entregue."
                Application.DoEvents()

                ' The order already has control rows. Only items whose CD_ID is not yet in
                ' CD_ID_ITEM are added, so items added to the order later get tracked without
                ' duplicating rows already in the table.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA (CD_ORCAMENTO, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL)" &
                                "SELECT                                                 CD_ORCAMENTO, CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORCAMENTOS_ITENS WHERE " & Filtro & " AND CD_ID NOT IN (SELECT CD_ID_ITEM FROM DBO.TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE CD_ORCAMENTO = " & txt_Pedido.Text & ")")

                ' Verifica se Existem Itens com Quantidade Diferentes
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens com Quantidades Diferentes."
                Application.DoEvents()

                Dim Sql As String = ""

                Sql = String.Empty

            End If

            If IsNumeric(txt_Pedido.Text) Then
                ' Narrows the working set to items whose control row still has DT_ENTREGA NULL.
                ' Example: items 10, 11 and 12 with item 10 already delivered gives a working
                ' table with 11 and 12 only.
                Filtro = Filtro & " AND (CD_ID IN (SELECT CD_ID_ITEM FROM DBO.TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA WHERE DT_ENTREGA IS NULL AND " & Filtro_Entrega & "))"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()
            ' CD_ORIGEM is written as 0. NR_QUANTIDADE_DIFERENCA starts equal to NR_QUANTIDADE,
            ' because nothing has been counted yet.
            CnBanco.Execute("INSERT INTO DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA (CD_ORCAMENTO, CD_ORIGEM, CD_ID_ITEM, CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE_DIFERENCA)" &
                            "SELECT                                                 CD_ORCAMENTO, 0,         CD_ID,      CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_QUANTIDADE FROM DBO.SEL_ORCAMENTOS_ITENS WHERE " & Filtro)

            ' Runs after the insert so the service works on the freshly built rows. CInt depends
            ' on the numeric check above having stopped the run for text that is not a number.
            _orcamentoControleEntrega.AlterarQuantidadeDiferenca(CInt(txt_Pedido.Text))

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the delivery for the rows checked in X_GERAR. Collector inconsistencies block it. In
    ''' conference mode, each checked row with a counted quantity that still fits the order needs an
    ''' authorization and is written through the service. Otherwise the grid's check marks are saved
    ''' to the working table. After a reload and a confirmation, Entregar_Produtos stamps the
    ''' delivery.
    ''' </summary>
    Private Sub Executa_Entrega(Optional X_Ocultar_Conferido As Boolean = False)
        Try
            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            ' Any node in the inconsistency tree means the collector file had codes that matched
            ' no product or no row, so nothing is posted until the order is loaded again.
            If tv_Inconsistencias.Nodes.Count > 0 Then
                MsgBox("EXISTEM INCONSISTÊNCIAS NO ARQUIVO!" & vbNewLine & "O ARQUIVO DO COLETOR POSSUI PRODUTOS QUE NÃO ESTÃO INFORMADOS NA NOTA FISCAL ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim X_Gerado As Boolean = False

            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            Dim X_Seleciona_Produto As Boolean = False

            ' Commits a pending checkbox edit into the bound row, so the X_GERAR values read below
            ' include the user's last click.
            dgv_Produtos.EndEdit()

            Dim CbProdutos As New OleDbCommandBuilder(Dt_Adapter)
            Dim dsChanges1 As DataTable = Ds_Titulos.Tables(0).GetChanges()

            If X_Conferencia = True Then
                dgv_Produtos.SelectionMode = DataGridViewSelectionMode.CellSelect

                Dim Cor As Color = System.Drawing.ColorTranslator.FromHtml("#D2FAD9")

                For Item As Integer = 0 To (dgv_Produtos.RowCount - 1)
                    If X_Ocultar_Conferido = True Then
                        dgv_Produtos.Rows(Item).DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        If dgv_Produtos.Rows(Item).Cells.Item("X_GERAR").Value = True Then
                            ' Total already delivered for this item, used to stop the counted
                            ' quantity from pushing deliveries past the ordered amount.
                            Dim Qtde_Entrega = _orcamentoControleEntrega.ObterSomaQuantidadeEntregaItem(CInt(dgv_Produtos.Rows(Item).Cells.Item("CD_ID_ITEM").Value))

                            ' The counted quantity is posted only when it is positive and earlier
                            ' deliveries plus the count do not exceed the order. Example: ordered
                            ' 10, delivered 4, counted 6 gives 10 ≤ 10, so it is posted. Counted 7
                            ' gives 11 > 10, so that row is skipped without a message.
                            If CDbl(dgv_Produtos.Rows(Item).Cells.Item("NR_QUANTIDADE_COLETOR").Value) > 0 AndAlso (Convert.ToDouble(Qtde_Entrega) + CDbl(dgv_Produtos.Rows(Item).Cells.Item("NR_QUANTIDADE_COLETOR").Value)) <= CDbl(dgv_Produtos.Rows(Item).Cells.Item("NR_QUANTIDADE").Value) Then
                                frm_Chamou = Me.Name
                                ' The authorization form is opened for each row that qualifies.
                                ' X_Autorizou_Credito is read right after the call returns, and a
                                ' refusal ends the whole run, so rows already posted in this loop
                                ' stay posted.
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If Not X_Autorizou_Credito Then
                                    MsgBox("Entrega não Autorizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                                _orcamentoControleEntrega.InserirItemControleEstoque(CInt(dgv_Produtos.Rows(Item).Cells.Item("CD_ID_ITEM").Value), CDec(dgv_Produtos.Rows(Item).Cells.Item("NR_QUANTIDADE_COLETOR").Value), Codigo_Usuario)
                            End If

                            ' Set for every checked row, even one whose quantity was skipped, so
                            ' the "none selected" message appears only when no row is checked at
                            ' all.
                            X_Seleciona_Produto = True
                        End If
                    End If
                Next

                If X_Seleciona_Produto = False Then
                    MsgBox("Nenhum Produto Selecionado para Entrega.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                ' Seta Item para Conferir
                For Item As Integer = 0 To (dgv_Produtos.RowCount - 1)
                    ' The grid's checkbox values must be written to the working table here,
                    ' because Carrega_Grid below reloads from the database and would otherwise
                    ' lose them.
                    CnBanco.Execute("UPDATE DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = " & Convert.ToInt32(dgv_Produtos.Rows(Item).Cells.Item("X_GERAR").Value) & " WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(Item).Cells.Item("CD_ID_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                Next
            End If

            ' Recalculates the differences after the quantities posted above, before the grids are
            ' reloaded to show them.
            _orcamentoControleEntrega.AlterarQuantidadeDiferenca(CInt(txt_Pedido.Text))

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()

            ' Checks the reloaded rows, because the decision must use what the working table now
            ' holds, not the earlier grid state.
            For Item As Integer = 0 To (dgv_Produtos.RowCount - 1)
                If dgv_Produtos.Rows(Item).Cells.Item("X_GERAR").Value = True Then
                    X_Gerado = True
                End If
            Next

            If X_Gerado = False Then Exit Sub

            If MsgBox("Confirmar Entrega do Produtos Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Moves focus off the current control before the update runs.
            SendKeys.Send("{TAB}")

            Call Entregar_Produtos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each checked item as delivered in the permanent control table, with the user and a
    ''' date, and then reloads the order through Get_Documento so those items leave the working
    ''' grid. It is public, so it can also be called from outside this form.
    ''' </summary>
    Public Sub Entregar_Produtos()
        Try
            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            Dim X_Produto_Selecionado As Boolean = False

            For Registro As Integer = 0 To (dgv_Produtos.RowCount - 1)
                If dgv_Produtos.Rows(Registro).Cells.Item("X_GERAR").Value = True Then
                    X_Produto_Selecionado = True
                End If
            Next

            If X_Produto_Selecionado = False Then
                MsgBox("Nenhum Produto do Cupom foi Selecionado para Entrega.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Dt_Entrega As String = ""

            If X_Informar_Data_Conferencia Then
                Call Centra_Pesquisa_Sem_Maximizar(frm_Atualizar_Data)
                ' The date dialog returns its value through the shared txt_DescCampo. That
                ' variable is cleared at once, so the value does not linger for the Validating
                ' handlers that compare against it.
                If Not Trim(txt_DescCampo) = "" Then Dt_Entrega = txt_DescCampo
                txt_DescCampo = ""
            End If

            ' A blank or invalid date, including when the dialog is not enabled, falls back to the
            ' server date from Busca_DataHora_Servidor.
            If Not IsDate(Dt_Entrega) Then Dt_Entrega = Busca_DataHora_Servidor(1)

            For Registro As Integer = 0 To (dgv_Produtos.RowCount - 1)
                If dgv_Produtos.Rows(Registro).Cells.Item("X_GERAR").Value = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega do Produto."
                    Application.DoEvents()
                    ' Only the date part is stored: the value is formatted as yyyy-MM-dd and
                    ' converted with style 102, so a time of day is dropped. Rows are matched by
                    ' CD_ID_ITEM alone, the permanent id of the order item.
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA SET CD_USUARIO_ENTREGOU = " & Codigo_Usuario & ", DT_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(Dt_Entrega), "yyyy-MM-dd") & "', 102) WHERE CD_ID_ITEM = " & dgv_Produtos.Rows(Registro).Cells.Item("CD_ID_ITEM").Value)
                End If
            Next

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("ENTREGA DOS PRODUTOS REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloading rebuilds the working table, and items that now have DT_ENTREGA set are
            ' excluded by its filter.
            Call Get_Documento()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            dgv_Produtos.Columns.Item("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos.Columns.Item("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns.Item("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Produtos_Entregues.Columns.Item("CD_ITEM_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns.Item("DS_UNIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns.Item("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Entregues.Columns.Item("NR_QUANTIDADE_ENTREGUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With column generation off, the bound tables show only the columns defined on the
            ' grids, not one column per field of the query.
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Produtos_Entregues.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar. It is called from Shown and from the clear button.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' Needs at least one grid with rows to know which order to print.
            If dgv_Produtos.RowCount <= 0 And dgv_Produtos_Entregues.RowCount <= 0 Then
                Exit Sub
            End If

            Dim CD_ORCAMENTO As String = ""

            If dgv_Produtos.RowCount > 0 Then CD_ORCAMENTO = dgv_Produtos.CurrentRow.Cells.Item("CD_ORCAMENTO").Value
            ' When the delivered grid has rows, its current row's order number wins over the one
            ' from the working grid.
            If dgv_Produtos_Entregues.RowCount > 0 Then CD_ORCAMENTO = dgv_Produtos_Entregues.CurrentRow.Cells.Item("CD_ORCAMENTO_ENTREGUE").Value

            frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
            Application.DoEvents()

            ' Get Configurações de Impressao
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula limits the report to the chosen order. The number is inserted
            ' as it stands, so an empty value gives an incomplete formula.
            Ds_Formula_Relatorio = "{SEL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA.CD_ORCAMENTO} = " & CD_ORCAMENTO
            Call Centra_Relatorio("rel_Conferencia_Entrega_Orcamentos.lay", "CONFERÊNCIA DE ENTREGA.", "Relatório de Conferência de Entrega", Nothing, "", 0)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '=================================================================================================================================
    ' EVENTOS
    '=================================================================================================================================
    Private Sub frm_Orcamentos_Conferencia_Entrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' State 1 is the ADO open state. Closing only when open avoids an error when the recordset
        ' was never opened.
        If TbPermissoes.State = 1 Then TbPermissoes.Close()
        TbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    Private Sub frm_Orcamentos_Conferencia_Entrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift = 0 means Shift is not held. Search runs only while the tab captioned
            ' "Relação de Produtos" is selected, so the comparison depends on that exact caption.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' The toolbar buttons send these same keys through SendKeys, so mouse and keyboard
                ' both go through this handler.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Relação de Produtos"
                        Call Get_Documento()
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Conferencia_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Conferencia_Entrega_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Initial value given to Linha_Atual each time the form loads.
            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            ' Configurações do Usuário
            Dim Ds_Configuracoes As New DataSet

            Ds_Configuracoes = Get_Configuracoes_Usuario()

            If Ds_Configuracoes.Tables.Count > 0 Then
                If Ds_Configuracoes.Tables.Item(0).Rows.Count > 0 Then
                    ' The text value is converted to Boolean on assignment, so the stored value
                    ' must read as a Boolean, such as "True" or "False".
                    X_Conferencia = Ds_Configuracoes.Tables.Item(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString
                End If
            End If

            ' Padrões do Sistema
            Dim Ds_Configuracoes_Padrao As New DataSet

            Ds_Configuracoes_Padrao = Get_Configuracoes_Padrao_Sistema()

            If Ds_Configuracoes_Padrao.Tables.Count > 0 Then
                If Ds_Configuracoes_Padrao.Tables.Item(0).Rows.Count > 0 Then
                    X_Digitar_Quantidade = Ds_Configuracoes_Padrao.Tables.Item(0).Rows(0).Item("X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS").ToString
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracoes_Padrao.Tables.Item(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            ' Configurações de Faturamento
            Dim Ds_Configuracoes_Faturamento As New DataSet

            Ds_Configuracoes_Faturamento = Get_Configuracoes_Faturamento()

            If Ds_Configuracoes_Faturamento.Tables.Count > 0 Then
                If Ds_Configuracoes_Faturamento.Tables.Item(0).Rows.Count > 0 Then
                    X_Informar_Data_Conferencia = Ds_Configuracoes_Faturamento.Tables.Item(0).Rows(0).Item("X_INFORMAR_DATA_CONFERENCIA_ENTREGA").ToString
                End If
            End If

            ' Product counting and the collector and difference columns are available only in
            ' conference mode.
            If X_Conferencia = True Then
                lab_Produto.Enabled = True
                lbl_Produto.Enabled = True
                txt_Produto.Enabled = True
                dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = True
                dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = True
            Else
                lab_Produto.Enabled = False
                lbl_Produto.Enabled = False
                txt_Produto.Enabled = False
                dgv_Produtos.Columns("NR_QUANTIDADE_COLETOR").Visible = False
                dgv_Produtos.Columns("NR_QUANTIDADE_DIFERENCA").Visible = False
            End If

            ' pnlConferencia starts hidden and is shown only after a matched product is found in
            ' no row of the order.
            pnlConferencia.Visible = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Conferencia_Entrega_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Applied again after Load, once the form is on screen, and then the window is
            ' maximized.
            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Call Type_Cast(Me)

            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' Has no Try of its own, because Executa_Entrega catches its own errors.
        Call Executa_Entrega()
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Checks every working row of this user in the database, not only the rows visible in
            ' the grid, then reloads so the grid and the coloring match.
            CnBanco.Execute("UPDATE DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Same as the button above, but clears X_GERAR for all of this user's rows.
            CnBanco.Execute("UPDATE DBO.TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()
            Call Carrega_Grid_Entregues()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pedido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pedido.GotFocus
        Call ComFocus(Me, txt_Pedido, "Código do Orçamento.", 1)
    End Sub

    Private Sub txt_Pedido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pedido.LostFocus
        Call SemFocus(Me, txt_Pedido, 1)
    End Sub

    Private Sub txt_Pedido_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pedido.KeyPress
        ' Each typed character goes through Numeros, and the character code it returns replaces
        ' the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pedido_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pedido.KeyDown
        Try
            ' The search key in the field opens the same order search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Pedido_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed order in SEL_ORCAMENTOS. If it exists, the customer name is shown and
    ''' Get_Documento builds the working set. If not, the focus stays in the field through e.Cancel.
    ''' </summary>
    Private Sub txt_Pedido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pedido.Validating
        Try
            If txt_Pedido.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Pedido.Text = ""
                Exit Sub
            End If

            ' When the text equals the shared txt_DescCampo, the lookup and reload are skipped.
            If txt_Pedido.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Pedido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento."
                Application.DoEvents()

                Dim TbConsulta As New ADODB.Recordset
                Dim Sql As String = ""

                With TbConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' CD_ORIGEM is returned as the constant 0 and stored in Me.Tag.
                Sql = "SELECT DS_ENTIDADE, 0 AS CD_ORIGEM FROM DBO.SEL_ORCAMENTOS WHERE CD_ORCAMENTO = " & txt_Pedido.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConsulta, Sql)

                Sql = String.Empty

                If TbConsulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.Tag = TbConsulta("CD_ORIGEM").Value
                    lbl_Pedido.Text = TbConsulta("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

                    ' Every accepted change of order number rebuilds the working table at once,
                    ' which also discards counts not yet posted.
                    Call Get_Documento()
                End If

                TbConsulta.Close()
                TbConsulta = Nothing
            Else
                lbl_Pedido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pedido.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome tells the search form which form called it. Get_Documento then uses
            ' whatever txt_Pedido holds when the search returns, and still validates it.
            Call Centra_Pesquisa(frm_PesqOrcamentos, "", False, False)

            Call Get_Documento()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Produtos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Produtos.Click
        If dgv_Produtos.Rows.Count > 0 Then
            ' Reloads the delivered grid for the order in txt_Pedido. The clicked row is not used.
            Call Carrega_Grid_Entregues()
        End If
    End Sub

#Region "Eventos TextBox Produto"

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Counts one scanned or typed product. The code is looked up among active materials for this
    ''' branch by material code, barcode or identification code. The quantity, default 1, is added
    ''' to every working row with that material. Unknown codes are rejected, and during a collector
    ''' import they are logged as inconsistencies. The import calls this handler directly, once for
    ''' each unit.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' Text that is not numeric is not searched; it only clears the description and any
            ' error.
            If IsNumeric(txt_Produto.Text) Then ' Codigo
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim TbConsulta As New ADODB.Recordset
                Dim Sql As String = ""

                With TbConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is checked as an invariant decimal before it goes into the material
                ' comparison. The text form, with single quotes doubled, is used for barcode and
                ' identification. Example: "0789" gives 789, while "12,5" fails the invariant
                ' parse and gives NULL, so only the barcode and identification checks can match.
                Dim Cd_Material_Literal As String = Literal_Codigo_Material(txt_Produto.Text)
                Dim Ds_Codigo_Literal As String = txt_Produto.Text.Replace("'", "''")

                ' A material is visible to this branch when it has no branch list, when the list
                ' equals the branch, or when the branch appears in a semicolon list. Example: with
                ' "2;3", branch 2 matches '2;%' and branch 3 matches '%;3'.
                Sql = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cd_Material_Literal & " OR CD_CODBARRA = '" & Ds_Codigo_Literal & "' OR CD_IDENTIFICACAO = '" & Ds_Codigo_Literal & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConsulta, Sql)

                Sql = String.Empty

                If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                    If TbConsulta.RecordCount = 0 Then
                        If TbConsulta.State = 1 Then TbConsulta.Close()

                        ' The extra text from Get_Materiais_Codigo_Identificacao is added inside
                        ' the same OR group as the code checks, so branch and active filters still
                        ' apply.
                        Sql = "SELECT CD_MATERIAL, DS_MATERIAL, NR_INDICE_CALCULO_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Cd_Material_Literal & " OR CD_CODBARRA = '" & Ds_Codigo_Literal & "' OR CD_IDENTIFICACAO = '" & Ds_Codigo_Literal & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConsulta, Sql)

                        Sql = String.Empty
                    End If
                End If

                If TbConsulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' During an import, the first problem adds a header and a blank line before
                    ' the entry. Later problems add only the entry and a blank line.
                    If X_Importou_Coletor = True Then
                        If tv_Inconsistencias.Nodes.Count <= 0 Then
                            tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                            tv_Inconsistencias.Nodes.Add("")
                            tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                            tv_Inconsistencias.Nodes.Add("")
                        Else
                            tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                            tv_Inconsistencias.Nodes.Add("")
                        End If
                    End If

                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    txt_Produto.Focus()
                    ' Keeps focus in the field when typing. During an import the cancel flag is
                    ' set on the shared args and the loop goes on.
                    e.Cancel = True
                Else
                    ' The weight index is converted with CDbl and kept as text. A value above zero
                    ' scales the quantity entered.
                    Dim Nr_Indice_Calculo_Quant_Produto As String = CDbl(TbConsulta("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

                    txt_Produto.Text = TbConsulta("CD_MATERIAL").Value
                    lbl_Produto.Text = TbConsulta("DS_MATERIAL").Value

                    ' Atualiza Quantidade do Produto
                    Dim X_Importou As Boolean = False

                    ' Every grid row with this material gets the quantity, and the quantity dialog
                    ' appears for each such row. So a material listed on two items is counted on
                    ' both.
                    For Produto As Long = 0 To (dgv_Produtos.RowCount - 1)
                        If dgv_Produtos.Rows(Produto).Cells.Item("CD_MATERIAL").Value = TbConsulta("CD_MATERIAL").Value Then
                            X_Importou = True
                            ' Default of one unit per scan. The quantity dialog, when opened,
                            ' writes its result into this label.
                            lbl_NrQuantidade.Text = 1

                            If X_Digitar_Quantidade = True Or btn_Digitar_Quantidade.Checked = True Then
                                frm_Chamou = Me.Name
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos_Quantidades)
                            End If

                            If IsNumeric(lbl_NrQuantidade.Text) = False Then lbl_NrQuantidade.Text = 0

                            If CDbl(lbl_NrQuantidade.Text) <= 0 Then
                                MsgBox("Quantidade deve ser Maior que Zero!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If txt_Produto.Enabled Then txt_Produto.Focus()
                                TbConsulta.Close()
                                Exit Sub
                            End If

                            ' Quantities above 99999 are rejected. As with zero or less, the
                            ' method leaves at once and the field keeps its text.
                            If CDbl(lbl_NrQuantidade.Text) > 99999 Then
                                MsgBox("Quantidade Máxima Permitida: 99.999,00", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                If txt_Produto.Enabled Then txt_Produto.Focus()
                                TbConsulta.Close()
                                Exit Sub
                            End If

                            ' Example: index 0.5 and 4 entered gives 2 counted. An index of 0
                            ' leaves the entered quantity as it is.
                            If Nr_Indice_Calculo_Quant_Produto > 0 Then
                                lbl_NrQuantidade.Text = CDbl(Nr_Indice_Calculo_Quant_Produto) * CDbl(lbl_NrQuantidade.Text)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                            Application.DoEvents()

                            Dim updateString As New StringBuilder()
                            updateString.AppendLine("UPDATE TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA ")
                            updateString.AppendLine("   SET X_GERAR = 1, ")
                            ' The quantity is added to the existing count, not written over it, so
                            ' repeated scans add up. The comma decimal separator is replaced by a
                            ' dot for SQL. Example: 2,5 becomes 2.5.
                            updateString.AppendLine(String.Format("       NR_QUANTIDADE_COLETOR = NR_QUANTIDADE_COLETOR + {0} ", Replace((CDbl(lbl_NrQuantidade.Text)), ",", ".")))
                            updateString.AppendLine(String.Format(" WHERE CD_MATERIAL = {0}", txt_Produto.Text))
                            updateString.AppendLine(String.Format("   AND CD_USUARIO = {0}", Codigo_Usuario))
                            ' CD_ITEM limits the update to the matched row's item, so each row
                            ' that repeats the material is updated once in its own pass.
                            updateString.AppendLine(String.Format("   AND CD_ITEM = {0}", dgv_Produtos.Rows(Produto).Cells.Item("CD_ITEM").Value))

                            CnBanco.Execute(updateString.ToString())

                            ' The builder is reused, so it is emptied before the second statement.
                            updateString.Clear()

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
                            Application.DoEvents()

                            ' 24/05/2021
                            ' INSERIDO ATUALIZAÇÃO DA QUANTIDADE DIFERENÇA
                            updateString.AppendLine("UPDATE TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA")
                            ' The difference is recalculated from the new count. Example: ordered
                            ' 10 with 3 counted gives 7. Over-counting gives a negative value.
                            updateString.AppendLine("   SET NR_QUANTIDADE_DIFERENCA = NR_QUANTIDADE - NR_QUANTIDADE_COLETOR")
                            updateString.AppendLine(String.Format(" WHERE CD_MATERIAL = {0}", txt_Produto.Text))
                            updateString.AppendLine(String.Format("   AND CD_USUARIO = {0}", Codigo_Usuario))
                            updateString.AppendLine(String.Format("AND CD_ITEM = {0}", dgv_Produtos.Rows(Produto).Cells.Item("CD_ITEM").Value))

                            CnBanco.Execute(updateString.ToString())
                        End If
                    Next

                    ' Verifica se Existe Quantidade de Produto Igual
                    If X_Importou_Coletor = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto Existe na Conferência."
                        Application.DoEvents()

                        ' During an import, a material that exists in the catalogue but has no
                        ' working row for this user is also logged as an inconsistency, which
                        ' later blocks Executa_Entrega.
                        If Busca_Count("TMP_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", "CD_USUARIO = " & Codigo_Usuario & " And CD_MATERIAL = " & TbConsulta("CD_MATERIAL").Value) <= 0 Then
                            If tv_Inconsistencias.Nodes.Count <= 0 Then
                                tv_Inconsistencias.Nodes.Add("Foram Encontradas Inconsistências.")
                                tv_Inconsistencias.Nodes.Add("")
                                tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                tv_Inconsistencias.Nodes.Add("")
                            Else
                                tv_Inconsistencias.Nodes.Add("Produto não Localizado no Arquivo: " & txt_Produto.Text)
                                tv_Inconsistencias.Nodes.Add("")
                            End If
                        End If
                    End If

                    ' A valid product found in no row of the order locks the field and shows
                    ' pnlConferencia until btnHabilitarProduto unlocks it.
                    If X_Importou = False Then
                        pnlConferencia.Visible = True
                        txt_Produto.Enabled = False
                        lbl_Produto.Text = String.Empty
                    End If

                    ' Reloads so the counts and row colours reflect the update. During an import
                    ' this happens once for each unit replayed.
                    Call Carrega_Grid()

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    txt_Produto.Text = ""
                    txt_Produto.Focus()
                End If

                TbConsulta.Close()
                TbConsulta = Nothing
            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the code as an invariant decimal literal for SQL, or the text NULL when the code
    ''' does not parse. A comparison with NULL matches no row, so only the text-based checks can
    ''' find the product.
    ''' </summary>
    Private Function Literal_Codigo_Material(Texto As String) As String
        Dim Nr_Material As Decimal
        If Decimal.TryParse(Texto, NumberStyles.Float, CultureInfo.InvariantCulture, Nr_Material) Then
            Return Nr_Material.ToString(CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    Private Sub btn_Localizar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Arquivo.Click
        Try
            Dim od As New OpenFileDialog()
            od.Title = "Selecione o Arquivo"
            ' The dialog opens in C:\Coletor and lists files whose extension starts with .txt.
            od.InitialDirectory = "C:\Coletor"
            od.Filter = "Arquivo Coletor (*.txt*) |*.txt*"

            If od.ShowDialog() = DialogResult.OK Then
                Call Importar_Produtos_Coletor(od.FileName)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replays a collector file through txt_Produto_Validating, once for each counted unit. The
    ''' inconsistency tree is rebuilt from scratch. When it ends up with nodes, it is shown in place
    ''' of the delivered grid, and Executa_Entrega will refuse to post.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)
        Try
            If Not System.IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Conferência do Arquivo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Call Loading_Inicia(False)

            tv_Inconsistencias.Nodes.Clear()

            pn_Inconsistencias.Visible = False

            ' Stays True after the import until Get_Documento resets it, so codes typed by hand
            ' later are also logged as inconsistencies.
            X_Importou_Coletor = True

            Dim Ds_Produto As String = ""
            Dim Qtd_Produto As String = ""

            With System.IO.File.OpenText(Ds_Arquivo)
              Try
                Dim d As String = .ReadLine()
                ' One set of cancel args is passed to every replayed validation. Its Cancel value
                ' is not read here, so a rejected unit does not stop the import.
                Dim cancelar As New CancelEventArgs()

                Do While Not d Is Nothing
                    ' Two line formats are read. With a comma, the line is "code,quantity" with a
                    ' dot decimal. The dot is changed to a comma before CDbl, so the current
                    ' culture is expected to use a comma.
                    If d.Contains(",") Then
                        Dim itens = Split(d, ",")
                        Ds_Produto = itens(0)
                        Qtd_Produto = itens(1)

                        Qtd_Produto = CDbl(Replace(Qtd_Produto, ".", ","))
                    Else
                        ' Without a comma, the line is fixed-width: the first 4 characters are the
                        ' quantity with spaces removed, and the next 13 are the product code.
                        ' Example: "   3" followed by a 13-character code gives a quantity of 3
                        ' and that code.
                        Qtd_Produto = Replace(Mid(d, 1, 4), " ", "")
                        Ds_Produto = Mid(d, 5, 13)
                    End If

                    ' Insere Produto
                    For I As Long = 0 To (Qtd_Produto - 1)
                        txt_Produto.Text = Ds_Produto

                        txt_Produto_Validating(Me, cancelar)
                    Next

                    ' Cleared after each line so a value left in the shared txt_DescCampo cannot
                    ' make the next line's validation skip itself.
                    txt_DescCampo = ""

                    d = .ReadLine()
                Loop
              Finally
                ' Closes the reader even when a line throws, before the outer catch reports the
                ' error.
                .Close()
              End Try
            End With

            If tv_Inconsistencias.Nodes.Count <= 0 Then
                pn_Inconsistencias.Visible = False

                dgv_Produtos_Entregues.Visible = True
                lab_Produtos_Entregues.Visible = True
            Else
                pn_Inconsistencias.Visible = True

                dgv_Produtos_Entregues.Visible = False
                lab_Produtos_Entregues.Visible = False
            End If

            Call Loading_Fim(False)

            Application.DoEvents()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnHabilitarProduto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnHabilitarProduto.LinkClicked
        ' Unlocks product entry after a product that matched no row of the order, and hides the
        ' notice panel again.
        txt_Produto.Enabled = True
        pnlConferencia.Visible = False
    End Sub

#End Region

End Class
