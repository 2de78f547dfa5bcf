' Runs the item-entry screen of a purchase quotation, deciding which fields and buttons are usable
' from the user's permissions and the current mode, and handling edit, cancel, delete and report
' requests. Controla_Botoes is the hub: Alterar, Cancelar and the save/load paths call it with a
' mode code, and it keeps the before/after screen snapshots used for change logging. Several steps
' read the parent quotation form for its currency, status, freight values and code. Deleting an
' item also recalculates the quotation totals on the database and reloads them on screen.
Imports ADODB
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÃO DE VARIÁVEIS"
#End Region
#Region "DECLARAÇÃO DE VETORES"
#End Region

    ''' <summary>
    ''' Comando selects the screen state: 1 is a blank new item, 3 is editing a loaded item, 4 is
    ''' viewing after a save or load. Any other value changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three permissions gets a read-only screen whatever Comando
            ' asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' ReDim(0) leaves one-element arrays, so Length > 1 in mode 4 fails and no
                        ' change log is written for the first save of a new item.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ed_Item.Text = ""
                        ' Item totals start at zero because a new item has no computed taxes or
                        ' cost yet.
                        ed_TotalVlBase_ICMS.Text = 0
                        ed_TotalVl_ICMS.Text = 0
                        ed_TotalVl_ICMSSubst.Text = 0
                        ed_TotalVl_IPI.Text = 0
                        ed_VlPIS_Frete.Text = 0
                        ed_VlICMS_Frete.Text = 0
                        ed_VlCofins_Frete.Text = 0
                        ed_TotalVl_Produtos.Text = 0
                        ed_VlCusto.Text = 0
                        ' PIS and COFINS rates default to Pr_Pis and Pr_Cofins, set outside this
                        ' class.
                        txt_PrPis.Text = Pr_Pis
                        txt_PrCofins.Text = Pr_Cofins
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        ' A numeric value in the parent's currency field enables the
                        ' foreign-currency unit price, and the two currency columns in the grid
                        ' are shown. Otherwise both are hidden. Mode 3 repeats the same check.
                        If IsNumeric(frm_Compras_Cotacao.txt_Moeda.Text) Then
                            txt_VlUnitario_Moeda.Enabled = True
                            lab_VlUnitario_Moeda.Enabled = True
                        Else
                            txt_VlUnitario_Moeda.Enabled = False
                            lab_VlUnitario_Moeda.Enabled = False
                        End If
                        If txt_VlUnitario_Moeda.Enabled = False Then
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If
                        lab_Dados_Ultima_Compra.Text = "ÚLTIMAS COMPRAS [Nenhum Produto Selecionado]"
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR, mode 3 changes nothing, so the screen keeps its previous
                    ' state.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete in edit mode needs X_EXCLUIR as well as X_ALTERAR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            If IsNumeric(frm_Compras_Cotacao.txt_Moeda.Text) Then
                                txt_VlUnitario_Moeda.Enabled = True
                                lab_VlUnitario_Moeda.Enabled = True
                            Else
                                txt_VlUnitario_Moeda.Enabled = False
                                lab_VlUnitario_Moeda.Enabled = False
                            End If
                            If txt_VlUnitario_Moeda.Enabled = False Then
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                            Else
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                            End If
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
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
                        ' The current screen values are compared with the previous snapshot and
                        ' logged against this item's ID. The current snapshot then becomes the
                        ' baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_COTACAO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A report needs a saved record. An unsaved item is saved first, and the report is dropped if
    ''' that still leaves no numeric ID.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the item is already being edited, so the user
                    ' is offered a save before printing.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter limits the output to the current quotation code, taken as typed in
            ' ed_Cotacao.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_COTACAO.CD_COTACAO} = " & ed_Cotacao.Text

            Centra_Relatorio("rel_Compras_Cotacao.lay", "DADOS DA COTAÇÃO DE COMPRA.", "Relatório da Cotação de Compra")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Editing is refused when the parent quotation's status is 2, when Edit is not enabled, or
    ''' when Verifica_Dias_Alterar_Dados rejects the registration date. Only then does the screen
    ''' switch to mode 3.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Compras_Cotacao.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Compras_Cotacao.lbl_Cod.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If btn_Editar.Enabled = False Then Exit Sub
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved item is discarded by reloading it through Localizar by its item code. An unsaved one
    ''' is cleared and returned to new-item mode, with the last-purchase grid reset.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Carrega_Grid_Ultima_Compra(0)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as the parent quotation shows NF freight, other costs or bill-of-lading
    ''' freight above zero. For example, "0,00", "0,00", "15,00" gives True on the third check.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            ' The result is set False first, so a text that cannot be compared to a number raises
            ' an exception that is handled, and the function returns False.
            Verifica_Frete = False
            If frm_Compras_Cotacao.txt_VlFrete_NF.Text > 0 Then
                Verifica_Frete = True
                Exit Function
            End If
            If frm_Compras_Cotacao.txt_VlOutras.Text > 0 Then
                Verifica_Frete = True
                Exit Function
            End If
            If frm_Compras_Cotacao.txt_VlFrete_Conhecimento.Text > 0 Then
                Verifica_Frete = True
                Exit Function
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Deletion is only offered while the Delete button is enabled. A saved item is removed from
    ''' the database, while an unsaved one is just abandoned after confirmation.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' An item is identified by the pair of quotation code and item code.
                Call Deleta_Dados("TBL_COMPRAS_COTACAO_ITENS", "(CD_COTACAO = " & Val(ed_Cotacao.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' The current grid row moves back one to account for the removed item before
                ' Atual_Item refreshes the list.
                Linha_Atual -= 1
                Call Atualiza_Item()
                ' Any freight on the quotation is cleared when an item is removed. The header's
                ' VL_FRETE and VL_OUTRAS are zeroed and the parent form mirrors it. The
                ' bill-of-lading freight field is left as it is.
                If Verifica_Frete() = True Then
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET VL_FRETE = 0, VL_OUTRAS = 0 WHERE CD_COTACAO = " & Val(ed_Cotacao.Text))
                    frm_Compras_Cotacao.txt_VlFrete_NF.Text = "0,00"
                    frm_Compras_Cotacao.txt_VlOutras.Text = "0,00"
                End If
                ' The stored procedure recalculates the quotation totals after the item and
                ' freight changes, before Carrega_Totais_Itens reloads them on screen.
                CnBanco.Execute("SP_TOTAL_COMPRAS_COTACAO " & Val(frm_Compras_Cotacao.lbl_Cod.Text))
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both branches end by refreshing totals and preparing a blank item through Novo(2).
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
