' Manages the raw-material items of a service order: it sets which toolbar buttons and fields are
' active, shows unit conversions, and handles the report, edit, cancel and delete actions.
' Permissions are read from the SEL_PESQUISA_PERMISSOES_USUARIOS view into the shared TbPermissoes
' recordset. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags are then read by Controla_Botoes and
' Relatorio, so it must be loaded before either runs. Controla_Botoes also keeps Vetor_Dados_Atual
' and Vetor_Dados_Anterior as screen snapshots between calls, so changes can be written to the
' audit trail. The edit-related actions check the status of the parent order form: the messages
' mark status 2 as finalized and 7 as grouped.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

    ' Vetor de Auditoria

#Region "[ CONTROLE DE PERMISSÃO DO USUÁRIO ]"
    ''' <summary>
    ''' Loads the current user's permission row for this form into TbPermissoes. If include, delete
    ''' and alter are all denied, it appends " - SOMENTE LEITURA" to the window title. No value is
    ''' assigned to the Byte result.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' Carrega Tabela de Permissões sobre o Formulário
            Dim Ds_Sql_Permissao As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Filtering by Me.Name and Codigo_Usuario lets one view serve every form. Only the
                ' first returned row's flags are read afterwards.
                Ds_Sql_Permissao = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                    "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            End With

            ' Abre Tabela Conforme Instruçao SQL
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Sql_Permissao)
            Ds_Sql_Permissao = String.Empty

            ' se não possui permissão em nenhum dos três casos, deve bloquear as funções e exibir (SOMENTE LEITURA)
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Each method in this form appends its own name to the message before passing the
            ' error to Trata_Erros.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function
