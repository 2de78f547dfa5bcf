' Manages the toolbar and editing state of the credit-analysis form for one entity.
' Controla_Botoes is the single place that enables fields and buttons. It is driven by a command
' code (1 new, 3 edit, 4 after save or cancel) and gated by the X_INCLUIR, X_ALTERAR and X_EXCLUIR
' fields of TbPermissoes. Novo, Alterar, Cancelar, Excluir and Relatorio read the buttons' enabled
' state to tell which mode the form is in, then call Controla_Botoes to move to the next mode. Two
' shared arrays, Vetor_Dados_Anterior and Vetor_Dados_Atual, hold screen snapshots taken on each
' save or cancel so that changes between them can be recorded. Every routine routes exceptions to
' Trata_Erros with the message, the current method name and the form name.
Partial Public Class frm_Analise_Credito
    Inherits System.Windows.Forms.Form


#Region " Funcoes "

    ''' <summary>
    ''' Images are taken by position from the main form's shared image list. Every sub-tab save
    ''' button reuses position 5, the same as btn_Salvar, and every sub-tab new button reuses
    ''' position 0, the same as btn_Novo, so all of them look alike.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Salvar_Bem.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Salvar_Consulta.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Salvar_Referencia.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Salvar_Conta.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Salva_Socio.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Salvar_Garantia.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Novo_Bem.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Novo_Consulta.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Novo_Referencia.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Novo_Conta.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Novo_Socio.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Novo_Garantia.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando values other than 1, 3 and 4 match no case, so only the status bar text changes.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three permissions gets the form locked whatever Comando is.
            ' Habilita_Campo mode 2 is the mode this method always pairs with a disabled Save
            ' button.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1                                  '   NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element means the Length > 1 test in
                        ' case 4 fails on the first save of a new record. That save writes no
                        ' change history and only seeds Vetor_Dados_Anterior.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Only a positive Cod_Entidade prefills the code and entity labels; with 0
                        ' or a negative value the labels keep their current text.
                        If Not Cod_Entidade <= 0 Then
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Entidade.Text = Desc_Entidade
                        End If

                        ' The limit is reset both in the variable and in the text box, so the
                        ' screen and the stored value start equal at 0.
                        Vl_Limite = 0
                        txt_VlLimite_Credito.Text = 0

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' Whether the credit limit can be edited depends on
                        ' X_Altera_VlLimite_Credito, not on the table permissions, so a user may
                        ' edit the record but not its limit.
                        If X_Altera_VlLimite_Credito = False Then
                            lab_VlLimite_Credito.Enabled = False
                            txt_VlLimite_Credito.Enabled = False
                        Else
                            lab_VlLimite_Credito.Enabled = True
                            txt_VlLimite_Credito.Enabled = True
                        End If

                        Nr_Banco = ""
                    Case 3      'EDITAR

                        ' Without alter permission, edit mode is refused and every button keeps
                        ' its current state.
                        If Not TbPermissoes.Fields("X_ALTERAR").Value = True Then Exit Select

                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True

                        btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True

                        If X_Altera_VlLimite_Credito = False Then
                            lab_VlLimite_Credito.Enabled = False
                            txt_VlLimite_Credito.Enabled = False
                        Else
                            lab_VlLimite_Credito.Enabled = True
                            txt_VlLimite_Credito.Enabled = True
                        End If

                    Case 4       'SALVAR E CANCELAR

                        ' Case 4 returns the form to read-only browsing. New and Edit are offered
                        ' again according to permissions, and Save, Delete and Cancel are turned
                        ' off.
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

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        tab_Acessos.Enabled = True

                        ' The order matters here. The fresh snapshot is compared with the previous
                        ' one before it replaces it. Example: after a record is loaded and saved
                        ' once, Anterior holds that snapshot (length > 1), so the next save passes
                        ' both arrays with the table name and code to Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_ANALISE_CREDITO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Also reached on the no-permission path and for unmatched commands, so the status bar
            ' never stays on the waiting message unless an exception occurs.
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region


#Region " Operacoes "

    Private Sub Relatorio()

        Try

            'VERIFICA SE A TELA POSSUI MODO DE EDIÇÃO
            'SE POSSUIR SOLICITA AO USUÁRIO GARVAR O REGISTRO
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()


            ' The print-settings form is shown first; the report itself is then requested with an
            ' empty selection formula, so no record filter is passed.
            Call Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            '   FORMULA PARA SELECAO DE DADOS
            Ds_Formula_Relatorio = ""
            Call Centra_Relatorio("rel_Analise_Credito.lay", "ANALISE DE CREDITO.", "Relatório de Analise de Crédito", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user's New action: it respects the button state and offers to save pending
    ''' work. Comando 2 comes from Excluir and closes TbAnalise_Credito instead. Any other value
    ''' skips both.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled = True Then Exit Sub

                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        '   CHAMA A ROTINA DE GRAVACAO
                        Call Gravar(0)
                    End If
                End If
            End If

            ' A nested single-line If; the recordset is closed only when Comando is 2 and it is
            ' open, since closing an already closed ADO recordset raises an error.
            If Comando = 2 Then If TbAnalise_Credito.State = ADODB.ObjectStateEnum.adStateOpen Then TbAnalise_Credito.Close()

            ' Fields are reset first, and only then are buttons and snapshots put into new-record
            ' mode.
            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try
            ' The Edit button's enabled state serves as the permission and mode check, so a call
            ' while already editing or without rights does nothing.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_VlFaturamento_Anual.Enabled = True Then txt_VlFaturamento_Anual.Focus()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A numeric code means the record exists in the database. For example, "15" sets
            ' Codigo_Pesquisado to 15 and Localizar reloads it, discarding the edits. Otherwise
            ' the unsaved record is simply blanked again.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try
            '   CASO NAO TENHA PERMISSAO PARA EXECUTAR A ROTINA DE EXCLUSAO, SAI!
            If btn_Excluir.Enabled = False Then Exit Sub

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            '   VERIFICA SE O CADASTRO SENDO EXCLUIDO JÁ FOI GRAVADO. SE FOR CADASTRO NOVO, APENAS ZERA OS CAMPOS
            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão dos Dados de Análise de Crédito da Entidade : " & lbl_Entidade.Text & "?" & vbNewLine & "TODAS AS INFORMAÇÕES SERÃO EXCLUÍDAS!", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                'CHAMA A ROTINA QUE MOSTRA O RELÓGIO DE ESPERA
                Call Loading_Inicia(False)

                'EXCLUI REGISTROS DAS TABELAS FILHAS RELACIONADAS A ENTIDADE
                Call Deleta_Dados("TBL_ANALISE_CREDITO_SOCIOS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ANALISE_CREDITO_CONTAS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ANALISE_CREDITO_CONSULTAS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ANALISE_CREDITO_REFERENCIAS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ANALISE_CREDITO_BENS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

                'EXCLUI O REGISTRO SELECIONADO DA TABELA PRINCIPAL
                Call Deleta_Dados("TBL_ANALISE_CREDITO", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both the delete path and the cancel-new path end in Novo(2), which closes the
            ' recordset and leaves the form on a blank new record.
            Call Novo(2)

            If txt_VlFaturamento_Anual.Enabled = True Then txt_VlFaturamento_Anual.Focus()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

End Class
