' Windows Forms screen that inserts, loads, edits, deletes and prints single rows of
' TBL_LAUDO_ANALISE_CARACTERISTICAS through ADODB recordsets. Toolbar clicks send their shortcut
' key with SendKeys, so clicks and the keyboard both arrive at the form's KeyDown handler. KeyDown
' then calls Novo, Gravar, Localizar, Relatorio, Alterar, Excluir or Cancelar. A numeric lbl_Cod
' marks a record that already exists in the table, and a disabled btn_Editar marks a record being
' typed or edited. The shared Codigo_Pesquisado hands a record code to Localizar, which clears it
' back to 0. Every state change ends in Controla_Botoes, which reads the permission flags loaded
' at form Load.
Imports ADODB
Public Class frm_Laudo_Analise_Caracteristicas

#Region "Variáveis"
    ''' <summary>
    ''' Recordset for the current record. Localizar opens it on the SEL_ view. Gravar opens an empty
    ''' table query only when nothing is open. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbCaracteristicas As New ADODB.Recordset
    ''' <summary>
    ''' Holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user. It is filled at
    ''' Load and then read by Controla_Botoes, Relatorio, FormClosing and KeyDown, so it must stay
    ''' open while the form is alive.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshots of the screen values used for change history. Atual is taken on each record load,
    ''' Anterior holds the previous load's values, and the two are compared in Controla_Botoes(4).
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region "Procedimentos e Funções"

