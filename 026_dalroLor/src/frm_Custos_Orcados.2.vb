' The form's private routines: a permission lookup, toolbar icons, field and button state, money
' formatting, printing, editing, cancelling and deleting. Controla_Botoes is the hub: the other
' routines call it with a mode number, and it reads the already-open TbPermissoes recordset to
' enable fields and buttons. Mode 1 prepares a blank record, mode 3 unlocks the fields for
' editing, and mode 4 locks them and records change history. TbPermissoes must hold a row before
' Controla_Botoes, Relatorio or the mode checks run, because they read its X_INCLUIR, X_EXCLUIR
' and X_ALTERAR columns directly. Vetor_Dados_Anterior and Vetor_Dados_Atual are screen snapshots
' shared between modes 1 and 4.
Partial Public Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedimentos Particulares
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function Get_Permissao_User_OLD() As Byte
        ' Reads this user's permission row for this form and marks the title read-only when the
        ' insert, delete and alter flags are all false.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' COMANDO
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The row is matched on the form's Name and the session user code, so renaming the
                ' form changes which permission row is found.
                Dim Comando As String = String.Format("SELECT * " &
                                                      "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                                      "WHERE (DS_NOMEFORM = '{0}') AND (CD_CODUSUARIO = {1} )", Me.Name, Codigo_Usuario)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando)
                Comando = String.Empty
                ' FINAL

                If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then Me.Text = Me.Text + " - SOMENTE LEITURA"
            End With
        Catch EX As Exception
            ' Every routine here reports failures the same way, passing the message with the
            ' current method name appended and the form name to Trata_Erros.
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ' Coloca Imagens nos Botões
    Private Sub Carrega_Imagens()
        Try
            ' The icons come by index from frm_Principal.img_Menus, so reordering that list
            ' changes these buttons. An index out of range jumps to the Catch and leaves the later
            ' buttons without images.
            bar_Menu.ImageList = frm_Principal.img_Menus ' Repassa Imagem Principal
            btn_Novo.Image = frm_Principal.img_Menus.Images(0) ' Novo
            btn_Editar.Image = frm_Principal.img_Menus.Images(1) 'Editar
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2) ' Excluir
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3) ' Pesquisar
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4) 'Imprimir
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5) 'Salvar
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6) ' Cancelar
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7) 'Ajuda
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8) ' Informação
            btn_Sair.Image = frm_Principal.img_Menus.Images(9) 'Botao Sair 
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31) ' Copiar
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96) 'Historico Alterações
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Controle dos Botões
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no insert, delete or alter right, Comando is ignored: fields are locked through
            ' Habilita_Campo(2) and the editing buttons are disabled whatever mode was asked for.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                ' Retira Permissões
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Para
                Select Case Comando
                    ' Only the insert right decides whether the blank record can be typed into and
                    ' saved.
                    Case 1
                        ' Habilita Campos
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes
                        ' Vetor_Dados_Anterior.Length equal 1, so the next mode 4 skips the
                        ' history write for a record that had no earlier state.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' A new record defaults to the session company and branch, and their
                        ' descriptions are fetched by code.
                        txt_Empresa.Text = Codigo_Empresa
                        txt_Filial.Text = Codigo_Filial
                        lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & CStr(Codigo_Empresa), "", "")
                        lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND CD_FILIAL = " & CStr(Codigo_Filial), "", "")

                        ' Formata_Campos fills the value boxes, so a blank record shows zeros
                        ' instead of empty text.
                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                    ' Without the alter right, mode 3 changes nothing, yet the status still ends
                    ' as "Pronto.".
                    Case 3
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            ' Habilita Campos
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                    ' Mode 4 locks the fields and offers Novo and Editar again according to the
                    ' rights.
                    Case 4
                        ' Desabilita Campos
                        Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Rotina de Gravação no Histórico
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' History is written only when the earlier snapshot has more than one
                        ' element, i.e. a real earlier state, keyed by the code in txt_Codigo.
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_CUSTOS_ORCADOS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' From here both variables refer to the same array until
                        ' Carrega_Vetor_Dados_Tela returns a new one, so the next mode 4 compares
                        ' against this state.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        ' Final
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Formata Campos
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Se valores nao foram informados, assume zero
            If Not IsNumeric(txt_VlOrcado.Text) Then txt_VlOrcado.Text = 0
            If Not IsNumeric(txt_VlUsado.Text) Then txt_VlUsado.Text = 0
            If Not IsNumeric(txt_VlSaldo.Text) Then txt_VlSaldo.Text = 0

            ' Formata para aparecer decimais na colula
            txt_VlOrcado.Text = Format(CDbl(txt_VlOrcado.Text), "#,##0.00")
            txt_VlUsado.Text = Format(CDbl(txt_VlUsado.Text), "#,##0.00")
            txt_VlSaldo.Text = Format(CDbl(txt_VlSaldo.Text), "#,##0.00")


            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Overloads Sub Relatorio()
        Try
            ' A record without a numeric code is saved first. If it still has no code afterwards,
            ' printing stops.
            If Not IsNumeric(txt_Codigo.Text) Then
                Gravar(False)
                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                ' With Editar disabled the screen is in edit or new mode, so the user may save
                ' pending changes before printing.
                If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(False)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' CUSTOS ORÇADOS RELATÓRIO ANALÍTICO
            Call Custos()

            ' Custos runs first, then the print settings form is centered and the report layout is
            ' opened with its titles.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Centra_Relatorio("rel_Custos_Orcados_Custos_Realizado.lay", "RELAÇÃO DE CUSTOS ORÇADOS CADASTRADOS.", "Relatório de Custos Orçados Cadastrados", Nothing, "", 0)
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The check uses the button state, not the permission row, so it follows whatever
            ' state Controla_Botoes last set.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric code means a stored record: reloading it through Localizar drops unsaved
            ' edits. Otherwise Type_Cast clears the screen and mode 1 starts a blank record.
            If IsNumeric(txt_Codigo.Text) Then
                ' Localiza 
                Codigo_Pesquisado = txt_Codigo.Text
                Localizar()
            Else
                ' Limpa Campos
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Like Alterar, this is guarded by the button state set by Controla_Botoes.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm
                ' the deletion.
                If MsgBox("Confirma Exclusão do Custo Orçado : " + txt_Codigo.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)
                ' The row is removed by matching CD_ID to the code shown on screen.
                Deleta_Dados("TBL_CUSTOS_ORCADOS", "(CD_ID = " + txt_Codigo.Text + ")")
            Else
                ' Cancela Cadastro
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Both the deletion and the cancelled new entry end with Novo(2), and then focus
            ' returns to the code field when it is enabled.
            Call Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
