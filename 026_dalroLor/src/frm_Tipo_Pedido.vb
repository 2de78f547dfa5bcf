' Maintains order-type records in TBL_TIPO_PEDIDO through ADO recordsets on the shared connection
' ConexaoBd.CnBanco. Toolbar clicks resend their configured shortcut key with SendKeys, so every
' action passes through frm_Tipo_Pedido_KeyDown, which dispatches to Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar or Relatorio. Several pieces of state are shared: lbl_Cod holds the
' key of the loaded record and is non-numeric for a new one, and the global Codigo_Pesquisado
' carries a key into Localizar, which resets it to 0. TbTipo_Pedido stays open between Localizar
' and Gravar so a save updates the loaded row. Controla_Botoes applies the permission row loaded
' at startup to the buttons, and after each load it compares screen snapshots to record changes.
' The Load handler must run first because it fills the permissions, binds the recordset's
' connection and resolves the repository before Novo(0) sets up the blank screen.
Imports Mivorio.Empresarial.Repositorio.Interfaces
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Public Class frm_Tipo_Pedido
    ''' <summary>
    ''' TbTipo_Pedido holds the record on screen and stays open from Localizar to Gravar so edits
    ''' are written back into that row. TbPermissoes holds this user's permission row for the form,
    ''' and its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags gate the buttons in Controla_Botoes, the
    ''' save prompts in Relatorio, Novo, FormClosing and the search key.
    ''' </summary>
    Dim TbTipo_Pedido, TbPermissoes As New ADODB.Recordset

    'Vetor_Dados_Atual : Vetor que Receberá da Funçao Carrega_Vetor_Dados_Tela(Me)
    'Vetor_Dados_Anterior : Vetor que Receberá uma Copia do Vetor_Dados_Atual
    'Prerrogativa: Comparar a cada SaveFile (F2) os Dados Alterados.
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Resolved from the IoC kernel in the Load handler; Excluir is the only caller, using it to
    ''' refuse deleting a type that an order already references.
    ''' </summary>
    Private _pedidoRepositorio As INovoPedidoRepositorio

    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the current user code, and
    ''' appends " - SOMENTE LEITURA" to the title when the include, delete and alter flags are all
    ''' False. The Load handler fills TbPermissoes through Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread; the same
            ' pairing of status text and DoEvents recurs throughout the form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Ds_Comando_SQL As String
                Ds_Comando_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Comando_SQL)
                Ds_Comando_SQL = String.Empty

                ' A user with none of the three rights sees the title marked read-only; a single
                ' True flag is enough to leave it unchanged.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Toolbar icons come by fixed position from the main form's shared image list, so these
    ''' indexes (0 to 9, plus 96 for the change history) must keep matching that list's order.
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
            'HISTORICO DE ALTERACOES
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Central state switch for the toolbar and fields. Comando 1 is a blank new record, 3 is
    ''' editing a loaded record, and 4 is a record just loaded. Any other value changes nothing
    ''' beyond the status text. Habilita_Campo is called with 1 where editing is allowed and with 2
    ''' where it is not. Across the form, btn_Editar being disabled is read as "edits in progress",
    ''' so Novo, Relatorio, FormClosing and the search key rely on this method keeping it in step.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without include, delete or alter rights, every editing button is turned off whatever
            ' Comando asks. For example, flags False/False/False lock the fields even when Case 1
            ' would have opened them.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1      'CARDASTRO VAZIO

                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete is offered on a blank record because Excluir, finding lbl_Cod
                            ' non-numeric, only asks "Cancelar Cadastro?" and resets the screen.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        'VETOR_DADOS_ATUAL(0) E VETOR_DADOS_ANTERIOR(0)
                        'SERVIRAO PARA SALVAR OS DADOS ALTERADOS EM FORMATO DE STRING NO BD PARA FUTURA ANALISE
                        Vetor_Dados_Atual = New String(0) {}
                        ' Both snapshots shrink to one element. Case 4 logs only when the previous
                        ' snapshot has more than one element, so the first load after a blank
                        ' screen just takes a baseline and records nothing.
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' txt_Codigo is only filled from Busca_MaxItem over CD_TIPO_PEDIDO for
                        ' display; Gravar decides between insert and update from lbl_Cod, never
                        ' from this box.
                        txt_Codigo.Text = Busca_MaxItem("CD_TIPO_PEDIDO", "TBL_TIPO_PEDIDO", "")

                        frm_Principal.ErrorProvider.Clear()
                    ' When X_ALTERAR is False this case does nothing, so the buttons keep the
                    ' read-only layout set by Case 4 and Alterar has no visible effect.
                    Case 3      'Depois de Editar

                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Loaded record: the fields are locked and Salvar, Excluir and Cancelar are
                    ' off. Editar follows X_ALTERAR, and its enabled state is what later marks the
                    ' screen as "not being edited".
                    Case 4      'CARDASTRO Carrega

                        Habilita_Campo(2, Me)
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        'Carrega o Vetor_Dados_Atual(1)
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        'Compara os Dados da Tela Vetor_Dados_Anterior(0) com os de Vetor_Dados_Atual(1)
                        If (Vetor_Dados_Anterior.Length > 1) Then
                            ' Vetor_Dados_Anterior is the screen as it looked at the previous load
                            ' of this record. After Gravar saves and Localizar reloads, landing
                            ' here, the two snapshots are compared and written against lbl_Cod.
                            ' For example: load code 5 (baseline taken), change the name, save,
                            ' reload, and the difference is logged for 5.
                            Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_PEDIDO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        'SE OS DADOS SOFRERAM ALTERACOES ELES SAO GRAVADOS NO BD
                        'A COMPARACAO FOI VETOR POR VETOR DA TELA POR SER MAIS RAPIDO QUE BANCADA (BANCADA DEMORA)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select
            End If

            ' The status only returns to "Pronto." on the success path; an exception leaves the
            ' last "Aguarde..." message for Trata_Erros to follow.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Makes sure the printed record exists in the database. With no code yet, it tries Gravar(0)
    ''' and stops if lbl_Cod is still non-numeric, meaning the save was blocked or failed. For an
    ''' existing record being edited by a user with alter rights, it asks whether to save first.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If (IsNumeric(lbl_Cod.Text) = False) Then
                Gravar(0)
                If (IsNumeric(lbl_Cod.Text) = False) Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If (btn_Editar.Enabled = False) Then
                        If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print configuration form is shown before the report filter is built.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Sets the shared report filter to the current key before Centra_Relatorio is called;
            ' lbl_Cod "7" gives {SEL_TIPO_PEDIDO.CD_TIPO_PEDIDO} = 7.
            Ds_Formula_Relatorio = ("{SEL_TIPO_PEDIDO.CD_TIPO_PEDIDO} = " & lbl_Cod.Text & "")

            Centra_Relatorio("rel_Tipo_Pedido.lay", "RELAÇÃO DE TIPO DE PEDIDO.", "Relatório de Tipo de Pedido", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The enabled state of btn_Editar is checked so the shortcut key cannot switch to editing when
    ''' the button is disabled by permissions or state.
    ''' </summary>
    Private Sub Alterar()

        Try
            If (btn_Editar.Enabled = False) Then Exit Sub
            Controla_Botoes(3)
            If (txt_Tipo_Pedido.Enabled = True) Then txt_Tipo_Pedido.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' For a saved record, discards screen edits by reloading it from the database through
    ''' Localizar. For an unsaved one, the form is passed to Type_Cast and returned to the blank
    ''' state.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If (IsNumeric(lbl_Cod.Text) = True) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Removes the loaded record, or abandons an unsaved one. Confirmation defaults to No through
    ''' DefaultButton2.
    ''' </summary>
    Private Sub Excluir()

        Try
            If (btn_Excluir.Enabled = False) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If (IsNumeric(lbl_Cod.Text) = True) Then
                If (MsgBox("Confirma Exclusão do Tipo de Pedido : " & txt_Tipo_Pedido.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then Exit Sub

                ' A non-Nothing result from the repository means at least one order uses this
                ' type, and deletion is refused. A code outside the Int16 range makes
                ' Convert.ToInt16 throw, so control goes to the Catch and nothing is deleted.
                Dim isVinculado As Boolean = Not _pedidoRepositorio.ObterPedidoPorTipoPedido(Convert.ToInt16(lbl_Cod.Text)) Is Nothing

                If (isVinculado) Then
                    MsgBox("Não é possível excluir este Tipo de Pedido, pois ele já está vinculado a um pedido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                'DESATIVA OS BOTOES PARA O PROCESSO DE EXCLUSAO
                Loading_Inicia(False)
                ' Rows for this code in TBL_TIPO_PEDIDO_API are removed first, so none remain once
                ' the main TBL_TIPO_PEDIDO row is gone.
                Deleta_Dados("TBL_TIPO_PEDIDO_API", "(CD_TIPO_PEDIDO = " & lbl_Cod.Text & ")")
                Deleta_Dados("TBL_TIPO_PEDIDO", "(CD_TIPO_PEDIDO = " & lbl_Cod.Text & ")")
            Else

                ' With no saved code there is nothing in the database; confirming only clears the
                ' screen.
                If (MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then Exit Sub
            End If
            ' Mode 2 closes TbTipo_Pedido so the next Gravar opens a fresh empty template instead
            ' of reusing the deleted row.
            Novo(2)
            If (txt_Tipo_Pedido.Enabled = True) Then txt_Tipo_Pedido.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates the form, writes the screen into TbTipo_Pedido as an insert when lbl_Cod is
    ''' non-numeric or an update of the loaded row otherwise, then reloads through Localizar so the
    ''' display, buttons and change log are refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If (btn_Salvar.Enabled = False) Then Exit Sub
            ' The queued TAB moves focus off the current control so its Validating handler runs;
            ' the DoEvents below processes it before the required-field checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            'CAMPOS OBRIGATORIOS
            If Trim(txt_Tipo_Pedido.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Nome do Tipo de Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Errors left by any Validating handler (type of document, NF series, name) also block
            ' the save, not only the required name.
            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'DESATIVA OS BOTOES PARA O PROCESSO DE INCLUSAO
            Loading_Inicia(False)

            Dim Ds_Comando_SQL As String = ""
            With TbTipo_Pedido
                ' State 0 is closed, so an empty template query (CD_TIPO_PEDIDO = 0) is opened for
                ' AddNew. If the recordset is open but the record is new, it is reopened the same
                ' way so AddNew does not land in a previously loaded row's recordset. An open
                ' recordset with a numeric lbl_Cod is the row Localizar loaded, and it is updated
                ' in place.
                If (.State = 0) Then
                    Ds_Comando_SQL = "SELECT * FROM DBO.TBL_TIPO_PEDIDO WHERE (CD_TIPO_PEDIDO = 0)"
                    .Open(Ds_Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Comando_SQL = String.Empty
                ElseIf (IsNumeric(lbl_Cod.Text) = False) Then
                    .Close()
                    Ds_Comando_SQL = "SELECT * FROM DBO.TBL_TIPO_PEDIDO WHERE (CD_TIPO_PEDIDO = 0)"
                    .Open(Ds_Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Comando_SQL = String.Empty
                End If
                If (IsNumeric(lbl_Cod.Text) = False) Then
                    .AddNew()
                    ' CD_USUARIO is set only on insert, keeping the creator, while CD_USUARIOAT
                    ' below is overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPO_PEDIDO").Value = txt_Tipo_Pedido.Text
                ' The combo positions themselves are stored, so item order in each combo defines
                ' the saved values; the third item stores 2. Localizar maps them back by index the
                ' same way.
                .Fields("NR_DESTINO_GERAR_NF").Value = cmb_Destino_Pedido.SelectedIndex
                .Fields("X_PERMITE_TROCA").Value = cmb_PermiteTroca.SelectedIndex
                .Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value = cmb_Validar_Grade_Tributaria_Tipo_Documento.SelectedIndex

                ' A blank or non-numeric document type is saved as NULL instead of text; the same
                ' rule applies to the NF series below.
                If (IsNumeric(txt_TipoDoc.Text) = True) Then
                    .Fields("CD_TIPO_DOCUMENTO").Value = txt_TipoDoc.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If (IsNumeric(txt_Serie_Padrao_NF.Text) = True) Then
                    .Fields("CD_SERIE_PADRAO_NF").Value = txt_Serie_Padrao_NF.Text
                Else
                    .Fields("CD_SERIE_PADRAO_NF").Value = DBNull.Value
                End If

                .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = cmb_Integracao_web.SelectedIndex

                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For an insert the new key is read back from the recordset after Update and becomes
            ' lbl_Cod, turning the screen into an existing record.
            If (IsNumeric(lbl_Cod.Text) = False) Then
                lbl_Cod.Text = TbTipo_Pedido.Fields("CD_TIPO_PEDIDO").Value
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading through Localizar ends in Controla_Botoes(4), which relocks the fields and
            ' logs what changed.
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open and positioned on a row,
            ' so a failed Update does not leave it mid-edit for the next save.
            If TbTipo_Pedido.State = 1 AndAlso Not TbTipo_Pedido.BOF AndAlso Not TbTipo_Pedido.EOF Then TbTipo_Pedido.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado; 0 means nothing to load and the screen
    ''' is left as it is.
    ''' </summary>
    Private Sub Localizar()

        Try
            If (Codigo_Pesquisado = 0) Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            'DESATIVA OS BOTOES PARA O PROCESSO DE INCLUSAO
            Loading_Inicia(False)
            Dim Ds_Comando_SQL As String

            With TbTipo_Pedido
                ' The recordset is closed and reopened on SEL_TIPO_PEDIDO with a pessimistic lock,
                ' and this open row is what Gravar later updates.
                If (.State = 1) Then .Close()
                Ds_Comando_SQL = "SELECT * FROM DBO.SEL_TIPO_PEDIDO WHERE (CD_TIPO_PEDIDO = " & Codigo_Pesquisado & ")"
                .Open(Ds_Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared right after the query so a later Shown event or search call does not
                ' reload the same record by accident.
                Codigo_Pesquisado = 0
                Ds_Comando_SQL = String.Empty

                If (IsNumeric(.Fields("CD_TIPO_PEDIDO").Value) = True) Then lbl_Cod.Text = .Fields("CD_TIPO_PEDIDO").Value
                If (IsNumeric(.Fields("CD_TIPO_PEDIDO").Value) = True) Then txt_Codigo.Text = .Fields("CD_TIPO_PEDIDO").Value
                If (IsNumeric(.Fields("CD_TIPO_DOCUMENTO").Value) = True) Then txt_TipoDoc.Text = .Fields("CD_TIPO_DOCUMENTO").Value

                If (IsDBNull(.Fields("DS_TIPO_PEDIDO").Value) = False) Then txt_Tipo_Pedido.Text = .Fields("DS_TIPO_PEDIDO").Value
                ' Combo positions are restored straight from the stored numbers, mirroring how
                ' Gravar saved SelectedIndex; a stored 2 selects the third item.
                cmb_Destino_Pedido.SelectedIndex = .Fields("NR_DESTINO_GERAR_NF").Value
                cmb_PermiteTroca.SelectedIndex = Convert.ToInt16(.Fields("X_PERMITE_TROCA").Value)
                cmb_Validar_Grade_Tributaria_Tipo_Documento.SelectedIndex = Convert.ToInt16(.Fields("X_VALIDAR_GRADE_TRIBUTARIA").Value)


                If (IsDate(.Fields("DT_CADASTRO").Value) = True) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If (IsDate(.Fields("DT_ATUALIZACAO").Value) = True) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If (IsDBNull(.Fields("CD_SERIE_PADRAO_NF").Value) = False) Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_PADRAO_NF").Value
                ' The series description is shown only when a series code is stored; otherwise
                ' both series controls keep what Type_Cast left.
                If (IsDBNull(.Fields("CD_SERIE_PADRAO_NF").Value) = False) Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                cmb_Integracao_web.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'ATUALIZA O ROLDON DE USUARIOS
                If (IsDBNull(.Fields("DS_LOGIN").Value) = False) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If (IsDBNull(.Fields("DS_LOGINAT").Value) = False) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If (IsDBNull(.Fields("DS_TIPO_DOCUMENTO").Value) = False) Then lbl_TipoDoc.Text = .Fields("DS_TIPO_DOCUMENTO").Value
            End With

            ' Validating handlers skip work when a field's text equals txt_DescCampo. Copying the
            ' focused control's freshly loaded text here stops that control from re-querying a
            ' value the user has not changed.
            If Not (IsNothing(Me.ActiveControl)) Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Switches to the loaded-record layout and takes the snapshot used for change logging.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Resets the screen to a blank new record. Comando 0 is the user's request: it respects
    ''' btn_Novo and offers to save when edits are in progress. Comando 2 comes from Excluir and
    ''' closes the recordset. Every mode ends with Type_Cast and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            'Segue os Mesmos Passos da Cancelar
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If (Comando = 0) Then
                ' The colon joins two statements, so the status is reset and the method exits
                ' whenever btn_Novo is disabled.
                If (btn_Novo.Enabled = False) Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                'Verifica Se Algum Botao Foi Clicado (Diferente de Localizado)
                If (btn_Editar.Enabled = False) Then
                    If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then Gravar(0)
                End If
            End If


            If (Comando = 2) Then
                ' Closing here makes Gravar take its State 0 branch and open an empty template for
                ' the next insert.
                If (TbTipo_Pedido.State = 1) Then TbTipo_Pedido.Close()
            End If
            'VERIFICA AS PERMISSOES DE USUARIO PARA O MENU ONDE SERAO CONTROLADOS OS BOTOES
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form runs for this form.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbTipo_Pedido.State = 1 Then TbTipo_Pedido.Close()
            TbTipo_Pedido = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Only users with alter rights are asked anything. While editing (Editar disabled), Yes saves,
    ''' No discards, and Cancel keeps the form open; Cancel is the default button. The ErrorProvider
    ''' check afterwards also keeps the form open when a save attempt left validation errors.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If (e.CloseReason) = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed directly
                                ' after the user declines to save.
                                MyBase.Dispose()
                            End If
                    End Select

                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Single dispatcher for all actions, whether typed as shortcut keys (the configurable Cd_*
    ''' codes) or sent by toolbar buttons. Each action fires only when Shift is not held, and each
    ''' branch exits after handling its key.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If (e.KeyCode = Cd_Novo) And (e.Shift = 0) Then
                'NOVO
                e.Handled = False
                Novo(0)
                If (txt_Tipo_Pedido.Enabled = True) Then txt_Tipo_Pedido.Focus()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Salvar) And (e.Shift = 0) Then
                'SALVAR
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If (e.KeyCode = Cd_Pesquisar) And (e.Shift = 0) Then
                'PESQUISAR
                e.Handled = False
                ' Before searching, a user with alter rights who is editing a record that
                ' Verifica_Localizar confirms is asked to save; the default is No, which clears
                ' the pending errors instead.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If (btn_Editar.Enabled = False) Then
                        If (Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO", 0) = True) Then
                            If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Outstanding validation errors stop the search so the unsaved screen is not
                ' replaced.
                If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True) Then Exit Sub
                frm_Nome = Me.Name & "_Tipo_Pedido"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)
                ' Loads whatever Codigo_Pesquisado holds after the search form closes; when it is
                ' still 0, Localizar leaves the screen untouched.
                Localizar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Imprimir) And (e.Shift = 0) Then
                'IMPRIMIR
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Editar) And (e.Shift = 0) Then
                'EDITAR
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Excluir) And (e.Shift = 0) Then
                'EXCLUIR
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Cancelar) And (e.Shift = 0) Then
                'CANCELAR
                e.Handled = False
                ' Focus moves to the name field before Cancelar reloads or clears the screen.
                If (txt_Tipo_Pedido.Enabled = True) Then txt_Tipo_Pedido.Focus()
                Cancelar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
                'INFO TABELAS
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_TIPO_PEDIDO", "SEL_TIPO_PEDIDO")
                Exit Sub
            End If
            If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
                'SAIR
                e.Handled = False
                ' Closing runs frm_Tipo_Pedido_FormClosing, so the unsaved-changes prompt still
                ' applies to this key.
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Every key press on the form goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The order matters: permissions first, because Controla_Botoes reads TbPermissoes. The
    ''' connection and client cursor are then set on TbTipo_Pedido, because Gravar and Localizar
    ''' call Open without a connection argument. The repository is resolved before any delete can
    ''' happen, and Novo(0) runs last to lay out the blank screen.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try
            'Onde o Formulário Será Usado
            'PONTO DE VENDA     (DIFERE DE CLIENTE)
            'NOTA DE FATURAMENTO

            'VERIFICA AS PERMISSOES DE USUARIO PARA O MENU ONDE SERAO CONTROLADOS OS BOTOES
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbTipo_Pedido
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Resolved once per form instance from the shared Ninject kernel.
            _pedidoRepositorio = IoC.Kernel.Get(Of INovoPedidoRepositorio)()

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Despite its name, this handler and the next four are bound to txt_Tipo_Pedido through their
    ''' Handles clauses.
    ''' </summary>
    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Pedido.GotFocus

        ComFocus(Me, txt_Tipo_Pedido, "Nome do Tipo de Pedido.", 0)

    End Sub
    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress

        ' Every typed character passes through Letras before reaching the box.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Pedido.LostFocus

        SemFocus(Me, txt_Tipo_Pedido, 1)

    End Sub
    Private Sub txt_Departamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
    End Sub
    ''' <summary>
    ''' Skips checking when the text is unchanged since focus arrived (txt_DescCampo). Otherwise it
    ''' sets or clears the required-name error that Gravar later checks through the ErrorProvider.
    ''' </summary>
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating
        Try
            If (txt_Tipo_Pedido.Text = txt_DescCampo) Then Exit Sub
            If Trim(txt_Tipo_Pedido.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "O Nome do Tipo de Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button resends its action's key instead of calling the routine, so a click and
    ''' the shortcut take the same path through frm_Tipo_Pedido_KeyDown, with the same permission
    ''' and save checks.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only for the search button, before the key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after Load's Novo(0). When the form was opened from another screen with frm_Nome
    ''' "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, that record replaces the blank screen.
    ''' </summary>
    Private Sub frm_Tipo_Pedido_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' The change history is available only for saved records; frm_Nome is set to this form's name
    ''' before the log search form opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
    Private Sub txt_Codigo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.GotFocus

        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub
    Private Sub txt_Codigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' Each key press's character code goes through Numeros, and the returned code becomes the
        ' character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Codigo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.LostFocus

        SemFocus(Me, txt_Codigo, 1)

    End Sub
    ''' <summary>
    ''' Typing a code jumps to that record. If it exists, Localizar loads it. If not, the user is
    ''' told the code is only for searching, the box is cleared and the screen resets through
    ''' Novo(0). For example, entering 12 with no row 12 returns a blank form.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            If (txt_Codigo.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim TbLocaliza As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Ds_Comando_SQL As String
                With TbLocaliza
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Ds_Comando_SQL = "SELECT CD_TIPO_PEDIDO FROM DBO.TBL_TIPO_PEDIDO " & _
                                     "WHERE (CD_TIPO_PEDIDO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocaliza, Ds_Comando_SQL)
                    Ds_Comando_SQL = String.Empty

                    ' RecordCount is usable here because the recordset uses a client-side cursor.
                    If (.RecordCount > 0) Then
                        Codigo_Pesquisado = .Fields("CD_TIPO_PEDIDO").Value
                        Call Localizar()
                    Else
                        'NAO LOCALIZOU NENHUM CADASTRO COM ESTE CODIGO
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If (txt_Tipo_Pedido.Enabled = True) Then txt_Tipo_Pedido.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()

                    TbLocaliza = Nothing
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_TipoDoc_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TipoDoc.GotFocus

        ComFocus(Me, txt_TipoDoc, "Código do Tipo de Documento.", 1)

    End Sub
    Private Sub txt_TipoDoc_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TipoDoc.LostFocus

        SemFocus(Me, txt_TipoDoc, 1)

    End Sub
    Private Sub txt_TipoDoc_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown

        Try
            ' The search key opens the document-type lookup just as the button beside the field
            ' does.
            If (e.KeyCode = Cd_Campo_Pesq) Then btn_TipoDoc_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_TipoDoc_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' A numeric code must match an active document type of the current company with CD_OPERACAO =
    ''' 2. A miss flags the field and sets e.Cancel, keeping focus there. An empty or non-numeric
    ''' entry clears the label and error, and Gravar then stores NULL.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating

        Try

            If (txt_TipoDoc.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_TipoDoc.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim TbTipoDoc As New ADODB.Recordset
                Dim Ds_Comando_SQL As String = ""

                With TbTipoDoc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Ds_Comando_SQL = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO " & _
                                     "FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & _
                                     " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1 AND CD_OPERACAO = 2"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTipoDoc, Ds_Comando_SQL)
                    Ds_Comando_SQL = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    TbTipoDoc = Nothing
                End With
            Else
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' frm_Nome receives the bare form name before the document-type search opens.
    ''' </summary>
    Private Sub btn_TipoDoc_Click(sender As System.Object, e As System.EventArgs) Handles btn_TipoDoc.Click

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Serie_Padrao_NF_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Serie_Padrao_NF.GotFocus

        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)

    End Sub
    Private Sub txt_Serie_Padrao_NF_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Serie_Padrao_NF.LostFocus

        SemFocus(Me, txt_Serie_Padrao_NF, 1)

    End Sub
    Private Sub txt_Serie_Padrao_NF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown

        Try
            If (e.KeyCode = Cd_Campo_Pesq) Then btn_Serie_Padrao_NF_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A numeric code must match an active row of TBL_EMPRESAS_FILIAIS_SERIE_NOTAS; unlike the
    ''' document type, no company filter is applied. A miss flags the field and keeps focus, and an
    ''' empty entry clears the label and error.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating

        Try

            If (txt_Serie_Padrao_NF.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Serie_Padrao_NF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim TbSerie_Padrao_NF As New ADODB.Recordset

                Dim Ds_Comando_SQL As String
                With TbSerie_Padrao_NF
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Ds_Comando_SQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                                     "WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSerie_Padrao_NF, Ds_Comando_SQL)
                    Ds_Comando_SQL = String.Empty

                    If (.RecordCount = 0) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    TbSerie_Padrao_NF = Nothing
                End With
            Else
                lbl_Serie_Padrao_NF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the document-type lookup, frm_Nome here carries the "_Serie_Padrao_NF" suffix before
    ''' the series search form opens.
    ''' </summary>
    Private Sub btn_Serie_Padrao_NF_Click(sender As System.Object, e As System.EventArgs) Handles btn_Serie_Padrao_NF.Click

        Try
            frm_Nome = Me.Name & "_Serie_Padrao_NF"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