#End Region

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in frm_Principal.img_Menus, so these indexes must
    ''' follow that list's order. Index 3 is not used here. An index outside the list throws, and
    ''' the Catch handles it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state from the permission flags and a command code. The code is 1 for
    ''' a new item, 3 for editing, and 4 for browsing a loaded item. Any other value falls through
    ''' the Select without changing buttons, but the lot validation at the end still runs.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' SE O USUÁRIO NÃO TIVER PERMISSÃO DE LEITURA, BLOQUEIA TODOS OS CAMPOS E AÇÕES.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                ' The IsNullOrWhiteSpace check with OrElse keeps empty text from reaching the
                ' numeric comparison with 7. When the simplified order's status is 7, btn_Editar
                ' is left in its current state.
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text <> 7 Then
                    btn_Editar.Enabled = False
                End If
                btn_Excluir.Enabled = False

            Else
                ' Define botões Acessíveis Conforme Comando
                Select Case Comando

                    Case 1 'NOVO REGISTRO
                        ' Excluir is turned on for a new item too. In Excluir, an item with no
                        ' numeric lbl_ID takes the "Cancelar Cadastro?" branch, so this button
                        ' cancels the insert.
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Limpa os Edits
                        Configura_Campos(Me)

                        ' Shrinks both audit snapshots to one element. The Length > 1 test in case
                        ' 4 then skips the audit write the first time a new item is shown.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then txt_Produto.Focus()

                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        ' The RowCount guard keeps CurrentRow from being read on an empty
                        ' linked-products grid.
                        If dgv_Produtos_Vinculado.RowCount > 0 Then
                            ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                            ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                            lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                        End If

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' EDIÇÃO
                        ' Without X_ALTERAR this case changes nothing, so the buttons keep their
                        ' browse state.
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text <> 7 Then
                                btn_Editar.Enabled = False
                            End If
                            Configura_Campos(Me)
                            ' Delete during editing depends only on X_EXCLUIR, separate from the
                            ' alter right checked above.
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Browse state: fields locked, Salvar, Excluir and Cancelar off, Novo
                    ' following X_INCLUIR and Editar following X_ALTERAR. When the simplified
                    ' order's status is 7, Editar is left as it was.
                    Case 4
                        Habilita_Campo(2, Me)
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text <> 7 Then
                            If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                                btn_Editar.Enabled = True
                            Else
                                btn_Editar.Enabled = False
                            End If
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        ' Adds the converted quantity and value to the unit label in the same
                        ' format Conversao_Unidade uses, but only when a numeric conversion unit
                        ' code is present.
                        If IsNumeric(txt_Unidade_Conversao.Text) Then
                            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                        End If

                        If dgv_Produtos_Vinculado.RowCount > 0 Then
                            ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                            ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                            lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                        End If

                        ' Habilita Grid de Detalhamento
                        dgv_Detalhamento.Enabled = True
                        dgv_Produtos_Vinculado.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                        ' Carrega o vetor com os dados da tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Se o vetor dados anterior possuir alguma informacao, grava as divergencias com o vetor dados atual.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Example: an item is shown (snapshot A), edited and saved, and
                            ' Controla_Botoes(4) runs again. Atual becomes snapshot B and Anterior
                            ' still holds A, so the differences are written under lbl_ID.Text for
                            ' TBL_ORDEM_SERVICO_MATERIA_PRIMA.
                            Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_MATERIA_PRIMA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Carrega o vetor dados anterior para o vetor dados atual para que ele possa ser verificado ao salvar as informacoes na gravar.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Runs on every path, including the read-only one, so the lot controls always follow
            ' the current product code.
            Call _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Label16, txtLote, lbl_Lote, btnLote, False)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the converted quantity and unit value, and does nothing unless txt_Produto is numeric.
    ''' With no numeric conversion unit, it uses Nr_Indice_Calculo_Peso_Produto: quantity 10, value
    ''' 50 and index 2.5 give 25 and 20. Otherwise it uses the factor of the unit from
    ''' TBL_MATERIAIS_UNIDADE: factor 4, quantity 3 and value 12 give 12 and 3.
    ''' </summary>
    Private Sub Conversao_Unidade()
        Try
            If IsNumeric(txt_Produto.Text) Then
                If Not IsNumeric(txt_Unidade_Conversao.Text) Then
                    If Nr_Indice_Calculo_Peso_Produto > 0 Then
                        ' CDbl throws when the quantity or value text is not numeric, and the
                        ' Catch handles it.
                        lbl_NrQuantidade_Convertida.Text = (CDbl(txt_NrQuantidade.Text) * Nr_Indice_Calculo_Peso_Produto)
                        lbl_VlUnitario_Convertido.Text = (CDbl(txt_VlUnitario.Text) / Nr_Indice_Calculo_Peso_Produto)
                        lbl_Unidade_Conversao.Text = "(Indice de Conversão: " & Nr_Indice_Calculo_Peso_Produto & ") Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                        ' In the index route the two labels stay hidden, and their values appear
                        ' only inside lbl_Unidade_Conversao.
                        lbl_NrQuantidade_Convertida.Visible = False
                        lbl_VlUnitario_Convertido.Visible = False
                        Formata_Campos()
                    Else
                        ' A zero or negative index clears the display and resets
                        ' Nr_Fator_Conversao to 0.
                        lbl_Unidade_Conversao.Text = ""
                        lbl_NrQuantidade_Convertida.Text = 0
                        lbl_VlUnitario_Convertido.Text = 0
                        lbl_NrQuantidade_Convertida.Visible = False
                        lbl_VlUnitario_Convertido.Visible = False
                        Nr_Fator_Conversao = 0
                    End If
                Else
                    st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
                    System.Windows.Forms.Application.DoEvents()

                    ' Verifica Conversão Unidade de Base de Calculo de Estoque
                    Dim Tabela As ADODB.Recordset = New ADODB.Recordset
                    Dim Ds_Sql As String

                    With Tabela
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' The client-side cursor gives a valid RecordCount for the check below; a
                        ' server-side forward-only cursor reports -1.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Ds_Sql = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & CLng(txt_Unidade_Conversao.Text) & ")"

                        ' Abre Tabela Conforme Instruçao SQL
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Ds_Sql)
                        Ds_Sql = String.Empty

                        If .RecordCount > 0 Then
                            Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                            lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                        Else
                            lbl_Unidade_Conversao.Text = ""
                            lbl_NrQuantidade_Convertida.Text = 0
                            lbl_VlUnitario_Convertido.Text = 0
                            lbl_NrQuantidade_Convertida.Visible = False
                            lbl_VlUnitario_Convertido.Visible = False
                            Nr_Fator_Conversao = 0
                            ' Closes the recordset before leaving early, since there is no Finally
                            ' block to do it.
                            Tabela.Close()
                            Exit Sub
                        End If
                        Tabela.Close()
                        Tabela = Nothing
                    End With

                    st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
                    System.Windows.Forms.Application.DoEvents()

                    ' The factor > 0 guard keeps the unit value from being divided by zero.
                    If IsNumeric(txt_Unidade_Conversao.Text) And CDbl(Nr_Fator_Conversao) > 0 Then
                        lbl_NrQuantidade_Convertida.Text = (CDbl(txt_NrQuantidade.Text) * CDbl(Nr_Fator_Conversao))
                        lbl_VlUnitario_Convertido.Text = (CDbl(txt_VlUnitario.Text) / CDbl(Nr_Fator_Conversao))
                        lbl_NrQuantidade_Convertida.Visible = True
                        lbl_VlUnitario_Convertido.Visible = True
                    End If
                    Formata_Campos()
                    ' Adds the converted figures after the unit description and factor set above.
                    lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                    st_Status.Text = "Pronto."
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Prints the service order's raw-material report. An item not yet saved is saved first. If
    ''' lbl_ID is still not numeric afterwards, the save did not complete and no report opens.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Se o registro não estiver salvo, salva os dados para possibilitar a exibição dos dados na impressao do relatorio.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' For a saved item, the user is asked to save only when the order is not grouped
                ' (status 7), alter is permitted and Editar is off, which Controla_Botoes(3) sets
                ' while editing.
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text <> 7 Then
                    If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' Prepara os dados de exibição para o relatório.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The formula filters by order code only, so the report lists every material item of
            ' the order, not just the current one.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO_MATERIA_PRIMA.CD_ORDEM} = " & CLng(ed_Ordem.Text)
            Centra_Relatorio("rel_Ordem_Servico_Materia_Prima.lay", "MATÉRIA PRIMA - ORDEM DE SERVIÇO", "Relatório das Matéria Prima Ordem de Serviço.", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Starts editing only after several checks pass: the edit permission and situation check, the
    ''' status of the calling form (frm_Chamou_Detalhamento) against finalized (2) and grouped (7),
    ''' Editar being enabled, and the time limit counted from ed_DtCadastro.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then Exit Sub

            Select Case frm_Chamou_Detalhamento
                Case "frm_Ordem_Servico"
                    If frm_Ordem_Servico.ed_Status.Text = 2 Then
                        MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Servico.lbl_Cod.Text & " FINALIZADO." & Chr(13) &
                               "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    If frm_Ordem_Servico.ed_Status.Text = 7 Then
                        MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If
                Case "frm_Ordem_Servico_Simplificado"
                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 2 Then
                        MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Servico_Simplificado.lbl_Cod.Text & " FINALIZADO." & Chr(13) &
                               "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    If frm_Ordem_Servico_Simplificado.ed_Status.Text = 7 Then
                        MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If
            End Select

            ' This test reads the simplified order form whatever form opened the detail.
            If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) OrElse frm_Ordem_Servico_Simplificado.ed_Status.Text <> 7 Then
                If Not btn_Editar.Enabled Then Exit Sub
            End If

            ' [ Verifica Se Atingiu o Tempo Máximo Para Alterar Dados ]
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            ' Switches to edit state; see case 3 in Controla_Botoes.
            Call Controla_Botoes(3)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' For a saved item, discards changes by reloading it through Codigo_Pesquisado and Localizar.
    ''' For an unsaved item, it resets the screen and returns to the new-item state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Uses btn_Excluir's state as the permission gate, since Controla_Botoes sets it from
    ''' X_EXCLUIR or X_INCLUIR. A saved item is deleted by order and item code. An unsaved item is
    ''' only abandoned. Both paths then recalculate the totals and open a new item.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' [ Verifica Permissão de Acesso ]
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' Cancela a exclusãodo registro
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                Deleta_Dados("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "(CD_ORDEM = " & CLng(ed_Ordem.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                ' Moves the current line index back one to account for the removed item before
                ' Atualiza_Item runs.
                Linha_Atual -= 1

                Call Atualiza_Item()
            Else
                ' Cancela a inclusao do registro 
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Calcula os Totais dos Produtos do Detalhamento
            Call Carrega_Totais_Itens()

            ' Both the delete and the cancel-insert paths end here, leaving the form ready for a
            ' new item.
            Call Novo(2)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
End Class