#Region "Este procedimento é utilizado pelo NIVEL DE PERMISSÕES"

    ''' <summary>
    ''' Opens TbPermissoes for this form name and the logged user, and adds " - SOMENTE LEITURA" to
    ''' the caption when insert, delete and update are all denied. Any failure, including an empty
    ''' result, goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is adUseClient, so the whole result is fetched to the client
                ' before it is read.
                .CursorLocation = 3
            End With

            Dim SQL_Permissao As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL_Permissao)

            SQL_Permissao = String.Empty

            ' With no matching row, reading Fields raises an ADO error, which the Catch sends to
            ' Trata_Erros.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Buttons take images by fixed position from the main form's shared ImageList. If that list is
    ''' reordered, these indexes (0 to 9, and 96) must change with it.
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

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the screen's mode: 1 = new blank record, 3 = editing an existing record, 4 = record
    ''' just loaded. When all three permission flags are false, the screen is made read-only
    ''' whatever Comando is. Any other Comando value changes nothing except the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo mode 2 is used here and for every read-only case, and mode 1
                ' whenever fields should accept typing.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            ' On a new record, Excluir acts as "abandon this entry" (its
                            ' non-numeric branch), so it is enabled together with Salvar.
                            btn_Excluir.Enabled = True

                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element stops a new record's first load
                        ' from being compared against the previous record's values.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' Without X_ALTERAR, case 3 changes nothing, so the buttons stay as case 4
                        ' left them.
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

                        ' Snapshot logic: after Novo, Anterior has length 1, so the first load
                        ' only stores a snapshot. Example: load code 7 (snapshot A), edit, save.
                        ' Gravar calls Localizar, which takes snapshot B, and
                        ' Grava_Vetor_Dados_Tela records A against B for code 7.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_LAUDO_ANALISE_CARACTERISTICAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next load of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current record. A record with no code is saved first, and printing stops if it
    ''' still has no code afterwards, for example because validation blocked the save.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                ' An existing record in edit mode (btn_Editar disabled) is offered a save first,
                ' so the report can reflect the typed values. Only users with update rights are
                ' asked.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The global report filter limits the report to this code. For lbl_Cod "15" it becomes
            ' "{SEL_LAUDO_ANALISE_CARACTERISTICAS.CD_CARACTERISTICA} = 15".
            Ds_Formula_Relatorio = "{SEL_LAUDO_ANALISE_CARACTERISTICAS.CD_CARACTERISTICA} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Caracteristicas_Laudos.lay", "RELAÇÃO DE CARACTERISTICAS CADASTRADAS.", "Relatório de Caracteristicas Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The button-state check makes the keyboard shortcut follow the same rules as the disabled
    ''' toolbar button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Caracteristica.Enabled = True Then
                txt_Caracteristica.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database, which discards unsaved edits and returns
    ''' to mode 4. A record not yet saved is just cleared and left in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try


            If IsNumeric(lbl_Cod.Text) = True Then

                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()

            Else

                Type_Cast(Me)

                Controla_Botoes(1)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved record or abandons an unsaved one. Either way it ends in Novo(2) with a
    ''' blank screen. Both prompts default to No (DefaultButton2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                If MsgBox("Confirma Exclusão da Característica : " & txt_Caracteristica.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                          My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' Rows are matched on the numeric code shown in lbl_Cod.
                Deleta_Dados("TBL_LAUDO_ANALISE_CARACTERISTICAS", "(CD_CARACTERISTICA = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                          My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Novo(2) skips Novo's "save first?" prompt and closes TbCaracteristicas, so the next
            ' save opens a fresh empty recordset for AddNew.
            Novo(2)

            If txt_Caracteristica.Enabled = True Then
                txt_Caracteristica.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the screen. It inserts when lbl_Cod is not numeric and otherwise updates
    ''' the row held in TbCaracteristicas, then reloads the record through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Tabbing out of the focused control triggers its Validating/LostFocus handlers.
            ' DoEvents below lets that queued key be processed before the checks run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' The name is checked again here because its Validating handler never runs if the box
            ' was never focused.
            If Trim(txt_Caracteristica.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Nome da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon left on the form blocks the save, not only the one set above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48 + 0, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbCaracteristicas

                ' When nothing is open (new record after Novo, or first save), a query on code 0
                ' gives the column layout for AddNew. When Localizar left the view recordset open,
                ' the update goes through that row. Open passes no connection, so it relies on the
                ' ActiveConnection set in Load.
                If .State = 0 Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS WHERE (CD_CARACTERISTICA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' CD_USUARIO (creator) is set only on insert. The updater and DT_ATUALIZACAO are
                ' written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_CARACTERISTICA").Value = txt_Caracteristica.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the generated identity makes lbl_Cod numeric, so later saves update
            ' this row instead of adding another.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Funcoes.Busca_Identity("DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS")
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' Reloading shows server-side fields (DT_CADASTRO, login names), disables btn_Salvar
            ' through Controla_Botoes(4) and records the change history. Novo relies on that
            ' disabled button to detect a completed save.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending AddNew or edit is cancelled only when the recordset is open and on a row,
            ' so the next save does not reuse half-written values.
            If TbCaracteristicas.State = 1 AndAlso Not TbCaracteristicas.BOF AndAlso Not TbCaracteristicas.EOF Then TbCaracteristicas.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado. A value of 0 means nothing was chosen,
    ''' and the screen is left as it is.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim SQL As String

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The screen is reset first, so any column that is Null below leaves its control as
            ' Type_Cast set it instead of keeping the previous record's value.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbCaracteristicas

                If .State = 1 Then
                    .Close()
                End If

                SQL = "SELECT * FROM DBO.SEL_LAUDO_ANALISE_CARACTERISTICAS WHERE " & _
                        "(CD_CARACTERISTICA = " & Codigo_Pesquisado & ")"

                ' 2, 2 are adOpenDynamic and adLockPessimistic, so Gravar can update this same
                ' recordset.
                .Open(SQL, , 2, 2)

                ' Clearing the shared code stops a later Shown or search return from loading this
                ' record again.
                Codigo_Pesquisado = 0

                SQL = String.Empty

                ' When no row matches, the screen stays cleared and the buttons are not
                ' reconfigured.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_CARACTERISTICA").Value) = True Then
                    lbl_Cod.Text = .Fields("CD_CARACTERISTICA").Value
                End If

                If Not IsDBNull(.Fields("DS_CARACTERISTICA").Value) Then
                    txt_Caracteristica.Text = .Fields("DS_CARACTERISTICA").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' Mode 4 also takes the change-history snapshot, so this must run after every field is
            ' filled.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request (shortcut, button or Load): it respects btn_Novo and offers to
    ''' save an edit in progress. Comando 2 comes from Excluir and also closes the record's
    ''' recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A successful Gravar ends in Controla_Botoes(4), which disables
                        ' btn_Salvar. If it is still enabled, the save did not complete, so the
                        ' typed data is kept instead of cleared.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbCaracteristicas.State = 1 Then
                    TbCaracteristicas.Close()
                End If
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Closes both recordsets before releasing them, then lets Libera_Form do the form-level
    ''' cleanup.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbCaracteristicas.State = 1 Then
                TbCaracteristicas.Close()
            End If

            TbCaracteristicas = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with update rights are asked about unsaved work, and only in edit mode. Cancel
    ''' keeps the form open, Yes saves, and No drops the pending error icons.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI form is closing, the child is disposed right
                            ' away after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                End If

                ' The close is cancelled while any error icon remains, for example when the save
                ' chosen above failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for every action. Each Cd_ code is a shared shortcut key, and toolbar
    ''' buttons reach here by sending that key. A key pressed with Shift is ignored.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If CType(e.KeyCode, Int32) = Cd_Novo And e.Shift = False Then

                e.Handled = False

                Novo(0)

                If txt_Caracteristica.Enabled = True Then
                    txt_Caracteristica.Focus()
                End If

            ElseIf CType(e.KeyCode, Int32) = Cd_Salvar And e.Shift = False Then

                e.Handled = False

                Gravar(0)

            ElseIf CType(e.KeyCode, Int32) = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                ' Before opening the search, an edit in progress gets a save prompt that defaults
                ' to No. Declining clears the error icons so the check below does not block the
                ' search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_LAUDO_ANALISE_CARACTERISTICAS", "CD_CARACTERISTICA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If

                    End If

                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome tells the shared search form which list to show. Localizar then loads
                ' whatever code the search left in Codigo_Pesquisado, and nothing changes if that
                ' is 0.
                frm_Nome = Me.Name & "_Caracteristicas"

                Centra_Pesquisa(frm_PesqPadrao, "frm_Laudo_Analise_Caracteristicas", False, False)

                Localizar()

            ElseIf CType(e.KeyCode, Int32) = Cd_Imprimir And e.Shift = False Then

                e.Handled = False

                Relatorio()

            ElseIf CType(e.KeyCode, Int32) = Cd_Editar And e.Shift = False Then

                e.Handled = False

                Alterar()

            ElseIf CType(e.KeyCode, Int32) = Cd_Excluir And e.Shift = False Then

                e.Handled = False

                Excluir()

            ElseIf CType(e.KeyCode, Int32) = Cd_Cancelar And e.Shift = False Then

                e.Handled = False

                ' Focus moves to the name box before Cancelar, so it is the focused control when
                ' the record is reloaded or cleared.
                If txt_Caracteristica.Enabled = True Then
                    txt_Caracteristica.Focus()
                End If

                Cancelar()

            ElseIf CType(e.KeyCode, Int32) = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                Informacao_Tabelas(Me, "TBL_LAUDO_ANALISE_CARACTERISTICAS", "SEL_LAUDO_ANALISE_CARACTERISTICAS")

            ElseIf CType(e.KeyCode, Int32) = Cd_Sair And e.Shift = False Then

                e.Handled = False

                Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab gets every key typed on the form.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. TbCaracteristicas needs its connection before Gravar or Localizar open it
    ''' without one.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbCaracteristicas
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is adUseClient. Localizar's RecordCount check relies on the client cursor
                ' giving a real row count.
                .CursorLocation = 3
            End With

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Caracteristica"

    Private Sub txt_Caracteristica_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caracteristica.GotFocus
        Try
            ComFocus(Me, txt_Caracteristica, "Nome da Marca.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Caracteristica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Caracteristica.KeyPress
        ' Every typed character passes through Letras, which can replace it before the box
        ' receives it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Caracteristica_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Caracteristica.Validating
        Try
            ' No error is set while the box holds the value in txt_DescCampo.
            If txt_Caracteristica.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Caracteristica.Text) = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else
                ' An empty message removes the icon, so Verifica_ErrorProvider no longer counts
                ' this box.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Menus"

    ''' <summary>
    ''' Sends the New shortcut so the click takes the same path as the keyboard, including the
    ''' permission and unsaved-work checks in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search shortcut is sent.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Caracteristica_TextChanged(sender As Object, e As EventArgs) Handles txt_Caracteristica.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome "CHAMOU_CADASTRO" and a positive code,
    ''' that record is loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Caracteristica_LostFocus(sender As Object, e As EventArgs) Handles txt_Caracteristica.LostFocus
        ' SemFocus is called with this form, the name box and 1 when the box loses focus.
        SemFocus(Me, txt_Caracteristica, 1)
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the observations box saves at once. Gravar still does nothing while btn_Salvar
        ' is disabled.
        If e.KeyCode = Keys.Enter Then
            Gravar(0)
        End If
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is offered only for a saved record (numeric code), and frm_Nome carries this
        ' form's name to the log form.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

End Class
