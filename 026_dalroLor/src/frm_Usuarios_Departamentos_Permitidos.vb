' Maintains the list of departments allowed to the user open in frm_Usuarios, one row per user and
' item number in TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES. Load reads the rights into TbPermissoes
' and calls Novo(0), which opens an empty entry. Shown fills the header and the grid.
' Double-clicking a grid row sets Codigo_Pesquisado and Linha_Atual, and Localizar loads that item
' into TbFluxograma and the controls. Gravar saves through that same recordset or through AddNew,
' then reloads. Excluir deletes and renumbers the items. Toolbar buttons only send shortcut keys,
' so every action runs through the KeyDown handler, and Controla_Botoes gates them all on the
' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
Imports System.ComponentModel
Imports System.Reflection

Public Class frm_Usuarios_Departamentos_Permitidos
    ''' <summary>
    ''' Holds the record on screen. Localizar opens it on the view and leaves it open, Gravar writes
    ''' through it, and Novo(2) and FormClosed close it. Load sets its connection and client cursor
    ''' once, so later Open calls pass only the SQL.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Controla_Botoes, Relatorio and FormClosing read its
    ''' X_ flags, so it must be open before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item. Carrega_Grid_Itens reselects it, and Excluir
    ''' moves it back one row after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshot taken by Carrega_Vetor_Dados_Tela each time a record is shown in read mode.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The snapshot from the previous load. A single-element array means "no previous snapshot",
    ''' which is the state Controla_Botoes(1) restores and the Length &gt; 1 test checks for.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permission row for this form's Name and the logged user into TbPermissoes. When
    ''' all three action flags are False, it appends " - SOMENTE LEITURA" to the caption. No return
    ''' value is assigned, so the Byte result is 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '------------------------------------------------------------------------------------------------------------------
            '---RECUPERA PERMISSAO DO USUARIO
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' VB's And evaluates all three fields. The caption changes only when insert,
                ' delete and alter are all False.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Icons come from frm_Principal.img_Menus by fixed position, so these indices must follow that
    ''' list's order. An index past its count raises an error, which is reported through
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only Comando 1 (new entry), 3 (edit) and 4 (record shown) have a Case. For 0, 2 or any other
    ''' value, only the status text changes, unless the user has no rights at all. A user with no
    ''' insert, delete or alter right gets the read-only branch whatever Comando is. Habilita_Campo
    ''' gets 1 where editing is allowed and 2 where it is not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        'COMANDOS PARA MANIPULAÇÃO DE BOTÕES
        '0 - TODOS OS BOTÕES HABILITADOS
        '1 - BOTÕES DE INCLUSÃO
        '2 - BOTÕES DE INCLUSÃO E EDIÇÃO
        '3 - BOTÕES DE EDIÇÃO
        '4 - BOTÕES QUANDO APENAS CARREGA O REGISTRO
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            '---------------------APLICA AS PERMISSOES
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' In entry mode, Excluir stays enabled because Excluir on an unsaved record
                    ' asks to cancel the entry instead of deleting.
                    Case 1 'BOTÕES DE INCLUSÃO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the next read-mode load has nothing to
                        ' compare against, so a fresh entry is never logged as a change of the
                        ' previous record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Departamento.Enabled Then txt_Departamento.Focus()
                        ' ed_Item gets the value Busca_MaxItem returns for CD_ITEM among this
                        ' user's rows. Gravar stores that value as the new row's item number, and
                        ' the duplicate check uses it as well.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR nothing changes here, so the buttons stay as read mode
                    ' left them and the fields stay locked.
                    Case 3 'BOTÕES DE ALTERAÇÃO
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            'BOTÕES DE EXCLUSÃO
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Read mode: New needs X_INCLUIR and Edit needs X_ALTERAR, while Save, Delete
                    ' and Cancel are always off.
                    Case 4 'APENAS CARREGA O REGISTRO - PEGA O CONTUDO CARREGA E COMPARA
                        Habilita_Campo(2, Me)
                        'BOTÕES DE INCLUSÃO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        'BOTÕES DE ALTERAÇÃO
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Must run after every control is filled, because it captures what is on
                        ' screen at this moment.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Worked case: loading record A finds Anterior with length 1, so nothing
                        ' is logged and A becomes Anterior. After an edit is saved, Gravar reloads
                        ' through Localizar, Atual holds the edited values, and both arrays go to
                        ' Grava_Vetor_Dados_Tela with lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then 'LIMPA O VETOR ANTES DE GRAVAR O PROXIMO LIMPA TAMBEM APOS SALVAR
                            Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An unsaved entry is saved first, and the report is abandoned if it still has no ID. A saved
    ''' record in edit mode (Editar disabled) asks whether to save, but only for users with
    ''' X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                'PERGUNTAR SE DESEJA GRAVAR
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula is placed in the shared Ds_Formula_Relatorio before
            ' Centra_Relatorio runs, and it filters on the user code shown in ed_Usuario_Fluxo.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_CODUSUARIO} = " & ed_Usuario_Fluxo.Text
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The shortcut key does nothing while the Edit button is off, so keyboard and toolbar
            ' follow the same rights.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Departamento.Enabled Then txt_Departamento.Focus()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards unsaved
    ''' edits and returns to read mode. An unsaved entry is reset through Type_Cast and returned to
    ''' entry mode. An empty ed_Item makes CLng raise, and the error is reported.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The button state carries the X_EXCLUIR right, so the Delete key is refused whenever
            ' the button is off.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Departamento.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' Deletes by user and item number, matching the key Localizar uses, not by lbl_ID.
                Deleta_Dados("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "(CD_CODUSUARIO = " & CLng(Val(ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")
                ' Rows shift up after a delete, so the row before the deleted one gets selected;
                ' deleting at index 2 selects index 1. At 0 or below, Carrega_Grid_Itens selects
                ' nothing.
                Linha_Atual -= 1
                ' Runs before Carrega_Grid_Itens so the grid shows the closed-up numbering.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Novo(2) skips the button and save checks and closes TbFluxograma, so the deleted row
            ' is no longer held open.
            Novo(2)
            If txt_Departamento.Enabled Then txt_Departamento.Focus()
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando is not read inside this method.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' SendKeys queues a TAB, and the DoEvents below lets it be processed. The focused
            ' field is left, so its Validating handler sets or clears its error before the
            ' ErrorProvider is checked.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Only flags the field here. The save is stopped by the Verifica_ErrorProvider check
            ' below.
            If IsNumeric(txt_Departamento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Departamento.Text) = True Then
                ' The duplicate-department check leaves out this link's own row, found by its item
                ' number.
                If Busca_Count("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "CD_CODUSUARIO = " & CLng(Val(ed_Usuario_Fluxo.Text)) & " AND CD_DEPARTAMENTO = " & txt_Departamento.Text & " AND CD_ITEM <> " & CLng(Val(ed_Item.Text))) > 0 Then
                    MsgBox("O Departamento Solicitado já esta vinculado para o Usuário Atual.", vbCritical, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento já esta vinculado para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    txt_Departamento.Focus()
                    Exit Sub
                End If
            End If
            ' Any error icon still set on the form blocks the save, including one left by
            ' txt_Departamento_Validating.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '---------------------------------------------------------------------------------------------------------------------------
            '---INICIANDO PROCESSO DE GRAVAÇÃO
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim SQL As String
            With TbFluxograma
                ' When a record was loaded, Localizar left this recordset open on that row of the
                ' view, so the assignments below update it. For a new entry it is closed first.
                ' When it is closed, it is opened on the table with a filter on user 0, only to
                ' get a writable set of its columns for AddNew.
                If Not IsNumeric(lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                If .State = 0 Then 'SE RECORDSET ESTIVER FECHADO
                    SQL = "SELECT * FROM DBO.TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES WHERE (CD_CODUSUARIO = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    SQL = String.Empty
                End If

                ' CD_USUARIO is written only when the row is created, so it keeps the creator,
                ' while CD_USUARIOAT and DT_ATUALIZACAO change on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario 'INSERE SOMENTE O USUARIO QUE CADASTROU DE OUTRA FORMA OS CONTROLES DE ALTERAÇÃO SERÁO REALIZADOS
                End If
                .Fields("CD_CODUSUARIO").Value = ed_Usuario_Fluxo.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                ' The update time comes from Busca_DataHora_Servidor(4), not the client clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' If Update fails, the Catch calls CancelUpdate when the recordset sits on a row,
                ' so the pending changes are dropped from the recordset.
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Both branches reload the item through Localizar, which refreshes the dates and
            ' logins from the view and runs Controla_Botoes(4), where the change snapshot is
            ' logged. For a new row, lbl_ID is set from Busca_Identity first.
            If Not IsNumeric(lbl_ID.Text) Then ' novo registro
                lbl_ID.Text = Busca_Identity("TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES")
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            End If
            Carrega_Grid_Itens()

            ' When X_Novo_Registro_Item is set, the New shortcut is sent at once, so a save chains
            ' into the next entry.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Codigo_Pesquisado is an item number of the user open in frm_Usuarios, not a row ID. A value
    ''' of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '--------------------------------------------------------------------------------------------------------------------
            Loading_Inicia(False)
            Dim SQL As String
            With TbFluxograma
                ' ADO raises an error when Open is called on a recordset that is already open,
                ' hence the close.
                If .State = 1 Then .Close() 'GARANTE QUE O RECORDSET ESTARA SEMPRE FECHADO
                SQL = "SELECT * FROM DBO.SEL_USUARIOS_DEPARTAMENTOS_PERMISSOES WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                ' Reset right after the query so a later call with no new search exits at the
                ' check above.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' When nothing is found, the screen stays as Type_Cast left it, in read mode.
                If .RecordCount <= 0 Then 'SE NÃO ENCONTRAR
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                Else
                    'CARREGA TODOS OS CAMPOS DO BANCO
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If IsDBNull(.Fields("DS_DEPARTAMENTO").Value) = False Then lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value

                End If
            End With
            ' Refills ed_Usuario_Fluxo, which Gravar, Excluir and the grid use as the user key,
            ' from frm_Usuarios.
            Carrega_Dados_Cabecalho()
            '---------------------------------------------------------------------------------------------------------------------------
            '---APLICA AS PERMISSOES
            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it honours the New button and offers to save while in edit or
    ''' entry mode. Comando 2 comes from Excluir and only closes TbFluxograma. Any other value skips
    ''' both.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                '----------------------------------------------------------------------------------------------------------------------
                'PERGUNTAR SE DESEJA GRAVAR
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A successful save ends in read mode with Salvar disabled. Salvar still
                        ' enabled means validation or the save stopped, so the current entry is
                        ' kept.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbFluxograma.State = 1 Then TbFluxograma.Close() 'GARANTE QUE O RECORD SET ESTARA SEMPRE FECHADO
            End If
            Type_Cast(Me)
            '--------------------------------------------------------------------------------------------------------------------------
            '---APLICA AS PERMISSOES
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Needs frm_Usuarios to be open, because the user code and name are read straight from its
    ''' controls.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            'GRAVANDO DADOS NA TABELA - GERAL
            ed_Usuario_Fluxo.Text = frm_Usuarios.lbl_Cod.Text
            lbl_Usuario_Fluxo.Text = frm_Usuarios.txt_Usuario.Text
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new DataSet and BindingSource on each call and rebinds the grid, so the grid always
    ''' shows the database state after a save or delete.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Banco As New DataSet
            Dim BS As New BindingSource
            Dim SQL, Menssagem As String
            '-------------------------------------------------------------------------------------------------------------------------
            '----MONTA SENTENCA QUE ALIMANETARA O GRID DE PESQUISA
            SQL = "SELECT * FROM DBO.SEL_USUARIOS_DEPARTAMENTOS_PERMISSOES WHERE (CD_CODUSUARIO = " & CLng(Val(ed_Usuario_Fluxo.Text)) & ") ORDER BY CD_ITEM"
            '----MANDA PESQUISAR OS DADOS
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(SQL, Ds_Banco, "SEL_USUARIOS_DEPARTAMENTOS_PERMISSOES", 0)
            BS.DataSource = Ds_Banco
            BS.DataMember = Ds_Banco.Tables("SEL_USUARIOS_DEPARTAMENTOS_PERMISSOES").TableName
            dgv_Detalhamento.DataSource = BS
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Index 0 is left alone. Any other stored row is selected in place of the first
                ' one.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Loading_Fim(False)
            Menssagem = String.Empty
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers this user's items 1, 2, 3... in ascending order of their item number, so a
    ''' deletion leaves no gap. For example, items 1, 3 and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tabela As New ADODB.Recordset
            Dim SQL As String
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT * FROM DBO.TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES WHERE (CD_CODUSUARIO = " & CLng(Val(ed_Usuario_Fluxo.Text)) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Tabela, SQL)
                SQL = String.Empty

                ' The client-side recordset keeps the rows read once in ascending order, so the
                ' UPDATEs sent through CnBanco do not disturb the loop.
                If .RecordCount > 0 Then
                    Dim Nr_Item As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' With distinct positive item numbers in ascending order, the k-th row's
                        ' old number is at least k. Setting it to k therefore never matches a row
                        ' still waiting to be processed.
                        CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES SET CD_ITEM = " & Nr_Item & " WHERE (CD_CODUSUARIO = " & CLng(Val(ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Nr_Item = Nr_Item + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Expects at least three grid columns. Shown calls it before Carrega_Grid_Itens, so with
    ''' AutoGenerateColumns off the binding fills the existing columns, one of which must be named
    ''' CD_ITEM for the double-click.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            '--------------------------------------------------------------------------------
            '-----ALINHA HEADER DAS COLUNAS DO GRID 
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            '---ALINHA COLUNA NO GRID
            dgv_Detalhamento.AutoGenerateColumns = False
            '------------------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Usuarios_Departamentos_Permitidos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '-----------------------------------------------------------------------------------------------------------------------
            '---FECHA RECORDSETS
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '------------------------------------------------------------------------------------------------------------------------
            Libera_Form(Me)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every action arrives here, because the toolbar buttons send these same keys. Cd_ values are
    ''' shared key codes. e.Shift = 0 is true only when Shift is not held, so Shift plus a shortcut
    ''' does nothing.
    ''' </summary>
    Private Sub frm_Usuarios_Departamentos_Permitidos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Departamento.Enabled Then txt_Departamento.Focus()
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
                If txt_Departamento.Enabled Then txt_Departamento.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Opens the table information for the base table and its view.
                Informacao_Tabelas(Me, "TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES", "SEL_USUARIOS_DEPARTAMENTOS_PERMISSOES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Usuarios_Departamentos_Permitidos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Usuarios_Departamentos_Permitidos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When the caller set Frm_Nome to "CHAMOU_CADASTRO" with a pending item, only that
            ' item is loaded. Header alignment, grid and maximizing are then skipped.
            Select Case Frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            WindowState = FormWindowState.Maximized
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Usuarios_Departamentos_Permitidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Must run first, because Novo(0) below goes through Controla_Botoes, which reads
            ' TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me) 'FAZ ALTERAÇAO DA COR DOS CAMPOS QUAO ELE ESTA COM FOCO ORDEM RECOMENDADA DE INÍCIO UTILIZAR SOMENTE CASO TENHA GRUPO BOX
            ' Set once here so the Open calls in Localizar and Gravar need only SQL and cursor
            ' options.
            TbFluxograma.ActiveConnection = CnBanco
            TbFluxograma.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Novo(0)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Usuarios_Departamentos_Permitidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '----------------------------------------------------------------------------------------------------------------------------------------------
            '---------------VERIFICA SE O USUÁRIO ESTA TENTANDO SAIR SEM SALVAR AS ALTERAÇÕES
            If TbPermissoes.Fields("X_Alterar").Value = True Then 'SÓ VERIFICA SE O USUÁRIO TIVER ACESSO DE ALTERAR OU ROOT
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' A "No" during an MDI parent shutdown disposes the form directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Runs after Yes and No alike: any error icon left, for example from a save that
                ' failed validation, cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------
    '---EVENTOS DA BARRA
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        ' Each toolbar click sends its action's shortcut key, which the form's KeyDown handler
        ' then runs. Click and key therefore share one path.
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    '---EVENTOS DE DATAGRID
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        ' The grid row gives the item number, and its index is kept so Carrega_Grid_Itens can
        ' reselect the same row later.
        Try
            '-------------------------------------------------------------------------------------------------------------
            'SE TIVER CAMPOS NO GRID 
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus
        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub
    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus
        SemFocus(Me, txt_Departamento, 1)
    End Sub
    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            ' The search key in the department field opens the same lookup as the button beside
            ' it.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Departamento_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Only an unknown code sets e.Cancel and keeps focus in the field. An empty or non-numeric
    ''' value lets focus leave with the error icon set, and Gravar then refuses to save.
    ''' </summary>
    Private Sub txt_Departamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Departamento.Validating
        Try
            If txt_Departamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Departamento.Text = ""
                Exit Sub
            End If

            If txt_Departamento.Text = txt_DescCampo Then Exit Sub 'SE INFORMACAO DIGITADA  FOR IGUAL AO NOME DO CAMPO NAO PESQUISAR

            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                Application.DoEvents()
                Dim Tabela As New ADODB.Recordset
                Dim SQL As String
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                        ' An empty message clears this field's error icon.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
        Try
            ' Tags the request with this form's name plus "_Departamentos" before the shared
            ' search form opens over frm_Departamentos.
            Frm_Nome = Name & "_Departamentos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved record.
        If IsNumeric(lbl_ID.Text) Then
            Frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

End Class
