' Drives the toolbar of a form that edits one capital-quota record per entity. Controla_Botoes is
' the state switch: command 1 sets up a new entry, command 3 sets up editing, and command 4 sets
' up viewing a loaded or saved record, each filtered by the TbPermissoes flags. Alterar, Cancelar
' and Excluir move the form between these states, and Relatorio may save before printing. The
' record's identity is lbl_ID: numeric means the record is stored, anything else means it is not
' yet saved. The Vetor_Dados_Atual and Vetor_Dados_Anterior screen snapshots carry the baseline
' used for change history between calls.
Imports ADODB
Imports Mivorio.Empresarial.Bases

Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Buttons take images by position in the main form's shared image list. An index beyond the
    ''' list throws, which jumps to the handler, so buttons after the failing line keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = dalroLor.frm_Principal.img_Menus
            btn_Novo.Image = dalroLor.frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = dalroLor.frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = dalroLor.frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = dalroLor.frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = dalroLor.frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = dalroLor.frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = dalroLor.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = dalroLor.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = dalroLor.frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = dalroLor.frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            ' Every handler in this form reports the error text together with the running method's
            ' name and this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the target state: 1 for a new entry, 3 for editing, 4 for viewing. Any other
    ''' value changes no buttons, but the status text still returns to "Pronto.".
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the include, delete or alter rights is always kept read-only,
            ' whatever Comando asks.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            ' Mode 1 is paired with enabling Salvar and mode 2 with disabling it,
                            ' across every branch here.
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the Length > 1 test under
                        ' command 4 fail once, so the first save of a new record only sets the
                        ' baseline and writes no history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Call Formata_Campos()

                        ' A date the user already typed is kept, and the server date is filled in
                        ' only when the field does not hold a valid date.
                        If Not IsDate(txt_DataOperacao.Text) Then
                            txt_DataOperacao.Text = CStr(Busca_DataHora_Servidor(1))
                        End If
                        txt_Quantidade_Cota.Focus()

                        dalroLor.frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter rights, command 3 changes nothing and the form stays in
                        ' its viewing state.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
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
                        btn_Cancelar.Enabled = False
                        dalroLor.frm_Principal.ErrorProvider.Clear()
                        ' Takes a snapshot of the screen as it stands after loading or saving.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a real earlier snapshot exists. For
                        ' example, after command 1 Anterior has length 1, so nothing is written;
                        ' on a later command 4 after an edit, both snapshots are passed with the
                        ' table name and record id.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_COTA_CAPITAL", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first, because the report needs a stored record. If
            ' lbl_ID is still not numeric afterwards, the save failed and printing stops.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!X_ALTERAR = True Then
                    ' A disabled Editar button means the form is in new or edit mode, so there may
                    ' be unsaved changes and the user is offered a save.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(dalroLor.frm_Configuracoes_Impressao)
            ' The filter uses the entity code, not lbl_ID, so the report lists every quota of the
            ' entity.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_COTA_CAPITAL.CD_ENTIDADE} = " & Cod_Entidade
            Call Centra_Relatorio("rel_Entidades_Cota_Capital.lay", "COTA CAPITAL POR ENTIDADE.", "Relatório de Cota Capital Por Entidade", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' This guard mirrors the button state, so calling Alterar when editing is not allowed
            ' does nothing.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If txt_Quantidade_Cota.Enabled = True Then txt_Quantidade_Cota.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A stored record is reloaded through Localizar, which drops any edits. An unsaved
            ' form is reset and put back into the new-entry state.
            If IsNumeric(lbl_ID.Text) Then
                CODIGO_PESQUISADO = CLng(lbl_ID.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' Because the No button is the default, Enter does not delete, and any answer
                ' other than Yes aborts.
                If MsgBox("Confirma Exclusão da Cota : " & lbl_ID.Text & "?", vbQuestion + vbYesNoCancel + vbDefaultButton2, My.Application.Info.Title) <> vbYes Then Exit Sub

                Dim CodigoLancamento As Integer = 0

                ' Finds the payable/receivable title linked to this quota, using the record id and
                ' the operation type index. A title that already has settlements blocks the
                ' operation; otherwise Exclui_Baixa_Titulos_APagar_AReceber is called with the
                ' same title code and index. An id too large for Integer throws inside CInt and
                ' goes to the handler.
                CodigoLancamento = CInt(Get_Titulo_APagar_AReceber(CInt(lbl_ID.Text), cmb_Tipo_Operação.SelectedIndex))
                'VERIFICA SE FOI BAIXADO
                If Get_Baixa_Titulos_APagar_AReceber(CodigoLancamento, cmb_Tipo_Operação.SelectedIndex) = True Then
                    MsgBox("Impossível Excluir! O Lançamento Atual Possui Baixas.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                'CASO NAO ESTEJA BAIXADO EXCLUI BAIXA
                Call Exclui_Baixa_Titulos_APagar_AReceber(CodigoLancamento, cmb_Tipo_Operação.SelectedIndex)

            Else
                ' An unsaved form has nothing stored to remove, so it is only discarded after
                ' confirmation.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Refreshes the item grid before Novo(2) clears the form for the next entry.
            Call Carrega_Grid_Itens()
            Call Novo(2)
            If txt_Quantidade_Cota.Enabled = True Then txt_Quantidade_Cota.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
