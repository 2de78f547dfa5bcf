''' <summary>
''' Edits one record of TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO, whose only editable
''' value is the table name, and shows its code, dates and creating/updating logins. Load reads the
''' user's permissions into TbPermissoes and then starts a blank record through Novo(0); every later
''' action reads those permission flags. Toolbar clicks send the keystroke mapped to each action, so
''' buttons and shortcuts both run through KeyDown, which dispatches to Novo, Gravar, Localizar,
''' Relatorio, Alterar, Excluir and Cancelar. A numeric lbl_Cod marks a stored record, and a
''' disabled btn_Editar marks a new or edited record not yet saved. Controla_Botoes(4) runs after
''' every load and records field changes by comparing screen snapshots.
''' </summary>
Public Class frm_Materiais_Ordem_Producao_Tabela_Producao

    ''' <summary>
    ''' Holds the current record for the form's lifetime. Load sets its connection and client
    ''' cursor, Localizar reopens it on the view for each record loaded, Gravar opens an empty
    ''' result only when it is closed, and Novo(2) closes it so the next save adds a row.
    ''' </summary>
    Dim TbTabela_Ordem_Producao_Produzido As New ADODB.Recordset
    ''' <summary>
    ''' Permission row with X_INCLUIR, X_EXCLUIR and X_ALTERAR flags. It must be open before
    ''' Controla_Botoes, Relatorio, KeyDown or FormClosing read those fields, which is why Load
    ''' fills it before anything else.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshot taken by the latest Controla_Botoes(4); Vetor_Dados_Anterior is the snapshot
    ''' it is compared against. ReDim(0) leaves one element, and a one-element previous snapshot
    ''' means there is nothing to compare yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form name and the logged-in user code, opens the rows
    ''' into TbPermissoes, and marks the caption read-only when all three flags are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes


                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                Dim T_SQL As String


                T_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                        "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, T_SQL)

                T_SQL = ""

                ' Reads the first returned row; no include, delete or change right means the title
                ' gains the " - SOMENTE LEITURA" suffix.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Function

    ''' <summary>
    ''' Takes toolbar icons by position from the main form's image list: indexes 0 to 9 follow the
    ''' toolbar order, 10 is the detail button and 96 the change history; reordering that list
    ''' changes these icons.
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

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 opens the loaded record for editing, and 4 is the resting
    ''' state after a load, save, cancel or delete; other values change only the status text. A user
    ''' with no rights at all gets the read-only setup whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                    (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' The code pairs Habilita_Campo(2, Me) with Salvar disabled and Habilita_Campo(1,
                ' Me) with Salvar enabled.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Novo Registro

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            ' Excluir stays available on an unsaved new record because Excluir's
                            ' non-numeric branch turns it into "Cancelar Cadastro?".
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False

                        End If

                        ' Emptying both snapshots means the first Controla_Botoes(4) after the new
                        ' record is saved only stores a snapshot and writes no history for the
                        ' creation.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Disabling Editar is the unsaved-state signal that Novo, Relatorio,
                        ' KeyDown and FormClosing test before offering to save.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar Registro

                        ' Without X_ALTERAR nothing changes here, so the buttons keep the state
                        ' mode 4 left them in and the fields stay as they were.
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

                    Case 4 'Grava, Cancela e Exclui Registro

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

                        ' Snapshot is taken after the record has been placed on screen by
                        ' Localizar, so it reflects the stored values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Only compares when an earlier snapshot exists; after Novo the previous
                        ' array has one element and this is skipped, so the first load just seeds
                        ' the comparison.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' lbl_Cod.Text supplies the record key for the history entry.
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline; the next mode-4 call assigns
                        ' a new result to Vetor_Dados_Atual before comparing against this one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' A report needs a stored record: a new one is saved first and the report is abandoned if
    ''' lbl_Cod is still not numeric afterwards, meaning the save did not finish. A stored record in
    ''' edit mode gets a save prompt, and answering No prints the stored values.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub


            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                            Call Gravar(0)

                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters the report to this record, for example code 15 gives
            ' "{SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_TABELA} = 15".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_TABELA} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Materiais_Tabela_Ordem_Producao_Produto_Produzido.lay", "RELAÇÃO DE TABELA DE PRODUTO DE ORDEM DE PRODUÇÃO CADASTRADOS.", "Relatório de Tabelas de Ordem de Produção Cadastrados")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Testing the button state makes the keyboard shortcut obey the same permission rules
            ' that Controla_Botoes applied to the button.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' A stored record is reloaded from the database, discarding edits on screen; an unsaved new
    ''' record is reset to a blank form in new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else

                Call Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' A stored record is deleted by CD_TABELA after confirmation; a new one is only discarded
    ''' after confirmation. Both paths end in Novo(2), which leaves a blank new record.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                ' DefaultButton2 makes No the default, so pressing Enter keeps the record.
                If MsgBox("Confirma Exclusão da Tabela de Consumo : " & txt_Tabela.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "(CD_TABELA = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            ' Novo(2) skips the save prompt, which only Comando 0 shows, and closes the recordset
            ' so the next save adds a row rather than touching the deleted one.
            Call Novo(2)

            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Saves the screen into the recordset, adding a row when lbl_Cod is not numeric and changing
    ''' the loaded row otherwise, then reloads it through Localizar. It stops early on a disabled
    ''' Salvar or any validation error, leaving Salvar enabled; FormClosing relies on that to tell a
    ''' failed save apart.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab keystroke so focus moves off the control being typed in.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The table name is the only required field; a blank or spaces-only name sets an error
            ' that the check below catches.
            If Trim(txt_Tabela.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "Nome da Tabela de Produção é Obrigatório.")

            ' Any error still held by the provider, from this check or an earlier Validating,
            ' blocks the save and moves focus to the offending control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTabela_Ordem_Producao_Produzido

                ' A closed recordset (first save, or after Novo(2)) is opened on the condition
                ' CD_TABELA = 0 to get an empty editable result for AddNew. An open one is
                ' positioned on the row Localizar loaded, which the assignments below change.
                If .State = 0 Then

                    Dim S_Sql As String

                    S_Sql = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                        "WHERE (CD_TABELA = 0)"

                    .Open(S_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    S_Sql = vbNullString

                End If

                ' The creating user is written only on insert; the updating user and date below
                ' are written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_TABELA").Value = txt_Tabela.Text
                ' The update time is read from the server through Busca_DataHora_Servidor(4).
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's code is generated by the database and read back with Busca_Identity, so
            ' lbl_Cod becomes numeric and later saves update instead of insert.
            If IsNumeric(lbl_Cod.Text) = False Then

                lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")

            End If

            ' Reloading through the view refreshes dates and logins and calls Controla_Botoes(4),
            ' which disables Salvar and records the change history.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' On failure any pending edit on a current row is abandoned so the recordset is not
            ' left mid-update for the next save.
            If TbTabela_Ordem_Producao_Produzido.State = 1 AndAlso Not TbTabela_Ordem_Producao_Produzido.BOF AndAlso Not TbTabela_Ordem_Producao_Produzido.EOF Then TbTabela_Ordem_Producao_Produzido.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado, set by Cancelar, Gravar, the
    ''' caller or the search screen; zero exits without touching the form. The form is reset with
    ''' Type_Cast first, so a code that finds no row leaves blank fields.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTabela_Ordem_Producao_Produzido

                ' Reopening on the view replaces whatever row was held, and Gravar later edits
                ' this same recordset.
                If .State = 1 Then .Close()

                Dim S_Sql As String

                S_Sql = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " & _
                        "WHERE (CD_TABELA = " & Codigo_Pesquisado & ")"

                .Open(S_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Clearing the shared code stops a later Shown or search from reloading the same
                ' record by accident.
                Codigo_Pesquisado = vbEmpty

                S_Sql = vbNullString

                ' No matching row ends the loading indicator and exits before Controla_Botoes, so
                ' the buttons stay as they were.
                If .RecordCount <= 0 Then

                    Call Loading_Fim(False)

                    Exit Sub

                End If

                ' Each field is copied only when it holds a usable value, so null columns leave
                ' the cleared label or text box untouched.
                If IsNumeric(.Fields("CD_TABELA").Value) = True Then lbl_Cod.Text = .Fields("CD_TABELA").Value

                If Not IsDBNull(.Fields("DS_TABELA").Value) Then txt_Tabela.Text = .Fields("DS_TABELA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Stores the active control's text as the baseline txt_Tabela_Validating compares
            ' against, so revisiting an unchanged name raises no error; this is skipped when
            ' either shared name is "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)


            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 comes from Load and the Novo shortcut: it respects btn_Novo and offers to save
    ''' unsaved work. Comando 2 comes from Excluir and closes the recordset. Both then clear the
    ''' form and switch to new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' A disabled Novo button ends the call here, before the form is cleared or the
                ' buttons are set.
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                ' Closing here makes the next Gravar open an empty result and add a row; with
                ' Comando 0 the recordset stays open and AddNew is used on it.
                If TbTabela_Ordem_Producao_Produzido.State = 1 Then TbTabela_Ordem_Producao_Produzido.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbTabela_Ordem_Producao_Produzido.State = 1 Then TbTabela_Ordem_Producao_Produzido.Close()

            TbTabela_Ordem_Producao_Produzido = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Call Libera_Form(Me)


        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Runs only for users with X_Alterar. An unsaved record gets Yes/No/Cancel with Cancel as
    ''' default; afterwards any error still in the provider keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Yes

                            Call Gravar(0)
                            ' Gravar leaves Salvar enabled whenever it stopped before reloading
                            ' the record, so the form stays open rather than losing the edits.
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            ' When the main MDI window is closing, the form disposes itself after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                        Case MsgBoxResult.Cancel

                            e.Cancel = True

                            Exit Sub

                    End Select

                End If

                ' Reached for Yes after a successful save, for No, and when nothing was unsaved;
                ' after No the provider has just been cleared.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Every action is chosen by its mapped key code with Shift not held; toolbar buttons reach
    ''' this handler by sending the same keys.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                Call Novo(0)

                If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

                Exit Sub

            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)

                Exit Sub

            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' An unsaved record is offered for saving only when Verifica_Localizar accepts
                ' lbl_Cod for this table; declining clears the errors so the search can go on.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_TABELA") Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' An error left on screen stops the search, so invalid input is not silently
                ' replaced by another record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' The search screen is opened with a suffixed form name in frm_Nome; Localizar
                ' then loads whatever Codigo_Pesquisado holds, and zero leaves the form unchanged.
                frm_Nome = Me.Name & "_Tabela_Consumo"

                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Ordem_Producao_Tabela_Producao")

                Call Localizar()

                Exit Sub

            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False

                Call Relatorio()

                Exit Sub

            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()

                Exit Sub

            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False

                Call Excluir()

                Exit Sub

            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus goes to the name field before Cancelar resets or reloads the form.
                If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

                Call Cancelar()

                Exit Sub

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")

                Exit Sub

            End If


            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                ' Closing goes through FormClosing, which may still cancel it.
                Call Me.Close()

                Exit Sub

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end calls Controla_Botoes, which reads
    ''' TbPermissoes; the record recordset also gets its connection here before any open.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbTabela_Ordem_Producao_Produzido

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Tabela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.GotFocus

        ' ComFocus receives the name field and its hint text when it gains focus.
        Call ComFocus(Me, txt_Tabela, "Nome da Tabela de Consumo.",)

    End Sub

    Private Sub txt_Tabela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela.KeyPress

        ' Each typed character is replaced by what Letras returns.
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    ''' <summary>
    ''' Sets the required-name error when blank and clears it otherwise, passing an empty message;
    ''' text equal to the baseline stored by Localizar is not checked at all.
    ''' </summary>
    Private Sub txt_Tabela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela.Validating

        Try

            If txt_Tabela.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Trim(txt_Tabela.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "O Nome da Tabela de Produção é Obrigatório.")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

#Region "Controle de Botões e Menus"

    ''' <summary>
    ''' Each toolbar button sends the key name Busca_Descricao_Tecla returns for its code, wrapped
    ''' in braces, so the click follows the KeyDown path and its permission checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}") 'Botão Novo Registro.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}") 'Botão Editar Registro.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}") 'Botão Excluir Registro.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Records this form as the caller before the search key is sent; Localizar compares
            ' frm_Chamou with "CHAMOU_CADASTRO".
            Variaveis.frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}") 'Botão Pesquisar.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}") 'Botão Imprimir.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}") 'Botão Salvar Registro.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}") 'Botão Cancelar

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}") 'Botão Ajuda.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try


    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}") 'Botão Informações das Tabelas.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}") 'Botão Finalizar Formulário.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' When another form opened this one with frm_Nome "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded after Load has prepared a blank one.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Tabela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.LostFocus

        ' SemFocus receives the name field when it loses focus, with 1 as its last argument.
        Call SemFocus(Me, txt_Tabela, 1)

    End Sub

    ''' <summary>
    ''' Change history is opened only for a stored record, with this form's name placed in frm_Nome
    ''' for the history screen.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        Dim Local_Formulario As String = Me.Name

        If IsNumeric(lbl_Cod.Text) = True Then

            frm_Nome = Local_Formulario

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)

        End If

    End Sub

    ''' <summary>
    ''' The produced-items detail form opens with mode 3 only once the table has been saved.
    ''' </summary>
    Private Sub btn_Itens_Tabela_Consumo_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Itens_Produzidos.Click

        If IsNumeric(lbl_Cod.Text) = True Then

            Call Centra_Detalhamento(frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos, 3)

        End If

    End Sub

    Private Sub btn_Tabela_Itens_Consumidos_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Itens_Consumidos.Click

        If IsNumeric(lbl_Cod.Text) = True Then



        End If

    End Sub

End Class
