' Edits the document lines (document number, material, quantity, capacity) that belong to the lot
' currently open in frm_Lotes, using ADODB recordsets on the shared connection CnBanco. Every
' query takes the lot code from frm_Lotes.lbl_Cod or from ed_Lote, so that form must hold a saved
' lot while this one is open. Toolbar clicks send the configured shortcut key back to the form,
' and KeyDown routes each key to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio, so mouse
' and keyboard follow one path. Controla_Botoes sets button and field state for command 1 (new), 3
' (edit) and 4 (after load, save or cancel), gated by the permission flags in TbPermissoes. After
' a save or delete, Atualiza_Quantidades writes the sum of quantity × capacity into TBL_LOTES, and
' the grid is reloaded.
Imports ADODB
Public Class frm_Lotes_Notas_Fiscais
    ''' <summary>
    ''' Holds the item being edited. Localizar opens it on a single lot/item row. Gravar opens it
    ''' empty when it is closed so that AddNew has a schema. Novo(2) closes it after a delete.
    ''' </summary>
    Private TbLotesNF As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Gets its connection and client cursor on Load and is closed and released in FormClosed.
    ''' </summary>
    Private TbLotes_Total As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Filled on Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' decide button state, so it must be open before Controla_Botoes, Relatorio or FormClosing
    ''' read it.
    ''' </summary>
    Private TbPermissoes As Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Grid row index remembered on double-click and reselected by Carrega_Grid_Itens. Excluir
    ''' lowers it by one so that, after deleting the row at index 3, the selection moves to index 2.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. Controla_Botoes(4) compares the current
    ''' snapshot with the previous one for the change log, and a one-element array means no previous
    ''' snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Definições"

    ''' <summary>
    ''' Opens TbPermissoes for this form's name and the current user code, then marks the caption
    ''' read-only when the include, delete and alter flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim ssql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The first returned row supplies the flags checked below; the method name and form
            ' name are passed for error context.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ssql)

            ssql = String.Empty

            ' Read-only only when all three flags are False; any one True keeps the normal
            ' caption.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Buttons take images by fixed index from the main form's shared ImageList, so reordering that
    ''' list changes the icons here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus   '// Carrega a lista de imagens no menu
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)           '// Imagem do Botão Novo
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)         '// Imagem do Botão Editar
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)        '// Imagem do Botão Excluir
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)       '// Imagem do Botão Imprimir
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)         '// Imagem do Botão Salvar
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)       '// Imagem do Botão Cancelar
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)          '// Imagem do Botão Ajuda
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)     '// Imagem do Botão Informação
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)            '// Imagem do Botão Sair

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Command 1 prepares a blank new record, 3 unlocks the loaded record for editing, and 4 locks
    ''' the screen after a load, save or cancel and logs changes. Any other value only updates the
    ''' status bar. A user with no include, alter or delete permission gets the locked layout
    ''' whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            '// Verifica as permissoes para o user.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The value 2 is passed on every locked path and 1 on every path that allows
                ' typing.
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 ' // NOVO
                        ' Include permission decides whether the blank record can be typed into
                        ' and saved; without it, the fields stay locked even though the screen was
                        ' cleared.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element keeps the next
                        ' Controla_Botoes(4) from logging a comparison against the record shown
                        ' before the new one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If Me.txt_NrDocumento.Enabled = True Then
                            Me.txt_NrDocumento.Focus()
                        End If

                        ' Formata_Campos puts 0.00 into the emptied numeric fields, and
                        ' Carrega_Dados_Cabecalho refills the lot header that Type_Cast cleared.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' // ALTERAR

                        ' Without alter permission Case 3 changes nothing, so the buttons keep
                        ' their locked state from the last Case 4.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                            Formata_Campos()
                        End If

                    Case 4 '// Grava / Cancela / Outros

                        ' Locks the fields and leaves only New and Edit available, each subject to
                        ' its permission flag.
                        Call Habilita_Campo(2, Me)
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
                        Call Formata_Campos()

                        ' Takes the snapshot of the record as just loaded or saved, so it becomes
                        ' the baseline for the next comparison.
                        Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())

                        ' Trace: after Novo the previous array has length 1, so the first display
                        ' after saving only stores a baseline. An edit followed by a save reaches
                        ' here with a full previous snapshot, and the differences are written
                        ' against TBL_LOTES_NOTAS_FISCAIS and the ID in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_LOTES_NOTAS_FISCAIS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only a saved record. An unsaved one is saved first and printing stops if that save
    ''' fails, and a record being edited (Edit disabled while alter is allowed) gets an optional
    ''' save prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                ' 36 is Yes/No with the question icon, and 6 is the Yes answer.
                If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                    Call Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from the lot shown in ed_Lote; for lot 15 it becomes
            ' {SEL_COMPRAS_SOLICITACAO.CD_LOTE} = 15.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LOTE} = " & ed_Lote.Text

            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The button check also stops the shortcut key from entering edit mode while Edit is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)

            If txt_NrDocumento.Enabled = True Then
                txt_NrDocumento.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards the edits.
    ''' An unsaved one is cleared and restarted as a new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Codigo_Pesquisado is shared with Localizar, which reads it and then resets it to
                ' 0.
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A saved item is deleted by its lot and item pair and the lot total and item numbers are then
    ''' rebuilt. For an unsaved record only the cancel prompt runs. Both paths reload the grid and
    ''' start a new blank record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then

                ' 292 is Yes/No with the question icon and No as the default button, and 7 is the
                ' No answer.
                If MsgBox("Confirma Exclusão do Documento : " & txt_NrDocumento.Text & "?", 292, My.Application.Info.Title) = 7 Then
                    Exit Sub
                End If

                Loading_Inicia()

                Call Deleta_Dados("TBL_LOTES_NOTAS_FISCAIS", "(CD_LOTE = " & CLng(ed_Lote.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                ' The total is recomputed before renumbering because it does not depend on
                ' CD_ITEM. Renumbering then closes the gap, so items 1, 2, 3 become 1, 3 after
                ' deleting item 2 and then 1, 2.
                Call Atualiza_Quantidades()
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", 292, My.Application.Info.Title) = 7 Then
                    Exit Sub
                End If
            End If
            Call Carrega_Grid_Itens()
            ' Mode 2 closes TbLotesNF, so the next save opens a fresh empty recordset instead of
            ' reusing the row that was deleted.
            Call Novo(2)

            If txt_NrDocumento.Enabled = True Then
                txt_NrDocumento.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, inserts or updates one item row through TbLotesNF, reloads
    ''' the record through Localizar, and then refreshes the lot total and grid. It does nothing
    ''' while Save is disabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim sSql As String

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Moving focus runs the leaving field's Validating (which formats numbers) before the
            ' values are read. The DoEvents that follows lets the key be processed.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only a numeric value of zero or less is flagged here; an empty document number is
            ' caught by the check below.
            If IsNumeric(txt_NrDocumento.Text) AndAlso CDbl(txt_NrDocumento.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "O Número do Documento deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Produto.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nome do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_NrDocumento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número do Documento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error still shown by the shared ErrorProvider on this form blocks the save and
            ' moves focus to the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia()

            With TbLotesNF
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        ' Filtering on lot 0 opens the table with no rows, just to get a recordset
                        ' that AddNew can use.
                        sSql = "SELECT * FROM DBO.TBL_LOTES_NOTAS_FISCAIS WHERE (CD_LOTE = 0)"
                        .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSql = String.Empty

                End If

                ' A record without a numeric ID is new. Only then are the creating user and a new
                ' item number set, and the item number comes from Busca_MaxItem limited to the
                ' current lot.
                If Not IsNumeric(lbl_ID.Text) Then '// NOVO REGISTRO
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_LOTES_NOTAS_FISCAIS", "CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text))
                End If

                ' These fields are written on both insert and update. On update they overwrite the
                ' row that Localizar opened.
                .Fields("CD_LOTE").Value = ed_Lote.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text
                .Fields("DS_MATERIAL").Value = txt_Produto.Text
                ' Formata_Campos has already replaced non-numeric text with zero, so these
                ' conversions read formatted numbers.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("NR_CAPACIDADE").Value = CDbl(txt_NrCapacidade.Text)
                ' The update time comes from the server clock rather than the workstation.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the saved item by its number, so the screen, the snapshot and
            ' the buttons reflect what the view returns. A new record first takes the identity
            ' value as its ID.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = CStr(Busca_Identity("TBL_LOTES_NOTAS_FISCAIS"))
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            End If

            Call Atualiza_Quantidades()
            Call Carrega_Grid_Itens()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels the pending AddNew or edit so the open recordset is not left in edit mode
            ' after a failure.
            If TbLotesNF.State = ADODB.ObjectStateEnum.adStateOpen Then TbLotesNF.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one item of the current lot using the item number in Codigo_Pesquisado. A value of
    ''' zero leaves the screen untouched.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim sSql As String

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' The screen is cleared first, so any column that is null or not valid in the database
            ' leaves its control blank.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbLotesNF

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Reads the view rather than the table because it also carries the creating and
                ' updating users' login names.
                sSql = "SELECT * FROM DBO.SEL_LOTES_NOTAS_FISCAIS WHERE (CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text) & ") AND (CD_ITEM = " & CStr(Codigo_Pesquisado) & ")"
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the shared code right away keeps a later call from reloading the same
                ' item by accident.
                Codigo_Pesquisado = 0
                sSql = String.Empty

                ' When no row matches, the screen stays cleared and locked.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim()
                    Exit Sub
                End If

                ' Each value is copied only when it has the expected type (number, date or
                ' non-null text); otherwise the control keeps the value Type_Cast gave it.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If

                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                    txt_NrDocumento.Text = CStr(.Fields("NR_DOCUMENTO").Value)
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                    txt_NrQuantidade.Text = CStr(.Fields("NR_QUANTIDADE").Value)
                End If

                If IsNumeric(.Fields("NR_CAPACIDADE").Value) Then
                    txt_NrCapacidade.Text = CStr(.Fields("NR_CAPACIDADE").Value)
                End If

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                    txt_Produto.Text = CStr(.Fields("DS_MATERIAL").Value)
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

            End With

            ' Refreshes the header and grid and locks the screen; Controla_Botoes(4) also takes
            ' the change-log snapshot of what was just loaded.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Command 0 is a user request: it needs New enabled and offers to save a record being edited
    ''' (Edit disabled). Command 2 comes after a delete and closes the item recordset. Every path
    ''' then clears the screen and applies the new-record layout.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                        Call Gravar(0)
                        ' A failed save leaves Save enabled, and stopping here keeps the unsaved
                        ' data on screen. A successful save goes through Controla_Botoes(4), which
                        ' disables Save.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                With TbLotesNF
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then
                        .Close()
                    End If
                End With
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the lot code, lot name and unit from the open frm_Lotes, so the header always matches
    ''' the lot selected there.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Lote.Text = frm_Lotes.lbl_Cod.Text
            lbl_Lote.Text = frm_Lotes.txt_Lote.Text
            lab_Unidade.Text = frm_Lotes.lbl_Unidade.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Adds quantity × capacity over every item of the lot and stores the sum in
    ''' TBL_LOTES.NR_QUANTIDADE_PRODUTO. For items 10 × 2.5 and 4 × 5 the total is 25 + 20 = 45.
    ''' </summary>
    Private Sub Atualiza_Quantidades()
        Try
            Dim TabelaAtualizaNF As Recordset = New ADODB.Recordset
            Dim sSql As String = ""
            Dim Total As String = CStr(0)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Quantidades."
            Application.DoEvents()

            With TabelaAtualizaNF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSql = "SELECT * FROM DBO.SEL_LOTES_NOTAS_FISCAIS WHERE (CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text) & ")"
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Also clears the shared search code, like Localizar does.
                Codigo_Pesquisado = 0
                sSql = String.Empty

                If .RecordCount > 0 Then
                    While .EOF = False
                        ' The running total is kept as text and converted back to Double on each
                        ' step.
                        Total = CStr(CDbl(Total) + CDbl(.Fields("NR_QUANTIDADE").Value) * CDbl(.Fields("NR_CAPACIDADE").Value))
                        .MoveNext()
                    End While

                    ' Only a positive total is written here. When all products are zero,
                    ' NR_QUANTIDADE_PRODUTO keeps its earlier value.
                    If CDbl(Total) > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades do Lote."
                        Application.DoEvents()

                        ' CStr uses the local decimal separator, so a comma is turned into a dot
                        ' for the SQL text; 12,5 is sent as 12.5.
                        CnBanco.Execute("UPDATE DBO.TBL_LOTES SET NR_QUANTIDADE_PRODUTO = " & Replace(CStr(CDbl(Total)), ",", ".") & " WHERE CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text))
                    End If
                Else
                    ' A lot with no items has its product quantity set to zero.
                    CnBanco.Execute("UPDATE DBO.TBL_LOTES SET NR_QUANTIDADE_PRODUTO = 0 WHERE CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text))
                End If

                .Close()
                TabelaAtualizaNF = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Binds every item of the lot to the grid in item order, so row indexes follow item numbers.
    ''' It reads ed_Lote, so the header must be loaded first.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim sSql As String

            sSql = "SELECT * FROM DBO.SEL_LOTES_NOTAS_FISCAIS WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia()

            Set_Data_Pesquisa(sSql, ds, "SEL_LOTES_NOTAS_FISCAIS", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_LOTES_NOTAS_FISCAIS").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding. When a later row was remembered, row
                ' 0 is unselected and that row is selected instead.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim()

            sSql = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the lot's items as 1, 2, 3 and so on in their current order, so deletes leave no
    ''' gaps.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TabelaFechada As Recordset = New ADODB.Recordset
            Dim sSql As String
            With TabelaFechada
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSql = "SELECT * FROM DBO.TBL_LOTES_NOTAS_FISCAIS WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TabelaFechada, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()
                    While .EOF = False

                        ' Rows are read in ascending order and each gets its rank, which is never
                        ' above its old number, so no row takes a number still in use. For example
                        ' 1, 3, 4 becomes 1, 2, 3 (3→2, then 4→3).
                        CnBanco.Execute("UPDATE DBO.TBL_LOTES_NOTAS_FISCAIS SET CD_ITEM = " & CStr(Item) & " WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Item = Item + 1
                        .MoveNext()

                    End While
                End If

                .Close()
                TabelaFechada = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Called before the first grid load. Turning off column generation means binding fills only
    ''' the columns defined in the designer, including the CD_ITEM column that the double-click
    ''' reads.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts zero into empty or non-numeric quantity and capacity fields, then formats both with the
    ''' Standard pattern: thousands separator and two decimals, following the current culture
    ''' (1234.5 shows as 1.234,50 under Brazilian settings).
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade.Text) Then
                txt_NrQuantidade.Text = CStr(0)
            End If
            If Not IsNumeric(txt_NrCapacidade.Text) Then
                txt_NrCapacidade.Text = CStr(0)
            End If

            txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
            txt_NrCapacidade.Text = Format(txt_NrCapacidade.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Eventos do Form"

    ''' <summary>
    ''' Closes the three recordsets if they are open and releases them before Libera_Form runs for
    ''' this form.
    ''' </summary>
    Private Sub frm_Lotes_Notas_Fiscais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbLotesNF
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            TbLotesNF = Nothing

            With TbLotes_Total
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            TbLotes_Total = Nothing

            With TbPermissoes
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every shortcut code comes from the shared Cd_ values and is taken only when Shift is not
    ''' held. Handled stays False, so the key also goes on to the focused control.
    ''' </summary>
    Private Sub frm_Lotes_Notas_Fiscais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_NrDocumento.Enabled = True Then
                    txt_NrDocumento.Focus()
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
                If txt_NrDocumento.Enabled = True Then
                    txt_NrDocumento.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Opens the table and view information for this form's table and its view.
                Call Informacao_Tabelas(Me, "TBL_LOTES_NOTAS_FISCAIS", "SEL_LOTES_NOTAS_FISCAIS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Lotes_Notas_Fiscais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab gets every key pressed on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Lotes_Notas_Fiscais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When called with a code, Localizar fills the header and grid itself, so only the
            ' column setup runs first and maximizing is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If
            End Select


            ' Default opening: header, grid for the lot and maximized window, with no item loaded.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordsets get their connection before any Open.
    ''' </summary>
    Private Sub frm_Lotes_Notas_Fiscais_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbLotesNF
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            With TbLotes_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Lotes_Notas_Fiscais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with alter permission are asked to save, and Edit being disabled is taken
            ' to mean an edit is in progress.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' 547 is Yes/No/Cancel with the question icon and the third button as default.
                    ' The answers are 2 Cancel, 6 Yes and 7 No.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 547, My.Application.Info.Title)
                        Case 2
                            e.Cancel = True
                            Exit Sub
                        Case 6
                            Call Gravar(0)
                        Case 7
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the parent MDI form is closing, this form is disposed at
                                ' once after discarding the edit.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Any validation error left by the save attempt keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Botões"
    ''' <summary>
    ''' Each toolbar button sends its configured key, wrapped in braces as SendKeys expects for
    ''' named keys, so the click follows the same KeyDown path as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Campos NF"
    Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
        ' Each field pairs ComFocus, with its hint text, and SemFocus on leaving.
        Call ComFocus(Me, txt_NrDocumento, "Informa o Número do Documento.")
    End Sub

    Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' NumerosD gets the typed character code and the active control's text and returns the
        ' character code to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrDocumento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento.Validating
        Try
            ' Validation is skipped when the text equals the shared txt_DescCampo value.
            If Me.txt_NrDocumento.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Clears the error only for a positive number; an empty or non-positive value stays
            ' flagged until Gravar checks it again.
            If IsNumeric(txt_NrDocumento.Text) AndAlso CDbl(txt_NrDocumento.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item in the current row by its CD_ITEM value and remembers the row index so the
    ''' grid reload selects it again.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            Else
                Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Quantidade de Etiquetas.")
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If Me.txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Reformats both numeric fields after the quantity is edited.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Nome do Produto.")
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto)
    End Sub

    ''' <summary>
    ''' Change history is only available once the record has a saved ID, and frm_Nome tells the log
    ''' search which form opened it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_NrCapacidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade.GotFocus
        Call ComFocus(Me, txt_NrCapacidade, "Quantidade de Etiquetas.")
    End Sub

    Private Sub txt_NrCapacidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade.LostFocus
        Call SemFocus(Me, txt_NrCapacidade)
    End Sub

    Private Sub txt_NrCapacidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCapacidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Enter in the capacity field offers to save the item right away, with a Yes/No question.
    ''' </summary>
    Private Sub txt_NrCapacidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrCapacidade.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_NrCapacidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrCapacidade.Validating
        Try
            If Me.txt_NrCapacidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Same formatting as after a quantity edit, so both fields always leave in the
            ' Standard format.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
