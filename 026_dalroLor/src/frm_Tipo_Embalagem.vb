' Maintains the rows of TBL_TIPO_EMBALAGEM on a single-record form that moves between a new state,
' an edit state and a view state. Toolbar buttons only send shortcut keys, so every action goes
' through the KeyDown dispatcher to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or
' Relatorio. State is shared through lbl_Cod (a numeric value means the row is stored),
' btn_Editar.Enabled (False means there are unsaved edits), the permission recordset and the
' global Codigo_Pesquisado. Localizar reads Codigo_Pesquisado and then resets it to 0. Load must
' open the permissions before Novo(0) runs, because Controla_Botoes reads the permission flags.
Imports ADODB

Public Class frm_Tipo_Embalagem
    ''' <summary>
    ''' Recordset shared by Localizar and Gravar. Localizar opens it on the SEL_TIPO_EMBALAGEM view
    ''' for the row it finds, and Gravar updates that same row or adds a new one. Its connection is
    ''' set once in Load, because the Open calls pass no connection of their own.
    ''' </summary>
    Dim Tb_Tipo_Embalagem As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's X_INCLUIR, X_ALTERAR and X_EXCLUIR flags for this form. It is
    ''' filled in Load and then read by Controla_Botoes, Relatorio, FormClosing and the search
    ''' shortcut, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Name of the form that opened this one for a lookup. Shown sets it, and when it is not empty
    ''' Gravar passes the saved code back to that form and closes this one.
    ''' </summary>
    Dim frm_Detalhamento As String
    ''' <summary>
    ''' Snapshot of the screen values taken each time the form enters the view state. It is compared
    ''' with Vetor_Dados_Anterior to record what changed.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot from the previous view state. Its length stays 1 until one locate has
    ''' filled it, and Controla_Botoes writes no change log while the length is 1.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status text repaint before the blocking query. The same pattern is
            ' repeated before the slow steps throughout the form.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Selects the permission row for this form name and the logged-in user.
            Dim wSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                                 "(DS_NOMEFORM = '" & Me.Name & "') AND " &
                                 "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                 Me.Name,
                                 0,
                                 TbPermissoes, wSql)

            wSql = String.Empty

            ' When the user has none of insert, delete or alter, the form title is marked as
            ' read-only.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons by index from the main form's shared image list, so each index must
    ''' match that list's order; the history button uses index 96.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets the button and field state for a command: 1 = new record, 3 = edit, 4 = view after a
    ''' locate. Any other value leaves the buttons as they are. A read-only user (all three flags
    ''' False) always gets Habilita_Campo mode 2 and all write buttons off, whatever the command.
    ''' Example: with X_ALTERAR True and X_EXCLUIR False, command 3 turns Salvar on, Editar off,
    ''' Excluir off and Cancelar on.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    ' Excluir is enabled on a new record so that it can discard the unsaved entry;
                    ' Excluir takes its "Cancelar Cadastro?" branch when lbl_Cod is not numeric.
                    Case 1 'Novo registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the next view state only
                        ' stores a baseline and writes no change log for the new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Shows Busca_MaxItem's value as a preview only. Gravar never writes this
                        ' field; after an insert the real code comes from Busca_Identity.
                        txt_Codigo.Text = Busca_MaxItem("CD_TIPO_EMBALAGEM", "TBL_TIPO_EMBALAGEM", "")
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without X_ALTERAR, command 3 changes nothing and the form stays in the
                        ' view state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' View state: fields go to Habilita_Campo mode 2, and Editar is re-enabled
                    ' only with X_ALTERAR. Novo, Relatorio, FormClosing and the search shortcut
                    ' read btn_Editar.Enabled = True as "nothing unsaved".
                    Case 4 'Localizar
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Change log. On the first locate, Anterior has length 1, so nothing is
                        ' written and Atual only becomes the baseline. After an edit, Gravar calls
                        ' Localizar, which reaches this point again; Anterior now holds the
                        ' earlier snapshot, so both arrays go to Grava_Vetor_Dados_Tela under the
                        ' key in lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_EMBALAGEM", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record on screen is stored before printing, since the report is filtered by
    ''' lbl_Cod. If the record has no code, it tries to save, and it stops if saving still produced
    ''' no code (for example, validation failed or Salvar was disabled). If the record is stored but
    ''' in the edit state, it offers to save first.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' The save prompt appears only for users who can alter and only while Editar is
                ' disabled, which marks pending edits.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters the report to the current record through the shared formula global; for
            ' example, lbl_Cod "12" gives "{SEL_TIPO_EMBALAGEM.CD_TIPO_EMBALAGEM} = 12".
            Ds_Formula_Relatorio = "{SEL_TIPO_EMBALAGEM.CD_TIPO_EMBALAGEM} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Tipo_Embalagem.lay", "RELAÇÃO DE TIPO DE EMBALAGEM.", "Tipos de Embalagens", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters the edit state. The shortcut key reaches this method even when the button is
    ''' disabled, so the guard on btn_Editar enforces the same rule as the toolbar.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' Controla_Botoes(3) enables the fields only with X_ALTERAR, so the focus call below
            ' checks whether the field actually became enabled.
            Call Controla_Botoes(3)

            If txt_Tipo_Embalagem.Enabled = True Then
                txt_Tipo_Embalagem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Drops unsaved edits. A stored record is reloaded from the database through Localizar; an
    ''' unsaved new record is cleared and the form returns to the new state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the stored record after confirmation (the default button is No), or, for an unsaved
    ''' new record, confirms discarding it. Both paths end in Novo(2), which closes the recordset
    ''' and starts a fresh record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A numeric lbl_Cod means the row exists in the table, so there is something to
            ' delete.
            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão do Tipo de Embalagem : " & txt_Tipo_Embalagem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Deletes by primary key only, so at most the row shown on screen is removed.
                Call Deleta_Dados("TBL_TIPO_EMBALAGEM", "(CD_TIPO_EMBALAGEM = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Mode 2 skips Novo's save prompt and closes Tb_Tipo_Embalagem, so the next Gravar
            ' reopens it empty.
            Call Novo(2)

            If txt_Tipo_Embalagem.Enabled Then
                txt_Tipo_Embalagem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the screen in these steps: validate, open the recordset if it is closed, add a row or
    ''' update the current one, write the fields, Update, read the new identity, reload through
    ''' Localizar, and finally hand the code back to a calling form if there is one. It exits early
    ''' without saving when Salvar is disabled or any ErrorProvider error remains.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            'Força a saida do campo atual, para a atualização de alguns campos de lookup caso tenha sido alterado
            'e o botão salvar acionado sem que o campo perca o foco
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Sets the required-name error on the provider, where Verifica_ErrorProvider will find
            ' it on the next line.
            If Trim(txt_Tipo_Embalagem.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Nome da Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Checa se Existem Campos Obrigatórios sem Preenchimento
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_Tipo_Embalagem
                ' When the recordset is closed (before the first save, or after Novo(2)), it is
                ' opened on code 0 only, which gives an editable target for AddNew. After
                ' Localizar it is already open on the found row, so the update branch writes to
                ' that row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim wSql As String = "SELECT * FROM DBO.TBL_TIPO_EMBALAGEM WHERE (CD_TIPO_EMBALAGEM = 0)"
                    .Open(wSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    wSql = String.Empty
                End If

                ' Only new rows get a creator user; CD_USUARIOAT records the user who made each
                ' save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text

                ' A blank or non-numeric document type is stored as NULL instead of as text.
                If IsNumeric(txt_TipoDoc.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO").Value = txt_TipoDoc.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO").Value = DBNull.Value
                End If

                ' The update time comes from the database server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' A blank agrochemical packaging code is stored as NULL.
                If Trim(txt_CodEmbAgrotoxico.Text) <> "" Then
                    .Fields("CD_EMBALAGEM_AGROTOXICO").Value = txt_CodEmbAgrotoxico.Text
                Else
                    .Fields("CD_EMBALAGEM_AGROTOXICO").Value = DBNull.Value
                End If

                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_Cod takes the identity generated by the table; once lbl_Cod is
            ' numeric, later saves take the update branch instead of AddNew.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("DBO.TBL_TIPO_EMBALAGEM")
            End If

            ' Reloads the row through the view so that the logins, dates and document description
            ' are refreshed, and the form moves to the view state, which also writes the change
            ' log.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            ' When opened for a lookup from frm_Pedidos_Itens, the saved code is written into that
            ' form's field, the record is reloaded and this form closes. Exit Sub skips the final
            ' status update.
            If Not frm_Detalhamento = "" Then
                Select Case frm_Detalhamento
                    Case "frm_Pedidos_Itens"
                        frm_Pedidos_Itens.txt_Tipo_Embalagem.Text = lbl_Cod.Text
                End Select
                Codigo_Pesquisado = lbl_Cod.Text
                txt_DescCampo = ""
                Call Localizar()
                Me.Close()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. If the save fails while a row is current, the pending field
            ' changes are cancelled so the recordset is not left in the middle of an edit.
            If Tb_Tipo_Embalagem.State = 1 AndAlso Not Tb_Tipo_Embalagem.BOF AndAlso Not Tb_Tipo_Embalagem.EOF Then Tb_Tipo_Embalagem.CancelUpdate()

            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose code is in the global Codigo_Pesquisado into the screen and switches to
    ''' the view state. A value of 0 means there is nothing to load. The recordset is closed and
    ''' reopened each time so that it always points at the requested row.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With Tb_Tipo_Embalagem
                If .State = 1 Then .Close()

                Dim wSql As String = "SELECT * FROM DBO.SEL_TIPO_EMBALAGEM WHERE " &
                                     "(CD_TIPO_EMBALAGEM = " & Codigo_Pesquisado & ")"

                .Open(wSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Resets the global to 0 so that a later call to Localizar does not reload the
                ' same code by accident.
                Codigo_Pesquisado = 0
                wSql = String.Empty

                ' Each field is copied only when the database value is usable. A NULL document
                ' type leaves txt_TipoDoc as Type_Cast left it.
                If IsNumeric(.Fields("CD_TIPO_EMBALAGEM").Value) Then lbl_Cod.Text = .Fields("CD_TIPO_EMBALAGEM").Value
                If IsNumeric(.Fields("CD_TIPO_EMBALAGEM").Value) Then txt_Codigo.Text = .Fields("CD_TIPO_EMBALAGEM").Value
                If IsNumeric(.Fields("CD_TIPO_DOCUMENTO").Value) Then txt_TipoDoc.Text = .Fields("CD_TIPO_DOCUMENTO").Value
                If Not IsDBNull(.Fields("DS_TIPO_EMBALAGEM").Value) Then txt_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' The agrochemical code is cleared explicitly when NULL, so a value from the
                ' previous record cannot remain on screen.
                If Not IsDBNull(.Fields("CD_EMBALAGEM_AGROTOXICO").Value) Then
                    txt_CodEmbAgrotoxico.Text = .Fields("CD_EMBALAGEM_AGROTOXICO").Value
                Else
                    txt_CodEmbAgrotoxico.Text = ""
                End If

                'Atualiza os Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                ' These columns come from the view's joins, which is why Localizar reads from
                ' SEL_TIPO_EMBALAGEM instead of the base table.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO").Value) Then lbl_TipoDoc.Text = .Fields("DS_TIPO_DOCUMENTO").Value
            End With

            ' Stores the focused control's text in txt_DescCampo. The Validating handlers exit
            ' when the text still equals this value, so leaving an unchanged field does not run
            ' its lookup again.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a blank record. Mode 0 (from the user or from Load) does nothing when btn_Novo is
    ''' disabled, and asks to save when edits are pending. Mode 2 (from Excluir) skips both checks
    ''' and closes the recordset. Every mode then clears the screen and applies Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            ' Only mode 0 runs the guard and the save prompt; mode 2 already had its confirmation
            ' in Excluir.
            If Comando = 0 Then
                'Se o botão novo estiver habilitado então segue em frente para adicionar um novo registro
                If btn_Novo.Enabled = False Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                'Checa se o registro foi salvo
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then '---| Se foi acionado na exclusão, fecha o recorset para funcionar o Idenity.
                If Tb_Tipo_Embalagem.State = 1 Then Tb_Tipo_Embalagem.Close()
            End If

            ' Clears the screen before Controla_Botoes(1) writes the preview code into txt_Codigo.
            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Closes both form-level recordsets when they are open, then releases the form through
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            If Tb_Tipo_Embalagem.State = 1 Then Tb_Tipo_Embalagem.Close()
            Tb_Tipo_Embalagem = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Protects unsaved edits for users with X_Alterar. Cancel keeps the form open, Yes saves, and
    ''' No drops the edits. Afterwards the close is cancelled whenever an ErrorProvider error
    ''' remains; for example, answering Yes with an empty name makes Gravar set the error and
    ''' return, so the form stays open.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            'Verifica se o botão incluir está habilitado para registrar o form como ativo, pois o formulário para ser
            'validado deve ter permissão de escrita
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Checa se o registro foi salvo
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        ' When the form is closing because its MDI parent is closing, it is
                        ' disposed directly after the edits are discarded.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Central dispatcher. The toolbar buttons send these same keys, so keyboard and mouse take one
    ''' path. A key is acted on only when Shift is not pressed.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Tipo_Embalagem.Enabled = True Then
                    txt_Tipo_Embalagem.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a search, pending edits on a row that Verifica_Localizar accepts may be
                ' saved. If the user declines, the errors are cleared so that they do not block
                ' the search below.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_EMBALAGEM", "CD_TIPO_EMBALAGEM", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' The search runs only when no validation error remains. Afterwards, Localizar
                ' loads whatever Codigo_Pesquisado holds and does nothing if it is 0.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = False Then
                    frm_Nome = Me.Name & "_Tipo_Embalagem"
                    Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)
                    Call Localizar()
                End If
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved before Cancelar, so that leaving the current field runs its
                ' Validating before the screen is reloaded or cleared.
                If txt_Tipo_Embalagem.Enabled = True Then
                    txt_Tipo_Embalagem.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TIPO_EMBALAGEM", "SEL_TIPO_EMBALAGEM")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters. Permissions load first because Novo(0) calls Controla_Botoes, which reads
    ''' TbPermissoes. The connection is set on Tb_Tipo_Embalagem before any Open, because Gravar and
    ''' Localizar open it without passing a connection.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With Tb_Tipo_Embalagem
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the hint for the name field; the matching LostFocus handler calls SemFocus.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus
        Call ComFocus(Me, txt_Tipo_Embalagem, "Nome do Tipo de Embalagem.", 0)
    End Sub
    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        Call SemFocus(Me, txt_Tipo_Embalagem, 1)
    End Sub
    ''' <summary>
    ''' Each typed character passes through Letras before it reaches the name field.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Sets or clears the required-name error only when the text differs from what Localizar left
    ''' in txt_DescCampo.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating
        Try
            If txt_Tipo_Embalagem.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Tipo_Embalagem.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "O Nome do Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Simulates the Novo shortcut key so that the action runs in KeyDown. Busca_Descricao_Tecla
    ''' supplies the key's name, which is wrapped in braces for SendKeys. The other toolbar handlers
    ''' below follow the same pattern.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search shortcut is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Embalagem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.TextChanged

    End Sub
    ''' <summary>
    ''' When opened with frm_Nome "CHAMOU_CADASTRO", it remembers the calling form so that Gravar
    ''' can return the saved code, and it loads the preselected code when one is greater than 0.
    ''' </summary>
    Private Sub frm_Tipo_Embalagem_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        Call ComFocus(Me, txt_TipoDoc, "Código do Tipo de Documento.", 1)
    End Sub
    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        Call SemFocus(Me, txt_TipoDoc, 1)
    End Sub
    ''' <summary>
    ''' The field-search key opens the document type search, the same as clicking its button.
    ''' </summary>
    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TipoDoc_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        ' Each typed character passes through Numeros as a character code before it reaches the
        ' field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks a typed document type code against SEL_TIPO_EMBALAGEM's related lookup. An unknown
    ''' code sets an error and cancels validation, so focus stays in the field. A found code shows
    ''' its description. A non-numeric or empty entry clears both the description and the error, and
    ''' Gravar then stores NULL.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            If txt_TipoDoc.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Pesquisa As New ADODB.Recordset
                Dim wSql As String
                With Tb_Pesquisa

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Tb_Pesquisa, wSql)

                    wSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value()
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tb_Pesquisa = Nothing
            Else
                lbl_TipoDoc.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to this form's name before opening the document type search.
    ''' </summary>
    Private Sub btn_TipoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TipoDoc.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The change history is available only for a record that has been stored.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' The code box is used only for lookup. When the typed code exists, that row is loaded; when
    ''' it does not, the user is told, the box is cleared and a new record is started. For example,
    ''' typing 7 with no row 7 shows the message and then calls Novo(0), which can ask to save
    ''' pending edits. Nothing runs when the text is unchanged since the last locate or when
    ''' Verifica_Formulario_Ativo returns False.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not Verifica_Formulario_Ativo(Me) = True Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim Tb_Pesquisa As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim wSql As String
                With Tb_Pesquisa

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT CD_TIPO_EMBALAGEM FROM DBO.TBL_TIPO_EMBALAGEM WHERE " &
                           "(CD_TIPO_EMBALAGEM = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Tb_Pesquisa, wSql)

                    wSql = String.Empty

                    ' The lookup asks only whether the code exists; the full row is then loaded by
                    ' Localizar from the view.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_TIPO_EMBALAGEM").Value()
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Tipo_Embalagem.Enabled = True Then
                            txt_Tipo_Embalagem.Focus()
                        End If
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                Tb_Pesquisa = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message &
                             vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
