''' <summary>
''' Maintains one route record (a description plus a validation flag) through menu buttons and
''' function keys. Each button click sends its configured key, so every action passes through the
''' KeyDown handler, which dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar and
''' Relatorio. TbPermissoes is loaded on Load and decides which buttons and fields Controla_Botoes
''' turns on. TbRota is shared: Localizar reopens it on the chosen row, and Gravar either updates
''' that open row or opens an empty query to insert into. A non-numeric lbl_Cod marks a record not
''' yet saved; a disabled btn_Editar marks an edit in progress.
''' </summary>
Public Class frm_Rotas
    ''' <summary>
    ''' Holds whatever Localizar or Gravar last opened; Gravar writes into the open recordset, so an
    ''' update to an existing route goes through the SEL_ROTAS row that Localizar loaded, and
    ''' Novo(2) closes it so a later insert starts from a fresh empty query.
    ''' </summary>
    Private TbRota As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario on Load and then read by Controla_Botoes, Relatorio,
    ''' FormClosing, KeyDown and the cities button through its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags; it must be open before any of those run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Name of the form that opened this one, set in the Shown handler; while it is non-empty, a
    ''' successful Gravar copies the saved code and name back into that form and closes this one.
    ''' </summary>
    Dim frm_Detalhamento As String = ""

    ''' <summary>
    ''' Screen snapshots used for change history; ReDim to a single element means there is no
    ''' earlier snapshot, so Controla_Botoes(4) only records a change once a loaded record has been
    ''' snapshotted. Example: opening route 5 after a blank form leaves Anterior with length 1, so
    ''' nothing is logged and Anterior becomes the snapshot; saving an edit calls Localizar again,
    ''' Anterior is now longer than 1, and the two snapshots go to Grava_Vetor_Dados_Tela.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Rotinas de Banco de Dados"

    ''' <summary>
    ''' Opens this user's permission row for this form into TbPermissoes, building the filter from
    ''' Me.Name and Codigo_Usuario, and appends " - SOMENTE LEITURA" to the caption when insert,
    ''' delete and alter are all false. No branch assigns the function's return value.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        'Retorno:
        '1 - Operacao Completa;
        '2 - Somente Leitura;
        '3 - Sem Acesso.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '       
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim myConsulta As String

                myConsulta = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                           & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                           & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, myConsulta)

                ' The query text is cleared as soon as the recordset is open; the open recordset
                ' is all that later code reads.
                myConsulta = String.Empty

                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False _
                And .Fields("X_ALTERAR").Value = False Then
                    Me.Text += " - SOMENTE LEITURA"

                End If
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function


    ''' <summary>
    ''' Icons are picked by position in frm_Principal.img_Menus, so the order of that image list
    ''' decides which icon each button shows; a list shorter than the highest index used raises and
    ''' is reported through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        'Carrega imagens vindas da tela principal 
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas do Formulário"

    ''' <summary>
    ''' Comando 1 sets up a blank form, 3 sets up editing and 4 sets up viewing a record that was
    ''' just loaded; any other value changes nothing unless the user is read-only. Habilita_Campo
    ''' gets mode 1 in every branch that enables Salvar and mode 2 where Salvar stays disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        'Comando = 1 Formulário limpo:

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights is locked into view mode whatever Comando is
            ' passed, so the snapshot and history step in Case 4 never runs for that user.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Excluir is enabled on a blank form as well; with a non-numeric code, Excluir
                    ' only asks whether to discard the new entry.
                    Case 1
                        'Comando = 1 Formulário limpo:
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        'Limpa Controles Auxiliares
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' New routes start at index 1; Gravar stores SelectedIndex itself in
                        ' X_VALIDAR_ROTA_MONTAGEM_CARGA, so the order of the combo items decides
                        ' the stored values.
                        cmb_Validar_Rota.SelectedIndex = 1

                        ' Clears error icons left by a previous record so Verifica_ErrorProvider
                        ' does not block the new entry.
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case leaves every control unchanged; Alterar only
                    ' gets here when btn_Editar is enabled, which Case 4 grants only with that
                    ' right.
                    Case 3
                        'Alterar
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
                        '
                    Case 4
                        'Comando = 4 Localiza:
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

                        'Limpa Controles Auxiliares
                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshot of the record as it now stands after loading, taken after the
                        ' error icons are cleared.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Records a history entry only when an earlier snapshot exists, comparing
                        ' the previous state with the current one for the code in lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ROTAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next load, such as the
                        ' reload done after a save or a cancel.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing, because the report filter uses lbl_Cod. A
    ''' new record is saved first, and if lbl_Cod is still not numeric afterwards (validation failed
    ''' or Salvar disabled) printing is abandoned; an existing record being edited only gets a
    ''' yes/no prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings form is shown before the report filter and layout are set.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current route, e.g. lbl_Cod "12" gives "{SEL_ROTAS.CD_ROTA}
            ' = 12".
            Ds_Formula_Relatorio = "{SEL_ROTAS.CD_ROTA} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Rotas.lay", "RELAÇÃO DE ROTAS CADASTRADAS.", "Relatório de Rotas Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The function key reaches this method even when the button is disabled, so the button state
    ''' is checked here as the real guard.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' Focus only goes to the field when Controla_Botoes(3) actually enabled it.
            If txt_Rota.Enabled = True Then
                txt_Rota.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database, which throws away unsaved edits; a new one
    ''' is cleared and the form returns to its blank state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The button-state guard stops the function key from deleting when the user lacks X_EXCLUIR or
    ''' the form is in view mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A saved record is deleted from TBL_ROTAS after a confirmation whose default button
            ' is No; an unsaved one only asks whether to discard what was typed.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Rota: " & txt_Rota.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                '------------------------------------------------
                'Exclui Dados Tabela Principal
                '------------------------------------------------

                Loading_Inicia(False)
                Deleta_Dados("TBL_ROTAS", "(CD_ROTA = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Mode 2 skips Novo's save prompt and closes TbRota, so the deleted row is no longer
            ' the open recordset that the next Gravar writes into.
            Novo(2)

            If txt_Rota.Enabled = True Then
                txt_Rota.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the form into TBL_ROTAS, inserting when lbl_Cod is not numeric and otherwise updating
    ''' the open row, then reloads the record through Localizar so the buttons, labels and history
    ''' snapshot reflect what was stored.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Moves focus off the current field so that field's Validating handler can set or
            ' clear its error icon; the DoEvents call below lets that queued keystroke be
            ' processed before the error check.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Chama funçao de validação de campos obrigatórios.
            If Trim(txt_Rota.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Nome da Rota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            '--------------------------------
            'Informações Tabela Rotas
            '--------------------------------

            Loading_Inicia(False)

            With TbRota
                ' An empty query (no row has CD_ROTA 0) gives AddNew a table structure when
                ' nothing is open; if Localizar left a row open, that row is reused and updated in
                ' place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim sConsulta As String

                    sConsulta = "SELECT * " _
                              & "FROM DBO.TBL_ROTAS " _
                              & "WHERE (CD_ROTA = 0)"

                    'Abre tabela
                    .Open(sConsulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sConsulta = String.Empty
                End If

                ' CD_USUARIO is written only on insert, while CD_USUARIOAT, the description, the
                ' flag and DT_ATUALIZACAO are written on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ROTA").Value = txt_Rota.Text
                .Fields("X_VALIDAR_ROTA_MONTAGEM_CARGA").Value = cmb_Validar_Rota.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' With a pessimistic lock the change goes to the database here; if it fails, the
                ' Catch below cancels the pending edit.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The new code has to be read before Localizar, which loads by this code;
            ' Busca_Identity gets it for TBL_ROTAS.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ROTAS")
            End If

            ' Reloading reopens TbRota on the saved row, puts the buttons in view mode and, for
            ' edits, logs the change history.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            ' When another form opened this one, the saved code and name are written into that
            ' form's route fields.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Montagem_Cargas"
                        frm_Montagem_Cargas.txt_Rota.Text = lbl_Cod.Text
                        frm_Montagem_Cargas.lbl_Rota.Text = txt_Rota.Text
                    Case "frm_Montagem_Cargas_Detalhamento"
                        frm_Montagem_Cargas_Detalhamento.txt_Rota.Text = lbl_Cod.Text
                        frm_Montagem_Cargas_Detalhamento.lbl_Rota.Text = txt_Rota.Text
                End Select

                ' Cleared so the next Validating check does not skip because of text left from
                ' this record.
                txt_DescCampo = ""

                ' Leaving right after Close keeps the status line from being set again by a form
                ' that is closing.
                Me.Close()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen; a pending AddNew or edit is cancelled only when the
            ' recordset is open and positioned on a row, so a later save does not carry the failed
            ' values.
            If TbRota.State = 1 AndAlso Not TbRota.BOF AndAlso Not TbRota.EOF Then TbRota.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the route whose code is in the shared Codigo_Pesquisado and then resets that value; a
    ''' code of 0 means nothing was chosen, for instance when the search is closed without a
    ''' selection, and the form is left as it was.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' The same reset Novo uses, so fields whose database value is null stay blank instead
            ' of keeping the previous record's text.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            '------------------------------------------------
            'Consulta Principal
            '------------------------------------------------

            Loading_Inicia(False)

            With TbRota
                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' it is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim sConsulta As String

                sConsulta = "SELECT * " _
                          & "FROM DBO.SEL_ROTAS " _
                          & "WHERE (CD_ROTA = " & Codigo_Pesquisado & ")"
                'Abre tabela
                .Open(sConsulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                'Zera o CadPesquisado
                Codigo_Pesquisado = 0
                ' Each field is checked before it is copied, so a null leaves the cleared control
                ' blank; with no matching row, reading Fields raises and goes to the Catch.
                sConsulta = String.Empty

                If IsNumeric(.Fields("CD_ROTA").Value) Then
                    lbl_Cod.Text = .Fields("CD_ROTA").Value
                End If

                If Not IsDBNull(.Fields("DS_ROTA").Value) Then
                    txt_Rota.Text = .Fields("DS_ROTA").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                ' The stored number becomes the combo index directly, the reverse of Gravar, e.g.
                ' a stored 0 selects the first item.
                cmb_Validar_Rota.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_ROTA_MONTAGEM_CARGA").Value)

                '-----------------------------------
                'Atualiza Relacionamentos
                '-----------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' txt_DescCampo keeps the text of the focused control as loaded, and
            ' txt_Rota_Validating compares against it to skip validation when nothing changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Habilita botoes
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the keyboard and from Load: it obeys btn_Novo and offers to save an
    ''' edit in progress. Comando 2 comes from Excluir and skips both, only closing TbRota.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' With Comando 0 TbRota stays open, and the next Gravar runs AddNew on that
                ' already open recordset.
                If TbRota.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbRota.Close()
                End If
            End If

            Type_Cast(Me)

            ' Mode 1 also empties the history snapshots, so the blank form is not compared with
            ' the previous record.
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closes both recordsets before dropping them, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Rotas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha tabela de pesquisa
            With TbRota
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            TbRota = Nothing

            With TbPermissoes
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only for users with X_Alterar while an edit is in progress
    ''' (btn_Editar disabled). Yes saves, Cancel keeps the form open, and No drops the error icons
    ''' and, when the MDI parent is closing, disposes the form.
    ''' </summary>
    Private Sub frm_Rotas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Yes
                            Gravar(0)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Closing is still refused while any error icon remains, e.g. when the save chosen
                ' above failed validation, because e.Cancel takes Verifica_ErrorProvider's result.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
            '---------------------------------------------------------


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each action key is honoured only without Shift; the Cd_ codes are configured elsewhere, and
    ''' the toolbar buttons send the same keys, so both paths share these guards.
    ''' </summary>
    Private Sub frm_Rotas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Rotina para tratar entradas do Teclado na Tela
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Rota.Enabled = True Then
                    txt_Rota.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                '23-05-2013: VERIFICAR SE ESTÁ EM OPERAÇÃO DE EDIÇÃO, ANTES DE CHAMAR A JANELA DE PESQUISA.

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Before searching, an edit in progress on a record that Verifica_Localizar
                    ' accepts may be saved; declining clears the error icons so the check below
                    ' does not block the search.
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ROTAS", "CD_ROTA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Any remaining error, such as a failed save, stops the search so the typed data
                ' is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome tells the search form which list to show; Localizar runs right after
                ' and returns without change when Codigo_Pesquisado is still 0.
                frm_Nome = Me.Name & "_Rotas"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Rotas", False, False)
                Localizar()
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
                ' Focus goes to the name field before Cancelar reloads or clears the form.
                If txt_Rota.Enabled = True Then
                    txt_Rota.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for both the table and the view this form uses.
                Informacao_Tabelas(Me, "TBL_ROTAS", "SEL_ROTAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab gets every key pressed on the form and receives the form together with the key
    ''' event.
    ''' </summary>
    Private Sub frm_Rotas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must load before Novo, because Novo calls Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Rotas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            'Customiza a tela de acordo com o BD
            Carrega_Configuracoes_Formulario(Me)
            'Adiciona foco nos txtBox
            Cria_TxtFoco(Me)

            ' TbRota gets its connection and client cursor here because the Open calls in Gravar
            ' and Localizar pass no connection argument.
            With TbRota
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus receives the hint text shown for this field.
    ''' </summary>
    Private Sub txt_Rota_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rota.GotFocus
        'Tratamento do Foco nos campos de Texto
        ComFocus(Me, txt_Rota, "Nome da Rota.", 0)
    End Sub

    Private Sub txt_Rota_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Rota.LostFocus
        'Tratamento do Foco nos campos de Texto
        SemFocus(Me, txt_Rota, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by what Letras returns before the text box receives it.
    ''' </summary>
    Private Sub txt_Rota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Rota.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Text still equal to what Localizar loaded is not validated again; otherwise an empty name
    ''' sets the error icon, and any other value passes an empty message to clear it.
    ''' </summary>
    Private Sub txt_Rota_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Rota.Validating
        Try
            If txt_Rota.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Campo Codigo
            If Trim(txt_Rota.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "O Nome da Rota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Controles de Menu"

    ''' <summary>
    ''' Clicking sends the key bound to the action, so the click goes through the KeyDown handler
    ''' and its guards, just like the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou names this form before the search key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            'Chama Rotina
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Rota_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Rota.TextChanged

    End Sub

    ''' <summary>
    ''' When opened with frm_Nome "CHAMOU_CADASTRO", the caller's name is kept for Gravar to write
    ''' back to, and a positive Codigo_Pesquisado loads that route at once.
    ''' </summary>
    Private Sub frm_Rotas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
                    '
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History can only be shown for a saved record; frm_Nome tells the log search which form's
    ''' changes to show.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The record must be saved before its cities are edited: a new one is saved first and the
    ''' button does nothing if that fails, while an existing one being edited gets a yes/no prompt.
    ''' </summary>
    Private Sub btn_Cidades_Rota_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cidades_Rota.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' The city detail form opens for the current route, which is then reloaded to refresh
            ' the form and its history baseline.
            Centra_Detalhamento(frm_Rotas_Cidades, 1)
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
