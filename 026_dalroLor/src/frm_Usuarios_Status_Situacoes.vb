' Maintains the status codes linked to the user open in frm_Usuarios, one row per item in
' TBL_USUARIOS_STATUS_SITUACOES, numbered by CD_ITEM within that user. Toolbar buttons send their
' shortcut key, and the form's KeyDown routes those keys to Novo, Gravar, Alterar, Excluir,
' Cancelar or Relatorio. Controla_Botoes switches the screen between new (1), edit (3) and browse
' (4) states using the permission flags in TbPermissoes, which Load fills before anything else.
' TbFluxograma is shared: Localizar leaves the chosen row open, and Gravar either updates that row
' or closes it and adds a new one. Saving and deleting both finish by reloading the grid.
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports System.Windows.Forms.ErrorIconAlignment
Imports System.ComponentModel
Public Class frm_Usuarios_Status_Situacoes

    ''' <summary>
    ''' Holds the row opened by Localizar, which Gravar then updates in place; when it is closed,
    ''' Gravar opens an empty result and adds a new row instead, so its open or closed state decides
    ''' update versus insert.
    ''' </summary>
    Dim TbFluxograma As New ADODB.Recordset                                     ' Coloca o Tabela na Memoria
    ''' <summary>
    ''' Holds the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags read by Controla_Botoes, Relatorio and
    ''' FormClosing, so it must be filled in Load before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset                                     ' Coloca o Permissões na Memoria

    ''' <summary>
    ''' Grid row index remembered on double-click and reselected by Carrega_Grid_Itens after a
    ''' reload; it is only reselected when greater than 0.
    ''' </summary>
    Dim Linha_Atual As Integer                                                  ' Id da Linha Atual

    ''' <summary>
    ''' A length of 1 (after ReDim to 0) means no snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String                                          ' Vetor com Dados Atuais
    ''' <summary>
    ''' Compared with the current snapshot only when it holds more than one element, i.e. after a
    ''' browse-state snapshot exists.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String                                       ' Vetor com Dados Anteriores

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco                                     ' Informa qual a Conexão da Tabela
                .CursorLocation = 3                                             ' Informa o Lado do Cursor
            End With
            Dim X_Msg As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, X_Msg)
            X_Msg = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns icons by fixed index from the shared image list in frm_Principal, so reordering that
    ''' list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 opens the loaded record for editing and 4 returns to
    ''' browse mode after a load or save; other values only update the status bar. When the user has
    ''' none of the include, delete or alter rights, the screen is locked whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then  ' Acesso somente para Leitura
                Habilita_Campo(2, Me)                                               ' Desabilita os Componentes da Tela
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    ' In new mode the Excluir button stays enabled when inclusion is allowed,
                    ' because Excluir on an unsaved entry only asks to cancel it.
                    Case 1                                                              ' A Comando do Botão Novo...
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then           ' Se Verdadeiro Liberar Menu Novo
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)                                               ' Desabilita os Componentes da Tela
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots means the first browse snapshot after a new
                        ' entry has nothing to compare against, so no change comparison is made
                        ' for it.
                        ReDim Vetor_Dados_Atual(0)                                              ' Limpa o Vetor
                        ReDim Vetor_Dados_Anterior(0)                                           ' Limpa o Vetor

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Status_Situacao.Enabled = True Then
                            txt_Status_Situacao.Focus()                                             ' Coloca o Foco no Campo desejado.
                        End If

                        ' The item number is proposed before saving, from the highest CD_ITEM for
                        ' the user in frm_Usuarios; Gravar writes it as typed.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)  ' Pega próximo Sequencial Disponível
                        frm_Principal.ErrorProvider.Clear()                                 ' Limpa a Validação dos Campos

                    ' Without alter permission this case changes nothing, so the buttons stay as
                    ' they were in browse mode.
                    Case 3                                                              ' A Comando do Botão Editar...
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then           ' Se Verdadeiro Liberar Menu Editar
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

                    ' Browse state: fields are locked, Novo and Editar follow the permissions, and
                    ' the current screen values are captured for change comparison.
                    Case 4
                        Habilita_Campo(2, Me)                                               ' Desabilita os Componentes da Tela
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then           ' Se Verdadeiro Liberar Menu Novo
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then           ' Se Verdadeiro Liberar Menu Alterar
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()                                 ' Limpa a Validação dos Campos

                        'Cria o Vetor com as Informações da tela
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Compara os Vetores para Verificar se houve alguma alteração
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Example: Localizar loads item 2 and takes a snapshot; the user edits
                            ' and saves, Gravar calls Localizar again, and this call receives the
                            ' new values with the old snapshot, keyed by the record's CD_ID.
                            Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_STATUS_SITUACOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next browse-state
                        ' call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report for every status of the current user. An unsaved entry is saved first, and
    ''' the report is dropped if that save leaves no ID; a loaded record under edit (Editar
    ''' disabled) is offered a save when the user may alter.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter uses the user code in ed_Usuario_Fluxo, so the report lists all
            ' items of that user, not only the one on screen.
            Ds_Formula_Relatorio = "{SEL_USUARIOS_STATUS_SITUACOES.CD_CODUSUARIO} = " & ed_Usuario_Fluxo.Text
            Centra_Relatorio("rel_Usuarios_Status_Situacoes.lay", "DADOS DOS STATUS DE SITUAÇÕES.", "Relatório de Status de Situações", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while Editar is disabled, which also covers the state where a record is already
    ''' being edited or created.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)
            If txt_Status_Situacao.Enabled = True Then
                txt_Status_Situacao.Focus()                                             ' Coloca o Foco no Campo desejado.
            End If


            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record (numeric ID) is reloaded from the database by its item number, discarding
    ''' edits; an unsaved one is cleared and a fresh new entry is started.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)      ' Status Novo
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, deletes it by user and item, renumbers the remaining items and starts a
    ''' new entry; for an unsaved one, it only asks to cancel the entry. Both paths reload the grid
    ''' and reset the screen.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Status_Situacao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(0)

                ' The row is matched by CD_CODUSUARIO and CD_ITEM, not by CD_ID, so the item
                ' number on screen must be the stored one.
                Deleta_Dados("TBL_USUARIOS_STATUS_SITUACOES", "(CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & CLng(Val(Me.ed_Item.Text)) & ")")
                ' Moves the remembered grid row up by one so the reload selects the row above the
                ' deleted one; for example, deleting the third row (index 2) reselects index 1.
                Linha_Atual -= 1
                ' Renumbering runs before the grid reload, so the grid already shows the closed-up
                ' sequence.
                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Comando 2 closes TbFluxograma so the deleted row is not reused by the next save.
            Novo(2)
            If txt_Status_Situacao.Enabled = True Then
                txt_Status_Situacao.Focus()                                             ' Coloca o Foco no Campo desejado.
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then writes the screen into TbFluxograma, inserting when lbl_ID is not numeric
    ''' and updating the open row otherwise, and finally reloads the saved record and the grid. Any
    ''' validation failure leaves without writing.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The TAB is queued so the focused field's Validating runs, which may set an
            ' ErrorProvider message checked below.
            SendKeys.Send("{TAB}")                                                  ' Manda um TAB para Forçar o Validating de quem estiver com foco
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Verifica Campos Obrigatórios Que dependem de consulta de outras tabelas.
            If IsNumeric(Me.txt_Status_Situacao.Text) = False Then
                ' Only marks the field; the exit happens at the ErrorProvider check so that all
                ' errors are flagged together.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status é Obrigatório.", MiddleLeft)
            End If

            ' The duplicate check leaves out the item being saved. One user may hold a given
            ' status code only once.
            If IsNumeric(Me.txt_Status_Situacao.Text) = True Then
                ' Example: user 5 already has status 7 at item 1; saving item 3 with status 7
                ' counts one row and is refused, while re-saving item 1 with status 7 counts zero.
                If Busca_Count("TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & " AND CD_STATUS = " & Me.txt_Status_Situacao.Text & " AND CD_ITEM <> " & CLng(Val(Me.ed_Item.Text))) > 0 Then
                    MsgBox("O Status Solicitado já esta vinculado para o Usuário Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status já esta vinculado para o Usuário Atual.", MiddleLeft)
                    txt_Status_Situacao.Focus()                                             ' Coloca o Foco no Campo desejado.
                    Exit Sub
                End If
            End If


            ' Any message still set on a control of this form, including ones set by Validating,
            ' blocks the save and moves focus to the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Inicio da Transação de gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(0)

            With TbFluxograma
                'Verifica se o Recordset esta Vazio (0 = CLOSED);
                'Se sim Popula o Recordset
                ' A new entry is not added to the view row a load left open.
                If Not IsNumeric(Me.lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                ' State 0 means closed. The query on CD_CODUSUARIO = 0 serves as an empty template
                ' for AddNew and relies on the connection and cursor location set in Load.
                If .State = 0 Then
                    Dim X_SQL As String = "SELECT * FROM DBO.TBL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = 0)"
                    .Open(X_SQL, , adOpenDynamic, adLockPessimistic)
                    X_SQL = String.Empty
                End If

                'Prepara para Gravação a Informação
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    .AddNew()
                    ' CD_USUARIO is written only on insert, so the creating user is kept on later
                    ' edits, while CD_USUARIOAT is overwritten on each save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario                 ' Só atribui o código do usuario na hora que insere o registro
                End If

                .Fields("CD_CODUSUARIO").Value = Me.ed_Usuario_Fluxo.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = txt_Status_Situacao.Text
                ' The update time comes from the server clock through Busca_DataHora_Servidor, not
                ' from the local machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Se for Novo Registro Traz o ID do Registro Gravado
            If IsNumeric(Me.lbl_ID.Text) = False Then
                ' The identity of the inserted row is read back into lbl_ID so later saves take
                ' the update path.
                Me.lbl_ID.Text = Busca_Identity("TBL_USUARIOS_STATUS_SITUACOES")
                Codigo_Pesquisado = Me.ed_Item.Text
                ' Both branches reload by item number, which fills the labels from the view and
                ' triggers the browse-state snapshot in Controla_Botoes(4).
                Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()
            ' When the global flag is set, the New key is sent so a fresh entry starts right after
            ' each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A failed Update leaves the pending edit on the recordset; it is cancelled only when
            ' a current row exists, so the next save does not carry the failed values.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads one item of the current user, keyed by the global Codigo_Pesquisado, from the
    ''' SEL_USUARIOS_STATUS_SITUACOES view into the screen and leaves the row open in TbFluxograma
    ''' for Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub       ' Se o Codigo_Pesquisado Não Foi Encontrado Sai Fora...
            ' Type_Cast runs first, as in Novo, before the fields are filled from the record.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(0)

            With TbFluxograma
                If .State = 1 Then .Close()
                ' Uses lbl_Cod from frm_Usuarios; Carrega_Dados_Cabecalho copies the same value
                ' into ed_Usuario_Fluxo, so both refer to the same user once the header is loaded.
                Dim X_SQL As String = "SELECT * FROM DBO.SEL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(X_SQL, , adOpenDynamic, adLockPessimistic)                              ' Pesquisa Se o Código Já Existe
                ' Clearing the key makes a later call without a new key return at the first check.
                Codigo_Pesquisado = Nothing                                                 ' Esvazia o Cód. Pesquisado
                X_SQL = String.Empty

                If .RecordCount <= 0 Then
                    ' With no match the screen keeps what it has and only switches to browse mode.
                    Controla_Botoes(4)                                                       ' Deixa os campos como estão para ver se vai gravar.
                    Loading_Fim(0)
                    Exit Sub                                                                ' Sai Fora...
                End If

                ' Popula os Campos de Cabeçalho
                ' Atualiza os Campos da Tela
                If IsNumeric(.Fields("CD_ID").Value) = True Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                ' Each field is copied only when it holds a valid number or date, so a NULL column
                ' leaves the control as set by Type_Cast.
                If IsNumeric(.Fields("CD_ITEM").Value) = True Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_STATUS").Value) = True Then Me.txt_Status_Situacao.Text = .Fields("CD_STATUS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                'Popular as Descrições

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then Me.lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value

            End With

            ' The header is refreshed here too, since the Shown path that calls Localizar directly
            ' skips Carrega_Dados_Cabecalho.
            Carrega_Dados_Cabecalho()


            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it respects the Novo button and offers to save a record still
    ''' being edited. Comando 2 comes from Excluir and closes TbFluxograma so the next save inserts.
    ''' Both then clear the screen and enter new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Editar disabled means a new or edited record is still open on screen.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                With TbFluxograma
                    If .State = 1 Then .Close()
                End With
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the user code and name shown in frm_Usuarios, so that form must still be open while
    ''' this one is used.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            With frm_Usuarios
                ed_Usuario_Fluxo.Text = .lbl_Cod.Text
                lbl_Usuario_Fluxo.Text = .txt_Usuario.Text
            End With
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to every item of the current user, ordered by CD_ITEM, through a fresh
    ''' DataSet and BindingSource on each call, then reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New Data.DataSet
            Dim bs As New BindingSource

            Dim X_Sql As String
            X_Sql = "SELECT * FROM DBO.SEL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(0)

            Set_Data_Pesquisa(X_Sql, ds, "SEL_USUARIOS_STATUS_SITUACOES", 0)            ' Monta o Dataset com o caminho do Rel.
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_USUARIOS_STATUS_SITUACOES").TableName
            dgv_Detalhamento.DataSource = bs


            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is the default selection, so only later rows need to be selected
                ' explicitly.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(0)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the user's items to 1, 2, 3 and so on in their current CD_ITEM order. Example:
    ''' after deleting item 2 from 1, 3, 4, item 1 stays 1, item 3 becomes 2 and item 4 becomes 3;
    ''' since the list is ascending, each new number is never above the old one and does not collide
    ''' with a later item.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbBaixa As New ADODB.Recordset
            With TbBaixa
                .ActiveConnection = CnBanco                                                             ' Informa qual a Conexão da Tabela
                .CursorLocation = 3
                Dim X_SQL As String = "SELECT * FROM DBO.TBL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbBaixa, X_SQL)
                X_SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim X_Contador As Integer = 1
                    .MoveFirst()
                    ' The loop reads CD_ITEM from the client-side copy loaded before the updates,
                    ' so values changed through CnBanco.Execute do not affect the rows still to be
                    ' visited.
                    Do While Not .EOF                                                                           ' Só Grava se Não For Fim de Arquivo
                        'Atualiza Tabelas Envolvidas
                        CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_STATUS_SITUACOES SET CD_ITEM = " & X_Contador &
                                                     " WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        X_Contador += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With

            TbBaixa = Nothing


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Sets header alignment by column position (0 and 1 centred, 2 left), so the grid's column
    ''' order must match these indexes.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " EVENTOS - Form / Menu "

    ''' <summary>
    ''' Closes both recordsets if open (state 1) and releases the form through Libera_Form.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFluxograma.State = 1 Then
                TbFluxograma.Close()
            End If
            TbFluxograma = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the configurable shortcut keys; the toolbar buttons reach their
    ''' actions through this handler by sending the same keys. A key only acts when Shift is not
    ''' held.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Status_Situacao.Enabled = True Then
                    txt_Status_Situacao.Focus()
                End If
                Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Status_Situacao.Enabled = True Then
                    txt_Status_Situacao.Focus()                                             ' Coloca o Foco no Campo desejado.
                End If
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_USUARIOS_STATUS_SITUACOES", "SEL_USUARIOS_STATUS_SITUACOES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press of the form.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened through another screen with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, only the requested record is loaded and the header alignment and grid
    ''' load are skipped; otherwise the grid for the current user is loaded and the form is
    ''' maximized.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'Esta Propriedade define se esta form foi chamada pelo comando shell
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()                 ' Localiza o Registro Solicitado...
                        Exit Sub
                    End If
            End Select
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions are read first because Novo(0), through Controla_Botoes,
    ''' reads TbPermissoes, and TbFluxograma gets its connection and client-side cursor (3) before
    ''' any Open relies on them.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            With TbFluxograma
                .ActiveConnection = CnBanco                                  ' Informa qual a Conexão da Tabela
                .CursorLocation = 3                                          ' Informa o Lado do Cursor
            End With
            Novo(0)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission are prompted. With a record still open (Editar disabled),
    ''' Yes saves, No discards and Cancel keeps the form open; after Yes or No, closing is still
    ''' cancelled while any ErrorProvider message remains, so a save that failed validation keeps
    ''' the form open.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Se Acesso Liberado Para Alterar
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Verifica se não Salvou ou se Não Foi Cancelado o Ultimo Registro
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No             'Se não salvar e não cancelar provavelmente ele quer fechar
                            frm_Principal.ErrorProvider.Clear()                                 ' Limpa a Validação dos Campos

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the child is disposed directly
                                ' after the user declines to save.
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select

                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key through SendKeys instead of calling
    ''' the action, so the KeyDown handler applies the same checks to clicks and keys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " EVENTOS do Form "

    ''' <summary>
    ''' Loads the clicked item and remembers its row index, so later grid reloads reselect the same
    ''' row.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index                                                 ' Pega a Posição da Linha Atual
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only opens the change log for a saved record; frm_Nome tells the log search which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region " EVENTOS dos Componentes "

    ''' <summary>
    ''' ComFocus and SemFocus handle the focus-in and focus-out display of this field.
    ''' </summary>
    Private Sub txt_Status_Situacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.GotFocus
        ComFocus(Me, txt_Status_Situacao, "Código do Status.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Situacao.LostFocus
        SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    ''' <summary>
    ''' Every typed character passes through Numeros and is replaced by what it returns.
    ''' </summary>
    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' The search key opens the same status lookup as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed status code against TBL_STATUS_ORDEM_SERVICO and shows its description. Text
    ''' equal to txt_DescCampo is skipped. An unknown code sets an error and cancels the focus
    ''' change, while an empty or non-numeric value clears the label and error, leaving the required
    ''' check to Gravar.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Status_Situacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim TbBaixa As New ADODB.Recordset
                With TbBaixa
                    .ActiveConnection = CnBanco                                                             ' Informa qual a Conexão da Tabela
                    .CursorLocation = 3                                             ' Informa o Lado do Cursor
                    Dim X_SQL As String = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbBaixa, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", MiddleLeft)
                        e.Cancel = True

                    Else
                        Me.lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        ' An empty message clears an earlier error on the field, so
                        ' Verifica_ErrorProvider no longer blocks the save.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", MiddleLeft)
                    End If
                    .Close()
                End With

                TbBaixa = Nothing
            Else
                lbl_Status_Situacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set so the standard search form knows which screen to return the chosen code to,
    ''' and "frm_Status_Situacao" selects the search it runs.
    ''' </summary>
    Private Sub btn_Status_Situacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Status_Situacao.Click
        Try
            frm_Nome = Me.Name                                                              ' Passa o Nome do Formulário Principal
            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
