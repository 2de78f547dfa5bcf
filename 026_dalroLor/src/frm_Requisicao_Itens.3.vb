' Saves one item line of a requisition. Gravar marks invalid fields through the main form's shared
' ErrorProvider and can check stock against the item grid and other active requisitions. It then
' writes the item through the ADODB recordset TbRequisicaoItens and runs SP_TOTAL_REQUISICAO for
' the parent requisition held on frm_Requisicao. A non-numeric lbl_ID means a new item and a
' numeric one means an edit. For products that ValidarProdutoControleArmamento flags, Gravar keeps
' asking for serial numbers until their count covers the quantity, or it deletes the item.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failed check ends the sub without writing. An EstoqueExcessao only shows its message.
    ''' Other exceptions discard pending recordset changes and go to Trata_Erros, and this includes
    ''' CDbl or CLng failing on non-numeric text.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled save button blocks saving even when this sub is reached by some path
            ' other than clicking the button.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' The queued TAB moves focus off the field being typed in. DoEvents then processes it
            ' and repaints the status text before any values are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks only flag controls in the shared ErrorProvider and do not stop. The
            ' decision to stop comes after all of them, so every bad field is marked in one pass.
            If Not IsNumeric(Me.txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(Me.txt_NrQuantidade.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Whether the accounting table code is required comes from the requisition settings of
            ' the current branch (Variaveis.Codigo_Filial).
            If (RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_OBRIGA_TABELA_CONTABIL FROM SEL_CONFIGURACOES_REQUISICAO WHERE CD_FILIAL = {Variaveis.Codigo_Filial}")) Then
                If Not IsNumeric(txt_TabelaContabil.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Código da Tabela Contábil é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsDate(ed_DtEmissao.Text) Then
                ' When Verifica_Dias_Alterar_Dados rejects the emission date, the save stops at
                ' once, before the ErrorProvider is checked.
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then : Exit Sub : End If
            End If
            ' Lot and warehouse are required only when their fields are enabled.
            If txt_Lote.Enabled Then
                If Not IsNumeric(txt_Lote.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Almoxarifado.Enabled Then
                If Not IsNumeric(Me.txt_Almoxarifado.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If any control is still flagged, the user is warned and focus moves to a flagged
            ' control, so nothing is saved.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The stock check runs only when X_Valida_Estoque is set and the parent requisition's
            ' operation combo is at index 0. ValidarEstoqueAlmoxarifadoLote can throw
            ' EstoqueExcessao, which is caught at the end of the sub.
            If X_Valida_Estoque And frm_Requisicao.cmb_Operacao.SelectedIndex = 0 Then
                Call ValidarEstoqueAlmoxarifadoLote(CInt(txt_Produto.Text), txt_Almoxarifado.Text, txt_Lote.Text, CDec(txt_NrQuantidade.Text), False)

                Dim Ds_Estoque As DataSet = New DataSet
                ' Without a numeric lot, stock is read by product, branch and warehouse. With a
                ' lot, it is read by product and lot.
                If Not IsNumeric(Me.txt_Lote.Text) Then
                    Ds_Estoque = Get_Estoque_Produto(Me.txt_Produto.Text, CStr(Codigo_Filial), Me.txt_Almoxarifado.Text)
                Else
                    Ds_Estoque = Get_Estoque_Produto_Lotes(Me.txt_Produto.Text, Me.txt_Lote.Text, False)
                End If

                ' Starts from the typed quantity. Grid rows of the same product are added; when
                ' editing, the row of the item being edited is left out, since its typed quantity
                ' replaces it.
                Dim X_Estoque_Requisicoes As String = txt_NrQuantidade.Text
                If Ds_Estoque.Tables.Count > 0 Then
                    If Ds_Estoque.Tables(0).Rows.Count > 0 Then
                        If dgv_Detalhamento.RowCount() > 0 Then
                            For i As Integer = 0 To dgv_Detalhamento.RowCount() - 1
                                ' For a new item every grid row counts. For an edit, only rows
                                ' whose CD_ITEM differs from ed_Item count.
                                If Not IsNumeric(lbl_ID.Text) OrElse dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value <> ed_Item.Text Then
                                    ' A blank lot matches the product's rows of any lot. Otherwise
                                    ' the row's lot must equal the typed lot.
                                    If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value = txt_Produto.Text AndAlso (String.IsNullOrWhiteSpace(txt_Lote.Text) OrElse dgv_Detalhamento.Rows(i).Cells("CD_LOTE").Value = txt_Lote.Text) Then
                                        ' Example: typed 5 and two other grid rows of the same
                                        ' product with 3 and 2 give a total of 10.
                                        X_Estoque_Requisicoes = CStr(CDbl(X_Estoque_Requisicoes) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value))
                                    End If
                                End If
                            Next
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Demais Requisições."
                        Application.DoEvents()

                        ' Items of other active requisitions (CD_STATUS = 1) of the same company,
                        ' branch and material are added. They are also filtered by warehouse when
                        ' one is typed and by lot when it is numeric. This requisition is excluded
                        ' because its items were already counted from the grid.
                        Dim X_Estoque_Outras_Requisicoes As String = ""
                        If Not IsNumeric(Me.txt_Lote.Text) Then
                            X_Estoque_Outras_Requisicoes = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_REQUISICAO_ITENS", $"CD_MATERIAL = {CLng(Me.txt_Produto.Text)}{If(String.IsNullOrWhiteSpace(Me.txt_Almoxarifado.Text), "", $" AND CD_ALMOXARIFADO = {CLng(Me.txt_Almoxarifado.Text)} ")}And CD_EMPRESA = {Codigo_Empresa} And CD_FILIAL = {Codigo_Filial} And CD_STATUS = 1 And CD_REQUISICAO <> {CLng(Me.ed_Requisicao.Text)}")
                        Else
                            X_Estoque_Outras_Requisicoes = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_REQUISICAO_ITENS", $"CD_MATERIAL = {CLng(Me.txt_Produto.Text)}{If(String.IsNullOrWhiteSpace(Me.txt_Almoxarifado.Text), "", $" AND CD_ALMOXARIFADO = {CLng(Me.txt_Almoxarifado.Text)} ")}And CD_LOTE = {CLng(Me.txt_Lote.Text)} And CD_EMPRESA = {Codigo_Empresa} And CD_FILIAL = {Codigo_Filial} And CD_STATUS = 1 And CD_REQUISICAO <> {CLng(Me.ed_Requisicao.Text)}")
                        End If

                        ' A non-numeric sum is treated as zero so the comparison below can run.
                        If Not IsNumeric(X_Estoque_Outras_Requisicoes) Then
                            X_Estoque_Outras_Requisicoes = "0"
                        End If

                        ' Only the first stock row's NR_ESTOQUE is compared. Example: 10 in this
                        ' requisition plus 4 elsewhere is 14, which exceeds a stock of 12, so the
                        ' save is refused and the message shows all three figures.
                        If CDbl(X_Estoque_Requisicoes) + CDbl(X_Estoque_Outras_Requisicoes) > CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & "Quantidade Disponível:  " & Format(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString), "Standard") & vbNewLine & "Outras Requisições: " & Format(CDbl(X_Estoque_Outras_Requisicoes), "Standard") & vbNewLine & "Quantidade Solicitada: " & Format(CDbl(X_Estoque_Requisicoes), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_NrQuantidade.Focus()
                            Loading_Fim(False)
                            Exit Sub
                        End If
                    Else
                        ' An empty stock result is treated as zero stock, so any quantity is
                        ' refused here.
                        MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & "Quantidade Disponível: " & "0,00 " & vbNewLine & "Quantidade Solicitada: " & Format(CDbl(X_Estoque_Requisicoes), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_NrQuantidade.Focus()
                        Loading_Fim(False)
                        Exit Sub
                    End If
                End If
            End If

            Call Formata_Campos()

            ' When Get_Desconto_Marca rejects the discount for this product and payment form, the
            ' save stops and focus returns to the discount field if it is editable.
            If Not Get_Desconto_Marca(Me, txt_PrDesconto.Text, frm_Requisicao.txt_FrPagto.Text, txt_Produto.Text) Then
                If txt_PrDesconto.Enabled Then : txt_PrDesconto.Focus() : End If
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Dim Sql As String = ""
            ' State 0 is a closed recordset. A new item reopens it on the CD_REQUISICAO = 0 filter
            ' with a pessimistic lock, only to append a row. An edit keeps the open recordset, so
            ' the field writes below change the row it is already on.
            If Me.TbRequisicaoItens.State = 0 Then
                Sql = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = 0)"
                Me.TbRequisicaoItens.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            Else
                If Not IsNumeric(lbl_ID.Text) Then
                    Me.TbRequisicaoItens.Close()
                    Sql = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = 0)"
                    Me.TbRequisicaoItens.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
            End If
            If Not IsNumeric(lbl_ID.Text) Then
                Me.TbRequisicaoItens.AddNew()
                Me.TbRequisicaoItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                ' The new item number comes from Busca_MaxItem over the parent requisition's
                ' items. It is written to CD_ITEM just below.
                Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_ITENS", "CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text)
            End If

            ' These fields are written for both inserts and edits. NR_QUANTIDADE_ORIGINAL is set
            ' to the current quantity on every save, edits included.
            Me.TbRequisicaoItens.Fields("CD_REQUISICAO").Value = Me.ed_Requisicao.Text
            Me.TbRequisicaoItens.Fields("CD_ITEM").Value = Me.ed_Item.Text
            Me.TbRequisicaoItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Me.TbRequisicaoItens.Fields("CD_MATERIAL").Value = Me.txt_Produto.Text
            Me.TbRequisicaoItens.Fields("DS_MATERIAL").Value = Me.lbl_Produto.Text
            Me.TbRequisicaoItens.Fields("DS_UNIDADE").Value = Me.lbl_Unidade.Text
            Me.TbRequisicaoItens.Fields("NR_QUANTIDADE").Value = CDbl(Me.txt_NrQuantidade.Text)
            Me.TbRequisicaoItens.Fields("NR_QUANTIDADE_ORIGINAL").Value = CDbl(Me.txt_NrQuantidade.Text)
            Me.TbRequisicaoItens.Fields("VL_UNITARIO").Value = CDbl(Me.txt_VlUnitario.Text)
            Me.TbRequisicaoItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(Me.lbl_NrQuantidade_Convertida.Text)
            Me.TbRequisicaoItens.Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(Me.lbl_VlUnitario_Convertido.Text)
            Me.TbRequisicaoItens.Fields("VL_DESCONTO").Value = CDbl(Me.txt_VlDesconto.Text)
            Me.TbRequisicaoItens.Fields("PR_DESCONTO").Value = CDbl(Me.txt_PrDesconto.Text)
            Me.TbRequisicaoItens.Fields("VL_TOTAL").Value = CDbl(Me.ed_VlTotal.Text)
            ' Optional codes and notes are stored only when they hold a number or non-blank text.
            ' Otherwise they are stored as DBNull.
            If IsNumeric(Me.txt_Lote.Text) Then
                Me.TbRequisicaoItens.Fields("CD_LOTE").Value = Me.txt_Lote.Text
            Else
                Me.TbRequisicaoItens.Fields("CD_LOTE").Value = DBNull.Value
            End If
            If IsNumeric(Me.txt_Almoxarifado.Text) Then
                Me.TbRequisicaoItens.Fields("CD_ALMOXARIFADO").Value = Me.txt_Almoxarifado.Text
            Else
                Me.TbRequisicaoItens.Fields("CD_ALMOXARIFADO").Value = DBNull.Value
            End If
            If IsNumeric(Me.txt_Unidade_Conversao.Text) Then
                Me.TbRequisicaoItens.Fields("CD_UNIDADE_CONVERSAO").Value = Me.txt_Unidade_Conversao.Text
            Else
                Me.TbRequisicaoItens.Fields("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
            End If
            If Trim(Me.txt_OBS.Text) <> "" Then
                Me.TbRequisicaoItens.Fields("DS_OBS").Value = Me.txt_OBS.Text
            Else
                Me.TbRequisicaoItens.Fields("DS_OBS").Value = DBNull.Value
            End If
            If Trim(Me.txt_Obs_Interna.Text) <> "" Then
                Me.TbRequisicaoItens.Fields("DS_OBS_INTERNA").Value = Me.txt_Obs_Interna.Text
            Else
                Me.TbRequisicaoItens.Fields("DS_OBS_INTERNA").Value = DBNull.Value
            End If

            If X_Produto_Promocao = False Then
                TbRequisicaoItens.Fields("X_PROMOCAO").Value = 0
            Else
                TbRequisicaoItens.Fields("X_PROMOCAO").Value = 1
            End If

            ' A missing Promocao is replaced by a new one so its properties can be read. A
            ' non-numeric code or non-date dates are stored as DBNull.
            If Promocao Is Nothing Then
                Promocao = New Promocao
            End If

            If IsNumeric(Promocao.CodigoPromocao) Then
                TbRequisicaoItens.Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
            Else
                TbRequisicaoItens.Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
            End If
            If IsDate(Promocao.DataInicio) Then
                TbRequisicaoItens.Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
            Else
                TbRequisicaoItens.Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
            End If
            If IsDate(Promocao.DataFim) Then
                TbRequisicaoItens.Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
            Else
                TbRequisicaoItens.Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
            End If

            If IsNumeric(Me.txt_TabelaContabil.Text) Then
                Me.TbRequisicaoItens.Fields("CD_TABELA_CONTABIL").Value = Me.txt_TabelaContabil.Text
            Else
                Me.TbRequisicaoItens.Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
            End If

            ' The update timestamp comes from Busca_DataHora_Servidor, not the local clock.
            Me.TbRequisicaoItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            Me.TbRequisicaoItens.Fields("X_VALOR_DESCONTO_DIGITADO").Value = DescontoDigitado

            Me.TbRequisicaoItens.Update()

            ' The flag is cleared only after Update succeeds, so a failed save keeps the
            ' typed-discount state.
            DescontoDigitado = False

            ' The stored procedure is run with the parent requisition code after every item save.
            CnBanco.Execute("SP_TOTAL_REQUISICAO " & frm_Requisicao.lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' For a new item, CD_ID is read back from the recordset after Update and put in
                ' lbl_ID, which puts the form into edit mode. Both branches then locate the item
                ' by its number.
                lbl_ID.Text = Me.TbRequisicaoItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            Call Carrega_Totais_Itens()

            ' The serial-number dialog opens only when the product requires serial numbers and
            ' none are recorded yet for this requisition, product and item.
            If ValidarProdutoControleArmamento(txt_Produto.Text) AndAlso RetornarNumeroSerie(ed_Requisicao.Text, txt_Produto.Text, ed_Item.Text).Count = 0 Then
                MsgBox("Produto com controle de número de série. Necessário informá-lo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Requisicao_Itens_Numero_Serie, 1)

                ' The required count is the quantity rounded down, so 3.7 needs 3 serial numbers.
                ' The dialog reopens until that count is met.
                While RetornarNumeroSerie(ed_Requisicao.Text, txt_Produto.Text, ed_Item.Text).Count < Convert.ToInt32(Math.Floor(Convert.ToDecimal(txt_NrQuantidade.Text)))
                    If MsgBox($"Para o produto {txt_Produto.Text}, é obrigatório o preenchimento total dos números de série. Deseja inseri-lo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Centra_Detalhamento(frm_Requisicao_Itens_Numero_Serie, 1)
                    Else
                        ' Declining deletes the item's serial numbers and the item row itself,
                        ' then reloads the grid and starts a new entry. An item needing serial
                        ' numbers therefore cannot remain without them.
                        _contexto.ExecutarComando($"DELETE FROM TBL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE CD_REQUISICAO = {CLng(ed_Requisicao.Text)} AND CD_ITEM_ORDEM = {CLng(ed_Item.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)}")
                        _contexto.ExecutarComando($"DELETE FROM TBL_REQUISICAO_ITENS WHERE CD_REQUISICAO = {CLng(ed_Requisicao.Text)} AND CD_ITEM = {CLng(ed_Item.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)}")

                        Call Carrega_Grid_Itens()
                        Call Novo(0)
                        Exit While
                    End If
                End While

                ' This is skipped when the product field no longer holds a numeric code. Otherwise
                ' the recorded serial numbers are added to the item's notes.
                If IsNumeric(txt_Produto.Text) Then
                    Call AdicionarNumerosSerieObservacaoItem(RetornarNumeroSerie(ed_Requisicao.Text, txt_Produto.Text, ed_Item.Text), CInt(ed_Requisicao.Text), CInt(ed_Item.Text))
                End If
            End If

            If X_Novo_Registro_Item Then
                ' When X_Novo_Registro_Item is set, the key mapped to Cd_Novo is sent so the form
                ' moves straight to entering the next item.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As EstoqueExcessao
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open (State 1) and on a record. This
            ' discards field values assigned before the failure.
            If TbRequisicaoItens.State = 1 AndAlso Not TbRequisicaoItens.BOF AndAlso Not TbRequisicaoItens.EOF Then TbRequisicaoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the material's ControleArmamento is Arma or when it uses serial-number
    ''' control. An empty code returns False. When loading the material fails, the error goes to
    ''' Trata_Erros and the unassigned function value returns False.
    ''' </summary>
    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Try
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            Dim material = MaterialRepositorio.BuscarMaterial(CLng(codigoMaterial))

            ValidarProdutoControleArmamento = material.ControleArmamento = TipoControleArmamento.Arma OrElse material.UsarControleNumeroSerie
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

End Class
