''' <summary>
''' Maintains the list of services authorised for one entity, stored in
''' TBL_ENTIDADES_SERVICOS_AUTORIZADOS. The entity header is copied from frm_Clientes, the grid
''' lists every row of that entity, and one row at a time is edited through txt_Produto, ed_Item and
''' lbl_ID. Each toolbar button sends its configured shortcut key, so every command passes through
''' the KeyDown handler, which calls Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio.
''' TbPermissoes is loaded first at Load and gates every state change made by Controla_Botoes.
''' TbServicos_Autorizados holds the current row between Localizar and Gravar, the global
''' Codigo_Pesquisado passes the record to load into Localizar, and btn_Editar being disabled is how
''' the form recognises an unsaved new or edited record.
''' </summary>
Public Class frm_Entidades_Servicos_Autorizados

    ''' <summary>
    ''' Recordset for the single row on screen. Localizar opens it on the SEL_ view by CD_ID, and
    ''' Gravar reuses it to update that row, or opens an empty result on the table to AddNew when it
    ''' is closed.
    ''' </summary>
    Dim TbServicos_Autorizados As New ADODB.Recordset
    ''' <summary>
    ''' Only given its connection at Load and closed at FormClosed; no query in this form opens it.
    ''' </summary>
    Dim TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are read by Controla_Botoes, Relatorio and
    ''' FormClosing, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row to reselect after the grid is reloaded. It is set on double click and decremented
    ''' after a delete, and Carrega_Grid_Itens only reselects when it is above 0.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Set by Carrega_Configuracoes_Filial: the filial's value, 2 when that value is not numeric,
    ''' or left at 0 when no filial row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' Screen snapshots used for change logging. ReDim (0) leaves one element, so a Length of 1
    ''' means no earlier snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the user code, and appends a
    ''' read-only suffix to the caption when none of the three flags is set. The Byte result is
    ''' never assigned.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            ' All three flags false is the read-only case. The same test opens Controla_Botoes.
            If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then
                Me.Text &= " - SOMENTE LEITURA"

                Exit Function

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Each toolbar button takes a fixed index from the main form's shared image list, so these
    ''' indexes must follow that list's order; index 96 is taken for the history button.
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

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 opens the loaded record for editing, and 4 shows a saved
    ''' record read-only and logs its changes. Any other value only runs the read-only check and
    ''' resets the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or alter right gets the same field mode as the view
            ' state, with all editing buttons off, whatever Comando asks for.
            If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                Exit Sub

            End If

            Select Case Comando
                Case 1
                    ' Without the insert right the blank record opens with fields in the view mode
                    ' and Save and Delete off, so nothing can be typed or saved.
                    If TbPermissoes!X_INCLUIR = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True

                    Else
                        Call Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False

                    End If

                    ' A new record has no prior values. Resetting both snapshots makes the
                    ' Controla_Botoes(4) that runs after its first save skip logging, instead of
                    ' comparing it with the record shown before.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_Produto.Enabled Then
                        txt_Produto.Focus()

                    End If

                    Call Formata_Campos()

                    frm_Principal.ErrorProvider.Clear()

                Case 3
                    ' Without the alter right this case changes nothing, so the buttons keep their
                    ' view-state settings.
                    If TbPermissoes!X_ALTERAR = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        If TbPermissoes!X_EXCLUIR = True Then
                            btn_Excluir.Enabled = True

                        Else
                            btn_Excluir.Enabled = False

                        End If

                        btn_Cancelar.Enabled = True

                    End If

                Case 4
                    Call Habilita_Campo(2, Me)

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

                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' Snapshot taken after Localizar has filled the controls, so it holds the
                    ' values just read back from the database.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' Example: the first load after a save or a Novo finds a Length of 1 and skips
                    ' logging. A later reload of the same record finds the earlier snapshot and
                    ' passes both to Grava_Vetor_Dados_Tela with lbl_ID.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_SERVICOS_AUTORIZADOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                    End If

                    ' The current snapshot becomes the baseline for the next reload of this
                    ' record.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Before printing, a record that was never saved is saved first, and printing stops if it
    ''' still has no ID (validation failed or Save was disabled). An existing record with editing
    ''' open asks whether to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub

                End If

            Else
                If (TbPermissoes!X_ALTERAR = True) AndAlso (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)

                    End If

                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter selects every service row of the entity, not just the one on
            ' screen. ed_Entidade is concatenated unquoted, so it must hold a number.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_SERVICOS_AUTORIZADOS.CD_ENTIDADE} = " & ed_Entidade.Text

            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()
        Try
            ' Guarding on the button state stops the keyboard shortcut from bypassing the
            ' permission rules that Controla_Botoes applied to the button.
            If btn_Editar.Enabled = False Then
                Exit Sub

            End If

            Call Controla_Botoes(3)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database, which discards unsaved edits. An
            ' unsaved one is cleared and put back into the new-record state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub

            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' The delete matches on the entity and item pair rather than CD_ID, so ed_Item must
            ' still hold the loaded row's item number.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Dependente : " & txt_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub

                End If

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Example: deleting grid row 3 reselects row 2. Deleting row 0 or 1 gives -1 or 0,
                ' and Carrega_Grid_Itens then leaves the selection alone.
                Linha_Atual -= 1

                ' Renumbers the entity's remaining items before the grid is reloaded, so the grid
                ' shows the closed-up numbering.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub

                End If

            End If

            Call Carrega_Totais_Itens()
            ' Novo(2) skips the save prompt and closes the recordset that was positioned on the
            ' deleted row.
            Call Novo(2)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub

            End If

            ' Moving focus off the current field lets its Validating handler run, such as the
            ' service lookup on txt_Produto, before the ErrorProvider is checked. The DoEvents
            ' below pumps the queued keystroke.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(txt_Produto.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Checks every error set on this form, including one left by txt_Produto_Validating,
            ' not only the required-field error set just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            If IsNumeric(lbl_ID.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço já está Configurado."
                Application.DoEvents()

                ' Only new rows are checked. A non-empty result means the entity already has this
                ' service code, so the insert is refused.
                If Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERVICO", "TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & Val(ed_Entidade.Text) & " AND CD_SERVICO = " & Val(txt_Produto.Text), "", "") <> "" Then
                    MsgBox("Serviço já Configurado para a Entidade Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String

            With TbServicos_Autorizados
                ' State 0 means the recordset is closed. The CD_ID = 0 query yields an empty
                ' updatable recordset used only as the target for AddNew. When it is already open
                ' from Localizar, its current row is the one updated below.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_ENTIDADES_SERVICOS_AUTORIZADOS WHERE (CD_ID = 0)"

                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty

                End If

                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    ' CD_USUARIO is written only on insert, while CD_USUARIOAT and DT_ATUALIZACAO
                    ' below are written on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' The item number is scoped to the entity. It goes to ed_Item so the same
                    ' value is written to CD_ITEM below.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "CD_ENTIDADE = " & Val(ed_Entidade.Text))

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_SERVICO").Value = txt_Produto.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' The new CD_ID is fetched before Localizar so the reload finds the inserted row
                ' and switches the form to the view state.
                lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_SERVICOS_AUTORIZADOS")

                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            End If

            Call Carrega_Totais_Itens()

            ' When the global option is set, the New shortcut is sent so a fresh blank row opens
            ' straight after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' A pending edit is only cancelled when the recordset is open and positioned on a row,
            ' since CancelUpdate needs a current record.
            If TbServicos_Autorizados.State = 1 AndAlso Not TbServicos_Autorizados.BOF AndAlso Not TbServicos_Autorizados.EOF Then Call TbServicos_Autorizados.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Localizar()
        Try
            ' Callers must set the global Codigo_Pesquisado first; 0 means nothing to load.
            If Codigo_Pesquisado = 0 Then
                Exit Sub

            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbServicos_Autorizados
                If .State = 1 Then
                    .Close()

                End If

                Dim SQL As String = "SELECT * FROM DBO.SEL_ENTIDADES_SERVICOS_AUTORIZADOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Cleared right after use so a later call cannot reload the same record by
                ' accident.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' Each control is filled only when the field holds a usable value. Otherwise it
                ' keeps what Type_Cast left above.
                If IsNumeric(!CD_ID.Value()) Then
                    lbl_ID.Text = !CD_ID.Value()

                End If

                If IsNumeric(!CD_ITEM.Value()) Then
                    ed_Item.Text = !CD_ITEM.Value()

                End If

                If IsNumeric(!CD_SERVICO.Value()) Then
                    txt_Produto.Text = !CD_SERVICO.Value()

                End If

                If IsDate(!DT_CADASTRO.Value()) Then
                    lbl_DtCadastro.Text = !DT_CADASTRO.Value()

                End If

                If IsDate(!DT_ATUALIZACAO.Value()) Then
                    lbl_DtAtualizacao.Text = !DT_ATUALIZACAO.Value()

                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(!DS_LOGIN.Value()) = False Then
                    lbl_Usuario.Text = !DS_LOGIN.Value()

                End If

                If IsDBNull(!DS_LOGINAT.Value()) = False Then
                    lbl_UsuarioAt.Text = !DS_LOGINAT.Value()

                End If

                If IsDBNull(!DS_SERVICO.Value()) = False Then
                    lbl_Produto.Text = !DS_SERVICO.Value()

                End If

            End With

            ' txt_Produto_Validating compares the field with this saved text to skip the lookup
            ' when the value was not changed after loading.
            If Me.ActiveControl Is Nothing = False Then
                txt_DescCampo = Me.ActiveControl.Text

            End If

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Runs after the header and grid are loaded so the change-log snapshot taken in state
            ' 4 sees final values.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request: it honours the New button state and offers to save an
            ' open edit first. Comando 2 is the call made after a delete.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub

                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)

                    End If

                End If

            End If

            ' Closing the recordset makes the next Gravar open a fresh empty one instead of
            ' writing to the deleted row.
            If (Comando = 2) AndAlso (TbServicos_Autorizados.State = 1) Then
                TbServicos_Autorizados.Close()

            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Reads the default instance of frm_Clientes, which must be open on the entity.
            ' ed_Entidade then scopes every grid, item and report query on this form.
            ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only updates the status text. It is still called after every state change and grid reload,
    ''' so formatting added here applies everywhere.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            Dim DS As New DataSet
            Dim BS As New BindingSource
            Dim SQL As String = "SELECT * FROM DBO.SEL_ENTIDADES_SERVICOS_AUTORIZADOS WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            Dim Resumo As String

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' Fills the SEL_ENTIDADES_SERVICOS_AUTORIZADOS table of DS, which the BindingSource
            ' then exposes to the grid by that table name.
            Call Set_Data_Pesquisa(SQL, DS, "SEL_ENTIDADES_SERVICOS_AUTORIZADOS", 0)

            BS.DataSource = DS
            BS.DataMember = DS.Tables("SEL_ENTIDADES_SERVICOS_AUTORIZADOS").TableName

            dgv_Detalhamento.DataSource = BS

            ' Row 0 is deselected first because the grid selects it by default after binding. An
            ' index past the reloaded row count raises an error, which is reported through
            ' Trata_Erros.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True

            End If

            Call Loading_Fim(False)
            Resumo = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites CD_ITEM as 1..n in the current order. Example: items 1, 2, 4, 5 become 1, 2, 3, 4.
    ''' Each UPDATE matches the old number read from the client-side recordset, and a row's new
    ''' number is never above its old one, so it cannot collide with a row not yet processed.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Contador As Integer = 1
            Dim SQL As String

            Dim TbItem_Item As New ADODB.Recordset

            With TbItem_Item
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.TBL_ENTIDADES_SERVICOS_AUTORIZADOS WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItem_Item, SQL)
            SQL = String.Empty

            With TbItem_Item
                If .RecordCount > 0 Then
                    .MoveFirst()

                    While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_SERVICOS_AUTORIZADOS SET CD_ITEM = " & Contador & " WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & !CD_ITEM.Value & ")")
                        Contador += 1

                        .MoveNext()
                    End While

                End If

                .Close()

            End With

            TbItem_Item = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs at Load before the grid is bound, so the designer's columns are used and binding adds
    ''' none.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbFilial As New ADODB.Recordset
            Dim SQL As String

            With TbFilial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, SQL)
            SQL = String.Empty

            With TbFilial
                If .RecordCount > 0 Then
                    ' Only a non-numeric value falls back to 2. A missing filial row leaves the
                    ' field at 0.
                    If IsNumeric(!NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = !NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value

                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2

                    End If

                End If

                .Close()

            End With

            TbFilial = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#Region " Formulário "

    Private Sub frm_Entidades_Servicos_Autorizados_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 means open. Each recordset is closed only when open, because Close on a
            ' closed ADO recordset raises an error.
            If TbServicos_Autorizados.State = 1 Then
                TbServicos_Autorizados.Close()

            End If

            TbServicos_Autorizados = Nothing

            If TbEntidades.State = 1 Then
                TbEntidades.Close()

            End If

            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Servicos_Autorizados_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every shortcut requires Shift to be released. The toolbar Click handlers send these
            ' same keys, so button and keyboard paths both run through this handler.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If txt_Produto.Enabled Then
                    txt_Produto.Focus()

                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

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

                ' Focus moves to the field before Cancelar reloads or clears it, so the cursor
                ' lands on the service code afterwards.
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()

                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_SERVICOS_AUTORIZADOS", "SEL_ENTIDADES_SERVICOS_AUTORIZADOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Servicos_Autorizados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Servicos_Autorizados_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' When another form opened this one with a pending record code, that record is loaded
            ' and the window is not maximised. Load has already run Novo(0) by this point.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()

                        Exit Sub

                    End If

            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Servicos_Autorizados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Must come first: Novo(0) at the end of Load reaches Controla_Botoes, which reads
            ' TbPermissoes fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            ' Connection and client cursor are set once here, before Localizar or Gravar open the
            ' recordset.
            With TbServicos_Autorizados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            ' The header sets ed_Entidade before the grid query uses it.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Servicos_Autorizados_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with the alter right get the prompt. A disabled Edit button means a new
            ' or edited record may be unsaved.
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        ' Cancel keeps the form open. Yes saves, and No drops the errors so the
                        ' check below does not block closing.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()

                            End If
                    End Select

                End If

                ' Any validation error still shown, for example after a save refused by
                ' validation, keeps the form open whatever was answered.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Procedimentos da Barra de Menu "

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla turns the configured shortcut into SendKeys text, so changing
            ' a shortcut's configuration changes both the key and the button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Detalhamento da Entidade "

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' With an empty grid there is no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub

            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            ' Saved so Carrega_Grid_Itens can reselect this row after Localizar reloads the grid.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Histórico de Alterações "

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history belongs to a saved record, so an unsaved one opens nothing.
        If IsNumeric(lbl_ID.Text) = False Then
            Exit Sub

        End If

        ' frm_Nome is set to this form's name before opening the search form, the same way
        ' btn_Produto_Click does before its own search.
        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

#End Region

#Region " Produto "

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the service search from inside the field, the same as clicking
            ' btn_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' Unchanged since the record was loaded, so the lookup and label update are skipped.
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub

            End If

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim TbMaterial As New ADODB.Recordset
                Dim SQL As String

                With TbMaterial

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                End With

                ' Only materials flagged with X_SERVICO = 1 are accepted as services here.
                SQL = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = " & txt_Produto.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMaterial, SQL)
                SQL = String.Empty

                With TbMaterial
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus on the field until a valid code is entered or the
                        ' field is cleared.
                        e.Cancel = True

                    Else
                        lbl_Produto.Text = !DS_MATERIAL.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbMaterial = Nothing

            Else
                ' A non-numeric or empty value clears the label and error. Gravar's own numeric
                ' check then reports the missing code on save.
                lbl_Produto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Produto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Produto.Click
        Try
            ' The marker is set before the service search opens, as btn_Historico_Alteracoes_Click
            ' does for the history search.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
