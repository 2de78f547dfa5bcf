' Manages the sales rules of one material subgroup: each rule row belongs to the subgroup shown on
' the open frm_Materiais_SubGrupo form, is numbered by CD_ITEM and points to another subgroup code
' typed in txt_SubGrupo. Load reads the user's permissions into TbPermissoes and calls Novo, which
' calls Controla_Botoes(1) to clear the screen, fetch the next item number and copy the header
' from the parent form. Every toolbar button only sends its shortcut key, so all actions pass
' through the KeyDown handler into Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio, each of
' which checks the enabled state of its own button first. Gravar writes through the shared
' TbSolicitacaoItens recordset and then reloads the row with Localizar, which ends in
' Controla_Botoes(4); that step snapshots the screen and logs differences from the previous
' snapshot. Excluir deletes a row and then renumbers the remaining items with Atualiza_Item.
Imports ADODB

Public Class frm_Materiais_SubGrupo_Regras_Venda
    ''' <summary>
    ''' Shared recordset for the rule being edited. Gravar opens it on an empty filter when it is
    ''' closed so AddNew can append, and Localizar reopens it on the located row, so a later Gravar
    ''' on a saved record updates that same row.
    ''' </summary>
    Dim TbSolicitacaoItens As New Recordset
    Dim TbSolicitacao_Total As New Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields drive
    ''' Controla_Botoes, Relatorio and FormClosing, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As New Recordset

    ''' <summary>
    ''' Grid row index kept between reloads: set on double-click, lowered by one after a delete, and
    ''' used by Carrega_Grid_Itens to reselect a row; zero leaves the grid's default selection.
    ''' </summary>
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' A one-element array means no snapshot yet. Controla_Botoes(1) resets both arrays to that
    ''' state, and Controla_Botoes(4) writes a change log only when the previous snapshot holds more
    ''' than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    'Pega o tipo de Operação, 1 - Incluir / 2 - Somente Leitura / 3 - Alterar / 4 - Excluir
    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens the permissions view for this form's Name and the current user code; when insert,
        ' delete and alter are all False, " - SOMENTE LEITURA" is appended to the caption. Any
        ' failure, such as no matching row, is reported through Trata_Erros.
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Query As String _
                                = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" _
                                & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Query)
            Query = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                    And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Function

    ' Converte o valor informado em número para uso seguro na consulta
    Private Function Numero_Sql(Valor As String) As String
        ' CLng rounds to a whole number before the text is rebuilt, so "12" gives "12" and "12.6"
        ' gives "13". Non-numeric text gives the literal NULL, so a condition such as CD_SUBGRUPO
        ' = NULL matches no rows under SQL Server's default null handling. A numeric value too
        ' large for Long makes CLng throw, and the caller's Try block handles it.
        If IsNumeric(Valor) Then Return CStr(CLng(Valor))
        Return "NULL"
    End Function

    Private Sub Carrega_Imagens()
        ' Toolbar images come from fixed positions in frm_Principal.img_Menus, skipping position
        ' 3. The list must hold at least 97 images for the last assignment; if it does not, the
        ' exception goes to Trata_Erros after the earlier buttons already have their images.
        Try
            With frm_Principal
                bar_Menu.ImageList = .img_Menus
                btn_Novo.Image = .img_Menus.Images(0)
                btn_Editar.Image = .img_Menus.Images(1)
                btn_Excluir.Image = .img_Menus.Images(2)
                btn_Imprimir.Image = .img_Menus.Images(4)
                btn_Salvar.Image = .img_Menus.Images(5)
                btn_Cancelar.Image = .img_Menus.Images(6)
                btn_Ajuda.Image = .img_Menus.Images(7)
                btn_Informacao.Image = .img_Menus.Images(8)
                btn_Sair.Image = .img_Menus.Images(9)
                btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Controla_Botoes(Comando As Byte)
        ' Comando 1 prepares a new record, 3 enters edit mode and 4 sets the browsing state after
        ' a record is loaded or not found; any other value only updates the status text. When the
        ' user has none of the three permissions, the read-only branch runs whatever Comando is,
        ' so the item number, header and snapshots are left untouched.
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'Leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                    And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' With insert permission, Excluir is enabled on a new record so it can
                        ' discard the unsaved entry; its non-ID branch asks "Cancelar Cadastro?".
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means the first Controla_Botoes(4) after this
                        ' point, for example after saving this new record, only takes a snapshot
                        ' and logs nothing.
                        Vetor_Dados_Atual = New String() {Nothing}
                        Vetor_Dados_Anterior = New String() {Nothing}

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_SubGrupo.Enabled Then txt_SubGrupo.Focus()
                        ' The item number is obtained from Busca_MaxItem over CD_ITEM, limited to
                        ' rows of the parent form's subgroup code; an empty parent code turns the
                        ' filter into CD_SUBGRUPO = NULL.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", "CD_SUBGRUPO = " & Numero_Sql(frm_Materiais_SubGrupo.txt_Codigo.Text))
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Editar
                        ' Without alter permission, Case 3 changes nothing, so the screen stays in
                        ' its current state.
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
                        ' The previous snapshot must be compared before it is replaced. For
                        ' example, after Novo and a first save, Anterior has one element and
                        ' nothing is logged; on the next save, Localizar reaches this point again
                        ' and the differences between the two loads are written under lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' A record without a numeric ID is saved first, and the report is abandoned if that
            ' save did not produce an ID, for example when validation fails. A saved record still
            ' in edit mode (btn_Editar disabled) only gets an optional save prompt for users with
            ' alter permission.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter uses only the subgroup code, so the report lists every rule of the
            ' subgroup, not just the item on screen.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA.CD_SUBGRUPO} = " & ed_SubGrupo.Text

            Call Centra_Relatorio("rel_Materiais_SubGrupo_Regras_Venda.lay", "REGRAS DE VENDA - SUBGRUPO.",
                             "Relatório de Regras de Venda", New Opcoes_Relatorio(True, True), "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The shortcut key reaches this method even when the button is disabled, so the button
            ' state acts as the permission and mode guard.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If txt_SubGrupo.Enabled Then txt_SubGrupo.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database by its item number, which discards
            ' unsaved edits. An empty item field makes CLng throw, and the error is reported
            ' through Trata_Erros.
            If IsNumeric(lbl_ID.Text) Then                          ' ID = 0 - Novo / Diferente de 0 - Alteração de ID já Existente
                Codigo_Pesquisado = CLng(ed_Item.Text)                   ' Alteração do Item já existente
                Call Localizar()                                    ' Localizar / Carrega dados e os Itens
            Else
                Call Type_Cast(Me)                  ' Deixa em Branco Todos os Campos
                Call Controla_Botoes(1)                             ' Alterar Status da Janela para Novo
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The button state guards the shortcut key path, just as it does in Alterar.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then                      ' Item que já está cadastrado
                If MsgBox("Confirma Exclusão do Item : " & lbl_SubGrupo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                    My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)                      ' Inicialização do Wait
                ' A rule is identified by the pair of subgroup code and item number; Numero_Sql
                ' turns non-numeric text into NULL, so the delete then matches nothing.
                Deleta_Dados("TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", "(CD_SUBGRUPO = " & Numero_Sql(Me.ed_SubGrupo.Text) & ") AND (CD_ITEM = " & Numero_Sql(Me.ed_Item.Text) & ")")
                ' Moves the remembered grid row up by one so Carrega_Grid_Itens selects the row
                ' above the deleted one, for example row 2 becomes row 1.
                Linha_Atual -= 1
                ' Closes the gap left in the item numbering before the grid is reloaded, so the
                ' reloaded grid shows consecutive numbers.
                Call Atualiza_Item()
            Else                                            'Item Ainda Não Cadastrado (Cancelamento)
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Call Carrega_Grid_Itens()
            ' Comando 2 makes Novo close the shared recordset, which still points at the deleted
            ' row, so the next Gravar reopens it empty.
            Call Novo(2)
            If txt_SubGrupo.Enabled Then txt_SubGrupo.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Sends a Tab keystroke to move focus off the current control.
            SendKeys.Send("{TAB}")
            ' A rule may not point to its own subgroup.
            If txt_SubGrupo.Text = Me.ed_SubGrupo.Text Then
                MsgBox("Código do SubGrupo não pode ser o Mesmo para a Gerar a Regra.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_SubGrupo.Focus()
                Exit Sub
            End If

            ' The duplicate check runs only for records without an ID and a non-blank target code:
            ' a rule whose parent subgroup and CD_SUBGRUPO_ITEM pair already exists is rejected.
            If IsNumeric(lbl_ID.Text) = False And Trim(Me.txt_SubGrupo.Text) <> "" Then
                If Busca_Count("TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", "CD_SUBGRUPO = " & Numero_Sql(ed_SubGrupo.Text) & " AND CD_SUBGRUPO_ITEM = " & Numero_Sql(txt_SubGrupo.Text)) > 0 Then
                    MsgBox("Já Existe uma Regra Cadastrada com o SubGrupo Informado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    txt_SubGrupo.Focus()
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the target code is required here; Verifica_ErrorProvider then checks every
            ' error still set on the form, including one left by txt_SubGrupo_Validating.
            If Not IsNumeric(txt_SubGrupo.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SubGrupo, "Código do SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                   My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With Me.TbSolicitacaoItens
                ' State 0 means closed. Filtering on CD_SUBGRUPO = 0 gives an updatable set into
                ' which AddNew can append. When the recordset is already open from Localizar, it
                ' stays on the located row, and the assignments below overwrite that row.
                If .State = 0 Then
                    Dim Query As String _
                            = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE (CD_SUBGRUPO = 0)"
                    .Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Query = String.Empty
                End If
                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only a new row receives the creating user; both new and existing rows
                    ' receive the updating user and timestamp.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_SUBGRUPO").Value = ed_SubGrupo.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_SUBGRUPO").Value = ed_SubGrupo.Text
                .Fields("CD_SUBGRUPO_ITEM").Value = txt_SubGrupo.Text
                ' The timestamp comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row's ID is fetched with Busca_Identity before the reload. Both branches then
            ' reload by item number, so the screen shows what the database now holds and
            ' Controla_Botoes(4) runs the snapshot logging.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA")
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            End If

            ' When the X_Novo_Registro_Item option is set, the Novo shortcut key is sent so a
            ' fresh record starts right after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")                   ' Chama Novo Registro
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 means open. Any pending AddNew or edit is cancelled so the shared recordset
            ' is not left mid-update for the next Gravar.
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado holds the item number to load; it is cleared right after the query
            ' is opened, so each value is used only once.
            If Codigo_Pesquisado = 0 Then Exit Sub      ' Não existe Código para Localizar
            Call Type_Cast(Me)                  ' Deixa em Branco Todos os Campos
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With Me.TbSolicitacaoItens
                If .State = 1 Then .Close()
                ' The parent subgroup code is read from frm_Materiais_SubGrupo, not from
                ' ed_SubGrupo. For example, parent code 7 with Codigo_Pesquisado 3 selects
                ' CD_SUBGRUPO = 7 AND CD_ITEM = 3.
                Dim Query As String _
                        = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE (CD_SUBGRUPO = " &
                          Numero_Sql(frm_Materiais_SubGrupo.txt_Codigo.Text) & ") AND (CD_ITEM = " & CStr(Codigo_Pesquisado) & ")"
                .Open(Query, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = 0
                Query = String.Empty

                ' When nothing is found, the screen stays blank from Type_Cast and the buttons are
                ' set for browsing.
                If .RecordCount <= 0 Then
                    'Não Localizou nenhum Registro
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is checked for a number, date or null before it is copied, so missing
                ' values leave their controls empty.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If
                If IsNumeric(.Fields("CD_SUBGRUPO_ITEM").Value) Then
                    txt_SubGrupo.Text = CStr(.Fields("CD_SUBGRUPO_ITEM").Value)
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If
                ' ATUALIZAÇÃO DE DADOS RELACIONADOS
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                'Dados do Usuário que Está atualizando O Item
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                End If
                If IsDBNull(.Fields("DS_SUBGRUPO_ITEM").Value) = False Then
                    lbl_SubGrupo.Text = CStr(.Fields("DS_SUBGRUPO_ITEM").Value)
                End If
            End With

            ' The header and grid are refreshed after the fields are filled, and
            ' Controla_Botoes(4) comes last so its snapshot captures the fully loaded screen.
            Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a normal call from the shortcut key or Load and can offer to save
            ' unsaved work; btn_Editar disabled means the screen is in new or edit mode.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub                'Bloqueado para Novo
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            ' Comando 2 comes from Excluir: closing the recordset detaches it from the deleted
            ' row.
            If Comando = 2 Then          ' Veio de Excluir Item
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If

            Call Type_Cast(Me)                      ' Deixa em Branco Todos os Campos
            Call Controla_Botoes(1)                 ' Alterar Status da Janela para Novo
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' The header mirrors the parent subgroup form, so that form's controls must hold the
            ' subgroup this screen belongs to.
            ed_SubGrupo.Text = frm_Materiais_SubGrupo.txt_Codigo.Text
            lbl_SubGrupo_Regra.Text = frm_Materiais_SubGrupo.txt_SubGrupo.Text

            ed_Usuario.Text = frm_Materiais_SubGrupo.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' All rules of the subgroup are listed in CD_ITEM order, which is the same order
            ' Atualiza_Item uses to renumber them.
            Dim Query As String = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE (CD_SUBGRUPO = " _
                & Numero_Sql(ed_SubGrupo.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Query, ds, "SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA").TableName
            dgv_Detalhamento.DataSource = bs
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else

                ' For a positive Linha_Atual, the default first-row selection is removed and that
                ' index is selected instead; the index has to be within the reloaded rows.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Query = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Atualiza_Item()
        Try
            ' Uses its own client-side recordset, so the list of current item numbers is read once
            ' before any UPDATE runs.
            Dim TbItens As Recordset = New RecordsetClass
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Qr_Select As String _
                    = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE (CD_SUBGRUPO = " & Numero_Sql(Me.ed_SubGrupo.Text) & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbItens, Qr_Select)
            Qr_Select = String.Empty

            ' Atualiza os Intens
            If TbItens.RecordCount > 0 Then
                ' Renumbers the rows 1..n in ascending order of their current CD_ITEM. For
                ' example, items 1, 2, 4 and 5 become 1, 2, 3 and 4, with 4 changed to 3 and 5
                ' changed to 4. Each UPDATE finds its row by the old number read before the loop.
                Dim Lin As Integer = 1
                TbItens.MoveFirst()
                Do While TbItens.EOF = False            ' Localiza o Último Registo de Acordo com o (ID)
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA SET CD_ITEM = " & Lin & " WHERE (CD_SUBGRUPO = " & Numero_Sql(Me.ed_SubGrupo.Text) & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")")
                    Lin += 1
                    TbItens.MoveNext()
                Loop
            End If
            TbItens.Close()
            TbItens = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            ' The grid must already have at least three columns. AutoGenerateColumns is turned off
            ' before Carrega_Grid_Itens binds data, so the bound query does not add extra columns.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_SubGrupo_Regras_Venda_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if open (State 1) before being released, so closing
            ' the form after a failed or never-opened query does not throw.
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing
            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    ' Controle de Teclas de Atalho
    Private Sub frm_Materiais_SubGrupo_Regras_Venda_KeyDown(ByVal sender As Object,
                                                                ByVal e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' A shortcut acts only when Shift is not held. Toolbar clicks arrive here as simulated
            ' keys, so each called method checks its own button's enabled state.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_SubGrupo.Enabled Then txt_SubGrupo.Focus()
                Call Novo(0)                    ' Status = 0 - Chamada Normal / 1 - Chamada após Gravar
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
                If txt_SubGrupo.Enabled Then txt_SubGrupo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", "SEL_MATERIAIS_SUBGRUPO_REGRAS_VENDA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_Regras_Venda_KeyPress(ByVal sender As Object,
                                                                 ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_Regras_Venda_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' frm_Nome is shared between forms; btn_SubGrupo_Click and
            ' btn_Historico_Alteracoes_Click overwrite it with this form's Name before opening
            ' their search forms.
            Dim Frm_Ant As String = frm_Nome        ' Verifica Formulário de Origem
            ' When opened from a general register with a code, the record is loaded directly.
            ' Maximising happens only in the other branch.
            If Frm_Ant = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Alinha_Header()
                Call Localizar()                  'Chamada de um Cadastro Geral
            Else
                Call Alinha_Header()
                Call Carrega_Dados_Cabecalho()
                Call Carrega_Grid_Itens()
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_Regras_Venda_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Pega o Tipo de Operação, 1 - Incluir / 2 - Somente Leitura / 3 - Alterar / 4 - Excluir
            Get_Permissao_Usuario(TbPermissoes, Me)
            ' Nova Rotina de Dicas de Menu
            Dicas_BarraMenu(Me, bar_Menu)
            'Carrega Imagens
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both recordsets get the connection and client cursor here, before Gravar or
            ' Localizar open TbSolicitacaoItens.
            With Me.TbSolicitacaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Me.TbSolicitacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_Regras_Venda_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with alter permission are asked about unsaved work; btn_Editar disabled
            ' marks new or edit mode.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Choosing Cancel keeps the form open. Choosing Yes saves. Choosing No
                        ' clears the error icons so the check below does not block the close. When
                        ' the MDI parent is closing, the form is disposed.
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.Yes
                            Call Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Any validation error still on the form, such as one left by a failed save,
                ' cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    ' EVENTOS CLICK
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its shortcut key so that clicks and keys follow the same
            ' path through the KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The CD_ITEM cell of the clicked row becomes the lookup key, and its index is kept so
            ' the same row is reselected when the grid reloads.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = CLng(Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Each typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The search key opens the subgroup search, just as the button beside the field does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            ' The lookup runs only when the text differs from txt_DescCampo.
            If Not (txt_SubGrupo.Text = txt_DescCampo) Then ' Se Campo Foi Alterado
                If IsNumeric(txt_SubGrupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                    Application.DoEvents()
                    Dim Tb_Clientes As Recordset = New RecordsetClass
                    Dim Query As String
                    With Tb_Clientes
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Query = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Me.txt_SubGrupo.Text
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Clientes, Query)
                    Query = String.Empty

                    ' An unknown code sets an error and cancels validation, so focus stays in the
                    ' field. A known code copies its description to lbl_SubGrupo and clears the
                    ' error by passing an empty message.
                    If Tb_Clientes.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = CStr(Tb_Clientes.Fields("DS_SUBGRUPO").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Tb_Clientes.Close()
                    Tb_Clientes = Nothing
                Else
                    ' Non-numeric text sets the required-field error but does not cancel, so focus
                    ' can leave; Gravar then stops on Verifica_ErrorProvider.
                    lbl_SubGrupo.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            ' This form's Name is stored in frm_Nome before the subgroup search form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved record, one with a numeric ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
