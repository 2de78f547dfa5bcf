' Runs the toolbar workflow of the Redução Z form, where a numeric code in lbl_Cod marks a saved
' record and any other text marks an unsaved entry. Permission flags X_INCLUIR, X_ALTERAR and
' X_EXCLUIR, read into TbPermissoes, decide which fields and buttons Controla_Botoes turns on for
' a new entry, an edit or a displayed record. Alterar, Cancelar and Excluir route their button
' changes through it, and Relatorio reads the same flags and button state to decide whether to
' save before printing. Vetor_Dados_Atual and Vetor_Dados_Anterior persist between calls so that
' showing a record after an edit can write a change history. Each routine passes its exceptions to
' Trata_Erros along with the method name.
Imports ADODB

Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum Status_Menu As Byte
        NOVO = 1
        ''' <summary>
        ''' Values match the Case labels in Controla_Botoes, so renumbering a member changes which
        ''' branch runs.
        ''' </summary>
        EDITAR = 3
    End Enum

    ''' <summary>
    ''' Loads this form's permission row for the current user into TbPermissoes, which
    ''' Controla_Botoes and Relatorio read later, so it has to be opened before they run.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            '==========================================================================================================
            ' Função que Pesquisa e Configura as Permissões de Acesso
            '==========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            'Pesquisa as Permissões de acesso.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql_Select = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' Fills TbPermissoes with the row matched by form name and user code, and every
                ' later flag check reads that row.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), 0, TbPermissoes, Sql_Select)
                Sql_Select = String.Empty
            End With

            'Mensagem de Somente Leitura.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Runs only when all three flags are False, so a user with any one flag keeps the
                ' plain title.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Assigns icons by fixed index from the main form's shared image list, so reordering that list
    ''' changes these buttons; indexes 0 to 10 follow toolbar order and the history button uses 96.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '==========================================================================================================
            ' Carrega Botões
            '==========================================================================================================
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 clears the form for a new entry, 3 unlocks the current record
    ''' for editing, and 4 locks a displayed record and records history.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            '==========================================================================================================
            ' Função que Controla a Habilitação dos Botões com as Permissões de Acesso
            '==========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Se não tiver permissões liberadas para sua conta não tem acesso a nenhum botão.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' With no flags at all, fields and editing buttons are locked whatever Comando is,
                ' and the jump to SAIDA skips the Select entirely.
                Call Habilita_Campo(2, Me) 'Desabilita todos os Campos.
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo SAIDA
            End If

            Select Case Comando
                Case 1 ' Novo.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me) 'Habilita Campos.
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me) 'Desabilita Campos.
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both vectors are reset to one element, so the Length > 1 test in case 4
                    ' fails until a record has been displayed, and a fresh entry never writes
                    ' history against the previous record.
                    Call Configura_Campos(Me) 'Limpa os Campos
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    ' Novo and Editar stay off while an entry is in progress, and Cancelar remains
                    ' the way back out.
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    Call Formata_Campos()

                    'Limpa todos os erros do Formulário.
                    frm_Principal.ErrorProvider.Clear()
                Case 3 ' Editar.
                    ' Without X_ALTERAR this branch changes nothing, so the buttons keep whatever
                    ' state they had before.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me) 'Habilita Campos.
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        Call Configura_Campos(Me) 'Limpa os Campos

                        ' Excluir needs its own flag on top of X_ALTERAR, so a user who may edit
                        ' but not delete sees it disabled.
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True
                    End If
                Case 4 ' Undo Editar.
                    ' Display mode: fields are locked, and Novo and Editar come back only for
                    ' users holding the matching flag.
                    Call Habilita_Campo(2, Me) 'Desabilita todos os Campos.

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

                    'Limpa todos os erros do Formulário.
                    frm_Principal.ErrorProvider.Clear()

                    'Cria o Vetor.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    'Se o Vetor_Dados_Anterior tiver dados, grava no HISTORICO DE ALTERAÇÕES.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        ' Example: a displayed record leaves its screen values in
                        ' Vetor_Dados_Anterior; after an edit, case 4 runs again,
                        ' Vetor_Dados_Atual holds the new values, and since the old vector has
                        ' more than one element, both are written against the code in lbl_Cod.
                        ' After a NOVO reset its length is 1, so this write is skipped.
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_REDUCAO_Z", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    'Transfere os dados do Vetor Atual para o Vetor_Dados_Anterior
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

' Reached both by falling through and by the GoTo above, so the status text returns to "Pronto."
' unless an exception occurs.
SAIDA:
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record has a numeric code before printing, because the report filter is built
    ''' from lbl_Cod.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '==========================================================================================================
            'Imprimir
            '==========================================================================================================
            If IsNumeric(lbl_Cod.Text) = False Then
                ' An unsaved entry is saved first, and if lbl_Cod is still not numeric afterwards
                ' the save produced no code, so printing stops.
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                'Se o Registro Estiver Selecionado E Botão Editar Estiver Habilitado
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    ' A numeric code with Editar disabled and edit permission means the record is
                    ' open for editing, so the user is offered a save before the report reads the
                    ' stored data.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Centraliza a tela na parent.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to this launch, for example code 57 gives
            ' {SEL_PDV_REDUCAO_Z.CD_LANCAMENTO} = 57.
            Ds_Formula_Relatorio = "{SEL_PDV_REDUCAO_Z.CD_LANCAMENTO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_ReducaoZ_Espelho.lay", "REDUÇÃO Z.", "Espelho Redução Z", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks btn_Editar.Enabled so a direct call can't open editing when the button state forbids
    ''' it.
    ''' </summary>
    Private Sub Alterar()
        Try
            '==========================================================================================================
            'Aterar
            '==========================================================================================================
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            'Configura os botões
            Call Controla_Botoes(Status_Menu.EDITAR)

            'FOCO.
            If txt_Impressora.Enabled = True Then txt_Impressora.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database to discard edits; an unsaved entry is reset and
    ''' returned to the new-entry state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            '==========================================================================================================
            'Cancelar
            '==========================================================================================================
            'Rotina para desfazer o que foi alterado na edição do Cadastro
            If IsNumeric(lbl_Cod.Text) = True Then
                ' The code goes through the shared Codigo_Pesquisado because Localizar is called
                ' without arguments.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(Status_Menu.NOVO)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Also guarded by the button state, so deletion follows the same permission rules as the
    ''' toolbar.
    ''' </summary>
    Private Sub Excluir()
        Try
            '==========================================================================================================
            ' Excluir
            '==========================================================================================================
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Dados."
            Application.DoEvents()

            'Altera os dados
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not confirm the
                ' deletion.
                If MsgBox("Confirma Exclusão da Redução : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    ' Rows in the two aliquot tables with the same CD_LANCAMENTO are removed
                    ' before the TBL_PDV_REDUCAO_Z row itself.
                    Call Deleta_Dados("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN ", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS ", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_PDV_REDUCAO_Z", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                End If
            Else
                ' An unsaved entry has nothing stored, so confirming here only discards what is on
                ' screen.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both the deleted and the discarded paths end on a fresh form through Novo.
            Call Novo(2)

            'FOCO
            If txt_Impressora.Enabled = True Then txt_Impressora.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name(), Nothing)
        End Try
    End Sub
End Class
