' Event handlers for the item-entry form of a stock count. When a material code is typed, scanned
' or picked, the form looks it up, fills its description, prices, unit, cost, default lot and
' default warehouse, and then shows the current stock quantity. Each stock lookup uses the same
' rule: a numeric lot box gives the lot's stock for the branch in the parent form's ed_Filial, and
' otherwise the product's stock for Codigo_Filial and the warehouse box is used. Before search
' forms open, shared fields are set to this form's name (frm_Nome, frm_Chamou). Before Localizar
' is called, Codigo_Pesquisado and Linha_Atual are set. Toolbar buttons do no work of their own
' and only forward keystrokes.
Imports ADODB
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits Form

    ''' <summary>
    ''' Empty text shows an error but leaves e.Cancel False, so focus can still leave the box.
    ''' Numeric text is looked up directly. Any other text opens the material search form.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        ' Starts as Nothing so the Finally block can test it even when an exception occurs before
        ' the recordset is created.
        Dim tabela As Recordset = Nothing
        Dim Comando As String

        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the box holds the same text as txt_DescCampo, validation ends with no lookup
            ' and no error change.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                tabela = New Recordset
                With tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, and the
                    ' checks below depend on that count.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The typed text is matched both as the material code and as a barcode, limited to
                ' active, non-service materials. CD_FILIAL_MATERIAL must be null, equal to the
                ' branch, or contain the branch as an item in a semicolon list. For example, with
                ' branch 3, "1;3;5" matches '%;3;%', "3;7" matches '3;%' and "7;3" matches '%;3'.
                Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                ' Open is retried for as long as Get_DeadLock returns True for the failure. A
                ' False return leaves the loop with the recordset possibly not opened.
                Do
                    Try
                        tabela.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then Exit Do
                    End Try
                Loop
                Comando = String.Empty

                ' This second query runs only when the flag is set and the first query found
                ' nothing. It also matches CD_IDENTIFICACAO plus whatever condition text
                ' Get_Materiais_Codigo_Identificacao adds inside the parentheses. This query has
                ' no X_ATIVO = 1 condition.
                If X_Pesquisa_Cod_Identificacao_Vinculado = True Then

                    If tabela.RecordCount = 0 Then
                        ' State 1 is adStateOpen. The recordset is closed first so the same object
                        ' can be opened with the wider command.
                        If tabela.State = 1 Then
                            tabela.Close()
                        End If

                        Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) AND " & _
                                  " (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " & _
                                  "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        Do
                            Try
                                tabela.Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                                Exit Do
                            Catch ex As Exception
                                If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then Exit Do
                            End Try
                        Loop
                        Comando = String.Empty
                    End If
                End If

                ' With no match, validation is cancelled so focus stays in the box. Otherwise the
                ' first row fills the labels.
                If tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto.Text = tabela.Fields("DS_MATERIAL").Value
                    ' The "##0.000" format always gives three decimals, so a sale value of 12.5
                    ' shows as "12.500".
                    lbl_Vl_Venda.Text = " Vl. Venda: " & Format(CDbl(tabela.Fields("VL_VENDA").Value), "##0.000") & "   Vl. Custo Médio: " & Format(CDbl(tabela.Fields("VL_CUSTO_MEDIO").Value), "##0.000")
                    ' The box is overwritten with CD_MATERIAL. A scanned barcode therefore becomes
                    ' the material code that the cost, lot and stock calls below receive.
                    txt_Produto.Text = tabela.Fields("CD_MATERIAL").Value
                    lbl_Unidade.Text = tabela.Fields("DS_ABREVIATURA").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    ' Cost uses the branch from the parent form's ed_Filial, not Codigo_Filial.
                    txt_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text)

                End If

                'seleciona o lote padrão do produto
                Dim Lote As Integer = MaterialRepositorio.OterCodigoLotePadraoMaterial(txt_Produto.Text, Codigo_Empresa, Codigo_Filial)
                Dim Almoxarifado As Integer = ObterCodigoAlmoxarifadoPadrao()
                ' The default lot and warehouse are fetched outside the match test, so they run
                ' even when no material was found. A positive lot code fills both the code and its
                ' description from TBL_LOTES. Zero or less clears both.
                If Lote > 0 Then
                    txt_Lote.Text = Lote
                    lbl_Lote.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {0}", Lote))
                Else
                    txt_Lote.Text = ""
                    lbl_Lote.Text = ""
                End If
                ' The warehouse follows the same rule: a positive code fills code and description,
                ' and any other value clears them.
                If Almoxarifado > 0 Then
                    txt_Almoxarifado.Text = Almoxarifado
                    lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {0}", Almoxarifado))
                Else
                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""
                End If
                ' Runs after the default lot is placed, so the lot controls' enabled state is
                ' decided with the lot box already filled.
                _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, label_Lote, txt_Lote, lbl_Lote, btn_Lote, False)

                ' Stock is shown only when a material matched. After a failed lookup, the stock
                ' box keeps its previous value.
                If tabela.RecordCount > 0 Then
                    'mostra o nr de estoque
                    Dim dsEstoque As DataSet = New DataSet
                    ' The lot's stock is used when the lot box is numeric. Otherwise product stock
                    ' is used, and the warehouse box may be empty here.
                    If IsNumeric(txt_Lote.Text) Then
                        'busca o nr de estoque do lote
                        dsEstoque = Get_Estoque_Produto_Lotes_Contagem(txt_Produto.Text, txt_Lote.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text, "")
                    Else
                        'busca o nr de estoque do produto
                        dsEstoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text)
                    End If
                    ' The box shows NR_ESTOQUE from the first row. It is cleared when there is no
                    ' table or the table has no rows.
                    If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                        ed_NrEstoque_Atual.Text = dsEstoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
                    Else
                        ed_NrEstoque_Atual.Text = ""
                    End If
                End If

                ' Closed and set to Nothing here, so the Finally block has nothing left to close
                ' on this path.
                tabela.Close()
                tabela = Nothing

            Else
                ' frm_Nome is set before the search opens, so the shared value names this form
                ' while the search runs.
                If txt_Produto.Text <> "" Then
                    frm_Nome = Me.Name

                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    'Decide em exibir mensagem de erro
                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Only cost and stock are refreshed on this path. Description, unit, lot
                        ' and warehouse are not reloaded here.
                        txt_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text)

                        'mostra o nr de estoque
                        Dim dsEstoque As DataSet = New DataSet
                        If IsNumeric(txt_Lote.Text) Then
                            'busca o nr de estoque do lote
                            dsEstoque = Get_Estoque_Produto_Lotes_Contagem(txt_Produto.Text, txt_Lote.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text, "")
                        Else
                            'busca o nr de estoque do produto
                            dsEstoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text)
                        End If
                        If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                            ed_NrEstoque_Atual.Text = dsEstoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
                        Else
                            ed_NrEstoque_Atual.Text = ""
                        End If

                    End If
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Runs after every outcome except the two early exits at the top and an exception.
            Formata_Campos()

        Catch Excep As Exception
            Trata_Erros(Excep.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Closes a recordset that an exception left open. State 1 means open.
            If tabela IsNot Nothing AndAlso tabela.State = 1 Then
                tabela.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Repeats the follow-up of the search path in validation. Cost and stock are loaded for
    ''' whatever text the box holds after the search, without checking that it is numeric.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            txt_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text)

            'mostra o nr de estoque
            Dim dsEstoque As DataSet = New DataSet
            If IsNumeric(txt_Lote.Text) Then
                'busca o nr de estoque do lote
                dsEstoque = Get_Estoque_Produto_Lotes_Contagem(txt_Produto.Text, txt_Lote.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text, "")
            Else
                'busca o nr de estoque do produto
                dsEstoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text)
            End If
            If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                ed_NrEstoque_Atual.Text = dsEstoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
            Else
                ed_NrEstoque_Atual.Text = ""
            End If

            Formata_Campos()
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key that Busca_Descricao_Tecla returns for its code, wrapped
    ''' in braces. The action therefore runs through the form's keyboard handling. If the lookup
    ''' returned F2, the string sent would be "{F2}".
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the grid has rows. The current row's CD_ITEM and index go into shared fields
    ''' before Localizar is called.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' ComFocus on GotFocus and SemFocus on LostFocus are paired the same way on every editable box
    ''' in this form.
    ''' </summary>
    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the lot search, exactly as the lot
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If
        Catch Excep As Exception
            Trata_Erros(Excep.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' A numeric lot is looked up by code, and an unknown code cancels validation. Any non-numeric
    ''' text, empty included, clears the label and error without cancelling, so the lot can be left
    ''' blank.
    ''' </summary>
    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Dim tabela As Recordset
        Dim Comando As String

        Try

            If txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                tabela = New Recordset
                With tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Comando = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                    ' Abrir_RecordSet receives the method and form names along with the command,
                    ' and it opens the recordset.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, tabela, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        'mostra o nr de estoque
                        Dim dsEstoque As DataSet = New DataSet
                        'busca o nr de estoque do lote
                        dsEstoque = Get_Estoque_Produto_Lotes_Contagem(txt_Produto.Text, txt_Lote.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text, "")
                        ' Unlike the material handler, the stock box keeps its previous value when
                        ' the lot query returns no rows.
                        If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                            ed_NrEstoque_Atual.Text = dsEstoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
                        End If
                    End If

                    .Close()
                    tabela = Nothing
                End With
            Else
                lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch Excep As Exception
            Trata_Erros(Excep.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' The lot search opens only when the material box holds a numeric code. Both
            ' frm_Chamou and frm_Nome are set to this form's name first.
            If IsNumeric(txt_Produto.Text) Then   'verifica se há produto selecionado
                frm_Chamou = Me.Name
                frm_Nome = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

                'mostra o nr de estoque
                Dim dsEstoque As DataSet = New DataSet
                'busca o nr de estoque do lote
                dsEstoque = Get_Estoque_Produto_Lotes_Contagem(txt_Produto.Text, txt_Lote.Text, frm_Materiais_Contagem_Estoque.ed_Filial.Text, "")
                If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                    ed_NrEstoque_Atual.Text = dsEstoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString
                End If

                Formata_Campos()
            End If

        Catch Excep As Exception
            Trata_Erros(Excep.Message() & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        ' Enter in the observations box asks for confirmation with No as the default button.
        ' Gravar(0) runs only on Yes.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history opens only when lbl_ID holds a number, so an item not yet saved has no
        ' history to show.
        If IsNumeric(lbl_ID.Text) Then

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub

    Private Sub txt_NrQuantidade_Contagem_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Contagem.GotFocus
        ComFocus(Me, txt_NrQuantidade_Contagem, "Quantidade da Contagem.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Contagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Contagem.KeyPress
        ' KeyPress fires on the focused box, so ActiveControl.Text is this box's current text.
        ' NumerosD receives that text along with the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Contagem_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Contagem.LostFocus
        SemFocus(Me, txt_NrQuantidade_Contagem, 1)
    End Sub

    Private Sub txt_NrQuantidade_Contagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Contagem.Validating
        ' Fields are formatted before CDbl reads the quantity. Only a value above zero clears the
        ' error, so zero leaves any existing error in place. Conversao_Unidade then runs for every
        ' quantity, zero included.
        If txt_NrQuantidade_Contagem.Text <> txt_DescCampo Then
            Formata_Campos()

            If CDbl(txt_NrQuantidade_Contagem.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Contagem, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Conversao_Unidade()

        End If
    End Sub

    Private Sub txt_VlCusto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto.GotFocus
        ComFocus(Me, txt_VlCusto, "Valor do Custo.", 0)
    End Sub

    Private Sub txt_VlCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCusto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCusto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto.LostFocus
        SemFocus(Me, txt_VlCusto, 1)
    End Sub

    Private Sub txt_VlCusto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto.Validating
        ' The cost error is cleared for any value, because the code applies no range check to the
        ' cost.
        If txt_VlCusto.Text <> txt_DescCampo Then
            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

End Class
