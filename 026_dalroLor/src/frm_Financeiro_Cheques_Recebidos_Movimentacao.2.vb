' Drives the menu and field state of a form that records movements of received cheques, based on
' the user's permission row held in TbPermissoes. Controla_Botoes is the hub: command 1 prepares a
' new entry, 3 opens the record for editing, and 4 locks the screen and writes change history.
' Alterar and Cancelar call into it. TbPermissoes must already be open before Controla_Botoes or
' Relatorio run, because both read its fields directly. Every routine sends exceptions to
' Trata_Erros together with the current method name.
Imports ADODB

Partial Public Class frm_Financeiro_Cheques_Recebidos_Movimentacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes for this form and the current user. When the include, delete and alter
    ''' flags are all False, it marks the window title as read-only. Controla_Botoes and Relatorio
    ''' later read the same recordset.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte 'Adicionando Rotina ao Final da Pilha de Rotinas: 
        Try
            ' DoEvents lets the status text repaint before the blocking query runs.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso." : System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                ' The client-side cursor is set before Abrir_RecordSet opens the recordset.
                .ActiveConnection = ConexaoBd.CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The permission row is matched by Me.Name, so renaming the form changes which row is
            ' found.
            Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSQL) : strSQL = System.String.Empty

            '                               Inclusão                                                Exclusão                                                Alteração
            If ((TbPermissoes.Fields.Item("X_INCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_EXCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_ALTERAR").Value = False)) Then
                ' The suffix is appended to whatever title the form already has.
                Me.Text = Me.Text & " - SOMENTE LEITURA" 'Aqui, o usuário não poderá nem o Salvar, nem o excluir, todos registros lhe serão apresentados como : SOMENTE LEITURA
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function


    Private Sub Carrega_Imagens()
        Try
            ' Icons come from the main form's shared ImageList by position, so changing the order
            ' of that list changes every button icon here.
            Me.bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            Me.btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0) 'Procedimetos de Mapeamento Iconográfico 
            Me.btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1) 'Aqui, usamos índices da ImageList para atribbuir Ícones, assim:
            Me.btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2) '.Images(0) significa o 1º Registro da ImageList, Images(1) o 2º Registro.
            Me.btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4) 'Aqui, pulamos Índice (3), por não usarmos o ícone deste Índice.
            Me.btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            ' Index 96 requires the shared list to hold at least 97 images; otherwise the
            ' exception goes to Trata_Erros.
            Me.btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Command 1 means new, 3 means edit and 4 means view/after save. Any other value matches no
    ''' Case and only updates the status text. Fully read-only users skip the Select entirely, so no
    ''' command can unlock the screen for them.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu." : System.Windows.Forms.Application.DoEvents()

            '                                   Inclusão                                    Exclusão                                    Alteração
            If ((TbPermissoes.Fields.Item("X_INCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_EXCLUIR").Value = False) And (TbPermissoes.Fields.Item("X_ALTERAR").Value = False)) Then

                ' Mode 2 is used wherever saving is disabled and mode 1 wherever it is enabled.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 'Novo e Salvar
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resizing both vectors to one element makes their Length 1. The first
                        ' command 4 after a new entry therefore skips the history write, then
                        ' copies the current snapshot into the previous one, so later saves are
                        ' compared.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Conta_Corrente.Enabled = True Then txt_Conta_Corrente.Focus()

                        ' The launch date comes from the server clock rather than the local
                        ' machine.
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        My.Forms.frm_Principal.ErrorProvider.Clear()


                    ' Without X_ALTERAR, nothing changes, and the buttons keep the state set by
                    ' the previous command.
                    Case 3 'Editar CUIDADO CASO USE OUTROS COMANDOS, USE PARA CRIAR NOVAS ROTINAS.
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If


                    Case 4
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' The screen is snapshotted here. History is written only when an earlier
                        ' snapshot with more than one element exists. The current vector then
                        ' becomes the previous one, so the next save is compared against this
                        ' state.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Cria e controla os vetores de alteração, são usados como critério de comparação
                        If Vetor_Dados_Anterior.Length > 1 Then
                            'Grava dados em tabela de histórico de alterações, não grava em caso de alteração de grid, por que não conseguimos
                            'comparar os valores registros a registros.
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Descarrega Vetor Atual para Vetor Anterior.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' This is reached even when a Case did nothing.
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record (non-numeric lbl_ID) is saved first, and printing stops if it still has no
    ''' ID. A saved record being edited, shown by a disabled Editar with alter rights, offers an
    ''' optional save. The report is then filtered by ed_Lancamento.
    ''' </summary>
    Private Sub Relatorio() 'Procedimento Padrão Impressão de Contratos ou Declarações.
        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If (TbPermissoes.Fields.Item("X_ALTERAR").Value = True) AndAlso
                   (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório." : Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' The launch code is concatenated unquoted into the filter, so ed_Lancamento must hold
            ' a number.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Centra_Relatorio("rel_Compras_Socilitacao.lay",
                             "DADOS DA SOLICITAÇÃO DE COMPRA.",
                             "Relatório de Solicitação de Compra",
                              Nothing,
                              "",
                              0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The disabled Editar button doubles as the guard, so this also does nothing while already
    ''' editing or without alter rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub
            Controla_Botoes(3)

            If txt_Conta_Corrente.Enabled = True Then txt_Conta_Corrente.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, the item is reloaded through Localizar using ed_Item, which discards the
    ''' edits. An unsaved entry is reset by Type_Cast and then prepared again as new with command 1.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion is blocked when Get_Situacao_Periodo_Contabil_Fiscal returns True for the period.
    ''' Method 0 checks the emission date; any other method checks the launch date.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            If Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa,
                                                        Codigo_Filial,
                                                        ed_DtEmissao.Text) Then Exit Sub
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa,
                                                        Codigo_Filial,
                                                        txt_DtLancamento.Text) Then Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados." : System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " & lbl_Conta_Corrente.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' Val then CLng turns the text into whole numbers. For example, "12a" becomes 12
                ' and empty text becomes 0.
                Deleta_Dados("TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", "(CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                ' Linha_Atual is decremented before Atualiza_Item so the current row index stays
                ' aligned once the record is gone.
                Linha_Atual = Linha_Atual - 1 'Decrementa uma linha caso o registro seja removido.
                Atualiza_Item()

            Else
                ' For an unsaved entry, nothing is deleted; the user only confirms abandoning it
                ' before the same totals refresh and reset.
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Totals are recalculated after a deletion or an abandoned entry, and then the screen
            ' is reset with Novo(2).
            Carrega_Totais_Itens()

            Novo(2)

            If (txt_Conta_Corrente.Enabled = True) Then txt_Conta_Corrente.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
