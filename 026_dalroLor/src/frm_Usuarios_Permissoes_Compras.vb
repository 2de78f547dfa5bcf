' Maintains one user's purchase-permission items, where each row ties a material code to minimum
' and maximum purchase quantities under a per-user item number, and lists them in a grid. Most
' toolbar buttons only replay their shortcut key through SendKeys, so actions enter through the
' form's KeyDown handler, which dispatches to Novo, Gravar, Alterar, Excluir, Cancelar or
' Relatorio. These actions share two recordsets. TbPermissoes is filled on Load and read by
' Controla_Botoes and the closing check to decide what is enabled. TbFluxograma holds the row on
' screen, and Gravar updates that row in place. Localizar fills the fields from one item and then
' calls Controla_Botoes(4), which snapshots the screen so a later reload can log changes; the
' owning user's code and name are read from the frm_Usuarios form.
Imports System.ComponentModel

Public Class frm_Usuarios_Permissoes_Compras

    ''' <summary>
    ''' Holds the item row currently shown. Localizar opens it on the view, Gravar writes through
    ''' it, and Novo(2) and FormClosed close it. Its connection and client-side cursor are set once
    ''' in Load, before any lookup or save opens it.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the logged-in user, filled on Load by
    ''' Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags gate the buttons, the
    ''' editable fields and the save prompts on printing and closing.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the item last opened by double-click. Carrega_Grid_Itens uses it to
    ''' reselect that row after a reload, and Excluir lowers it by one after a delete.
    ''' </summary>
    Private Linha_Atual As Integer

    ''' <summary>
    ''' Screen snapshots for the change history. Controla_Botoes(4) captures the current snapshot.
    ''' If the previous one has more than one element, both are passed to Grava_Vetor_Dados_Tela,
    ''' and the current one then becomes the new baseline. Novo resets both to a single element, so
    ''' a new entry starts without a baseline.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission view for this form name and the logged-in user into TbPermissoes
    ''' through a client-side cursor. It marks the caption as read-only when inclusion, deletion and
    ''' alteration are all denied; any single granted flag leaves the caption unchanged.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Buffer As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                                                    " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Buffer)
            Buffer = String.Empty

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes toolbar icons from the main form's shared image list by fixed index, so these indices
    ''' must follow that list's order. A missing index raises, and the Catch reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 for a blank new entry, 3 for editing the loaded
    ''' row, 4 for viewing a row after a lookup. Any other value changes nothing inside the Select.
    ''' When the user holds none of the three permissions, the mode is ignored and the form is
    ''' locked read-only.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And _
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' Habilita_Campo mode 2 is paired with the locked state everywhere in this form,
                ' and mode 1 with the editable state.
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False

                Me.btn_Salvar.Enabled = False

                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 ' Novo

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            ' Excluir on an unsaved entry asks whether to cancel the entry instead
                            ' of deleting, so enabling it here gives the user a way to discard the
                            ' new entry.
                            Me.btn_Excluir.Enabled = True

                        Else
                            Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If

                        ' Shrinking both snapshots to one element means the Controla_Botoes(4)
                        ' that follows saving this entry only stores a baseline and logs no
                        ' changes.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If Me.txt_Produto.Enabled = True Then
                            Me.txt_Produto.Focus()
                        End If

                        ' Proposes the next item number for the user shown on frm_Usuarios from
                        ' Busca_MaxItem over CD_ITEM. Gravar stores this value as the row's
                        ' CD_ITEM, and the duplicate check there excludes it.
                        Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_USUARIOS_PERMISSOES_COMPRAS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                        frm_Principal.ErrorProvider.Clear()

                        ' Turns the empty quantity boxes into formatted zeros, so a new entry
                        ' starts with numeric quantities.
                        Formata_Campos()

                    Case 3 ' Editar

                        ' Without alteration permission, mode 3 leaves every control as it was, so
                        ' pressing Editar has no visible effect.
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

                    Case 4 ' Localizar

                        ' View state locks the fields and offers Novo and Editar by permission.
                        ' Salvar, Excluir and Cancelar stay off until editing or a new entry
                        ' starts.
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

                        ' Snapshot of the fields as just loaded. After editing item 2 and saving,
                        ' Gravar's reload arrives here with the pre-edit snapshot of item 2 still
                        ' in Vetor_Dados_Anterior. That pair is handed to Grava_Vetor_Dados_Tela
                        ' under the row's lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_PERMISSOES_COMPRAS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints this user's permission report. An unsaved entry is saved first, and the report is
    ''' dropped if that save leaves no numeric ID. For a saved row with Editar disabled and
    ''' alteration allowed, the user is asked whether to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(Me.lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(Me.lbl_ID.Text) = False Then Exit Sub
            ElseIf (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings form is opened before the report's selection formula and layout
            ' are passed on.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Restricts the report to the owning user's code through the shared
            ' Ds_Formula_Relatorio. CLng raises on an empty or non-numeric code, and the Catch
            ' reports it.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_CODUSUARIO} = " & CLng(Me.ed_Usuario_Fluxo.Text)

            Centra_Relatorio("rel_Usuarios_Permissoes_Compras.lay", "PERMISSÕES DE COMPRA.", "Permissões de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for Editar. The Enabled test matters because the shortcut key reaches this
    ''' method directly, even when the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try

            If Me.btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If Me.txt_Produto.Enabled = True Then
                Me.txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards pending changes. A saved row (numeric lbl_ID) is read again from the database by
    ''' its item number. An unsaved entry is cleared and put back into new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(Me.lbl_ID.Text) Then

                ' Localizar reads its target from the shared Codigo_Pesquisado and resets it to 0
                ' once the query is open.
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()

            Else

                Type_Cast(Me)

                Controla_Botoes(1)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown item, or asks whether to discard an unsaved entry. In both cases it then
    ''' reloads the grid and starts a fresh entry through Novo(2). The Enabled guard also covers the
    ''' keyboard path.
    ''' </summary>
    Private Sub Excluir()
        Try

            If Me.btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " + Me.lbl_Produto.Text + "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Rows are deleted by owning user plus item number, not by lbl_ID, so ed_Item must
                ' hold the row's current number.
                Call Deleta_Dados("TBL_USUARIOS_PERMISSOES_COMPRAS", "(CD_CODUSUARIO = " & CLng(Me.ed_Usuario_Fluxo.Text) & ")" & _
                                    " AND (CD_ITEM = " & CLng(Me.ed_Item.Text) & ")")

                ' Aims the reselection at the row above the deleted one. For example, deleting
                ' index 3 reselects index 2, while deleting index 0 gives -1, which
                ' Carrega_Grid_Itens skips.
                Linha_Atual = (Linha_Atual - 1)

                ' Closes the gap left in the numbering before the grid is reloaded.
                Call Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Carrega_Grid_Itens()

            ' Mode 2 skips the save prompt that mode 0 shows, and it closes TbFluxograma so no row
            ' stays open.
            Call Novo(2)

            If Me.txt_Produto.Enabled = True Then
                Me.txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and writes the on-screen item. It inserts when lbl_ID is not numeric and otherwise
    ''' updates the row held open in TbFluxograma. It then reloads the item through Localizar and
    ''' refreshes the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Needed because the Salvar shortcut, Relatorio, Novo and FormClosing all call here
            ' without checking the button.
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is processed by the DoEvents below, which moves focus off the current
            ' box and lets its Validating handler run before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            Formata_Campos()

            ' The error icon set here is what Verifica_ErrorProvider finds below, which stops the
            ' save.
            If (IsNumeric(Me.txt_Produto.Text) = False) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Counts other items of the same user that carry this material. The row's own item
            ' number is excluded, so re-saving an unchanged row passes. Val turns an empty item
            ' box into 0.
            If (IsNumeric(Me.txt_Produto.Text) = True) AndAlso (Busca_Count("TBL_USUARIOS_PERMISSOES_COMPRAS", "CD_CODUSUARIO = " & CLng(Me.ed_Usuario_Fluxo.Text) & " AND CD_MATERIAL = " & Me.txt_Produto.Text & " AND CD_ITEM <> " & CLng(Val(Me.ed_Item.Text))) > 0) Then
                MsgBox("O Produto já esta vinculado para o Usuário Atual.", vbCritical, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código do Produto já esta vinculado para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                Me.txt_Produto.Focus()
                Exit Sub
            End If

            ' Any error still set on the shared ErrorProvider blocks the save, including errors
            ' left by the Validating handlers.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Buffer As String = ""

            With TbFluxograma

                ' A new entry is not added to the view row a load left open.
                If Not IsNumeric(Me.lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                ' State 0 means closed. Opening the base table filtered on user code 0 gives an
                ' updatable recordset with pessimistic locking for AddNew. An existing row is
                ' instead updated on the recordset Localizar left open.
                If .State = 0 Then
                    Buffer = "SELECT * FROM DBO.TBL_USUARIOS_PERMISSOES_COMPRAS WHERE (CD_CODUSUARIO = 0)"
                    .Open(Buffer, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Buffer = String.Empty
                End If

                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()
                    ' CD_USUARIO is written only on insert, while CD_USUARIOAT below is rewritten
                    ' on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_CODUSUARIO").Value = Me.ed_Usuario_Fluxo.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text

                ' Formata_Campos has just replaced non-numeric quantities with 0, so CDbl receives
                ' formatted numbers.
                .Fields("NR_QUANTIDADE_MINIMA_COMPRA").Value = CDbl(Me.txt_NrQuatidade_Minima.Text)
                .Fields("NR_QUANTIDADE_MAXIMA_COMPRA").Value = CDbl(Me.txt_NrQuatidade_Maxima.Text)

                ' The update timestamp comes from Busca_DataHora_Servidor, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its identity value in lbl_ID, so from now on the form treats it as
            ' saved. Both branches then reload the item through Localizar, which switches to view
            ' mode and takes the change-log snapshot.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = Busca_Identity("TBL_USUARIOS_PERMISSOES_COMPRAS")
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()

            ' When the X_Novo_Registro_Item setting is on, the New shortcut is queued so another
            ' entry starts right after the save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Drops pending field changes on the current record before the error is reported. The
            ' BOF/EOF test skips this when the recordset has no current row.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado, for the user on frm_Usuarios, from the
    ''' view into the fields. It leaves TbFluxograma open on that row for Gravar to update.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' 0 means no target, and callers set Codigo_Pesquisado just before calling.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With Me

                Dim Buffer As String = ""

                With TbFluxograma

                    ' State 1 means open. The previous row must be closed before the recordset is
                    ' reopened on the new query.
                    If .State = 1 Then .Close()

                    Buffer = "SELECT * FROM DBO.SEL_USUARIOS_PERMISSOES_COMPRAS WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                    .Open(Buffer, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    ' Reset at once, so a later call without a new target stops at the guard
                    ' above.
                    Codigo_Pesquisado = 0
                    Buffer = String.Empty

                    ' With no matching row, the form still switches to view mode and returns
                    ' without filling the fields.
                    If .RecordCount <= 0 Then

                        Controla_Botoes(4)
                        Call Loading_Fim(False)

                        Exit Sub

                    End If

                    ' Each column is copied only when it holds a number or a date, so a NULL
                    ' column leaves its box as Type_Cast left it.
                    If IsNumeric(TbFluxograma.Fields("CD_ID").Value) Then Me.lbl_ID.Text = TbFluxograma.Fields("CD_ID").Value
                    If IsNumeric(TbFluxograma.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = TbFluxograma.Fields("CD_ITEM").Value
                    If IsNumeric(TbFluxograma.Fields("CD_MATERIAL").Value) Then Me.txt_Produto.Text = TbFluxograma.Fields("CD_MATERIAL").Value

                    If IsNumeric(TbFluxograma.Fields("NR_QUANTIDADE_MINIMA_COMPRA").Value) Then Me.txt_NrQuatidade_Minima.Text = TbFluxograma.Fields("NR_QUANTIDADE_MINIMA_COMPRA").Value
                    If IsNumeric(TbFluxograma.Fields("NR_QUANTIDADE_MAXIMA_COMPRA").Value) Then Me.txt_NrQuatidade_Maxima.Text = TbFluxograma.Fields("NR_QUANTIDADE_MAXIMA_COMPRA").Value

                    If IsDate(TbFluxograma.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = TbFluxograma.Fields("DT_CADASTRO").Value
                    If IsDate(TbFluxograma.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = TbFluxograma.Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' tratamento para filtrar possiveis registros órfãos 
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                End With

                ' Refills the header from frm_Usuarios because Shown's direct-lookup path exits
                ' before its own call to Carrega_Dados_Cabecalho.
                Carrega_Dados_Cabecalho()

                ' Must follow the field fill, because mode 4 snapshots the screen for the change
                ' log.
                Controla_Botoes(4)

                Formata_Campos()

                Call Loading_Fim(False)

                frm_Principal.st_Status.Text = "Pronto."

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry. Comando 0 (shortcut, toolbar or Load) respects the Novo button and
    ''' offers to save work in progress. Comando 2, used after Excluir, skips both checks and closes
    ''' TbFluxograma.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Me.btn_Novo.Enabled = False Then Exit Sub

                ' Editar is disabled during a new entry or an edit. If Salvar is off, Gravar
                ' returns without saving.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbFluxograma.State = 1 Then TbFluxograma.Close()
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the owning user's code and name from frm_Usuarios. ed_Usuario_Fluxo is then the user
    ''' code used for saves, deletes, renumbering, the report and the grid query.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Usuario_Fluxo.Text = frm_Usuarios.lbl_Cod.Text
            Me.lbl_Usuario_Fluxo.Text = frm_Usuarios.txt_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the view for the owning user, ordered by item number, through a new
    ''' DataSet and BindingSource on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim TbGridLocal As New DataSet
            Dim GridSource As New BindingSource

            ' CLng raises while ed_Usuario_Fluxo is empty, so Carrega_Dados_Cabecalho must run
            ' first, as it does in Shown.
            Dim Buffer As String = "SELECT * FROM DBO.SEL_USUARIOS_PERMISSOES_COMPRAS WHERE (CD_CODUSUARIO = " & CLng(Me.ed_Usuario_Fluxo.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Set_Data_Pesquisa(Buffer, TbGridLocal, "SEL_USUARIOS_PERMISSOES_COMPRAS", 0)

            GridSource.DataSource = TbGridLocal
            GridSource.DataMember = TbGridLocal.Tables("SEL_USUARIOS_PERMISSOES_COMPRAS").TableName

            dgv_Detalhamento.DataSource = GridSource

            If (dgv_Detalhamento.RowCount = 0) Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected and the remembered row selected. For example, Linha_Atual 2
                ' leaves index 2 as the only selected row, while 0 or -1 keeps the default
                ' selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)
            Buffer = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers this user's items as 1, 2, 3… in their current CD_ITEM order, so a delete leaves
    ''' no gap. For example, items 1, 2, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbUpdItem As New ADODB.Recordset
            Dim Buffer As String

            With TbUpdItem

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Buffer = "SELECT * FROM DBO.TBL_USUARIOS_PERMISSOES_COMPRAS WHERE (CD_CODUSUARIO = " & CLng(Me.ed_Usuario_Fluxo.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbUpdItem, Buffer)
                Buffer = String.Empty

                If TbUpdItem.RecordCount > 0 Then

                    Dim iContador As Integer = 1

                    TbUpdItem.MoveFirst()

                    Do While Not TbUpdItem.EOF

                        ' The client-side recordset keeps the old numbers, so each WHERE matches
                        ' by the original CD_ITEM. Rows are visited in ascending order, so every
                        ' number assigned so far is below the current one and no renumbered row is
                        ' matched again.
                        CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES_COMPRAS SET CD_ITEM = " & iContador & " WHERE (CD_CODUSUARIO = " & CLng(Me.ed_Usuario_Fluxo.Text) & ") AND (CD_ITEM = " & TbUpdItem.Fields("CD_ITEM").Value & ")")

                        iContador += 1
                        TbUpdItem.MoveNext()

                    Loop

                End If

                TbUpdItem.Close()

            End With

            TbUpdItem = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the headers of the first three grid columns by position. Turning off
    ''' AutoGenerateColumns makes later binding fill only the designer's columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a non-numeric quantity with 0 and formats both boxes with the Standard format
    ''' (thousand separators, two decimals). For example, 1500 becomes 1,500.00 under an English
    ''' culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(Me.txt_NrQuatidade_Maxima.Text) = False Then Me.txt_NrQuatidade_Maxima.Text = 0
            If IsNumeric(Me.txt_NrQuatidade_Minima.Text) = False Then Me.txt_NrQuatidade_Minima.Text = 0

            Me.txt_NrQuatidade_Maxima.Text = Format(Me.txt_NrQuatidade_Maxima.Text, "Standard")
            Me.txt_NrQuatidade_Minima.Text = Format(Me.txt_NrQuatidade_Minima.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Declarações de Funcões / Procedimentos"

    ''' <summary>
    ''' Closes both recordsets if they are open (State 1), drops them, and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: toolbar clicks replay their shortcut key here. Only keys pressed without
    ''' Shift act. Keys typed in child controls arrive here only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
                End If

                Call Novo(0)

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

                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
                End If

                Call Cancelar()

            Else

                ' Table information and exit are checked after the six editing actions, also
                ' without Shift.
                If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                    e.Handled = False
                    Informacao_Tabelas(Me, "TBL_USUARIOS_PERMISSOES_COMPRAS", "SEL_USUARIOS_PERMISSOES_COMPRAS")

                ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                    e.Handled = False
                    Me.Close()

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key typed on the form.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from another form marked CHAMOU_CADASTRO with a target item, it goes straight to
    ''' Localizar. That path skips the header alignment, the grid load and the maximizing below.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case Is = "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. TbFluxograma gets its connection and cursor before any lookup or save opens
    ''' it.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With Me.TbFluxograma
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With alteration allowed and Editar disabled, an unsaved entry or edit prompts on close, and
    ''' Cancel keeps the form open. Answering No clears the errors, so the check below lets the form
    ''' close. Answering Yes saves, and the form stays open while any field error remains.
    ''' </summary>
    Private Sub frm_Usuarios_Permissoes_Compras_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (TbPermissoes.Fields("X_Alterar").Value = True) Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbDefaultButton3 + vbYesNoCancel, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, answering No also disposes the form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaying the shortcut makes the click go through KeyDown, including the permission and
    ''' Enabled checks of the target method.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked row by its CD_ITEM and remembers its index, so the row can be
    ''' reselected after the grid reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If (Me.dgv_Detalhamento.RowCount <= 0) Then Exit Sub

            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Available only for a saved row. frm_Nome is set to this form's name before the change-log
    ''' search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, Me.txt_Produto, "Código do Produto.", 1)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, Me.txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each keystroke is replaced by the character Numeros returns for its code.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search-field key opens the material search, the same as clicking btn_Produto.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed material code and shows its description. An unknown code sets an error
    ''' and cancels validation, so focus stays in the box. Empty or non-numeric text clears both the
    ''' description and the error.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try

            If Me.txt_Produto.Text = txt_DescCampo Then Exit Sub

            If (IsNumeric(Me.txt_Produto.Text) = True) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim TbPesquisa_Cliente As New ADODB.Recordset
                Dim Buffer As String

                With TbPesquisa_Cliente

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Buffer = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Me.txt_Produto.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa_Cliente, Buffer)
                    Buffer = String.Empty

                    If (.RecordCount = 0) Then

                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' An empty message clears the error icon, so Gravar's ErrorProvider check
                        ' passes for this box.
                        Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    TbPesquisa_Cliente = Nothing

                End With

            Else

                Me.lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles btn_Produto. It records this form in frm_Nome and opens the material search.
    ''' </summary>
    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuatidade_Maxima_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuatidade_Maxima.GotFocus
        Call ComFocus(Me, Me.txt_NrQuatidade_Maxima, "Quantidade Máxima de Compra do Produto.", 0)
    End Sub

    Private Sub txt_NrQuatidade_Maxima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuatidade_Maxima.KeyPress
        ' NumerosD also receives the box's current text, so which characters are allowed can
        ' depend on what is already typed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuatidade_Maxima_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuatidade_Maxima.KeyDown

        ' Ctrl combinations are ignored here. Enter offers to save, with No as the default answer.
        If e.Modifiers = Keys.Control Then Exit Sub

        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_NrQuatidade_Maxima_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuatidade_Maxima.LostFocus
        Call SemFocus(Me, Me.txt_NrQuatidade_Maxima, 1)
    End Sub

    ''' <summary>
    ''' Reformats both quantity boxes, not only this one, whenever either box is validated.
    ''' </summary>
    Private Sub txt_NrQuatidade_Maxima_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuatidade_Maxima.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrQuatidade_Minima_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuatidade_Minima.GotFocus
        Call ComFocus(Me, Me.txt_NrQuatidade_Minima, "Quantidade Mínima de Compra do Produto.", 0)
    End Sub

    Private Sub txt_NrQuatidade_Minima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuatidade_Minima.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuatidade_Minima_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuatidade_Minima.LostFocus
        Call SemFocus(Me, Me.txt_NrQuatidade_Minima, 1)
    End Sub

    ''' <summary>
    ''' Same shared formatting as the maximum box, so either box leaves both formatted.
    ''' </summary>
    Private Sub txt_NrQuatidade_Minima_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuatidade_Minima.Validating
        Call Formata_Campos()
    End Sub

#End Region

End Class
