' Maintains one portador row at a time in TBL_FINANCEIRO_PORTADOR: it reads the row through the
' SEL_FINANCEIRO_PORTADOR view, writes it through an ADODB recordset, and can delete or print it.
' Toolbar buttons never act directly. Each one sends its configured Cd_* key, and the form's
' KeyDown handler dispatches that key to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or
' Relatorio. Several pieces of state are shared across these routines. TbPermissoes, loaded at
' Load, gates every button through Controla_Botoes. TbPortador stays open between Localizar and
' Gravar. A numeric lbl_Cod marks a saved record, and the global Codigo_Pesquisado carries the
' code that Localizar should load. A disabled btn_Editar means an edit is in progress, and the
' save prompts test for it.
Imports ADODB
Public Class frm_Financeiro_Portador
#Region "Variaveis"
    ''' <summary>
    ''' Localizar opens this on the view for the current code and leaves it open, so Gravar updates
    ''' that same row. Gravar opens an empty selection only when it finds the recordset closed.
    ''' Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbPortador As New ADODB.Recordset
    ''' <summary>
    ''' Load fills this through Get_Permissao_Usuario. Every later read of X_INCLUIR, X_EXCLUIR or
    ''' X_ALTERAR assumes it is open and positioned on a row.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. A length of 1, as left by ReDim (0),
    ''' means there is no baseline yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Holds the values as last shown. Controla_Botoes(4) compares it with Vetor_Dados_Atual to log
    ''' edits.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region
#Region "Funcoes / Procedimentos"
    ''' <summary>
    ''' Looks up this form name and Codigo_Usuario in the permissions view, then tags the title as
    ''' read-only when none of the three rights is granted.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim sSql As String
            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sSql)
            sSql = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' The image indices must match the order of frm_Principal.img_Menus, which every form shares.
    ''' The history button uses index 96 of that list.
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
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 sets up a new entry, 3 an edit, and 4 the browse state after locating, saving,
    ''' deleting or cancelling. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with no rights at all gets a locked screen, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'NOVO
                        ' In new mode Excluir is enabled together with Salvar, even without
                        ' X_EXCLUIR. While lbl_Cod is not numeric, Excluir only offers to cancel
                        ' the entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots means the first Controla_Botoes(4) after the
                        ' insert finds a length of 1. It therefore logs nothing and only stores a
                        ' baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Proposes the next code. Gravar asks again when it saves a new record.
                        txt_Codigo.Text = Busca_MaxItem("CD_PORTADOR", "TBL_FINANCEIRO_PORTADOR", "")
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'EDITAR
                        ' Without X_ALTERAR this case changes nothing, so the buttons keep their
                        ' previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' A disabled Editar is the "editing" flag that Novo, Relatorio,
                            ' FormClosing and the search key check before they offer to save.
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4 'LOCALIZAR, EXCLUIR, SALVAR , CANCELAR
                        ' Browse state: fields are locked and New and Edit follow the user's
                        ' rights.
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
                        ' Example of the change log: Localizar loads code 5, and because the code
                        ' changed it reset Anterior, so this pass only stores a baseline. After
                        ' the name is edited and saved, Localizar reloads 5 without a reset, so
                        ' this line passes the old and new values with key 5 to
                        ' Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_PORTADOR", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is saved before printing. A new record is saved first, and printing
    ''' stops if it still has no code, for example when validation failed. A record being edited
    ''' prompts for a save only if the user has X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Restricts the report to the record currently shown. The value is set in the global
            ' before Centra_Relatorio runs.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_PORTADOR.CD_PORTADOR} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Financeiro_Portador.lay", "RELAÇÃO DE PORTADORES CADASTRADOS.", "Relatório de Portadores Cadastrados", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guard means the shortcut key obeys the same state and permissions as the Edit button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database, which discards unsaved edits. Because the code
    ''' matches lbl_Cod, Localizar keeps the audit baseline. Without a saved record the screen is
    ''' cleared back to a new entry.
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
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The delete confirmation defaults to No. For an unsaved entry the only action is to abandon
    ''' it, after confirmation.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Portador : " & txt_Portador.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                Call Deleta_Dados("TBL_FINANCEIRO_PORTADOR", "(CD_PORTADOR = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Comando 2 skips the btn_Novo check and the save prompt. It also closes TbPortador so
            ' the deleted row is not reused by the next Gravar.
            Call Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the screen. It validates the required fields and any error already flagged by the
    ''' Validating handlers, chooses insert or update, writes the row, then reloads it through
    ''' Localizar.
    ''' </summary>
    Private Sub Gravar(Optional ByVal Comando As Byte = 0)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab so focus leaves the current field, giving that field's Validating
            ' handler a chance to flag errors before the check below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A loaded record keeps its code, for example 12 stays 12. A new record gets a fresh
            ' Busca_MaxItem result in place of the code proposed when the entry started.
            If IsNumeric(lbl_Cod.Text) Then txt_Codigo.Text = lbl_Cod.Text Else txt_Codigo.Text = Busca_MaxItem("CD_PORTADOR", "TBL_FINANCEIRO_PORTADOR", "")

            ' These checks only set errors and do not return. Verifica_ErrorProvider below decides
            ' whether to stop, and it also sees errors left by the bank lookup.
            If Trim(txt_Portador.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nome da Região é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Bacen.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Número do Banco é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbPortador
                Dim sSql As String = ""

                ' With no record located the recordset is closed. Selecting code 0 gives an
                ' updatable, pessimistically locked recordset that AddNew can append to.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sSql = "SELECT * FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE (CD_PORTADOR = 0)"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSql = String.Empty
                End If

                ' The number of rows already holding this code decides, together with lbl_Cod,
                ' between insert and update.
                Dim Count As Long = Busca_Count("TBL_FINANCEIRO_PORTADOR", "CD_PORTADOR = " & txt_Codigo.Text)

                ' Inserts when no saved record is loaded or the code is missing from the table.
                ' CD_USUARIO is written only on insert, so the creator is kept on later saves.
                If Count <= 0 Or Not IsNumeric(lbl_Cod.Text) Then
                    Call .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                ' These columns are written on both insert and update.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_PORTADOR").Value = txt_Codigo.Text
                .Fields("DS_PORTADOR").Value = txt_Portador.Text
                .Fields("NR_BANCO").Value = txt_Bacen.Text
                ' The timestamp comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                Call .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading refreshes lbl_Cod and the view-only labels such as logins, bank name and
            ' dates. It then runs Controla_Botoes(4), which logs the change and disables Salvar.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. An update left pending on the current row is cancelled, so
            ' the next save does not carry half-written values.
            If TbPortador.State = 1 AndAlso Not TbPortador.BOF AndAlso Not TbPortador.EOF Then TbPortador.CancelUpdate()
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado into the controls, then switches to
    ''' browse state. A zero code does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Switching to a different record drops the audit baseline, so values from two
            ' different rows are never compared.
            If Val(Codigo_Pesquisado) <> Val(lbl_Cod.Text) Then ReDim Vetor_Dados_Anterior(0)
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbPortador
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Dim sSql As String = "SELECT * FROM DBO.SEL_FINANCEIRO_PORTADOR WHERE (CD_PORTADOR = " & Codigo_Pesquisado & ")"
                ' RecordCount below is usable because Load set a client-side cursor on this
                ' recordset.
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the global means a later call without a new code exits at the zero
                ' check instead of reloading.
                Codigo_Pesquisado = Nothing
                sSql = String.Empty

                ' When no row is found, the screen stays as Type_Cast left it and Controla_Botoes
                ' is not called.
                If .RecordCount <= 0 Then

                    Call Loading_Fim(False)
                    Exit Sub

                Else
                    ' Each guard skips null or non-conforming columns, which leaves those controls
                    ' as Type_Cast set them.
                    If IsNumeric(.Fields("CD_PORTADOR").Value) = True Then txt_Codigo.Text = .Fields("CD_PORTADOR").Value
                    If IsNumeric(.Fields("CD_PORTADOR").Value) = True Then lbl_Cod.Text = .Fields("CD_PORTADOR").Value
                    If Not IsDBNull(.Fields("DS_PORTADOR").Value) = True Then txt_Portador.Text = .Fields("DS_PORTADOR").Value
                    If Not IsDBNull(.Fields("NR_BANCO").Value) = True Then txt_Bacen.Text = .Fields("NR_BANCO").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' These login and bank-name columns come only from the view, not from the
                    ' table itself.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) = True Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) = True Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_BANCO").Value) = True Then lbl_Bacen.Text = .Fields("DS_BANCO").Value
                End If
            End With
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the user's New command: it honours btn_Novo and, during an edit, offers to
    ''' save. If that save fails validation, btn_Salvar stays enabled, so the method stops and the
    ''' entry is kept. Comando 2 comes from Excluir.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the recordset makes the next Gravar open an empty selection rather than
                ' write through the old row.
                If TbPortador.State = ADODB.ObjectStateEnum.adStateOpen Then TbPortador.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Releases both recordsets when the form closes, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPortador.State = ADODB.ObjectStateEnum.adStateOpen Then TbPortador.Close()
            TbPortador = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with the alter right are asked anything. During an edit the Yes/No/Cancel prompt
    ''' defaults to Cancel. Cancel keeps the form open. Yes saves, and a failed validation then
    ''' keeps the form open through the check below. No clears the errors so the close goes through,
    ''' and if the MDI parent is closing the form disposes itself.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If

                ' This runs even when not editing, so any error icon still showing blocks the
                ' close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This is the single dispatch point for every command, because each toolbar button sends its
    ''' key here. A command fires only when Shift is not held.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False : Call Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False : Call Gravar(0) : Exit Sub
            End If

            ' The search key first offers to save a record being edited, with No as the default.
            ' It only asks when the user can alter and Verifica_Localizar agrees for lbl_Cod. Any
            ' remaining error cancels the search. After the search dialog, Localizar loads
            ' whatever code it left in Codigo_Pesquisado.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_PORTADOR", "CD_PORTADOR", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If
                ' frm_Nome tells the shared search dialog which caller and list to use.
                frm_Nome = Me.Name & "_" & "Portador"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False : Call Relatorio() : Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False : Call Alterar() : Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False : Call Excluir() : Exit Sub
            End If

            ' Focus moves to the code field before the screen is reloaded or cleared.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_PORTADOR", "SEL_FINANCEIRO_PORTADOR")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab handles the Enter key for the whole form.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters. Permissions must be loaded before anything calls Controla_Botoes. TbPortador
    ''' needs its connection and client cursor before Localizar or Gravar open it. Novo(0) then
    ''' starts a blank entry.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbPortador
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(Comando:=0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Portador_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Portador.GotFocus
        Call ComFocus(Me, txt_Portador, "Nome do Portador.", 0)
    End Sub
    Private Sub txt_Portador_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Portador.LostFocus
        Call SemFocus(Me, txt_Portador, 1)
    End Sub
    ''' <summary>
    ''' Letras filters the keystroke, so it controls which characters reach the name field.
    ''' </summary>
    Private Sub txt_Portador_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Portador.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Skips the check when the text equals txt_DescCampo. It flags an empty name without setting
    ''' e.Cancel, so focus can still leave, and Gravar refuses to save while the error is shown.
    ''' </summary>
    Private Sub txt_Portador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Portador.Validating
        Try
            If txt_Portador.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Portador.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nome do Portador é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each button sends its shortcut, named by Busca_Descricao_Tecla and wrapped in braces for
    ''' SendKeys. The permission and state checks therefore live only in the KeyDown handlers.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Portador_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_Portador.TextChanged

    End Sub
    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Financeiro_Portador_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Change history is only offered for a saved record.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Bacen_GotFocus(sender As Object, e As EventArgs) Handles txt_Bacen.GotFocus
        Call ComFocus(Me, txt_Bacen, "Código do Banco.", 1)
    End Sub
    Private Sub txt_Bacen_LostFocus(sender As Object, e As EventArgs) Handles txt_Bacen.LostFocus
        Call SemFocus(Me, txt_Bacen, 1)
    End Sub
    ''' <summary>
    ''' The field-search key opens the same bank search as the button next to the field.
    ''' </summary>
    Private Sub txt_Bacen_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Bacen.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Bacen_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Numeros receives and returns a character code, so only what it lets through is typed.
    ''' </summary>
    Private Sub txt_Bacen_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bacen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks up the typed number in TBL_FINANCEIRO_CONTA_CORRENTE_BACEN, comparing it as text. An
    ''' unknown number is flagged and e.Cancel keeps focus in the field. A found number fills
    ''' lbl_Bacen. A non-numeric value, including an empty one, clears the label and the error, and
    ''' Gravar's required check then catches the empty case.
    ''' </summary>
    Private Sub txt_Bacen_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Bacen.Validating
        Try
            If txt_Bacen.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Bacen.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bacen."
                System.Windows.Forms.Application.DoEvents()

                Dim RsBanco As New ADODB.Recordset
                Dim sSql As String
                With RsBanco
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT DS_BANCO, NR_BANCO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE NR_BANCO = '" & txt_Bacen.Text & "'"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, RsBanco, sSql)
                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Bacen.Text = .Fields("DS_BANCO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The temporary recordset is closed on every lookup, whether or not a match
                    ' was found.
                    .Close()
                    RsBanco = Nothing
                End With

            Else

                lbl_Bacen.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Bacen_Click(sender As Object, e As System.EventArgs) Handles btn_Bacen.Click
        Try
            ' frm_Nome tells the bank search dialog which form called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Bacen, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' The code field is only a lookup key. Typing 7 loads record 7 if it exists. If it does not, a
    ''' message is shown, the field is cleared and Novo(0) starts a fresh entry, offering to save
    ''' first if an edit is in progress.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim RsPortador As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim sSql As String
                With RsPortador
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_PORTADOR FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE (CD_PORTADOR = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, RsPortador, sSql)
                    sSql = String.Empty
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_PORTADOR").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & Chr(13) & Chr(10) & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                    RsPortador = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
End Class
