' Edits where a material is stored in each branch: its location, corridor, shelf, side, box and
' notes. Records are kept in TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL under a material code and an
' item number, and are read back through the SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL view.
' Toolbar buttons send keystrokes with SendKeys, and the form's KeyDown handler maps those keys to
' Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio, so buttons and shortcuts follow the same
' path. Load must fill TbPermissoes and connect the recordsets before anything else runs, because
' Controla_Botoes reads the permission flags to switch between new, edit and browse modes.
' Localizar loads one record into the fields whenever the global Codigo_Pesquisado holds a code,
' then sets it back to 0, and the grid lists every location of the material.
Imports ADODB

Public Class frm_Materiais_Localizacao_Filial
    ''' <summary>
    ''' Holds the record shown on screen. Localizar opens it on the view for that record, and Gravar
    ''' either updates it there or adds a row to it. Novo(2) closes it so the next save opens it
    ''' fresh, and FormClosed releases it.
    ''' </summary>
    Dim TbLaudoItens As New Recordset
    ''' <summary>
    ''' Given a connection and a client cursor in Load and released in FormClosed, like the other
    ''' two recordsets.
    ''' </summary>
    Dim TbLaudo_Total As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags from the current row.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index saved on double-click and lowered by one after a delete. Carrega_Grid_Itens
    ''' selects it again only when it is above 0.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Snapshot of the screen values taken by Controla_Botoes(4). Comparing it with the previous
    ''' snapshot produces the change history.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot. A one-element array means there is no baseline, so no history is written
    ''' on the next browse.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String


