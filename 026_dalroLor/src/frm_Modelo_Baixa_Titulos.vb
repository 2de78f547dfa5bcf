' Maintains single records of TBL_FINANCEIRO_MODELO_BAIXA_TITULO, each holding a model name, a
' branch and a status, through ADO recordsets on the shared connection CnBanco. Toolbar clicks are
' turned into shortcut keystrokes, and frm_Modelo_Baixa_Titulos_KeyDown dispatches them to Novo,
' Gravar, Localizar, Alterar, Excluir, Cancelar and Relatorio. Localizar loads the record whose
' key is in the global Codigo_Pesquisado, then calls Controla_Botoes(4) to enter browse mode and
' write the audit trail. Novo and Cancelar put the screen into inclusion mode through
' Controla_Botoes(1). Gravar writes through TbModeloBaixa and then reloads the record via
' Localizar. Throughout the form, a numeric lbl_Cod marks a stored record, and a disabled
' btn_Editar marks a record being typed or edited.
Imports Mivorio.Empresarial.Entities.Helper

Public Class frm_Modelo_Baixa_Titulos
    ''' <summary>
    ''' Shared by Localizar and Gravar. Localizar reopens it on the selected record, so a later
    ''' Gravar updates that row in place. Novo(2) closes it, so the next Gravar reopens it on an
    ''' empty row set and appends a new row.
    ''' </summary>
    Private TbModeloBaixa As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario and read for its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields
    ''' wherever the form decides whether to enable buttons or offer a save.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshot taken by Controla_Botoes(4) after each load, compared with
    ''' Vetor_Dados_Anterior to write the audit trail. Controla_Botoes(1) resets both arrays to a
    ''' single element.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Protected X_INCLUIR As Boolean = False
    Protected X_EXCLUIR As Boolean = False
    Protected X_ALTERAR As Boolean = False

    ''' <summary>
    ''' Set by the Shown handler to 1 when the user's access group has rows in the checking-account
    ''' access table, or the user does when no numeric group code is set, and to 0 otherwise.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' Runs after Load, so Load's Novo(0) has already put the screen into inclusion mode before any
    ''' record requested by a calling screen is loaded here.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Another screen opened this form to show a record: load it and stop. The
                    ' access check below is then skipped, and the flag keeps its default of 0.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            ' A numeric group code means access is granted per group; otherwise it is looked up by
            ' the user's own code.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo, because Controla_Botoes reads
    ''' TbPermissoes. The recordset must have its connection and client cursor before any lookup or
    ''' save.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim tabManager As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            tabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabManager.SetTabOrder(tabScheme)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            TbModeloBaixa.ActiveConnection = CnBanco
            TbModeloBaixa.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Comando 0 goes through Novo's btn_Novo and save-prompt checks before entering
            ' inclusion mode.
            Call Novo(0)

            Me.btn_Imprimir.Visible = False

            ' The user's current branch is the default, and its Validating handler is called
            ' directly so lbl_Filial is filled, or the error icon set, without the user leaving
            ' the field. The CancelEventArgs passed here is discarded, so a Cancel set by the
            ' handler has no effect.
            txt_Filial.Text = Codigo_Filial

            Dim re As New System.ComponentModel.CancelEventArgs
            Me.txt_Filial_Validating(Me, re)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only when the user may alter records and btn_Editar is disabled,
    ''' meaning a record is being typed or edited.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            ' Saving may fail validation. That leaves errors on the provider, and
                            ' the check after the Select then cancels the close.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user discards the changes.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Any error still on the shared ErrorProvider keeps the form open. Answering No
                ' clears the provider first, so the close proceeds.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A State of 1 is ADO's open state. Both recordsets are closed only if open, then released,
    ''' before Libera_Form.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbModeloBaixa.State = 1 Then TbModeloBaixa.Close()
            TbModeloBaixa = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys held in the Cd_* globals. Each shortcut is ignored
    ''' while Shift is held, and e.Handled is left False.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Nome_Baixa.Enabled Then txt_Nome_Baixa.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, a pending edit is offered for saving. This happens only with
                ' alter permission, btn_Editar disabled, and Verifica_Localizar returning true for
                ' the code in lbl_Cod.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_MODELO_BAIXA_TITULO", "CD_MODELO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' A failed save, or unresolved field errors, stop the search here so the pending
                ' data stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome is set to the form name plus "_Pesquisa" before the search form is
                ' shown. Afterwards Localizar loads whatever key Codigo_Pesquisado holds, and
                ' returns at once if it is still 0.
                frm_Nome = Me.Name & "_Pesquisa"
                'Ajusta posição da Pesquisa
                Call Centra_Pesquisa(frm_PesqModelo_Baixa_Titulos, "frm_Modelo_Baixa_Titulos", False, False)

                Call Localizar()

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
                ' Focus moves before Cancelar, so the reload or reset happens with the name field
                ' active.
                If txt_Nome_Baixa.Enabled Then txt_Nome_Baixa.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_MODELO_BAIXA_TITULO", "SEL_MODELO_BAIXA_TITULOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Modelo_Baixa_Titulos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Function Get_Permissao_User_OLD() As Byte

        Dim St_SQL As String = ""

        Try
            ' Status text plus DoEvents repaints the main form's status bar before the query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            'NOVO
            With TbPermissoes

                ' Either way the recordset ends up closed and bound to CnBanco with a client
                ' cursor, so the permission query can be opened on it.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ElseIf .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End If

                ' Filters the permission view by this form's name and the logged-in user's code.
                St_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                         "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, St_SQL)

                St_SQL = String.Empty

                ' Reading fields when the query returned no row raises an error, which is caught
                ' below and reported through Trata_Erros.
                X_INCLUIR = .Fields("X_INCLUIR").Value
                X_EXCLUIR = .Fields("X_EXCLUIR").Value
                X_ALTERAR = .Fields("X_ALTERAR").Value

                ' A user with none of the three rights gets a read-only suffix on the window
                ' title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Every image comes from the main form's shared list by position. If an index is
            ' missing, the exception stops the remaining assignments; for example, a list without
            ' entry 96 leaves btn_Detalhamento without its image.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)


        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the screen mode: 1 after Novo or Cancelar on a new record, 3 when editing
    ''' starts, 4 after a record is loaded or saved. Permissions are re-read on each call.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'NOVO
            Get_Permissao_Usuario(TbPermissoes, Me)

            ' With no rights at all, the mode is ignored: fields go through Habilita_Campo(2),
            ' every edit button is disabled, and no audit trail is written.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    ' Inclusion mode. Fields are enabled only with insert permission, and both
                    ' snapshots are reset so the next load does not compare against an older
                    ' record.
                    Case 1
                        'BOTÃO "NOVO"
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        ' New records start with status index 1. Gravar stores this index as
                        ' X_STATUS, and Localizar restores it from there.
                        Me.cmb_Status.SelectedIndex = 1

                        ' Only a suggestion in the search-only code field. Gravar never writes
                        ' CD_MODELO; the stored key is read back with Busca_Identity after insert.
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_MODELO", "TBL_FINANCEIRO_MODELO_BAIXA_TITULO", "")

                        'Finaliza limpado as mensagens de erro no Status e dos ErrorProviders
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission, nothing changes and the screen stays in browse
                    ' mode.
                    Case 3
                        'BOTÃO "EDITAR"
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
                        End If

                    ' Browse mode. Edit and new are offered according to permissions, and save,
                    ' delete and cancel are off until the user starts an action.
                    Case 4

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

                        'Função para Armazenar os Valores Digitados no VETOR
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Função que Grava a Trilha para Auditoria
                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_MODELO_BAIXA_TITULO", Me.lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If

                        'Limpa os Vetores Auxiliares
                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' btn_Editar is enabled only by Controla_Botoes(4) with alter permission, so this
            ' guard also enforces that permission for the keyboard shortcut.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Nome_Baixa.Enabled Then txt_Nome_Baixa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is discarded by reloading it from the database. An unsaved one is
            ' cleared and the form returns to inclusion mode.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The button is enabled only in inclusion or edit mode, and in edit mode only with
            ' delete permission.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A stored record is deleted by key after confirmation. A record never saved only
            ' needs confirmation to be discarded.
            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Modelo de Baixa de Títulos : " & Me.txt_Nome_Baixa.Text & "?", MsgBoxStyle.YesNo + Microsoft.VisualBasic.MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                Call Deleta_Dados("TBL_FINANCEIRO_MODELO_BAIXA_TITULO", "(CD_MODELO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Comando 2 skips Novo's save prompt and closes TbModeloBaixa, so the deleted row is
            ' no longer the current row for a later Gravar.
            Call Novo(2)

            If txt_Nome_Baixa.Enabled Then txt_Nome_Baixa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Dim St_SQL As String = ""

        Try
            ' Saving is possible only while btn_Salvar is enabled, which Controla_Botoes allows in
            ' inclusion and edit modes.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab, processed by the DoEvents below, makes the focused field lose focus
            ' so its Validating handler can flag errors before the checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Nome_Baixa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nome_Baixa, "Nome da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon on the form blocks the save, whether it comes from the name check
            ' above or from the branch field's validation.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbModeloBaixa

                ' When closed, the recordset is opened on a query that matches no row (CD_MODELO =
                ' 0), just to get a writable structure for AddNew. When open, it still holds the
                ' row Localizar loaded, and that row is updated in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    St_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE (CD_MODELO = 0)"

                    .Open(St_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    St_SQL = String.Empty
                End If

                ' Only new rows get the creating user and creation date. The fields below are
                ' refreshed on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(5)
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Me.txt_Filial.Text
                .Fields("DS_MODELO").Value = txt_Nome_Baixa.Text
                ' The combo's index is the stored value, so the order of the status items must
                ' match the X_STATUS codes.
                .Fields("X_STATUS").Value = CInt(Me.cmb_Status.SelectedIndex)

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(5)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's key comes from Busca_Identity, and lbl_Cod becomes numeric, marking the
            ' record as stored.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_MODELO_BAIXA_TITULO")
            End If

            ' Reloading from the database refreshes dates and logins, switches to browse mode, and
            ' writes the audit trail through Controla_Botoes(4).
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards pending field changes when there is a current row, so a failed Update does
            ' not leave edits that a later save would carry along.
            If TbModeloBaixa.State = 1 AndAlso Not TbModeloBaixa.BOF AndAlso Not TbModeloBaixa.EOF Then TbModeloBaixa.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Public so other screens can set Codigo_Pesquisado and load a record here. A value of 0 means
    ''' nothing to load.
    ''' </summary>
    Public Sub Localizar()
        Dim St_SQL As String = ""
        Dim vo_object As Object = New Object

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbModeloBaixa
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ElseIf .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End If

                St_SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE (CD_MODELO = " & Codigo_Pesquisado & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbModeloBaixa, St_SQL)

                ' Cleared once the query has run, so a later call does not reload the same record
                ' unless a caller sets the key again.
                Codigo_Pesquisado = 0
                St_SQL = String.Empty

                ' Record not found: the form stays as Type_Cast left it, and the button state is
                ' not changed.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_MODELO").Value) Then Me.txt_Codigo.Text = .Fields("CD_MODELO").Value

                ' A numeric lbl_Cod is what Gravar, Cancelar, Excluir and the detail buttons use
                ' to tell a stored record from a new one.
                If IsNumeric(.Fields("CD_MODELO").Value) Then Me.lbl_Cod.Text = .Fields("CD_MODELO").Value
                txt_Filial.Text = .Fields("CD_FILIAL").Value
                Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_MODELO").Value) Then txt_Nome_Baixa.Text = .Fields("DS_MODELO").Value

                ' Re-runs the name check so an error icon left from earlier typing is cleared when
                ' a valid name is loaded.
                Call txt_Nome_Baixa_Validating(vo_object, New System.ComponentModel.CancelEventArgs)

                Me.cmb_Status.SelectedIndex = CInt(.Fields("X_STATUS").Value)

                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' txt_DescCampo takes the focused control's text, and the code and name validators
            ' return early when their text equals it. This keeps the field that has focus from
            ' being re-validated just because it was loaded.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 comes from the user or Load, and needs btn_Novo enabled. A pending edit is
            ' offered for saving first.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + Microsoft.VisualBasic.MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A save that failed validation leaves btn_Salvar enabled. Returning then
                        ' keeps the unsaved data instead of clearing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' Comando 2 comes from Excluir.
            If Comando = 2 Then
                If TbModeloBaixa.State = 1 Then TbModeloBaixa.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A pending edit is offered for saving before the report, but only with alter
            ' permission.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + Microsoft.VisualBasic.MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Ajusta posição da tela de configurações de impresão.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Selection formula for the report: every model with a positive code, so all stored
            ' models are listed.
            Ds_Formula_Relatorio = "{SEL_MODELO_BAIXA_TITULOS.CD_MODELO} > 0"

            Call Centra_Relatorio("rel_Modelo_Baixa_Titulos.lay", "RELAÇÃO DE MODELOS DE BAIXA DE TITULOS CADASTRADOS.", "Relatório de Modelo de Baixa de Titulos Cadastrados", Nothing, "", 0)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, Me.txt_Filial, 1)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each key is passed through Numeros, which returns the character code to use in its
        ' place.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search shortcut in this field opens the branch lookup, the same as the button
            ' next to it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An empty or non-numeric value is flagged as required without cancelling. A numeric code
    ''' missing from the current company's branches is flagged and cancels validation, which keeps
    ''' focus here. A found code fills lbl_Filial and clears the error by passing an empty message.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim str_sql As String

                    str_sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                              "WHERE CD_FILIAL = " & txt_Filial.Text & " And CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, str_sql)
                    str_sql = String.Empty

                    If Rst.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The lookup recordset is local, so it is closed and released on every path
                    ' that opened it.
                    Rst.Close()
                    Rst = Nothing

                Else
                    Me.lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click
        ' frm_Nome holds this form's name while the branch search form is shown.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub

    ' BOTOES  DA BARRA DE MENU
    Private Sub btn_Novo_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its configured shortcut, as named by
            ' Busca_Descricao_Tecla, so clicks and keys are handled by
            ' frm_Modelo_Baixa_Titulos_KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only when the search comes from the button, not from the keyboard
            ' shortcut.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal Sender As Object, ByVal e As EventArgs) _
Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        Try
            ' Change history exists only for stored records, so the search is not opened while
            ' lbl_Cod is not numeric.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Exit Sub
            End If

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Itens_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            ' Items can only be attached to a stored model, so an unsaved record does not open the
            ' detail form.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Exit Sub
            End If

            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Modelo_Baixa_Titulos_Itens, 6)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '*************** Controles Automaticos do Formulario ***************
    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, Me.txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' An unchanged value, or a non-numeric one such as an empty field, does no lookup. A numeric
    ''' code that exists loads that record. One that does not exist is cleared, and the form returns
    ''' to inclusion mode through Novo(0).
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Dim Tb_Pesquisa As New ADODB.Recordset
        Dim St_SQL As String

        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Codigo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Tb_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    St_SQL = "SELECT CD_MODELO FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE (CD_MODELO = " & Me.txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa, St_SQL)
                    St_SQL = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_MODELO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If Me.txt_Nome_Baixa.Enabled Then Me.txt_Nome_Baixa.Focus()
                        Me.txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                Tb_Pesquisa = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Nome_Baixa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nome_Baixa.GotFocus
        Try
            Call ComFocus(Me, Me.txt_Nome_Baixa, "Nome do Modelo de Baixa.", 0)

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Nome_Baixa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome_Baixa.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Nome_Baixa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nome_Baixa.LostFocus
        Call SemFocus(Me, Me.txt_Nome_Baixa, 1)
    End Sub

    Private Sub txt_Nome_Baixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nome_Baixa.Validating
        Try
            ' Text equal to txt_DescCampo, as set by Localizar for the focused field, is taken as
            ' unchanged and not checked again.
            If txt_Nome_Baixa.Text = txt_DescCampo Then Exit Sub

            ' Sets or clears the error icon but never cancels, so focus can leave the field.
            ' Gravar still refuses to save while the icon is shown.
            If Trim(txt_Nome_Baixa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nome_Baixa, "Nome do Modelo de Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nome_Baixa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The status combo is the last field, so Enter here ends data entry: it offers a save, moves
    ''' focus on, and then offers the item detail. Any Ctrl combination is ignored.
    ''' </summary>
    Private Sub cmb_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_Status.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then

                ' Suppressing the key stops the Enter from being handled again as a key press.
                ' Focus is moved explicitly with the Tab sent below.
                e.SuppressKeyPress = True

                ' A new record is always offered for saving. An existing one is offered only with
                ' alter permission while an edit is pending.
                If Not IsNumeric(Me.lbl_Cod.Text) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + Microsoft.VisualBasic.MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If

                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                    System.Windows.Forms.SendKeys.Send("{TAB }")
                End If

                ' A disabled btn_Salvar means the form is in browse mode, for example after
                ' Gravar's reload succeeded, so the stored model can be opened for item entry.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar/Visualizar os Itens do Modelo de Baixa?", Microsoft.VisualBasic.MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If

            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
