' Part of the form that maintains promotional materials. It loads this user's permission row for
' the form, assigns toolbar icons, and moves the form between browse, new and edit states.
' Controla_Botoes is the hub: Alterar and Cancelar call it with a command code, and it reads the
' include, delete and alter flags from TbPermissoes, so that recordset must be loaded before any
' state change runs. On the return to browse it snapshots the screen and compares the snapshot
' with the previous one to record changes. Relatorio builds a report selection formula from the
' filled filter fields, and Excluir deletes the current row by the ID label and reloads the grid.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms
Imports nMivorio.Feed

Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the permission row for this form name and Codigo_Usuario into TbPermissoes, which
    ''' Controla_Botoes reads again later. It also marks the caption when the user may only read.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'COLETO DADOS NO BD
            Dim Sq As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sq)
            Sq = String.Empty

            ' The caption is marked only when all three flags are False. Any one permission leaves
            ' the title unchanged. The flags come from the recordset's current row.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text &= " - SOMENTE LEITURA"
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Every icon is an index into the shared main-window image list, so reordering that
            ' list changes the buttons here.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Exclusao_Multipla.Image = frm_Principal.img_Menus.Images(22)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Importar_Produto.Image = frm_Principal.img_Menus.Images(78)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Agrupamento_Promocao.Image = frm_Principal.img_Menus.Images(10)
            btn_Mostrar_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Refresh.Image = frm_Principal.img_Menus.Images(83)
            btnProdutoPromocao.Image = frm_Principal.img_Menus.Images(149)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Command codes: 1 prepares a new record, 3 enters editing, and 4 returns to browse after
    ''' save, cancel or delete. Any other value only runs the common tail at the end. The read-only
    ''' check below overrides every command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no include, delete or alter permission, fields are passed to Habilita_Campo
            ' with 2 and the main buttons are disabled, whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'NOVO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new mode Excluir stays enabled so the user can abandon the
                            ' unsaved record. Because lbl_ID is then not numeric, Excluir asks
                            ' "Cancelar Cadastro?" instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the Length > 1 test under
                        ' command 4 fail. As a result, the first save of a new record writes no
                        ' change history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True


                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case changes nothing, and the buttons keep their
                    ' previous state.
                    Case 3 'EDITAR

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'EDITAR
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

                    Case 4 'SALVAR/CANCELAR/EXCLUIR/OUTROS

                        ' The fields are locked again. Novo and Editar follow their permissions,
                        ' while Salvar, Excluir and Cancelar are always turned off in browse.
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

                        Formata_Campos()

                        ' Example: a shown record leaves its snapshot in Vetor_Dados_Anterior.
                        ' After an edit and save, the screen is read into Vetor_Dados_Atual. If
                        ' the earlier snapshot has more than one element, both arrays are passed
                        ' to Grava_Vetor_Dados_Tela for TBL_MATERIAIS_PROMOCAO, keyed by lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_PROMOCAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' After this assignment both names refer to the same array, which becomes
                        ' the baseline for the next save. The next command 1 replaces both with
                        ' ReDim.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' These minimum-quantity controls are hidden after every command, including the
            ' read-only path.
            cmbAplicarQuantidadeItens.Visible = False
            txtQuantidadeMinima.Visible = False
            lblQtdMinima.Visible = False
            lblItens.Visible = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the error icons on the filter fields, then builds a record selection formula from
    ''' whichever filters hold valid values and opens the report layout.
    ''' </summary>
    Private Sub Relatorio()

        Try

            Provider_Erro(frm_Principal.ErrorProvider, txt_PrMaximoDesconto_Produto_Promocao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'CENTRALIZA FRM FILTRO.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' This base condition lets each filter be appended with " AND ". Example: with
            ' txt_Produto = "15" and txt_SubGrupo empty, the formula becomes
            ' "{SEL_MATERIAIS_PROMOCAO.CD_MATERIAL} > 0 AND {SEL_MATERIAIS_PROMOCAO.CD_MATERIAL} =
            ' 15".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_PROMOCAO.CD_MATERIAL} > 0"

            If IsNumeric(txt_Produto.Text) Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.CD_MATERIAL} = " & txt_Produto.Text
            End If

            If IsNumeric(txt_SubGrupo.Text) Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.CD_SUBGRUPO} = " & txt_SubGrupo.Text
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.CD_FORMA_PAGAMENTO} = " & txt_FrPagto.Text
            End If

            ' Dates filter only when both are valid dates, so one date on its own is ignored.
            ' Start must be on or after DT_INICIO's bound and DT_FIM on or before the end, so only
            ' promotions lying wholly inside the range are kept.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                ' Validação específica para data inicial
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.DT_INICIO} >= CDATE(""" & txt_DtInicio.Text & """)"

                ' Validação específica para data final
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.DT_FIM} <= CDATE(""" & txt_DtFim.Text & """)"
            End If

            If IsNumeric(txt_Promocao.Text) Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio &
                                            " AND {SEL_MATERIAIS_PROMOCAO.CD_NOME_PROMOCAO} = " & txt_Promocao.Text
            End If

            ' The formula is left in Ds_Formula_Relatorio rather than passed as an argument here.
            Centra_Relatorio("rel_Materiais_Promocao.lay", "PRODUTOS EM PROMOÇÃO.", "Relatório de Produtos em Promoção", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()
        Try

            ' The Editar button's enabled state, already set from the permissions, is the gate, so
            ' calling this while it is disabled does nothing.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If lbl_ID holds an existing record's ID, that record is reloaded through Localizar, which
    ''' discards the edits. Otherwise the form is reset to new-record state with the default
    ''' promotion dates.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
                ' The dates are set after Controla_Botoes(1), which runs Formata_Campos, so these
                ' defaults are applied last.
                txt_DtInicio.Text = Dt_Inicial_Promocao_Nome
                txt_DtFim.Text = Dt_Final_Promocao_Nome
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' Like Alterar, this is gated on the button, which Controla_Botoes enables only for
            ' users with delete rights or while entering a new record.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' The default button is No, so pressing Enter does not confirm the deletion.
                If MsgBox("Confirma Exclusão do Item : " & lbl_ID.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                Deleta_Dados("TBL_MATERIAIS_PROMOCAO", "(CD_ID = " & lbl_ID.Text & ")")
                ' Linha_Atual steps back one to account for the removed row before the grid is
                ' reloaded.
                Linha_Atual -= 1

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both paths, deletion and abandoning a new record, reload the grid and reset the form
            ' through Novo(2).
            Carrega_Grid_Itens(True, False)

            Novo(2)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

End Class
