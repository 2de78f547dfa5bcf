' A Windows Forms screen for maintaining sub-departments (name plus parent department code) in a
' database through ADODB recordsets. Toolbar buttons send the form's own shortcut keys, so every
' action goes through the KeyDown handler to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar
' or Relatorio. Every save, load and cancel ends in Controla_Botoes, which sets the buttons from
' the user's permission row and the current mode. Gravar writes through TbDepartamentos and then
' calls Localizar, which reopens that recordset on the saved row. The shared Codigo_Pesquisado
' value carries the code to load between this form, its search forms and Localizar.
Imports ADODB

Public Class frm_SubDepartamentos
    ''' <summary>
    ''' Holds the record being edited: Localizar opens it on the view row, Gravar updates it or
    ''' appends to it, and Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbDepartamentos As New Recordset
    ''' <summary>
    ''' Single permission row (X_INCLUIR, X_ALTERAR, X_EXCLUIR) for this form and user, filled at
    ''' Load and read by most actions afterwards.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Snapshots of the screen's data compared in Controla_Botoes(4); a length of 1 marks "no
    ''' earlier snapshot".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads this form's permission row for the logged-in user and marks the caption as read-only
    ''' when insert, delete and alter are all False. Load fills TbPermissoes through
    ''' Get_Permissao_Usuario, not through this function.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter joins the form name and the user code, so the row found is specific to
            ' this screen and user.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' All three flags must be False for the suffix; any single granted right leaves the
            ' caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Toolbar icons come from the main form's shared image list by fixed index, so the
            ' order of that list must match these positions.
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
            ' The history button uses index 96, so the shared list needs at least 97 images or
            ' this line throws and lands in the Catch.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 starts a new record, 3 enters editing, 4 shows a
    ''' loaded record. Any other value only updates the status text. A user with none of the three
    ''' rights always gets the read-only branch, whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new mode Excluir stays enabled with Salvar; for an unsaved record it
                        ' asks to discard the entry instead of deleting.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to length 1 means the first Localizar after a
                        ' new save records no change history, because there is no earlier state to
                        ' compare.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Only a suggested next code for display; Gravar never writes txt_Codigo,
                        ' and the real key is read back from the recordset after Update.
                        txt_Codigo.Text = Busca_MaxItem("CD_SUBDEPARTAMENTO", "TBL_SUBDEPARTAMENTOS", "")
                        frm_Principal.ErrorProvider.Clear()
                    ' Mode 3 does nothing when X_ALTERAR is False; Alterar relies on btn_Editar
                    ' already being disabled in that case.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' After a load, btn_Editar is enabled only with X_ALTERAR. The rest of the
                    ' form reads a disabled btn_Editar as "unsaved work in progress", which is why
                    ' those checks are also gated on X_ALTERAR.
                    Case 4
                        Habilita_Campo(2, Me)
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
                        ' Change history: after a save, Anterior still holds the snapshot from the
                        ' previous load. For example, load, edit, save gives Anterior (before) and
                        ' Atual (after), and both are passed to Grava_Vetor_Dados_Tela. Then
                        ' Anterior becomes the current snapshot for the next round.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_SUBDEPARTAMENTOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current sub-department. An unsaved record is saved first; if it still has no code
    ''' (failed validation), nothing is printed.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Me.Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' btn_Editar disabled with alter rights means the loaded record is being edited,
                ' so the user is offered a save before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Me.Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Report filter built from the loaded code, e.g. code 7 gives
            ' "{SEL_DEPARTAMENTO.CD_SUBDEPARTAMENTO} = 7".
            Ds_Formula_Relatorio = "{SEL_DEPARTAMENTO.CD_SUBDEPARTAMENTO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Departamentos.lay", "RELAÇÃO DE DEPARTAMENTOS CADASTRADOS.", "Relatório de Departamentos Cadastrados", Nothing, "", 0)

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode only when btn_Editar is enabled, which Controla_Botoes(4) allows only with
    ''' alter rights after a record was loaded.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards edits: a saved record is reloaded from the database by its code; an unsaved one is
    ''' reset to a fresh new-record state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Me.Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the loaded record after confirmation (default button No). For an unsaved record it
    ''' only asks whether to abandon the entry; both paths end in a fresh new record.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Departamento : " & txt_SubDepartamento.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(0)
                Deleta_Dados("TBL_SUBDEPARTAMENTOS", "(CD_SUBDEPARTAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbDepartamentos, so the next Gravar opens a new recordset instead of
            ' touching the deleted row.
            Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates, then inserts or updates the record and reloads it. lbl_Cod decides the path:
    ''' non-numeric means insert, a number means update of the row Localizar left open. Comando is
    ''' not read here.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab so focus leaves the current field; the DoEvents below lets that
            ' keystroke be processed before the error checks run.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_SubDepartamento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "Nome do Sub-Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Departamento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops on any field still flagged in the shared ErrorProvider, including flags set
            ' earlier by the Validating handlers, and moves focus to the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(0)

            With TbDepartamentos
                Dim Sql As String = ""
                ' When nothing is open, the table is opened filtered on code 0, only to get an
                ' updatable recordset with the table's columns for AddNew.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_SUBDEPARTAMENTOS WHERE (CD_SUBDEPARTAMENTO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                Else
                    ' For an update the already-open recordset from Localizar (on the
                    ' SEL_SUBDEPARTAMENTOS view) is reused, so the edit is written through that
                    ' row.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        .Close()
                        Sql = "SELECT * FROM DBO.TBL_SUBDEPARTAMENTOS WHERE (CD_SUBDEPARTAMENTO = 0)"
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty
                    End If
                End If
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    ' CD_USUARIO is set only on insert, keeping the creator; CD_USUARIOAT and the
                    ' server date are set on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_SUBDEPARTAMENTO").Value = txt_SubDepartamento.Text
                .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If IsNumeric(lbl_Cod.Text) = False Then
                ' After Update the recordset holds the generated key, which becomes the form's
                ' code for the reload below.
                lbl_Cod.Text = TbDepartamentos.Fields("CD_SUBDEPARTAMENTO").Value
            End If
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading through Localizar refreshes view-only columns (logins, department name,
            ' dates) and runs Controla_Botoes(4), which also records the change history.
            Me.Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Rolls back the pending AddNew or field edits only when the recordset is open and on
            ' a row, so the next save does not start from a half-edited record.
            If TbDepartamentos.State = 1 AndAlso Not TbDepartamentos.BOF AndAlso Not TbDepartamentos.EOF Then TbDepartamentos.CancelUpdate()
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado; 0 means "nothing to load"
    ''' and returns at once.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(0)
            With TbDepartamentos
                Dim Sql As String = ""
                ' Closes any earlier row first; the reopened recordset stays open with a
                ' pessimistic lock for a later Gravar update.
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_SUBDEPARTAMENTOS WHERE (CD_SUBDEPARTAMENTO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after use so a later Localizar call, e.g. from the search flow,
                ' does not reload a stale code.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Each column is copied only when it holds a value; null columns leave the control
                ' as Type_Cast left it.
                If IsNumeric(.Fields("CD_SUBDEPARTAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_SUBDEPARTAMENTO").Value
                If IsNumeric(.Fields("CD_SUBDEPARTAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_SUBDEPARTAMENTO").Value
                If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                If IsDBNull(.Fields("DS_SUBDEPARTAMENTO").Value) = False Then txt_SubDepartamento.Text = .Fields("DS_SUBDEPARTAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_DEPARTAMENTO").Value) = False Then lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
            End With

            ' Validating handlers skip a field whose text equals txt_DescCampo, so storing the
            ' focused control's loaded text here keeps it from being revalidated as a change.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request: it is ignored while btn_Novo is disabled,
    ''' and it offers to save unsaved work. Comando 2 comes from Excluir and closes the record.
    ''' Other values go straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            Select Case Comando
                Case Is = 0
                    If btn_Novo.Enabled = False Then Exit Sub
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                Case Is = 2
                    If TbDepartamentos.State = 1 Then TbDepartamentos.Close()
            End Select

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form, so no open row or lock outlives the
    ''' form.
    ''' </summary>
    Private Sub frm_SubDepartamentos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbDepartamentos.State = 1 Then TbDepartamentos.Close()
            TbDepartamentos = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Asks to save when alter rights exist and btn_Editar is disabled (new or editing state).
    ''' </summary>
    Private Sub frm_SubDepartamentos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) add up to YesNoCancel (3), and
                    ' DefaultButton3 makes Cancel the default answer.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case Else

                    End Select
                End If
                ' Any field error left, e.g. after a Yes whose save failed validation, keeps the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher: each configurable key code (Cd_*) pressed without Shift runs one action.
    ''' The toolbar buttons reach these same branches by sending the matching key.
    ''' </summary>
    Private Sub frm_SubDepartamentos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before a search, unsaved edits on a record that exists (checked by
                ' Verifica_Localizar) can be saved; answering No clears the error flags so the
                ' search can proceed.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_SUBDEPARTAMENTOS", "CD_SUBDEPARTAMENTO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                frm_Nome = Me.Name
                ' The search form is told who called through frm_Nome. Localizar afterwards loads
                ' whatever code is then in Codigo_Pesquisado, or does nothing when it is 0.
                Centra_Pesquisa(frm_PesqSubDepartamentos, "frm_SubDepartamentos", False, False)

                Me.Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Me.Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Me.Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Me.Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus goes to txt_Codigo before Cancelar resets or reloads the fields.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Me.Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_SUBDEPARTAMENTOS", "SEL_SUBDEPARTAMENTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_SubDepartamentos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. TbDepartamentos needs its connection before Localizar or Gravar open it.
    ''' </summary>
    Private Sub frm_SubDepartamentos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbDepartamentos
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Me.Novo(0)

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Buttons do not call actions directly; they send the configured shortcut so KeyDown
            ' handles both paths the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a code above 0,
    ''' that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_SubDepartamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

            End Select

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SubDepartamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubDepartamento.GotFocus
        ComFocus(Me, txt_SubDepartamento, "Nome do Sub-Departamento.", 0)
    End Sub

    Private Sub txt_SubDepartamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubDepartamento.KeyPress
        ' Every typed character is passed through Letras before it reaches the box.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_SubDepartamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubDepartamento.Validating
        Try

            ' Unchanged text (equal to txt_DescCampo) is not revalidated.
            If txt_SubDepartamento.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_SubDepartamento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "O Nome do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' A filled name passes an empty message in place of the error.
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubDepartamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubDepartamento.LostFocus
        Try
            SemFocus(Me, txt_SubDepartamento, 1)
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change log is offered only for a saved record; frm_Nome tells the log search which form
    ''' asked.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.GotFocus
        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try

            ' Enter in the last field saves; the configured search key opens the department
            ' lookup.
            If e.KeyCode = Keys.Enter Then
                Me.Gravar(0)
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                btn_Departamento_Click(sender, e)
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' Numeros receives and returns the character code, which is converted back to a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.LostFocus
        SemFocus(Me, txt_Departamento, 1)
    End Sub

    ''' <summary>
    ''' Checks the typed department code against TBL_DEPARTAMENTOS and shows its name. An unknown
    ''' code sets e.Cancel, so focus stays in the field until it is corrected.
    ''' </summary>
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Departamento.Validating

        Try
            If txt_Departamento.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Departamento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Departamento.Text = ""
            Else
                If IsNumeric(txt_Departamento.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                    Application.DoEvents()
                    Dim TbPesquisa As New Recordset
                    Dim Sql As String = ""
                    With TbPesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        ' The lookup recordset is local and closed here; only lbl_Department text
                        ' and the error flag carry the result out.
                        TbPesquisa = Nothing
                    End With
                Else
                    lbl_Departamento.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Departamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Departamento.Click

        Try
            ' The suffix, e.g. "frm_SubDepartamentos_Departamento", tells the shared search form
            ' to return a department for this field.
            frm_Nome = Me.Name & "_Departamento"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' txt_Codigo only searches: a typed code that exists loads that record; an unknown code shows
    ''' a message, clears the box and starts a new record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim TbPesquisa As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim Sql As String
                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_SUBDEPARTAMENTO FROM DBO.TBL_SUBDEPARTAMENTOS WHERE (CD_SUBDEPARTAMENTO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        ' The found code goes through the shared Codigo_Pesquisado, as every load
                        ' does.
                        Codigo_Pesquisado = .Fields("CD_SUBDEPARTAMENTO").Value
                        Me.Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.",
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If
                    .Close()
                    TbPesquisa = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim Mensagem As String = ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(Mensagem, Me.Name, Nothing)
        End Try

    End Sub

End Class
