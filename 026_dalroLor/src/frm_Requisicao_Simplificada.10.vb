' Loads, lists, renumbers and releases the line items of a requisition. A line item is either a
' material or a service, and each lives in its own table or view. Localizar_Itens reads one item
' chosen through Codigo_Pesquisado into the edit fields, and Novo_Itens clears those fields for a
' new entry. Carrega_Grid_Itens fills dgv_Detalhamento with both kinds of item and reselects the
' row stored in Linha_Atual, and Atualiza_Item closes gaps in the item numbering. All of them
' build SQL from lbl_Cod.Text, so it must already hold the requisition's numeric code. Each method
' reports exceptions through Trata_Erros instead of passing them on.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports nMivorio.ServicosBancarios
Imports nMivorio.TabOrder
Imports dalroLor.Impressoes
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Requisicao_Simplificada

    ''' <summary>
    ''' Reads one item, identified by Codigo_Pesquisado, into the edit fields, and then shows the
    ''' stock summary for that product.
    ''' </summary>
    Private Sub Localizar_Itens()
        Try

            ' Zero means no item was chosen, so the method returns before any status text or
            ' loading indicator has been set.
            If Codigo_Pesquisado = 0 Then Exit Sub


            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            ' The matching Loading_Fim runs on each empty-result exit and at the normal end of the
            ' method.
            Loading_Inicia(False)

            Dim Comando As String = ""

            ' Chooses the source by testing the X_SERVICO flag of the code that is in txt_Produto
            ' before the item loads. False reads the materials view and True reads the services
            ' view. Text that is not numeric is looked up as code 0.
            If Not Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & If(IsNumeric(txt_Produto.Text), txt_Produto.Text, "0"), "", "") Then

                ' ADO does not allow Open on a recordset that is already open, so it is closed
                ' first.
                If TbRequisicaoItens.State = ObjectStateEnum.adStateOpen Then TbRequisicaoItens.Close()

                Comando = "SELECT * FROM DBO.SEL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")" & _
                                                                  " AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                TbRequisicaoItens.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                ' Cleared right after the query runs, so a later call with no new selection stops
                ' at the first check.
                Codigo_Pesquisado = 0

                Comando = String.Empty

                ' Any count of zero or below sets the buttons to state 4 and ends the loading
                ' indicator before returning.
                If TbRequisicaoItens.RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If


                ' Each field is copied only when it passes its IsNumeric, IsDate or IsDBNull test,
                ' so a NULL or malformed column leaves the control's earlier text in place.
                If IsNumeric(TbRequisicaoItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbRequisicaoItens.Fields("CD_ID").Value

                If IsNumeric(TbRequisicaoItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbRequisicaoItens.Fields("CD_ITEM").Value

                If IsNumeric(TbRequisicaoItens.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = TbRequisicaoItens.Fields("CD_MATERIAL").Value
                If IsNumeric(TbRequisicaoItens.Fields("VL_DESCONTO").Value) Then txt_VlDesconto_Item.Text = TbRequisicaoItens.Fields("VL_DESCONTO").Value
                If IsNumeric(TbRequisicaoItens.Fields("PR_DESCONTO").Value) Then txt_PrDesconto_Item.Text = TbRequisicaoItens.Fields("PR_DESCONTO").Value
                If IsNumeric(TbRequisicaoItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbRequisicaoItens.Fields("NR_QUANTIDADE").Value
                If IsNumeric(TbRequisicaoItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbRequisicaoItens.Fields("VL_UNITARIO").Value
                If IsNumeric(TbRequisicaoItens.Fields("VL_TOTAL").Value) Then ed_VlTotal_Item.Text = TbRequisicaoItens.Fields("VL_TOTAL").Value

                If IsNumeric(TbRequisicaoItens.Fields("VL_DESCONTO").Value) Then txt_VlDesconto_Item.Text = TbRequisicaoItens.Fields("VL_DESCONTO").Value
                If IsNumeric(TbRequisicaoItens.Fields("PR_DESCONTO").Value) Then txt_PrDesconto_Item.Text = TbRequisicaoItens.Fields("PR_DESCONTO").Value

                If IsDate(TbRequisicaoItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbRequisicaoItens.Fields("DT_CADASTRO").Value
                If IsDate(TbRequisicaoItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbRequisicaoItens.Fields("DT_ATUALIZACAO").Value

                ' DoEvents lets the status bar repaint before the next group of fields is copied.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(TbRequisicaoItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbRequisicaoItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbRequisicaoItens.Fields("DS_LOGINAT").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = TbRequisicaoItens.Fields("DS_MATERIAL").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbRequisicaoItens.Fields("DS_UNIDADE").Value

                ' Runs only for materials. It passes the product code, Cod_FrPagto_Padrao, the
                ' emission date and the unit-price box, together with the promotion variables
                ' X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao and
                ' Promocao.
                Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)

            Else

                If TbRequisicaoItens.State = ObjectStateEnum.adStateOpen Then TbRequisicaoItens.Close()

                ' The services view is read without discount columns, so this branch leaves both
                ' discount boxes as they were and fills txt_OBS instead.
                Comando = "SELECT * FROM DBO.SEL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")" & _
                                                                   " AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                TbRequisicaoItens.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                Codigo_Pesquisado = 0

                Comando = String.Empty

                If TbRequisicaoItens.RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(TbRequisicaoItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbRequisicaoItens.Fields("CD_ID").Value

                If IsNumeric(TbRequisicaoItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbRequisicaoItens.Fields("CD_ITEM").Value

                ' A service code goes into the same txt_Produto box that materials use.
                If IsNumeric(TbRequisicaoItens.Fields("CD_SERVICO").Value) Then txt_Produto.Text = TbRequisicaoItens.Fields("CD_SERVICO").Value
                If IsNumeric(TbRequisicaoItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbRequisicaoItens.Fields("NR_QUANTIDADE").Value
                If IsNumeric(TbRequisicaoItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbRequisicaoItens.Fields("VL_UNITARIO").Value
                If IsNumeric(TbRequisicaoItens.Fields("VL_TOTAL").Value) Then ed_VlTotal_Item.Text = TbRequisicaoItens.Fields("VL_TOTAL").Value

                If Not IsDBNull(TbRequisicaoItens.Fields("DS_OBS").Value) Then txt_OBS.Text = TbRequisicaoItens.Fields("DS_OBS").Value

                If IsDate(TbRequisicaoItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbRequisicaoItens.Fields("DT_CADASTRO").Value
                If IsDate(TbRequisicaoItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbRequisicaoItens.Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(TbRequisicaoItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbRequisicaoItens.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbRequisicaoItens.Fields("DS_LOGINAT").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_SERVICO").Value) Then lbl_Produto.Text = TbRequisicaoItens.Fields("DS_SERVICO").Value
                If Not IsDBNull(TbRequisicaoItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbRequisicaoItens.Fields("DS_UNIDADE").Value

            End If

            ' The stock lookup runs for both branches, using the code just loaded and
            ' Codigo_Filial.
            Dim Ds_Estoque As DataSet

            Ds_Estoque = New DataSet

            Ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

            ' Both guards leave lbl_Estoque unchanged when the lookup returns no table or no row.
            If Ds_Estoque.Tables.Count > 0 Then
                If Ds_Estoque.Tables(0).Rows.Count > 0 Then
                    ' The allowed stock is NR_ESTOQUE minus NR_QUANTIDADE_REQUISICAO. For example,
                    ' 10 in stock and 3 pending gives 7, shown with seven decimal places. A NULL
                    ' in either column makes CDbl fail, and control passes to the Catch.
                    lbl_Estoque.Text = "Estoque Disponível: " & Ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString & "   Requisições Pendentes: " & Ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_REQUISICAO").ToString & "  Estoque Permitido: " & Format(CDbl(Ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(Ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_REQUISICAO").ToString), "#,#######0.0000000")
                End If
            End If

            Loading_Fim(False)

            ' Focus is only moved when the product box is enabled.
            If txt_Produto.Enabled Then txt_Produto.Focus()

            ' Stores the text of the focused control, whichever control that ends up being.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            frm_Principal.ErrorProvider.Clear()

            Formata_Campos()

            ReDim Vetor_Dados_Atual_Itens(0)
            ReDim Vetor_Dados_Anterior_Itens(0)

            ' Both arrays end up referring to the same array returned by Carrega_Vetor_Dados_Tela,
            ' so the "current" and "previous" screen data start out equal after a load.
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod adds the method name to the message, so the error handler can tell
            ' which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A Comando of 2 also closes the item recordset, while other values leave it as it is. Either
    ''' way the fields are formatted, the item buttons are set to state 1 and the grid selection is
    ''' reset.
    ''' </summary>
    Private Sub Novo_Itens(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 2 Then
                If TbRequisicaoItens.State = ObjectStateEnum.adStateOpen Then TbRequisicaoItens.Close()
            End If

            Formata_Campos()
            Controla_Botoes_Itens(1)

            ' Carrega_Grid_Itens selects row Linha_Atual, and because the grid is ordered by
            ' CD_ITEM descending, 0 selects the highest-numbered item.
            Linha_Atual = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try

            ' The dataset is cleared before the code check, so a form without a requisition shows
            ' an empty grid.
            Ds_Pesquisa_Item.Clear()

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) Then Dim Codigo As Long = CLng(lbl_Cod.Text)

            ' The UNION puts materials and services in one list. Services get 0 discount and a net
            ' total equal to their total. Column names come from the first SELECT, so service
            ' codes and descriptions appear under CD_MATERIAL and DS_MATERIAL. UNION drops rows
            ' that are identical in every column.
            Dim Comando As String = "SELECT CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_DESCONTO, PR_DESCONTO, VL_TOTAL, VL_TOTAL - VL_DESCONTO AS VL_TOTAL_LIQUIDO, 'Remover' AS X_EXCLUIR_PRODUTO " & _
                                    "FROM DBO.SEL_REQUISICAO_ITENS    WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") " & _
                                    "UNION SELECT CD_ID, CD_ITEM, CD_SERVICO,  DS_SERVICO,  NR_QUANTIDADE, VL_UNITARIO, 0 AS VL_DESCONTO, 0 AS PR_DESCONTO, VL_TOTAL, VL_TOTAL               AS VL_TOTAL_LIQUIDO, 'Remover' AS X_EXCLUIR_PRODUTO " & _
                                    "FROM DBO.SEL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") ORDER BY CD_ITEM DESC"


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Set_Data_Pesquisa(Comando, Ds_Pesquisa_Item, "SEL_REQUISICAO_ITENS", 0)

            Bs_Pesquisa_Item.DataSource = Ds_Pesquisa_Item
            Bs_Pesquisa_Item.DataMember = Ds_Pesquisa_Item.Tables("SEL_REQUISICAO_ITENS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa_Item

            If dgv_Detalhamento.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual must be below RowCount. An index past the last row throws and goes
                ' to the Catch, which skips the Loading_Fim call and leaves the status text
                ' unchanged.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    ' iTopRow restores the scroll position saved before the grid was reloaded.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Loading_Fim(False)

            Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM from 1 upward, separately in the materials table and the services table,
    ''' visiting rows in ascending CD_ITEM order. For example, items 1, 3, 4 become 1, 2, 3. With
    ''' distinct codes of 1 or more, each new number is at most the old one, so an update never
    ''' lands on a row that has not been visited yet.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Rst As New ADODB.Recordset
            Dim iItem As Integer
            Dim Comando As String

            With Rst

                ' A client-side cursor gives a known RecordCount and a local snapshot, so the
                ' UPDATEs sent through the connection do not disturb the loop.
                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                Comando = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Comando)

                Comando = String.Empty

                If .RecordCount > 0 Then

                    iItem = 1
                    .MoveFirst()

                    Do While Not .EOF

                        ' Each row is matched by its old CD_ITEM, which the snapshot still holds
                        ' after earlier rows were renumbered.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_ITENS SET CD_ITEM = " & iItem & " WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        iItem += 1
                        .MoveNext()

                    Loop

                End If

                ' Closed so the same Recordset object can be reopened for the services table.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Comando = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Comando)

                Comando = String.Empty

                If .RecordCount > 0 Then

                    ' Services are numbered from 1 on their own, so a material and a service can
                    ' share a CD_ITEM.
                    iItem = 1
                    .MoveFirst()

                    Do While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_SERVICOS SET CD_ITEM = " & iItem & " WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        iItem += 1
                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            Rst = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the columns by name, so the names must match the aliases in Carrega_Grid_Itens. A
    ''' missing name throws, and the columns after it keep their default alignment.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

            ' With this set, later DataSource assignments do not add columns to the grid
            ' automatically.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases the four recordsets, then calls Libera_Form. An exception at any step
    ''' skips the steps after it, including Libera_Form.
    ''' </summary>
    Private Sub frm_Requisicao_Simplificada_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Each recordset is closed only if it is open, because calling Close on a closed
            ' recordset raises an error.
            If TbRequisicao.State = ObjectStateEnum.adStateOpen Then TbRequisicao.Close()
            TbRequisicao = Nothing

            If TbRequisicaoItens.State = ObjectStateEnum.adStateOpen Then TbRequisicaoItens.Close()
            TbRequisicaoItens = Nothing

            If TbRequisicao_Total.State = ObjectStateEnum.adStateOpen Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
