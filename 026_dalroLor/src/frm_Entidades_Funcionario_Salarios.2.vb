' Manages the toolbar and record lifecycle of a form that edits salary rows in
' TBL_ENTIDADES_FUNCIONARIOS_SALARIOS for an entity. Permission flags in the TbPermissoes
' recordset (X_INCLUIR, X_ALTERAR, X_EXCLUIR) decide which fields and buttons Controla_Botoes
' enables for each mode: 1 for insert, 3 for edit and 4 for browse. Alterar, Cancelar, Excluir and
' Relatorio lead back into those modes, or into Localizar, Novo and Gravar. A numeric lbl_ID
' signals that a saved record is on screen, and a non-numeric one signals that an insert is in
' progress. Every routine reports failures through Trata_Erros with its method name and the form
' name.
Partial Public Class frm_Entidades_Funcionario_Salarios
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis, Procedimentos e Funções"
#End Region

#Region "Verificação de Permissões Usuários"
    ''' <summary>
    ''' Loads the current user's permission row for this form into TbPermissoes, matched on the
    ''' form's Name and Codigo_Usuario. Controla_Botoes, Relatorio and the edit paths read
    ''' TbPermissoes fields afterwards, so it must have been opened before they run.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                ' The connection and client-side cursor are set on the recordset before
                ' Abrir_RecordSet opens it with the query below.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                Dim sSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE" & _
                                   " (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sSQL)

                sSQL = String.Empty

                ' Inside the With block these bang fields read TbPermissoes. The caption gets a
                ' read-only suffix only when all three rights are false; any single true flag
                ' leaves the title unchanged.
                If !X_INCLUIR = False And !X_EXCLUIR = False And !X_ALTERAR = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
#End Region

#Region "Carregamento de Imagens"
    Private Sub Carrega_Imagens()
        Try

            ' Icons come by fixed index from the main form's shared image list, so reordering that
            ' list changes these buttons. Index 3 is skipped, and the history button uses index
            ' 96.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Configuração de Menu Principal"
    ''' <summary>
    ''' Sets fields and buttons for the mode in Comando: 1 is insert, 3 is edit and 4 is browse. Any
    ''' other value only updates the status text. A user with no insert, delete or alter rights
    ''' always gets the locked branch, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then

                ' In this file, Habilita_Campo(2) always goes with Save disabled and
                ' Habilita_Campo(1) with Save enabled.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        ' Inclusão
                        If TbPermissoes!X_INCLUIR = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete is enabled during an insert because Excluir treats a
                            ' non-numeric lbl_ID as abandoning the new record.
                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Shrinking both snapshot arrays to one element makes the Length > 1 test
                        ' in mode 4 fail, so the next browse after an insert logs no field
                        ' changes.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        ' txt_Funcao stays disabled when insert rights are missing, so focus is
                        ' only requested when it is enabled.
                        If txt_Funcao.Enabled = True Then
                            txt_Funcao.Focus()
                        End If

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter rights, mode 3 changes nothing and the form keeps its browse
                    ' state.
                    Case 3

                        ' Alteração
                        If TbPermissoes!X_ALTERAR = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Browse mode also drives change logging. It snapshots the screen, and when
                    ' the previous snapshot has more than one element, it passes both snapshots
                    ' with lbl_ID to Grava_Vetor_Dados_Tela. The new snapshot then becomes the
                    ' baseline.
                    Case 4

                        ' Controle do Browse
                        Habilita_Campo(2, Me)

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

                        ' While browsing, Delete is never offered; it becomes available only
                        ' through modes 1 and 3.
                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_FUNCIONARIOS_SALARIOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Arrays are reference types, so both variables now name the same array
                        ' rather than a copy.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Relatório"
    ''' <summary>
    ''' Makes sure the record is saved before printing. An unsaved insert is saved first, and the
    ''' routine stops if that yields no numeric ID. For a saved record in edit mode, with Editar
    ''' disabled and alter rights granted, the user is asked whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_ID.Text) Then

                ' Grava o Cadastro
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            Else

                If TbPermissoes!X_ALTERAR = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current entity; for example, ed_Entidade "15" gives
            ' {SEL_ENTIDADES_FUNCIONARIOS_SALARIOS.CD_ENTIDADE} = 15.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_FUNCIONARIOS_SALARIOS.CD_ENTIDADE} = " & ed_Entidade.Text

            Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Edição de itens"
    ''' <summary>
    ''' Acts only when Editar is enabled, which mode 4 allows only for users with alter rights.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Funcao.Enabled = True Then txt_Funcao.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Cancela as Operações"
    ''' <summary>
    ''' A numeric lbl_ID means an existing record was being edited, so its ID is stored in
    ''' Codigo_Pesquisado and Localizar loads it again. Otherwise Type_Cast resets the form and
    ''' insert mode restarts.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then

                ' Alteração
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()

            Else

                ' Inserindo
                Type_Cast(Me)
                Controla_Botoes(1)

            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Exclui Registros"
    ''' <summary>
    ''' Has two paths. A saved record is deleted after confirmation, and an unsaved insert is
    ''' dropped after confirmation. Answering No on either prompt exits before totals or the form
    ''' state change.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Exclusão
            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Dependente : " & txt_Funcao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' Deletes by the pair of entity and item; for example, entity 15 and item 3 give
                ' (CD_ENTIDADE = 15) AND (CD_ITEM = 3). Non-numeric text makes CLng throw, and the
                ' catch handles it.
                Deleta_Dados("TBL_ENTIDADES_FUNCIONARIOS_SALARIOS", "(CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ")" & " AND " & _
                                                                          "(CD_ITEM = " & CLng(ed_Item.Text) & ")")

                ' The current-row counter steps back one because the deleted row is gone, and
                ' Atualiza_Item then runs with that position.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()

            Else

                ' Inserindo
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Posiciona Novo, passando 2
            Call Carrega_Totais_Itens()
            ' Whether a row was deleted or an insert abandoned, totals are recalculated first and
            ' the form then opens a fresh entry.
            Call Novo(2)
            If txt_Funcao.Enabled = True Then txt_Funcao.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
