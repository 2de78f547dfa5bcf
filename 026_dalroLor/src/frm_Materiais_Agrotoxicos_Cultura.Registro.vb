''' <summary>
''' The menu actions of the cultures of a pesticide (TBL_MATERIAIS_AGROTOXICOS_CULTURAS), written
''' like the other item screens: the item is saved through TbSolicitacaoItens, keyed by the
''' material of the pesticide screen and the item number, and the buttons follow the user's
''' rights (1 new, 3 edit, 4 saved or located).
''' </summary>
Partial Public Class frm_Materiais_Agrotoxicos_Cultura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode 1 prepares a new item, 3 unlocks an edit and 4 locks a saved or located item. Any other
    ''' value matches no Case and only changes the status text. When the user has none of the three
    ''' rights, the mode is ignored.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any of the insert, delete or change rights the screen stays read-only.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 2 wherever the fields must be locked and with 1
                ' wherever they are edited. btn_Cancelar is not touched in this branch.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 ' Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled on an unsaved item because Excluir then asks
                            ' "Cancelar Cadastro?", which discards the entry.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Single-element arrays fail the Length > 1 test in mode 4. As a result,
                        ' the first save or load after a new entry writes no change history
                        ' against a blank screen.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Cultura.Enabled = True Then txt_Cultura.Focus()

                        ' The header and item totals are refreshed for the new entry.
                        Carrega_Dados_Cabecalho()
                        Carrega_Totais_Itens()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Editar
                        ' Without X_ALTERAR, mode 3 leaves every button and field as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Deleting while editing is offered only with the delete right.
                            btn_Excluir.Enabled = TbPermissoes.Fields("X_EXCLUIR").Value = True
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4 ' Salvo ou localizado
                        Habilita_Campo(2, Me)

                        btn_Novo.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                        btn_Salvar.Enabled = False
                        btn_Editar.Enabled = TbPermissoes.Fields("X_ALTERAR").Value = True
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Change history against the values shown before.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' History is written only when an earlier snapshot exists. The current
                        ' snapshot then becomes the baseline for the next save.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_AGROTOXICOS_CULTURAS", CType(lbl_ID.Text, String), Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An item not yet saved is saved silently first. If that save is blocked or fails, lbl_ID
    ''' stays non-numeric and no report is shown. A saved item in edit mode, with the change right,
    ''' prompts for saving first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration screen is shown before the report is built.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The pesticide report of the material the cultures belong to.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_AGROTOXICOS.CD_MATERIAL} = " & ed_Material.Text
            Centra_Relatorio("rel_Materiais_Agrotoxicos.lay", "DADOS DE AGROTOXICOS.", "Relatório de Agrotóxicos", Nothing, String.Empty, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' This guard keeps a shortcut or menu call from entering edit mode when the button is
            ' disabled.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Cultura.Enabled = True Then txt_Cultura.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved item is reloaded, so unsaved changes are dropped; otherwise the entry starts
            ' over.
            If IsNumeric(lbl_ID.Text) Then
                ' Codigo_Pesquisado is set from ed_Item before each Localizar call here and in
                ' Gravar.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The guard follows the button state set by Controla_Botoes, so the delete right is
            ' enforced here as well.
            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Cultura : " & txt_Cultura.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)
                ' The row is removed by material and item number, not by CD_ID. Convert.ToInt64
                ' raises on non-numeric text, and the Catch below handles it.
                Deleta_Dados("TBL_MATERIAIS_AGROTOXICOS_CULTURAS", "(CD_MATERIAL = " & Convert.ToInt64(ed_Material.Text) & ")" & " AND " &
                                                                   "(CD_ITEM = " & Convert.ToInt64(ed_Item.Text) & ")")

                ' The current line moves back one because one item was removed.
                Linha_Atual = Linha_Atual - 1

                ' The remaining items are numbered again from 1.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Totals are recalculated after a delete as well as after a discarded new entry.
            Carrega_Totais_Itens()

            ' Mode 2 closes the recordset, so the next save opens an empty set to add to.
            Call Novo(2)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A save is possible only when Controla_Botoes left btn_Salvar enabled, that is, in
            ' new or edit mode with the matching right.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Fields are formatted before validation, so the checks see the formatted text.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A numeric material is required because it also scopes the item numbering through
            ' Convert.ToInt64 below.
            If Not IsNumeric(ed_Material.Text) Then Provider_Erro(frm_Principal.ErrorProvider, ed_Material, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Cultura.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cultura, "A Cultura é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            ' The save stops before Loading_Inicia whenever any ErrorProvider message remains,
            ' including ones set earlier by field events.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbSolicitacaoItens
                ' An insert opens an empty editable set (no material has code 0); an edit reuses
                ' the row Localizar left open.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' Cursor type 2 and lock type 2 are adOpenDynamic and adLockPessimistic, which
                    ' gives an editable set.
                    .Open("SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = 0)", , 2, 2)
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    ' A set still open from a located item is reopened empty, so AddNew does not
                    ' work on that item's set.
                    .Close()
                    .Open("SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = 0)", , 2, 2)
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_USUARIO is set only on insert. CD_USUARIOAT below is rewritten on every
                    ' save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The item number is computed per material by Busca_MaxItem when the row is
                    ' added, and only for new rows.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_AGROTOXICOS_CULTURAS", "CD_MATERIAL = " & Convert.ToInt64(ed_Material.Text))
                End If

                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_CULTURA").Value = txt_Cultura.Text
                .Fields("DS_DIAGNOSTICO").Value = txt_Diagnostico.Text
                .Fields("DS_DOSAGEM").Value = txt_DescDosagem.Text
                .Fields("DS_EPOCA_APLICAR").Value = txt_Epoca.Text
                .Fields("DS_EQUIPAMENTO").Value = txt_Equipamento.Text
                .Fields("DS_FITOXIDADE").Value = txt_Fitoxidade.Text
                .Fields("DS_CARRENCIA").Value = txt_Carencia.Text
                .Fields("DS_MIP_MEP").Value = txt_mip_mep.Text
                .Fields("DS_ORIENTACOES_MAJEO").Value = txt_Orientacoes_Manejo.Text
                .Fields("DS_CALDA_AGUA").Value = txt_Calda_Agua.Text

                ' If either text is not numeric at this point, CDbl raises, and the Catch cancels
                ' the pending row.
                .Fields("NR_AREA_TRATAR").Value = CDbl(txt_Area.Text)
                .Fields("NR_DOSAGEM_PRODUTO").Value = CDbl(txt_NrDosagem.Text)

                ' The combo's position is stored as the flag; -1 means nothing is selected.
                .Fields("X_GERA_AREA_TRATAR").Value = cmb_Gera_Area_Tratar.SelectedIndex

                ' Codes left blank are stored as NULL.
                .Fields("CD_CULTURA").Value = If(Trim(txt_CodCultura.Text) <> "", CObj(txt_CodCultura.Text), DBNull.Value)
                ' CObj gives both branches of If the Object type, so the text or DBNull.Value can
                ' be assigned.
                .Fields("CD_AREA_TRATAR_SIGA").Value = If(IsNumeric(txtCodigoAreaTratar.Text), CObj(txtCodigoAreaTratar.Text), DBNull.Value)
                .Fields("CD_CULTURA_SIGA").Value = If(IsNumeric(txtCodigoCultura.Text), CObj(txtCodigoCultura.Text), DBNull.Value)
                .Fields("CD_DIAGNOSTICO_SIGA").Value = If(IsNumeric(txtCodigoDiagnostico.Text), CObj(txtCodigoDiagnostico.Text), DBNull.Value)
                .Fields("CD_DOSAGEM").Value = If(IsNumeric(txtCodigoDosagem.Text), CObj(txtCodigoDosagem.Text), DBNull.Value)
                .Fields("CD_MODALIDADE_APLICACAO").Value = If(IsNumeric(txtModalidade.Text), CObj(txtModalidade.Text), DBNull.Value)

                ' The update time comes from the server through Busca_DataHora_Servidor, not from
                ' the workstation clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update writes the added or changed row through the open recordset.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' CD_ID is read from the recordset after Update, and only for an insert, so the screen
            ' then holds the new row's id.
            If Not IsNumeric(lbl_ID.Text) Then lbl_ID.Text = TbSolicitacaoItens.Fields("CD_ID").Value

            ' Reloaded from the view, so the descriptions and the open row match what is stored.
            Codigo_Pesquisado = ed_Item.Text
            Call Localizar()

            Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The pending AddNew or changes are dropped, so the recordset is not left mid-edit.
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.CancelUpdate()
            ' The loading indicator is closed on failure too, so the screen is not left blocked.
            Loading_Fim(False)
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
