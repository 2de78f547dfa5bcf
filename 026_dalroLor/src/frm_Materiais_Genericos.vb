' Edits the links stored in TBL_MATERIAIS_GENERICO between the material open in frm_Materiais and
' other materials, with each link numbered by CD_ITEM under that material. Load reads the user's
' permissions into TbPermissoes and starts a new record, and Shown fills the header and grid from
' frm_Materiais, or calls Localizar straight away when opened from a search with Codigo_Pesquisado
' set. Toolbar buttons only send their configured shortcut key, so every action goes through the
' form's KeyDown handler to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes
' sets fields and buttons for each mode from the permission flags. Gravar and Excluir keep a
' mirrored row, with the two material codes swapped, in step through Verifica_Similares. The
' shared Codigo_Pesquisado is read and then reset to 0 by Localizar, and Linha_Atual carries the
' grid position across reloads.
Imports ADODB

Public Class frm_Materiais_Genericos

    ''' <summary>
    ''' Holds the row being edited. Localizar opens it on the view for one material and item and
    ''' leaves it positioned there, so Gravar updates that row in place. When it is closed, Gravar
    ''' opens it on an empty query so that AddNew has an updatable field set.
    ''' </summary>
    Dim frm_Materiais_Genericos_Itens As New Recordset
    Dim frm_Materiais_Genericos_Total As New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load and read on every mode change. Its X_INCLUIR,
    ''' X_EXCLUIR and X_ALTERAR fields decide what Controla_Botoes, Relatorio and FormClosing allow,
    ''' so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New Recordset

    ''' <summary>
    ''' Grid row index saved on double-click. Carrega_Grid_Itens reselects it after a reload, and
    ''' Excluir lowers it by one, so deleting at index 3 leaves index 2 selected.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. A one-element array is the "no snapshot
    ''' yet" marker that Controla_Botoes tests with Length &lt;= 1.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' The three flags come from the first row the permission query returns. When all
                ' three are False, " - SOMENTE LEITURA" is appended to the form title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken by fixed position from the main form's image list, so reordering
            ' that list changes every button here. Position 3 is not used by this form.
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(2)

            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)

            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)

            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the mode: 1 new, 3 edit, 4 navigate. Other values change only the status text.
    ''' A user with none of the three rights skips the mode switch entirely: the fields get
    ''' Habilita_Campo(2) and the edit buttons are turned off whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1 'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots are cleared so the next navigation does not compare the
                        ' new record against whatever was shown before.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto_Generico.Enabled = True Then
                            txt_Produto_Generico.Focus()
                        End If

                        ' The item number for the new row is whatever Busca_MaxItem returns for
                        ' CD_ITEM among this material's rows, keyed by frm_Materiais.txt_Codigo.
                        ' CLng throws on a non-numeric code, and the handler then reports it after
                        ' the buttons above are already set.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_GENERICO", "CD_MATERIAL = " & CLng(My.Forms.frm_Materiais.txt_Codigo.Text))

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right this case changes nothing, so the buttons stay as
                    ' navigation left them.
                    Case 3 'ALTERAR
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

                    Case 4 'NAVEGAR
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

                        ' Audit step. A previous snapshot with more than one element is passed to
                        ' Grava_Vetor_Dados_Tela together with the new one and the record ID, then
                        ' the current snapshot becomes the previous one. Example: after Novo, open
                        ' item 2 (nothing written, snapshot A kept), edit and save. Localizar
                        ' calls this again with the edited values as current and A as previous.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_GENERICO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A record with no ID yet is saved first. If the save fails validation, lbl_ID is
            ' still not numeric and no report is produced.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' A disabled Editar button marks the record as being edited or new throughout the
                ' form. Only users with the alter right are offered a save here.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' The report filter is built on the header material code, not on the item, and is set
            ' before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " & CLng(ed_Material.Text)

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Checking the button state stops the shortcut key from entering edit mode when the
            ' mode or the permissions do not allow it.
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Produto_Generico.Enabled = True Then
                txt_Produto_Generico.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' An existing record is reloaded from the database by its item number, which discards
            ' unsaved edits. An unsaved record is cleared, and new mode starts again with a
            ' freshly computed item number.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The button state is checked so that the shortcut key respects mode and permissions.
            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' The default button is No, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto_Generico.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' The row is identified by the pair of material and item number.
                Call Deleta_Dados("TBL_MATERIAIS_GENERICO", "(CD_MATERIAL = " & CLng(ed_Material.Text) & ")" &
                                                            " AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                ' The mirrored row is removed while txt_Produto_Generico and ed_Material still
                ' hold this record's codes, because Novo(2) below clears the screen.
                Call Verifica_Similares(True)

                'BUSCAR PROXIMO ITEM
                Linha_Atual -= 1
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Itens()

            ' Novo(2) also closes the edit recordset, so the next Gravar reopens it empty for
            ' AddNew.
            Call Novo(2)

            If txt_Produto_Generico.Enabled = True Then
                txt_Produto_Generico.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns without doing anything when saving is not enabled, which covers read-only
            ' users and navigation mode.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The queued Tab is processed by the DoEvents below. It moves focus off the current
            ' field so that field's Validating handler runs before the error check.
            SendKeys.Send("{TAB}")

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Produto_Generico.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider covers errors set on any control of the form, not only the
            ' product code checked above.
            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With frm_Materiais_Genericos_Itens
                ' State 0 means closed. The WHERE on CD_MATERIAL = 0 is there only to open the
                ' table's columns for AddNew.
                If .State = 0 Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_GENERICO WHERE (CD_MATERIAL = 0)"

                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' Only new rows get a creator (CD_USUARIO). CD_USUARIOAT and DT_ATUALIZACAO are
                ' rewritten on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL_GENERICO").Value = txt_Produto_Generico.Text

                ' Blank or whitespace-only observations are stored as NULL.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the saved row by item number, so the screen shows what the
            ' database holds and Controla_Botoes(4) records the audit snapshot. A new row first
            ' gets its ID through Busca_Identity.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = CStr(Busca_Identity("TBL_MATERIAIS_GENERICO"))

                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            End If

            ' Runs after the save, so a failure before this point does not create the mirrored
            ' row.
            Call Verifica_Similares(False)

            ' When X_Novo_Registro_Item is set, the New key is sent again so another item starts
            ' right after a save.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards a pending AddNew or pending field changes so the next save does not carry
            ' them over.
            If frm_Materiais_Genericos_Itens.State = 1 Then frm_Materiais_Genericos_Itens.CancelUpdate()

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Localizar()
        Try
            ' A value of 0 means nothing was requested. Because it is reset to 0 after the query,
            ' a second call without a new value does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With frm_Materiais_Genericos_Itens
                Dim SQL As String

                ' The recordset is reopened on every lookup so that it always points at the row
                ' Gravar will update.
                If .State = 1 Then .Close()

                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_GENERICO WHERE (CD_MATERIAL = " & CLng(My.Forms.frm_Materiais.txt_Codigo.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0

                SQL = String.Empty

                ' When no row is found, the form switches to navigation with the controls as
                ' Type_Cast left them.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it passes its type or null check, so a NULL
                ' column leaves its control as Type_Cast set it.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If

                If IsNumeric(.Fields("CD_MATERIAL_GENERICO").Value) Then
                    txt_Produto_Generico.Text = CStr(.Fields("CD_MATERIAL_GENERICO").Value)
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = CStr(.Fields("DS_OBS").Value)
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                End If

                If Not IsDBNull(.Fields("DS_MATERIAL_GENERICO").Value) Then
                    lbl_Produto_Generico.Text = CStr(.Fields("DS_MATERIAL_GENERICO").Value)
                End If

            End With

            ' The header and grid are refreshed before Controla_Botoes(4), so its snapshot
            ' captures a fully filled screen.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 comes from the user or Load. It is blocked when New is disabled, and it
            ' offers to save when a record is being edited. Comando 2 comes from Excluir. Any
            ' other value skips both checks.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If frm_Materiais_Genericos_Itens.State = 1 Then frm_Materiais_Genericos_Itens.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' The header is copied from the open frm_Materiais, so this form depends on that
            ' form's current values rather than its own query.
            ed_Material.Text = My.Forms.frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = My.Forms.frm_Materiais.txt_Material.Text

            If IsDate(My.Forms.frm_Materiais.lbl_DtCadastro.Text) Then
                ' The registration date is shown as dd/MM/yyyy. When frm_Materiais has no valid
                ' date, the server date from Busca_DataHora_Servidor(1) is used.
                ed_DtEmissao.Text = Format(CDate(My.Forms.frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = My.Forms.frm_Materiais.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Carrega_Grid_Itens()
        Try
            Dim Dados_Auxiliar As New DataSet
            Dim GR_Dados As New BindingSource
            Dim SQL As String

            ' Loads every link of the header material, in item order, into a new DataSet on each
            ' call. The grid's previous binding is replaced.
            SQL = "SELECT * FROM DBO.SEL_MATERIAIS_GENERICO" &
                  " WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ")" &
                  " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQL, Dados_Auxiliar, "SEL_MATERIAIS_GENERICO", 0)
            GR_Dados.DataSource = Dados_Auxiliar

            GR_Dados.DataMember = Dados_Auxiliar.Tables("SEL_MATERIAIS_GENERICO").TableName

            'GRID
            dgv_Detalhamento.DataSource = GR_Dados

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected first so that only the remembered row shows as selected. A
                ' Linha_Atual of 0 or less leaves the default selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            SQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this material's items as 1, 2, 3 in CD_ITEM order, issuing one UPDATE per row
    ''' keyed by its old number. With distinct numbers in ascending order, each new number is lower
    ''' than or equal to the old one and below every old number still to come. For example, 1,3,4
    ''' become 1,2,3 without any UPDATE matching a row that was already renumbered.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TR_Dados As Recordset = New Recordset
            Dim SQL As String

            With TR_Dados
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_GENERICO WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TR_Dados, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim Item_Auxiliar As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_GENERICO SET CD_ITEM = " & Item_Auxiliar & " WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Item_Auxiliar += 1

                        .MoveNext()
                    Loop
                End If

                .Close()
                TR_Dados = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Shown runs this before the first grid load, so these named columns must already
            ' exist in the grid's design. Turning off auto-generation keeps the view's other
            ' columns from being added on binding.
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL_GENERICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL_GENERICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maintains the reverse link. If material 10 lists generic 25, the row with CD_MATERIAL 25 and
    ''' CD_MATERIAL_GENERICO 10 is inserted when missing (X_Excluir False) or deleted (X_Excluir
    ''' True). An existing row is left alone when not deleting. Nothing happens unless both codes
    ''' are numeric.
    ''' </summary>
    Private Sub Verifica_Similares(ByVal X_Excluir As Boolean)
        Try
            If Not IsNumeric(ed_Material.Text) Then Exit Sub
            If Not IsNumeric(txt_Produto_Generico.Text) Then Exit Sub

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Similar."
            Application.DoEvents()

            Dim SQL As String
            Dim TR_Itens As Recordset = New Recordset

            With TR_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_GENERICO WHERE (CD_MATERIAL = " & CLng(txt_Produto_Generico.Text) & ") AND (CD_MATERIAL_GENERICO = " & CLng(ed_Material.Text) & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                SQL = String.Empty

                If .RecordCount <= 0 AndAlso Not X_Excluir Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Vinculando Similar."
                    Application.DoEvents()

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    .Fields("CD_MATERIAL").Value = txt_Produto_Generico.Text
                    ' The mirrored row reuses this side's item number instead of computing one
                    ' under the other material.
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    .Fields("CD_MATERIAL_GENERICO").Value = ed_Material.Text
                    .Fields("DS_OBS").Value = DBNull.Value

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    .Update()
                Else
                    If X_Excluir = True Then
                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Vinculando Similar."
                        Application.DoEvents()

                        ' The DELETE uses the same pair as the query, so it removes every matching
                        ' mirrored row.
                        CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_GENERICO WHERE (CD_MATERIAL = " & CLng(txt_Produto_Generico.Text) & ") AND (CD_MATERIAL_GENERICO = " & CLng(ed_Material.Text) & ")")
                    End If
                End If

                .Close()
                TR_Itens = Nothing

            End With

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub frm_Materiais_Genericos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 means open. Each recordset is closed before its reference is dropped, then
            ' Libera_Form is called.
            If frm_Materiais_Genericos_Itens.State = 1 Then frm_Materiais_Genericos_Itens.Close()
            frm_Materiais_Genericos_Itens = Nothing

            If frm_Materiais_Genericos_Total.State = 1 Then frm_Materiais_Genericos_Total.Close()
            frm_Materiais_Genericos_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Genericos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every toolbar action arrives here, either typed or sent by a button click.
            ' Combinations with Shift are ignored. Each branch leaves e.Handled False.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False

                If txt_Produto_Generico.Enabled = True Then
                    txt_Produto_Generico.Focus()
                End If

                Call Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_Produto_Generico.Enabled = True Then
                    txt_Produto_Generico.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_GENERICO", "SEL_MATERIAIS_GENERICO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Genericos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Genericos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When opened from a search with a code waiting, Localizar loads the record together
            ' with its header and grid, and the early exit skips the header alignment and
            ' maximizing below.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()

                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Genericos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes,
            ' which reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The connection and client-side cursor are set once here, before any Open in
            ' Localizar or Gravar.
            With frm_Materiais_Genericos_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With frm_Materiais_Genericos_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Genericos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt applies only to users with the alter right while a record is being edited
            ' or is new.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' vbOKCancel (1) plus AbortRetryIgnore (2) adds up to 3, which gives
                    ' Yes/No/Cancel buttons. DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True

                            Exit Sub
                        Case vbYes
                            Call Gravar(0)

                        Case vbNo
                            My.Forms.frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                'Linha Adicionada para validar se existe objetos invalidos alem dos tratados
                e.Cancel = Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each button sends its configured key back to the form, so a mouse click and a keystroke run
    ''' the same KeyDown branch.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The item number and the row index are both saved before Localizar, which consumes
            ' the number and later lets the grid reselect the row.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Generico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Generico.GotFocus
        Call ComFocus(Me, txt_Produto_Generico, "Código do Produto Genérico.", 1)
    End Sub

    Private Sub txt_Produto_Generico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto_Generico.LostFocus
        Call SemFocus(Me, txt_Produto_Generico, 1)
    End Sub

    Private Sub txt_Produto_Generico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto_Generico.KeyPress
        ' Each typed character is passed to Numeros by its character code, and the returned code
        ' replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Generico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto_Generico.KeyDown
        Try
            ' The search key opens the same materials search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Generico_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Generico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Generico.Validating
        Try
            ' An empty code sets the required-field error and clears the description. The focus is
            ' not held here, and Gravar blocks the save later.
            If Me.txt_Produto_Generico.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto Genérico é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Produto_Generico.Text = ""

                Exit Sub
            End If

            ' Text equal to txt_DescCampo is skipped without any lookup.
            If Me.txt_Produto_Generico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Produto_Generico.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto Genérico."
                Application.DoEvents()

                Dim TR_Produto_Generico As Recordset = New Recordset
                Dim SQL As String

                With TR_Produto_Generico
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & CLng(txt_Produto_Generico.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TR_Produto_Generico, SQL)

                    SQL = String.Empty

                    ' An unknown code sets e.Cancel, so focus stays in the field until it is
                    ' fixed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto_Generico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Produto_Generico.Text = CStr(.Fields("DS_MATERIAL").Value)

                        ' An empty message clears the earlier error so that Verifica_ErrorProvider
                        ' no longer counts this field.
                        Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto_Generico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TR_Produto_Generico = Nothing
                End With
            Else
                ' Non-numeric text gets the error but does not hold focus, unlike an unknown code.
                lbl_Produto_Generico.Text = ""

                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto Genérico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Generico_Click(sender As Object, e As EventArgs) Handles btn_Produto_Generico.Click
        Try
            ' Stores this form's name in the shared frm_Nome before opening the materials search.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Código do Material no Fornecedor.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter in the observation field offers to save. The default button is No.
            If MsgBox("Confirma Gravar o Item?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_OBS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' Each typed character is replaced with the result of Letras.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is offered only for a saved record, identified by a numeric ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name

            Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