#Region "Variaveis/Declarações"
#End Region

    ''' <summary>
    ''' Opens the permission view for this form name and the current user into TbPermissoes. When
    ''' include, delete and alter are all False, it marks the caption as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The form name and the user code are joined into the filter. If no row matches,
                ' reading Fields on the empty recordset raises, and the Catch reports it.
                Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, strSQL)
                strSQL = ""
                'Somente Consulta
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by position from frm_Principal.img_Menus, so reordering that list changes
    ''' these buttons. An index past its end raises, and the error is reported through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        'Faz a carga dos Ícones 
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 sets up a new record, 3 edit mode and 4 browse mode after a load or save. Any
    ''' other value only updates the status text. When the user has no include, delete or alter
    ''' right, the read-only branch runs whatever the Comando. It locks the fields and disables New,
    ''' Save, Edit and Delete, and leaves Cancel as it was.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                'Nenhuma Permissão
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            ' In new mode, Delete is enabled together with Save. With no numeric
                            ' ID, Excluir treats it as "cancel this new record" after a
                            ' confirmation.
                            Me.btn_Excluir.Enabled = True

                        Else
                            'Não Pode Incluir
                            Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If
                        ' Both snapshots go back to one element, so the browse that follows the
                        ' first save of this record only stores a baseline. For example, New,
                        ' Save, Localizar, then Controla_Botoes(4): Anterior has length 1, so
                        ' nothing is written and Anterior becomes the loaded values.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        ' Throwaway arguments so the branch Validating handler can be called
                        ' directly. Its e.Cancel is not read here.
                        Dim e As New System.ComponentModel.CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ' Fills the default branch from the global Codigo_Filial and runs the
                        ' lookup at once, so lbl_Filial shows the branch name before the user
                        ' types.
                        ed_Filial.Text = Codigo_Filial
                        ed_Filial_Validating(Me, e)

                        ' Cleared after the lookup, so later Validating runs on ed_Filial compare
                        ' against an empty value and query again.
                        txt_DescCampo = ""
                        If Me.txt_Localizacao.Enabled Then
                            Me.txt_Localizacao.Focus()
                        End If
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this case changes nothing, so the form stays in browse
                    ' mode.
                    Case 3
                        'Saber se Pode Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    ' Browse mode locks the fields and disables Save, Delete and Cancel. New and
                    ' Edit follow the include and alter rights. A delete therefore needs Alterar
                    ' first, then the X_EXCLUIR check in case 3.
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when an earlier snapshot exists.
                        ' Grava_Vetor_Dados_Tela receives the table name, the ID and both arrays.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current values become the baseline that the next browse compares
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing. With no ID it tries Gravar and stops if
    ''' there is still no ID, which happens when validation fails or Save is disabled. With an ID, a
    ''' user with edit rights who is still in new or edit mode is asked whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    Exit Sub
                End If
            ElseIf Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' Controla_Botoes disables Edit in modes 1 and 3, so a disabled Edit button here
                ' means unsaved new or edit mode.
                If Not Me.btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Passa Parametros de Configuração de Impressão
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter picks every location of the material, not only the current one. For
            ' example, ed_Material "125" gives
            ' "{SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL.CD_MATERIAL} = 125". Text that is not a
            ' number gives 0 through Val.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL.CD_MATERIAL} = " & Val(Me.ed_Material.Text)

            Centra_Relatorio("rel_Localizacao_Estoque_Filial.lay", "DADOS DAS LOCALIZAÇÃO POR FILIAL.", "Relatório de Localização por Filial", _
                             New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The guard on btn_Editar.Enabled makes the keyboard shortcut obey the same permission and
    ''' mode rules as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not Me.btn_Editar.Enabled Then
                Exit Sub
            End If
            Call Controla_Botoes(3)


            If Me.txt_Localizacao.Enabled Then
                Me.txt_Localizacao.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' With no saved ID, it clears the form and starts a new record. Otherwise it reloads the
    ''' stored record through Localizar, which drops unsaved edits and returns to browse mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            Else
                Codigo_Pesquisado = Me.lbl_ID.Text
                Localizar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Two paths. A saved record is deleted after confirmation. An unsaved one is only abandoned
    ''' after confirmation. Both then reload the grid and start a blank record with Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) Then
                'Confirma Exclusão de Registro
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' Rows are deleted by material and item number, not by the CD_LOCALIZACAO ID. For
                ' example, material 125, item 3 gives "(CD_MATERIAL = 125) AND (CD_ITEM = 3)".
                Call Deleta_Dados("TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", "(CD_MATERIAL = " & Val(Me.ed_Material.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Moves the remembered grid row up one. For example, deleting the row at index 2
                ' leaves 1. At index 0 it becomes -1, and Carrega_Grid_Itens then leaves the
                ' default selection.
                Linha_Atual -= 1
                ' Renumbers the remaining items of the material so their numbers have no gap
                ' before the grid reloads.
                Atualiza_Item()
            Else

                'Cancela Cadastro
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Carrega_Grid_Itens()
            ' Mode 2 closes TbLaudoItens and skips the save prompt that mode 0 shows.
            Call Novo(2)
            If Me.txt_Localizacao.Enabled Then
                Me.txt_Localizacao.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub


    ''' <summary>
    ''' Saves the on-screen record: it adds a row when lbl_ID holds no number and updates the open
    ''' row otherwise, then reloads the record through Localizar. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim strSQL As String
        Try
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If
            ' Sends a Tab keystroke so focus leaves the field being typed in before the checks
            ' below.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the branch is checked here. Other fields rely on their own Validating handlers
            ' having set the shared ErrorProvider, which Verifica_ErrorProvider inspects next.
            If Not IsNumeric(ed_Filial.Text) Then
                'Mensagem de Erro
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Me.TbLaudoItens
                ' When editing, the recordset is still open on the view from Localizar and is
                ' updated there. When closed, it is opened on the base table with a CD_MATERIAL =
                ' 0 filter, only to give AddNew an updatable recordset.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    strSQL = "SELECT * FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (CD_MATERIAL = 0)"
                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    strSQL = ""
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    'Inclusão de Novo
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The next item number comes from Busca_MaxItem for the material shown on
                    ' frm_Materiais, the same source Carrega_Dados_Cabecalho copies into
                    ' ed_Material.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                End If

                ' These columns are written on both insert and update, so CD_USUARIOAT and
                ' DT_ATUALIZACAO always reflect the latest save.
                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_FILIAL").Value = Me.ed_Filial.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("DS_LOCALIZACAO").Value = txt_Localizacao.Text
                .Fields("DS_CORREDOR").Value = txt_Corredor.Text
                .Fields("DS_ESTANTE").Value = txt_Estante.Text
                .Fields("DS_LADO").Value = txt_Lado.Text
                .Fields("DS_BOX").Value = txt_Box.Text

                ' Blank or whitespace-only notes are stored as NULL rather than as an empty
                ' string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its ID from Busca_Identity. Both branches then reload through
            ' Localizar, so the view's joined names show on screen and Controla_Botoes(4) takes
            ' the history snapshot.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL")
                Codigo_Pesquisado = lbl_ID.Text
                Me.Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Me.Localizar()
            End If

            ' When the global X_Novo_Registro_Item flag is set, the New key is sent so the form
            ' goes straight into another new record.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. A pending edit is cancelled only when the recordset is open
            ' and positioned on a row, and then the error is reported.
            If TbLaudoItens.State = 1 AndAlso Not TbLaudoItens.BOF AndAlso Not TbLaudoItens.EOF Then TbLaudoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose CD_LOCALIZACAO is in Codigo_Pesquisado. A code of 0 means there is
    ''' nothing to look up.
    ''' </summary>
    Private Sub Localizar()
        Dim Str_Comando As String
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs first. Columns that are null, or not a number or date where one is
            ' expected, are skipped below, so those controls keep whatever Type_Cast left in them.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbLaudoItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Str_Comando = "SELECT * FROM DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (CD_LOCALIZACAO = " & Codigo_Pesquisado & ")"
                .Open(Str_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The code is used once: it is reset right after the query, so a later call does
                ' nothing until a caller sets it again.
                Codigo_Pesquisado = 0
                Str_Comando = ""

                ' When no row matches, the form goes to browse mode and ends the loading indicator
                ' here. The success path ends it inside Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    If IsNumeric(.Fields("CD_LOCALIZACAO").Value) Then
                        lbl_ID.Text = .Fields("CD_LOCALIZACAO").Value
                    End If

                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If

                    If IsNumeric(.Fields("CD_FILIAL").Value) Then
                        ed_Filial.Text = .Fields("CD_FILIAL").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOCALIZACAO").Value) Then
                        txt_Localizacao.Text = .Fields("DS_LOCALIZACAO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_CORREDOR").Value) Then
                        txt_Corredor.Text = .Fields("DS_CORREDOR").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ESTANTE").Value) Then
                        txt_Estante.Text = .Fields("DS_ESTANTE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LADO").Value) Then
                        txt_Lado.Text = .Fields("DS_LADO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_BOX").Value) Then
                        txt_Box.Text = .Fields("DS_BOX").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    End If

                End If
            End With

            ' The header must come before the grid, because the grid query reads the material code
            ' that Carrega_Dados_Cabecalho puts in ed_Material.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 comes from the New key or Load and obeys the New button
    ''' state and the save prompt. Comando 2 comes after a delete and closes the recordset so the
    ''' next Gravar opens a fresh one for AddNew.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        'Comando 
        '0 - NOVO REGISTRO
        '2 - NOVO REGISTRO POR EXCLUSÃO

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                'Salva Registro Atual
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If the save left validation errors, stop here so the typed data is not
                        ' wiped.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            If Comando = 2 Then
                'Exclusão
                If TbLaudoItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbLaudoItens.Close()
                End If
            End If

            ' Clears and resets the fields, then Controla_Botoes(1) fills the default branch and
            ' enables the new-record buttons.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the material code and name from frm_Materiais. This form therefore expects that form
    ''' to have a material loaded.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()


            Me.ed_Material.Text = frm_Materiais.txt_Codigo.Text
            Me.lbl_Material.Text = frm_Materiais.txt_Material.Text
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Only sets the status text. Callers run it after the fields change.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Lists every location of the material in item order. The rows are filled into a DataSet by
    ''' Set_Data_Pesquisa and bound through a BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim Str_Pesquisa As String

            Str_Pesquisa = "SELECT * FROM DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ")"
            Str_Pesquisa &= " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Str_Pesquisa, ds, "SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL").TableName

            Me.dgv_Detalhamento.DataSource = bs

            ' To reselect a row, Linha_Atual must be below RowCount. Otherwise Rows raises, the
            ' Catch reports it and Loading_Fim is skipped.
            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            ' Ends the loading indicator started here, and the one left running by Localizar,
            ' Gravar or Excluir, since all three reach this method.
            Call Loading_Fim(False)
            Str_Pesquisa = ""

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the items of the material 1, 2, 3 and so on, in CD_ITEM order, after a delete. For
    ''' example, items 1, 2, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim oLaudos As New ADODB.Recordset
            Dim strSQL As String

            With oLaudos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL WHERE (CD_MATERIAL = " & Val(Me.ed_Material.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, oLaudos, strSQL)
                strSQL = ""
                ' The client-side recordset keeps the old numbers while the UPDATEs run. In
                ' ascending order with distinct positive numbers, each new number is at most the
                ' old one, and any row that held it has already been renumbered lower, so no two
                ' rows meet on one number. For example, items 1, 3, 4 become 1, 2, 3.
                If .RecordCount > 0 Then
                    Dim item As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL SET CD_ITEM = " & item & " WHERE (CD_MATERIAL = " & Val(Me.ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        item = item + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            oLaudos = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Runs before the first bind in Shown, so CD_ITEM must already be a column defined on the
    ''' grid. With AutoGenerateColumns off, binding fills only the grid's defined columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#Region "Eventos do Formulário"
    ''' <summary>
    ''' Closes whichever recordsets are still open, drops the references, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Localizacao_Filial_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Me.TbLaudoItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbLaudoItens.Close()
            End If
            Me.TbLaudoItens = Nothing
            If Me.TbLaudo_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbLaudo_Total.Close()
            End If
            Me.TbLaudo_Total = Nothing
            If Me.TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbPermissoes.Close()
            End If
            Me.TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: toolbar buttons send these same keys, so every action passes through
    ''' here. Each action runs only for the unshifted key; e.Shift = 0 compares the Boolean with
    ''' False.
    ''' </summary>
    Private Sub frm_Materiais_Localizacao_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                If Me.txt_Localizacao.Enabled Then
                    Me.txt_Localizacao.Focus()
                End If

                ' Focus moves to the location field before Novo so the new record starts there.
                Call Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If Me.txt_Localizacao.Enabled Then
                    Me.txt_Localizacao.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", "SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frm_Materiais_Localizacao_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press is passed to Enter_Tab along with the form.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to "CHAMOU_CADASTRO" and a code
    ''' waiting, it loads that record directly, and Localizar fills the header and the grid itself.
    ''' Otherwise it loads the material's grid and maximizes the window, which the first path does
    ''' not do.
    ''' </summary>
    Private Sub frm_Materiais_Localizacao_Filial_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Dim s As String = Variaveis.frm_Nome

            If s = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Alinha_Header()
                Call Localizar()
                Exit Sub
            End If

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions come first because Novo(0) reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordsets get their connection and cursor before Localizar and Gravar
    ''' open them without naming a connection.
    ''' </summary>
    Private Sub frm_Materiais_Localizacao_Filial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            TbLaudoItens.ActiveConnection = ConexaoBd.CnBanco
            TbLaudoItens.CursorLocation = CursorLocationEnum.adUseClient
            TbLaudo_Total.ActiveConnection = ConexaoBd.CnBanco
            TbLaudo_Total.CursorLocation = CursorLocationEnum.adUseClient

            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Only users with edit rights are asked about unsaved data, and a disabled Edit button means
    ''' new or edit mode. Cancel keeps the form open. Yes saves. No clears the errors, and the form
    ''' is disposed when the MDI parent is the one closing.
    ''' </summary>
    Private Sub frm_Materiais_Localizacao_Filial_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Me.TbPermissoes.Fields("X_Alterar").Value = True Then


                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Any error left by the save, or by the field checks, keeps the form open. After
                ' No the errors were cleared, so the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Botões da Barra de Menu"
    ''' <summary>
    ''' Each toolbar button only sends its configured key. KeyDown then runs the action, so buttons
    ''' and shortcuts share the same checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured help key, in the same way as the other buttons.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Grid"
    ''' <summary>
    ''' Puts the row's CD_LOCALIZACAO into the global Codigo_Pesquisado for Localizar and remembers
    ''' the row index, so the grid reselects it after reloading.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_LOCALIZACAO").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Campos"
    'Localização
    Private Sub txt_Localizacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao.GotFocus
        ' Each text field calls ComFocus with its hint when it gets focus and SemFocus when it
        ' loses focus. Its key presses go through Letras.
        ComFocus(Me, txt_Localizacao, "Localização do Produto.", 0)
    End Sub

    Private Sub txt_Localizacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao.LostFocus
        SemFocus(Me, txt_Localizacao, 1)
    End Sub

    Private Sub txt_Localizacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    'Corredor
    Private Sub txt_Corredor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Corredor.GotFocus
        ComFocus(Me, txt_Corredor, "Corredor do Produto.", 0)
    End Sub

    Private Sub txt_Corredor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Corredor.LostFocus
        SemFocus(Me, txt_Corredor, 1)
    End Sub

    Private Sub txt_Corredor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Corredor.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    'Estante
    Private Sub txt_Estante_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Estante.GotFocus
        ComFocus(Me, txt_Estante, "Estante do Produto.", 0)
    End Sub

    Private Sub txt_Estante_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Estante.LostFocus
        SemFocus(Me, txt_Estante, 1)
    End Sub

    Private Sub txt_Estante_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Estante.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Skips the check when non-empty text equals txt_DescCampo. An empty shelf field is flagged as
    ''' required.
    ''' </summary>
    Private Sub txt_Estante_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Estante.Validating
        Try
            If txt_Estante.Text <> "" AndAlso txt_Estante.Text = txt_DescCampo Then
                Exit Sub
            End If

            If txt_Estante.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estante, "Código da Específicação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' A filled shelf gets an empty message, the same pattern ed_Filial_Validating uses
                ' after a successful lookup.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Estante, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    'Box
    Private Sub txt_Box_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Box.GotFocus
        ComFocus(Me, txt_Box, "Box Utilizado.", 0)
    End Sub

    Private Sub txt_Box_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Box.LostFocus
        SemFocus(Me, txt_Box, 1)
    End Sub

    Private Sub txt_Box_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Box.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Opens the change-history search only for a saved record, first setting frm_Nome so that
    ''' screen knows which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    'OBS
    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter without Control offers to save. Ctrl+Enter skips the prompt.
        If e.Modifiers <> Keys.Control And e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar Dados?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    'Filial
    Private Sub ed_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The character code goes through Numeros and the result is turned back into the typed
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try

            ' The configured search key opens the same branch lookup as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Checks the branch code against the company's branches. An empty code is required and clears
    ''' the name. A code equal to txt_DescCampo, the value saved when the lookup opened, is not
    ''' queried again.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim oRs As New ADODB.Recordset
                Dim Str_Comando As String

                With oRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For example, ed_Filial "2" with company 1 gives "... WHERE CD_FILIAL = 2 AND
                    ' CD_EMPRESA = 1".
                    Str_Comando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Val(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, oRs, Str_Comando)
                    Str_Comando = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code keeps focus in the field when the event came from the
                        ' control. Controla_Botoes passes throwaway arguments, so its call only
                        ' sets the error.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                oRs = Nothing

            Else

                ' Text that is not a number clears the name and is flagged as required, the same
                ' as empty input.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Saves the calling form's name and the current code in txt_DescCampo before opening
    ''' frm_PesqFilial, so the Validating check can tell whether the code has changed.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            txt_DescCampo = ed_Filial.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    'Lado
    Private Sub txt_Lado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lado.GotFocus
        ComFocus(Me, txt_Lado, "Lado Utilizado.", 0)
    End Sub

    Private Sub txt_Lado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lado.LostFocus
        SemFocus(Me, txt_Lado, 1)
    End Sub

    Private Sub txt_Lado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lado.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

End Class
