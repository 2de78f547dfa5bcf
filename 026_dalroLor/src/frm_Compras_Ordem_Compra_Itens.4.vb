' Drives the purchase-order item form's modes and its report, edit, cancel and delete actions.
' Controla_Botoes switches the form between new (1), editing (3) and read-only (4), and Alterar,
' Cancelar and Excluir reach it directly or through Localizar and Novo. Permissions in
' TbPermissoes and values on the parent frm_Compras_Ordem_Compra (status, authorisation, currency,
' freight) decide what the user may do. Vetor_Dados_Anterior and Vetor_Dados_Atual persist between
' calls as before/after snapshots of the screen, which the read-only switch compares to write
' change history.
Imports ADODB

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a new item, 3 unlocks the current one and 4 locks it again; any other
    ''' value only resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'Se a permissao for menor que INCLUIR não deixar fazer nada
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo SAIR
            End If

            Select Case Comando
                Case 1 'NOVO
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Shrinking both snapshots to one element makes the Length > 1 test in case 4
                    ' fail, so the first lock after a new item only stores a baseline instead of
                    ' writing history against an empty snapshot.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' Clears the running tax, freight and product totals so the new item starts
                    ' from zero instead of the previously shown item.
                    ed_TotalVlBase_ICMS.Text = 0
                    ed_TotalVl_ICMS.Text = 0
                    ed_TotalVl_ICMSSubst.Text = 0
                    ed_TotalVlBase_ICMSSubst.Text = 0
                    ed_TotalVl_IPI.Text = 0
                    ed_TotalVl_Funrural.Text = 0

                    ed_VlICMS_Frete.Text = 0
                    ed_VlPIS_Frete.Text = 0
                    ed_VlCofins_Frete.Text = 0

                    ed_TotalVl_Produtos.Text = 0
                    Nr_Fator_Conversao = 0

                    If txt_Produto.Enabled = True Then
                        txt_Produto.Focus()
                    End If

                    ' Foreign-currency pricing is offered only when the parent order's currency
                    ' field is numeric; an empty currency disables the field.
                    If IsNumeric(frm_Compras_Ordem_Compra.txt_Moeda.Text) Then
                        txt_VlUnitario_Moeda.Enabled = True
                        lab_VlUnitario_Moeda.Enabled = True
                    Else
                        txt_VlUnitario_Moeda.Enabled = False
                        lab_VlUnitario_Moeda.Enabled = False
                    End If

                    ' Grid column visibility follows the Enabled state just set, so this block
                    ' must stay after the currency check.
                    If txt_VlUnitario_Moeda.Enabled = False Then
                        dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                        dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                    Else
                        dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                        dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                    End If

                    ed_Item.Text = ""
                    txt_PrPis.Text = Pr_Pis
                    txt_PrCofins.Text = Pr_Cofins
                    ' Pre-fills the cost centre remembered from the last item, but only when its
                    ' code is greater than zero.
                    If Cd_Ultimo_CentroCusto > 0 Then
                        txt_Centro_Custo.Text = Cd_Ultimo_CentroCusto
                        lbl_Centro_Custo.Text = Ds_Ultimo_CentroCusto
                    End If
                    Call Formata_Campos()
                    Call Carrega_Dados_Cabecalho()
                    Call Configura_Campos(Me)
                    frm_Principal.ErrorProvider.Clear()
                Case 3 'ALTERAR
                    ' Without alter permission nothing changes here, so the buttons keep whatever
                    ' state they had before.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        Call Configura_Campos(Me)
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        If IsNumeric(frm_Compras_Ordem_Compra.txt_Moeda.Text) Then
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

                        ' Cancel is enabled so the user can leave edit mode, which routes back
                        ' through Cancelar.
                        btn_Cancelar.Enabled = True
                        Configura_Campos(Me)
                    End If
                Case 4 'CANCELAR
                    ' Case 4 locks the fields and re-enables New and Edit only for users who hold
                    ' those rights.
                    Call Habilita_Campo(2, Me)
                    If TbPermissoes!X_INCLUIR = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If
                    btn_Salvar.Enabled = False
                    If TbPermissoes!X_ALTERAR = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False

                    ' When a numeric conversion unit is set, the converted quantity and value are
                    ' appended to the existing label text.
                    If IsNumeric(txt_Unidade_Conversao.Text) Then
                        lbl_Unidade_Conversao.Text += " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                    End If

                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    'PARA O HISTORICO, SE ALGUM DADO FOI ALTERADO FICA AQUI A ROTINA PRÁ GRAVAR NA TABELA TBL_HISTORICO
                    'BASTA COLOCAR OS DOIS VETORES E O CÓDIGO DE DADOS DO CLIENTE OU FORNECEDOR
                    'ESSA ROTINA VAI COMPARAR CAMPO A CAMPO E GRAVAR O QUE FOI ALTERADO.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' History is written only when a previous snapshot with more than one element
                    ' exists; for example, after a new item the one-element array skips the write.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_ORDEM_COMPRA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current screen becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

                    Configura_Campos(Me)

            End Select
SAIR:       st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A record with no numeric ID is saved first; if saving still yields no ID, no report
            ' is produced.
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            ElseIf TbPermissoes!X_ALTERAR = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If


            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()


            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from lbl_ID.Text, so the report cannot run until a
            ' numeric ID exists.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & lbl_ID.Text
            Call Centra_Relatorio("rel_Compras_Ordem_Compra.lay", "DADOS DA ORDEM DE COMPRA.", "Relatório de Ordem de Compra")

            Exit Sub

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' A parent order with status 2 cannot have its items changed.
            If frm_Compras_Ordem_Compra.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Compras_Ordem_Compra.lbl_Cod.Text & " FINALIZADA OU FATURADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' A non-blank authorising user on the parent order means it is authorised, which
                ' triggers the extra checks below.
                If Trim(frm_Compras_Ordem_Compra.lbl_Usuario_Autorizou.Text) <> "" Then
                    'Usuario não tem permissão para alterar ordem de compra autorizada
                    If X_Permite_Alterar_OC_Autorizada = False Then

                        ' The global flag is checked first, then the per-user flag. With the
                        ' per-user flag the user may request authorisation, and otherwise editing
                        ' is refused outright.
                        If X_Permite_Alterar_OC_Autorizada_Usuario = False Then
                            MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Autorizada!") & vbNewLine & vbNewLine & CorrigirMensagemConformeRamoAtividade("NÃO É PERMITIDO FAZER ALTERAÇÕES DA ORDEM DE COMPRA!"), vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Exit Sub
                        Else
                            If MsgBox(CorrigirMensagemConformeRamoAtividade("Ordem de Compra Autorizada!") & vbNewLine & vbNewLine & CorrigirMensagemConformeRamoAtividade("DESEJA AUTORIZAR ALTERAÇÕES DA ORDEM DE COMPRA?"), vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                                'Pede autoração
                                frm_Chamou = Me.Name
                                ' frm_Chamou tells the authorisation form who called it; its
                                ' outcome is read back through the shared X_Autorizou_Credito
                                ' flag.
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            Else
                                X_Autorizou_Credito = False
                            End If

                            If X_Autorizou_Credito = False Then MsgBox("Atenção... Lançamento Nr. " & ed_Ordem_Compra.Text & " Encontra-se AUTORIZADO." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title) : Exit Sub
                        End If
                    End If
                End If
            End If

            ' A disabled Edit button means the form is already editing or the user lacks the
            ' right, so nothing happens.
            If btn_Editar.Enabled = False Then Exit Sub
            ' Verifica_Dias_Alterar_Dados decides from the registration date whether the item is
            ' still editable.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try

            ' A saved item is reloaded through Localizar using its item number, discarding
            ' on-screen edits. An unsaved one is reset to a blank new item instead.
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
                ' Passing 0 reloads the last-purchases grid for the cleared form.
                Call Carrega_Grid_Ultimas_Compras(0)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any of freight, other charges, bill-of-lading freight or discount on the
    ''' parent order is above zero. For example, freight "0,00" and other "15,00" gives True.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            ' The result is set to False first, so a conversion error in a text comparison,
            ' handled by the Catch, still returns False.
            Verifica_Frete = False

            If frm_Compras_Ordem_Compra.txt_VlFrete_NF.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Compras_Ordem_Compra.txt_VlOutras.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Compras_Ordem_Compra.txt_VlFrete_Conhecimento.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Compras_Ordem_Compra.txt_VlDesconto.Text > 0 Then
                Verifica_Frete = True
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub Excluir()
        Try
            ' The disabled-button check blocks deletion when the user lacks the right or there is
            ' nothing to delete.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item de Entrada : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Call Loading_Inicia(0)

                    'Exclui Dados
                    Call Deleta_Dados("TBL_PRE_CALCULO_IMPORTACAO", "(CD_ORDEM_COMPRA = " & CLng(Val(ed_Ordem_Compra.Text)) & ") AND (CD_ITEM_ORDEM_COMPRA = " & CLng(Val(ed_Item.Text)) & ")")
                    Call Deleta_Dados("TBL_COMPRAS_ORDEM_COMPRA_ITENS", "(CD_ORDEM_COMPRA = " & CLng(Val(ed_Ordem_Compra.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")
                    ' Linha_Atual is decremented before Atualiza_Item runs, so the grid position
                    ' moves back to account for the removed row.
                    Linha_Atual -= 1
                    Call Atualiza_Item()

                    ' Removing an item zeroes VL_FRETE and VL_OUTRAS on the order, in the database
                    ' and on screen, whenever Verifica_Frete finds any of its four values above
                    ' zero.
                    If Verifica_Frete() = True Then
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_FRETE = 0, VL_OUTRAS = 0 WHERE CD_ORDEM_COMPRA = " & CLng(Val(ed_Ordem_Compra.Text)))
                        frm_Compras_Ordem_Compra.txt_VlFrete_NF.Text = "0,00"
                        frm_Compras_Ordem_Compra.txt_VlOutras.Text = "0,00"
                    End If

                    ' The stored procedure recalculates the order totals using the parent order
                    ' code from lbl_Cod.
                    CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & CLng(Val(frm_Compras_Ordem_Compra.lbl_Cod.Text)))

                End If

            Else
                ' An unsaved item has nothing in the database, so only confirmation to discard it
                ' is asked.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both paths reload the totals and reset the form through Novo(2) for the next item.
            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
