''' <summary>
''' Drives a Windows Forms screen for entering, loading, editing, deleting and printing
''' delivery-control records on the current company's database connection through ADODB recordsets.
''' Control passes through a small state machine. Novo clears the screen and calls
''' Controla_Botoes(1) for a new record. Alterar calls Controla_Botoes(3) for editing. Localizar
''' loads one row and calls Controla_Botoes(4) for browsing, and Gravar writes the screen back and
''' then reloads through Localizar. Toolbar buttons send their shortcut key so that every action
''' runs through the KeyDown handler. The permission recordset loaded at startup and the enabled
''' state of btn_Editar are read throughout to tell whether the user may write and whether a record
''' is being edited.
''' </summary>
Public Class frm_Controle_Entrega
    ''' <summary>
    ''' Shared edit recordset. Localizar reopens it on the view for one record, Gravar updates
    ''' whatever row it is on (or opens an empty set when it is closed), Novo(2) closes it after a
    ''' delete, and FormClosed releases it.
    ''' </summary>
    Private TbControle_Entrega As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled during Load and read by Controla_Botoes,
    ''' Relatorio, FormClosing and KeyDown through its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken each time a record reaches the browse state
    ''' (Controla_Botoes case 4). It starts as a one-element array.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous browse state. A length of 1 means there is no earlier snapshot,
    ''' so no change log is written. Case 1 resets it to that length.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
 
#Region "PADRÂO"
    ''' <summary>
    ''' Opens the permission row for this form name and the logged-in user code, and appends a
    ''' read-only suffix to the window title when the user has none of the include, delete or change
    ''' rights. Errors go to Trata_Erros, and the status bar is updated first because the query can
    ''' take a moment.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = vbNullString
            ' The suffix is appended only when all three flags are False. Any single True flag
            ' keeps the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Images are taken from the main form's shared list by position, so reordering that list
    ''' changes the icons shown here. Index 96 is used as it stands for the change-history button.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets fields and toolbar buttons for a screen state. Comando 1 is a new record, 3 is editing
    ''' and 4 is browsing a loaded record. Any other value changes nothing beyond the status text. A
    ''' user with no write rights at all always gets the read-only branch, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights is forced into Habilita_Campo mode 2 with every
            ' write button off. The Comando value is ignored in this case.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New record. Saving and deleting follow the include right alone, while Novo
                    ' and Editar are switched off so that a disabled btn_Editar marks the screen
                    ' as being edited.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots are cut back to one element. The first browse after this
                        ' save then has Vetor_Dados_Anterior.Length = 1 and writes no change log
                        ' for a record that has just been created.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new record starts with the server's current date and the session's
                        ' filial code.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ed_Filial.Text = Codigo_Filial
                        ' The filial validation handler is called directly to fill lbl_Filial for
                        ' the default code. The Cancel flag of the throw-away event args is never
                        ' read, so an unknown code only shows the provider error.
                        Call ed_Filial_Validating(Me, New System.ComponentModel.CancelEventArgs)
                        Call frm_Principal.ErrorProvider.Clear()
                    ' Edit mode is entered only with the change right. Without it nothing is
                    ' switched and the screen stays as it was. Delete availability still follows
                    ' the separate delete right.
                    Case 3 'Altera
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                    ' Browse state after a load. Fields use Habilita_Campo mode 2, and only Novo
                    ' and Editar can be re-enabled, each by its own right.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Call frm_Principal.ErrorProvider.Clear()
                        ' The current screen values are captured so that they can be compared with
                        ' the snapshot from the last browse state.
                        Vetor_Dados_Atual = [Carrega_Vetor_Dados_Tela](Me)
                        ' Example: the record is loaded (Anterior becomes the first snapshot),
                        ' then edited and saved. Gravar calls Localizar, which reaches this point
                        ' with Anterior.Length > 1, so both snapshots are passed to
                        ' Grava_Vetor_Dados_Tela for this table and record code.
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_CONTROLE_ENTREGAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next save. This is an
                        ' array reference assignment, so both fields point to the same array until
                        ' the next capture replaces Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current record. An unsaved record is saved first, and printing stops if it still
    ''' has no code. A saved record being edited by a user with the change right is offered a save.
    ''' The report is then filtered to this record's code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' lbl_Cod holds the record code only after a save or load. Non-numeric text means the
            ' screen is a new, unsaved record.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Example: with lbl_Cod showing 125, the report formula becomes
            ' {SEL_CONTROLE_ENTREGAS.CD_LANCAMENTO} = 125.
            Ds_Formula_Relatorio = "{SEL_CONTROLE_ENTREGAS.CD_LANCAMENTO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Controle_Entrega.lay", "RELAÇÃO ENTREGA DE PRODUTOS.", "Relatório Controle de Entrega de Produtos")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode for the loaded record. Records whose origin is NFV or OUT are refused with
    ''' a message, and the call is ignored when btn_Editar is disabled (no change right, or already
    ''' editing).
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Gravar marks hand-entered records with DS_ORIGEM "DIG". Any other origin except
            ' these two is editable here.
            Select Case lbl_Origem.Text
                Case Is = "NFV", "OUT"
                    MsgBox("Você não pode Alterar um Registro Lançado Automáticamente." & vbNewLine & _
                           "CANCELE A NOTA FISCAL.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
            End Select
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            ' Focus is moved only when the field is enabled, because Focus on a disabled control
            ' does nothing useful.
            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar, which also
    ''' returns the buttons to the browse state. An unsaved screen is cleared and set back to the
    ''' new-record state.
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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the saved record after a confirmation that defaults to No, or, for an unsaved
    ''' screen, only asks whether to discard it. Both paths end in Novo(2), which closes the edit
    ''' recordset and starts a fresh record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric code means a row exists in TBL_CONTROLE_ENTREGAS, so it is deleted by that
            ' key.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONTROLE_ENTREGAS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Novo(2) skips Novo's own save prompt and closes TbControle_Entrega, so the next
            ' Gravar opens a new empty set instead of writing to a stale row.
            Call Novo(2)
            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the screen. It returns at once when btn_Salvar is disabled. Otherwise it
    ''' checks required fields, fills the shared recordset for either a new row or the loaded row,
    ''' updates, fetches the new key when needed, and reloads the record. The Comando argument is
    ''' not read in the body.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued TAB, processed by the DoEvents below, moves focus off the current field
            ' so that its Validating handler runs before the required-field checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Each missing required value sets an error on its control. The checks do not stop
            ' early, so every failing field is flagged in one pass.
            If Not IsNumeric(txt_Entidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.")
            If Not IsNumeric(ed_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
            If Not IsNumeric(txt_Documento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.")
            If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            If Not IsDate(txt_DtLancamento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.")
            ' Verifica_ErrorProvider reports whether any control still carries an error, including
            ' ones left by the lookup Validating handlers, and the save is refused while it does.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                Loading_Inicia(False)
                With TbControle_Entrega
                    ' State 0 is adStateClosed. With no loaded record the set is opened on a key
                    ' that the WHERE clause presents as impossible, which yields an updatable
                    ' empty set for AddNew.
                    If .State = 0 Then
                        Dim SQL As String = "SELECT * FROM DBO.TBL_CONTROLE_ENTREGAS WHERE (CD_LANCAMENTO = 0)"
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        SQL = vbNullString
                    End If
                    ' Only an unsaved screen adds a row and stamps its creating user and the DIG
                    ' origin. A loaded record keeps both and is updated in place on the row
                    ' Localizar left current.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("DS_ORIGEM").Value = "DIG"
                    End If
                    ' The last-change user, company and all screen values are written on every
                    ' save, for new and existing rows alike.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = ed_Filial.Text
                    .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    ' The transporter is optional. A blank or non-numeric entry stores a database
                    ' null instead of failing the conversion.
                    If IsNumeric(txt_Transportador.Text) Then
                        .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                    Else
                        .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                    End If
                    ' CDbl relies on Formata_Campos and the Validating handlers having left these
                    ' fields numeric. A blank quantity would throw here and land in the Catch.
                    .Fields("NR_DOCUMENTO").Value = CDbl(txt_Documento.Text)
                    .Fields("NR_QUANTIDADE_DEBITO").Value = CDbl(txt_NrDebito.Text)
                    .Fields("NR_QUANTIDADE_CREDITO").Value = CDbl(txt_NrCredito.Text)
                    .Fields("VL_LANCAMENTO").Value = CDbl(txt_VlDocumento.Text)
                    .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                    .Fields("DS_HISTORICO").Value = txt_Historico.Text
                    .Fields("DS_OBSERVACOES").Value = txt_OBS.Text
                    ' The update timestamp comes from the database server rather than the local
                    ' clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                ' For a new row the generated key is read back so that the screen and the reload
                ' below refer to it.
                If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_CONTROLE_ENTREGAS")
                Codigo_Pesquisado = lbl_Cod.Text
                ' Localizar closes and reopens the recordset on the view for this code, which
                ' refreshes the joined description labels and sets the browse state.
                Call Localizar()
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' State 1 is adStateOpen. A pending AddNew or edit is abandoned only when the set is
            ' open and on a current row, because CancelUpdate needs a current record.
            If TbControle_Entrega.State = 1 AndAlso Not TbControle_Entrega.BOF AndAlso Not TbControle_Entrega.EOF Then TbControle_Entrega.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado. It returns at once when that
    ''' code is 0. Otherwise it clears the screen and reopens the edit recordset on
    ''' SEL_CONTROLE_ENTREGAS, copies each field that holds a usable value, and sets the browse
    ''' state.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Callers set Codigo_Pesquisado before calling (Gravar, Cancelar, the search form). A
            ' value of 0 means nothing was chosen.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbControle_Entrega
                ' The recordset may still be open from the previous load, so it is closed before
                ' being reopened with a new query.
                If .State = 1 Then .Close()
                Dim SQL As String = "SELECT * FROM DBO.SEL_CONTROLE_ENTREGAS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The request is cleared as soon as it is used, so a later call with no new search
                ' exits at the check above.
                Codigo_Pesquisado = 0
                SQL = vbNullString
                ' With no matching row, the loading indicator is ended and the screen is left
                ' cleared in its previous button state, because Controla_Botoes(4) is skipped.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' Each value is copied only when it is numeric, a date or non-null. A null
                    ' column leaves the field as Type_Cast cleared it, instead of throwing on
                    ' assignment.
                    If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    If IsNumeric(.Fields("NR_QUANTIDADE_DEBITO").Value) Then txt_NrDebito.Text = .Fields("NR_QUANTIDADE_DEBITO").Value
                    If IsNumeric(.Fields("NR_QUANTIDADE_CREDITO").Value) Then txt_NrCredito.Text = .Fields("NR_QUANTIDADE_CREDITO").Value
                    If IsNumeric(.Fields("VL_LANCAMENTO").Value) Then txt_VlDocumento.Text = .Fields("VL_LANCAMENTO").Value
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then txt_Historico.Text = .Fields("DS_HISTORICO").Value
                    If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txt_OBS.Text = .Fields("DS_OBSERVACOES").Value
                    If Not IsDBNull(.Fields("DS_ORIGEM").Value) Then lbl_Origem.Text = .Fields("DS_ORIGEM").Value
                    If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    ' These columns exist only in the view, not in TBL_CONTROLE_ENTREGAS, so they
                    ' fill read-only labels with names for the codes.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                End If
            End With
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request: it is ignored when btn_Novo is disabled,
    ''' and it offers to save a record being edited. Comando 2 comes after a delete and closes the
    ''' edit recordset. All paths then clear the screen, default the numeric fields and set the
    ''' new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar means the screen is in new or edit mode, so pending input
                ' may exist. Gravar exits silently when btn_Salvar is off.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            ' The set is closed only after a delete. In other cases it stays open on the last
            ' loaded row until Localizar reopens it, but lbl_Cod being cleared makes Gravar call
            ' AddNew.
            If Comando = 2 Then If TbControle_Entrega.State = 1 Then TbControle_Entrega.Close()
            ' Type_Cast runs before Formata_Campos, so the numeric fields it clears are then
            ' refilled with zero.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the three numeric fields into the Standard number format, replacing blank or
    ''' non-numeric text with 0 first. Gravar's CDbl calls depend on this.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            ' Format would not turn non-numeric text into a number, so such text is replaced by 0
            ' before formatting.
            If Not IsNumeric(txt_NrCredito.Text) Then txt_NrCredito.Text = 0
            If Not IsNumeric(txt_NrDebito.Text) Then txt_NrDebito.Text = 0
            If Not IsNumeric(txt_VlDocumento.Text) Then txt_VlDocumento.Text = 0
            txt_NrCredito.Text = Format(txt_NrCredito.Text, "Standard")
            txt_NrDebito.Text = Format(txt_NrDebito.Text, "Standard")
            txt_VlDocumento.Text = Format(txt_VlDocumento.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and releases both recordsets only when they are open (State 1), then hands the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Controle_Entrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbControle_Entrega.State = 1 Then TbControle_Entrega.Close()
            TbControle_Entrega = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Guards closing for users with the change right. Closing while editing asks whether to save,
    ''' discard or stay. Afterwards the close is cancelled while any control still has a validation
    ''' error, which covers a Yes whose Gravar failed validation.
    ''' </summary>
    Private Sub frm_Controle_Entrega_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The default button is Cancel, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & _
                                       "Salvar Registro?", MsgBoxStyle.Question + CInt(MsgBoxStyle.YesNoCancel) + _
                                       CInt(MsgBoxStyle.DefaultButton3), My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after a discard.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            ' Returning here skips the error-provider check below, so the form
                            ' stays open whatever errors exist.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After No the provider was cleared, so this lets the close go ahead. After Yes,
                ' errors left by a failed validation keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for every toolbar action, whether typed or sent by the button Click
    ''' handlers. Shortcut codes are the shared Cd_ values, and every case needs Shift to be up.
    ''' </summary>
    Private Sub frm_Controle_Entrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                ' Because = binds tighter than And, with Shift up e.Shift = 0 is True (-1), and
                ' Cd_Novo And -1 gives Cd_Novo itself. With Shift down it gives Cd_Novo And 0 = 0,
                ' which matches no real key code.
                Case Cd_Novo And e.Shift = 0
                    e.Handled = False
                    Call Novo(0)
                    If txt_Entidade.Enabled = True Then txt_Entidade.Focus()
                Case Cd_Salvar And e.Shift = 0
                    e.Handled = False
                    Call Gravar(0)
                ' Opens the record search. A user with the change right who is editing a record
                ' that Verifica_Localizar approves is offered a save (default No), and No clears
                ' the error marks.
                Case Cd_Pesquisar And e.Shift = 0
                    e.Handled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTROLE_ENTREGAS", "CD_LANCAMENTO") = True Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Gravar(0)
                                Else
                                    Call frm_Principal.ErrorProvider.Clear()
                                End If
                            End If
                        End If
                    End If
                    ' Remaining validation errors block the search, so the user must fix or
                    ' discard them first.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    frm_Nome = Me.Name
                    ' The caller name is stored in frm_Nome before the search form opens.
                    ' Localizar then loads whatever code is left in Codigo_Pesquisado, and returns
                    ' immediately when it is still 0.
                    Call Centra_Pesquisa(frm_PesqControle_Entrega, "frm_Controle_Entrega", False, False)
                    Call Localizar()
                Case Cd_Imprimir And e.Shift = 0
                    e.Handled = False
                    Call Relatorio()
                Case Cd_Editar And e.Shift = 0
                    e.Handled = False
                    Call Alterar()
                Case Cd_Excluir And e.Shift = 0
                    e.Handled = False
                    Call Excluir()
                ' Focus is moved before Cancelar, so the field that had focus is validated before
                ' the screen is reloaded or cleared.
                Case Cd_Cancelar And e.Shift = 0
                    e.Handled = False
                    If txt_Entidade.Enabled = True Then txt_Entidade.Focus()
                    Call Cancelar()
                Case Cd_InfoTab And e.Shift = 0
                    e.Handled = False
                    Call Informacao_Tabelas(Me, "TBL_CONTROLE_ENTREGAS", "SEL_CONTROLE_ENTREGAS")
                Case Cd_Sair And e.Shift = 0
                    e.Handled = False
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_Controle_Entrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Start-up order: permissions must load first, because Novo(0) at the end runs
    ''' Controla_Botoes, which reads TbPermissoes. The edit recordset gets its connection and client
    ''' cursor before any Open call relies on them.
    ''' </summary>
    Private Sub frm_Controle_Entrega_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' A client-side cursor is used, and Localizar's RecordCount check depends on that
            ' count being available.
            With TbControle_Entrega
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key instead of calling the action, so the
    ''' button runs the same path as the key in the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Chamou is set only by the button, before the key is sent. Pressing the shortcut key
    ''' directly does not set it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this form with frm_Nome set to CHAMOU_CADASTRO and a pending
    ''' positive code, that record is loaded as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Controle_Entrega_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome 'Quem Chamou esta Tela
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "ENTIDADES"
    ''' <summary>
    ''' Quantity and value fields share one pattern: a status hint on focus, input filtered through
    ''' NumerosD, SemFocus on leaving, and Formata_Campos on validation.
    ''' </summary>
    Private Sub txt_NrCredito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCredito.GotFocus
        Call ComFocus(Me, txt_NrCredito, "Quantidade Crédito/Entrada.")
    End Sub
    Private Sub txt_NrCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCredito.KeyPress
        ' The filter gets the key code and the field's current text and returns the code to keep,
        ' so it can reject a character depending on what is already typed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_NrCredito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCredito.LostFocus
        Call SemFocus(Me, txt_NrCredito, 1)
    End Sub
    Private Sub txt_NrCredito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCredito.Validating
        Try
            ' Text equal to the shared txt_DescCampo value is passed through unformatted.
            If txt_NrCredito.Text = txt_DescCampo Then Exit Sub
            ' Formata_Campos reformats all three numeric fields, not just this one.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NrDebito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDebito.GotFocus
        Call ComFocus(Me, txt_NrDebito, "Quantidade Débito/Saída.")
    End Sub
    Private Sub txt_NrDebito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDebito.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_NrDebito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDebito.LostFocus
        Call SemFocus(Me, txt_NrDebito, 1)
    End Sub
    Private Sub txt_NrDebito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDebito.Validating
        Try
            If txt_NrDebito.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número do Documento.")
    End Sub
    ''' <summary>
    ''' The document number has no Validating handler. Gravar's IsNumeric check is its only
    ''' required-value rule.
    ''' </summary>
    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub
    Private Sub txt_VlDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.GotFocus
        Call ComFocus(Me, txt_VlDocumento, "Valor do Documento.")
    End Sub
    Private Sub txt_VlDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDocumento.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.LostFocus
        Call SemFocus(Me, txt_VlDocumento, 1)
    End Sub
    Private Sub txt_VlDocumento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDocumento.Validating
        Try
            If txt_VlDocumento.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.")
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Histórico do Lançamento.")
    End Sub
    ''' <summary>
    ''' Free-text history input goes through Letras instead of the numeric filters.
    ''' </summary>
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.")
    End Sub
    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' The date field accepts only what the Numeros filter returns, and Format_Data on
        ' validation turns the text into a date.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank date only sets an error and still lets focus leave. A date that Format_Data rejects
    ''' cancels validation and keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.")
            ElseIf Trim(txt_DtLancamento.Text) <> "" Then
                If Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The extra argument 1 is passed to ComFocus for this lookup field, as it is for the filial
    ''' and transporter codes.
    ''' </summary>
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try
            Call ComFocus(Me, txt_Entidade, "Código do Fornecedor.", 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try
            Call SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The shared lookup key opens the entity search from inside the field.
    ''' </summary>
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Resolves the typed entity code to a name. An unknown code sets an error and keeps focus. A
    ''' non-numeric entry clears the name and flags the field as required without holding focus.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim TbEntidade As New ADODB.Recordset
                With TbEntidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The code is already known to be numeric here, so the query matches it as a
                ' number.
                Dim SQL As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text & ""
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, SQL)
                SQL = vbNullString
                With TbEntidade
                    ' Client cursor, so RecordCount is exact. Zero rows means the code does not
                    ' exist in SEL_ENTIDADES.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Fornecedor com este Código")
                        e.Cancel = True
                    Else
                        ' A found code clears the error by passing an empty message to
                        ' Provider_Erro.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                    End If
                    .Close()
                End With
                TbEntidade = Nothing
            Else
                lbl_Entidade.Text = vbNullString
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome holds the form name before the search opens. The second argument names the screen
    ''' the search belongs to.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Try
            Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Try
            Call SemFocus(Me, ed_Filial, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the filial code to a name within the session's company. An empty code is flagged
    ''' and exits before the lookup. An unknown code cancels validation, while a non-numeric code
    ''' clears the name and flags the field.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
                Exit Sub
            Else
                If ed_Filial.Text = txt_DescCampo Then Exit Sub
            End If
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Tb_Auxiliar As New ADODB.Recordset
                With Tb_Auxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Filiais are looked up only within Codigo_Empresa, so a code that exists under
                ' another company fails here.
                Dim SQL As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Auxiliar, SQL)
                SQL = vbNullString
                With Tb_Auxiliar
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "")
                    End If
                    .Close()
                End With
                Tb_Auxiliar = Nothing
            Else
                lbl_Filial.Text = vbNullString
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.")
    End Sub
    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Resolves the product code to a name and clears the name whenever the code is blank or
    ''' non-numeric. An unknown code, or one not offered to the current filial, keeps focus with an
    ''' error.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.")
                lbl_Produto.Text = vbNullString
                Exit Sub
            Else
                If txt_Produto.Text = txt_DescCampo Then Exit Sub
            End If
            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()
                Dim Tb_Auxiliar As New ADODB.Recordset
                With Tb_Auxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The product must have no filial list, an empty one, or a list that contains the
                ' session's filial. Example: "1; 3" becomes ";1;3;", which matches LIKE '%;3;%'
                ' for filial 3 but not for 13, because the added semicolons delimit each code. The
                ' check uses Codigo_Filial, not the code typed in ed_Filial.
                Dim SQL As String = String.Format("SELECT DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, NR_PERCENTUAL_RED_ICMS FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = {0} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{1};%')", txt_Produto.Text, Codigo_Filial)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Auxiliar, SQL)
                SQL = vbNullString
                With Tb_Auxiliar
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
                    End If
                    .Close()
                End With
                Tb_Auxiliar = Nothing
            Else
                lbl_Produto.Text = vbNullString
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The change history opens only for a record that has a code, since logs are written by record
    ''' code.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub
    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub
    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Transportador_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves an optional transporter code. The entity must have X_TRANSPORTADOR = 1 and pass the
    ''' extra filter from Get_Filtro_Entidade_Filial. A blank or non-numeric entry clears both the
    ''' name and the error, because Gravar stores null for it.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                Dim TbEntidade As New ADODB.Recordset
                With TbEntidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The query reads TBL_ENTIDADES directly, not the SEL_ENTIDADES view that the
                ' entity field uses, and the text returned by Get_Filtro_Entidade_Filial is
                ' appended to its WHERE clause.
                Dim SQL As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, SQL)
                SQL = vbNullString
                With TbEntidade
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código")
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "")
                    End If
                    .Close()
                End With
                TbEntidade = Nothing
            Else
                ' The error is cleared as well, so a previously rejected code does not block
                ' saving once the field is emptied.
                lbl_Transportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' This uses the same search form as the entity field. The _Transportador suffix on frm_Nome
    ''' lets it tell which field it is filling.
    ''' </summary>
    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click
        Try
            frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
