' Private routines of a Windows Forms screen for issued-cheque movement entries. The user's
' permission flags are read from the ADO recordset TbPermissoes, and they decide which fields and
' buttons are enabled. Controla_Botoes is the central mode switch: command 1 prepares a new entry,
' 3 enters edit mode, and 4 returns to view mode and records field changes by comparing screen
' snapshots. Alterar, Cancelar, Excluir and Relatorio go through it or through Gravar, Localizar
' and Novo. They rely on TbPermissoes being open and on lbl_ID holding a numeric id once a record
' exists.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form

#Region "ROTINAS PRIVATE"
    ''' <summary>
    ''' Opens TbPermissoes on the shared connection with a client-side cursor, one row per form and
    ''' user. If the include, delete and alter rights are all False, it appends a read-only suffix
    ''' to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        'VERIFICA SE USUARIO TEM PERMISSAO DE ACESSO AO FORMULARIO

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql_Permissao As String
            ' The row is matched by the form's Name, so renaming the form changes which permission
            ' row is found.
            Sql_Permissao = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql_Permissao)
            Sql_Permissao = String.Empty

            ' Only when all three rights are denied is the title marked read-only; any single
            ' granted right keeps the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken by fixed index from the main form's shared image list (index 3 is
            ' not used, and the history button uses 96), so reordering that list changes the icons
            ' here.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando values other than 1, 3 and 4 only refresh the status text when the user has at least
    ''' one right.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        'CONTROLA A HABILITACAO DOS BOTOES DE OPCOES

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any include, delete or alter right, all fields are locked and every editing
            ' button is disabled, whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 'NOVO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' In new mode the delete button discards the unsaved entry, through
                            ' the "Cancelar Cadastro?" branch of Excluir.
                            btn_Excluir.Enabled = True

                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshot arrays shrink to one element, so the next view-mode pass
                        ' sees Length 1 and writes no change history for a brand-new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Conta_Corrente.Enabled = True Then
                            txt_Conta_Corrente.Focus()
                        End If


                        ' The entry date comes from the server clock, not the local machine.
                        txt_DtLancamento.Text = Funcoes.Busca_DataHora_Servidor(1)

                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' If alter is denied, command 3 changes nothing and the buttons keep their
                        ' previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4

                        Procedures.Habilita_Campo(2, Me)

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

                        ' Captures the current screen values; history is written only when the
                        ' previous snapshot has more than one element. Example: after a new record
                        ' is saved, Anterior has length 1, so nothing is written; after a later
                        ' edit and save, Anterior holds the loaded values, so the differences are
                        ' recorded.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A record with a non-numeric id is saved first, and the report is dropped if the id is still
    ''' not numeric after saving.
    ''' </summary>
    Private Sub Relatorio()
        'EMITE RELATORIO

        Try
            'SE ITEM NAO EH NUMERICO, CHAMA ROTINA QUE GRAVA.
            If Not IsNumeric(lbl_ID.Text) Then

                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

                'SE EH NUMERICO PERGUNTA SE DESEJA SALVAR ALTERACAO
            Else

                ' A disabled Editar button together with the alter right means the form is in edit
                ' mode from Controla_Botoes(3), so pending changes may exist.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Builds a selection formula that matches CD_LANCAMENTO to the launch number in
            ' ed_Lancamento; it must be set before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Procedures.Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        'PERMITE ALTERACAO DOS DADOS, DESDE QUE USUARIO TENHA PERMISSAO

        Try
            ' Acts only while Editar is enabled, so calls made while the button is disabled do
            ' nothing.
            If btn_Editar.Enabled = True Then

                Controla_Botoes(3)

                If txt_Conta_Corrente.Enabled = True Then
                    txt_Conta_Corrente.Focus()
                End If

                st_Status.Text = "Pronto."
            End If

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()

        Try
            ' A saved record is reloaded by its item code, which discards unsaved edits; an
            ' unsaved one is cleared and the form re-enters new mode.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                'LIMPA OS CAMPOS DA TELA
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = True Then

                ' Nr_Metodo_Periodo_Contabil of 0 checks the period by issue date, and any other
                ' value checks it by entry date; a True result exits without deleting.
                If Nr_Metodo_Periodo_Contabil = 0 Then
                    If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, ed_DtEmissao.Text) = True Then
                        Exit Sub
                    End If
                Else
                    If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, txt_DtLancamento.Text) = True Then
                        Exit Sub
                    End If
                End If

                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_ID.Text) Then
                    ' vbDefaultButton2 makes No the default answer, so pressing Enter does not
                    ' delete.
                    If MsgBox("Confirma Exclusão do Item : " & lbl_Conta_Corrente.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If

                    Procedures.Loading_Inicia(False)

                    ' The row is removed by the composite key of launch and item; Val then CLng
                    ' turns non-numeric text into 0.
                    Procedures.Deleta_Dados("TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO", "(CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                    ' Steps the current-row counter back by one before Atualiza_Item runs.
                    Linha_Atual -= 1
                    Atualiza_Item()

                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                        Exit Sub
                    End If
                End If

                ' Totals are recalculated after either branch, then Novo(2) resets the screen for
                ' another entry.
                Carrega_Totais_Itens()

                Novo(2)

                If txt_Conta_Corrente.Enabled = True Then
                    txt_Conta_Corrente.Focus()
                End If

                st_Status.Text = "Pronto."
            End If

        Catch Excecao As Exception
            Procedures.Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
