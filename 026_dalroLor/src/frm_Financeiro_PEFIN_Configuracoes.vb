' Keeps one configuration row per company and branch: it reads the row from
' SEL_FINANCEIRO_PEFIN_CONFIGURACOES and writes it to TBL_FINANCEIRO_PEFIN_CONFIGURACOES. On Load
' the form reads the user's permission flags into TbPermissoes, ties TbConfiguracao_Pedidos to the
' shared connection, resets the screen with Novo(0) and then loads the current company and branch
' with Localizar. Most toolbar buttons only send their shortcut key, so the form's KeyDown handler
' is where Gravar, Alterar, Excluir, Cancelar and the others are dispatched. Controla_Botoes turns
' the permission flags and a mode code (1 new, 3 editing, 4 after loading) into enabled fields and
' buttons. In mode 4 it also compares screen snapshots to log what changed.
Imports System.ComponentModel

Public Class frm_Financeiro_PEFIN_Configuracoes

    ''' <summary>
    ''' Shared by Localizar, Gravar, Novo and FormClosed. Localizar always closes it and reopens it
    ''' on the view. Gravar opens it on the table only when it is closed, and otherwise writes into
    ''' whatever row it already holds. Novo(2) closes it, so the next save runs a fresh table query
    ''' for the keys typed on screen.
    ''' </summary>
    Private TbConfiguracao_Pedidos As New ADODB.Recordset
    ''' <summary>
    ''' Filled once by Get_Permissao_Usuario in Load. Controla_Botoes and FormClosing read its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so it must be open before either of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken in Controla_Botoes mode 4. A length of 1 means it holds
    ''' only the placeholder element and no real snapshot.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous mode-4 pass. Controla_Botoes passes it to Grava_Vetor_Dados_Tela
    ''' together with the current one, so that changes can be logged.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes on the row for this form name and the current user. It adds a read-only
    ''' suffix to the title when the insert, delete and alter flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Str_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                                        "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Str_SQL)

                Str_SQL = String.Empty

                ' Uses And rather than AndAlso, so all three flag fields are read. The form counts
                ' as read-only only when none of the three rights is granted.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    'Somente Leitura
                    Me.Text += " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Copies the toolbar icons by fixed position from frm_Principal.img_Menus. If the shared list
    ''' has fewer images than the highest index used here, the error goes to Trata_Erros and the
    ''' remaining buttons get no icon.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state from the permission flags and a mode: 1 for a new record, 3 for
    ''' editing, 4 after a record is loaded. Any other value changes only the read-only case and the
    ''' date field. Habilita_Campo is called with 1 where saving becomes possible and with 2 where
    ''' it does not.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' With no rights at all, the mode is ignored. Because of that, a read-only user never
            ' reaches the mode-4 snapshot, and nothing is logged for them.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                'Somente Leitura

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    ' In new-record mode, Save and Delete depend only on the insert right. New and
                    ' Edit stay off until a later mode-4 pass.
                    Case 1 'Adicionando

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Both snapshots shrink back to the single placeholder, so the next mode-4
                        ' pass sees Length = 1 and skips logging. A screen reset this way has no
                        ' earlier state to compare with.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        ' Gravar stores the SelectedIndex itself, so a new record saves 1 for this
                        ' flag unless the user picks another item.
                        cmb_Utiliza_Data_Original_Vencimento_Titulo.SelectedIndex = 1
                        'Campos Obrigatórios

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right this case changes nothing, and buttons keep the
                    ' state they had. Delete is allowed only when the separate delete right is
                    ' also present.
                    Case 3  'Alterando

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

                    ' Mode 4 is the viewing state after Localizar. Fields are locked, New and Edit
                    ' follow their rights, and Save, Delete and Cancel are off, so every keyboard
                    ' shortcut guarded by those buttons is also blocked.
                    Case 4 'No Localizar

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

                        'Limpa Campos Obrigatórios
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of what Localizar has just placed on screen.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Logging runs only when a real earlier snapshot exists. Example: Load
                        ' calls Novo(0), whose mode 1 resets the arrays to length 1, so the first
                        ' Localizar logs nothing. After the user edits and saves, Gravar's
                        ' Localizar compares the new values with those loaded before.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_PEFIN_CONFIGURACOES", "", Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save's
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' The date field is locked in every mode, even after Habilita_Campo may have enabled
            ' it. Localizar only fills it from DT_ULTIMA_GERACAO, and Gravar never writes it.
            txt_DtEmissao.Enabled = False

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Relatorio()

    End Sub

    ''' <summary>
    ''' Switches the loaded record to editing. The Enabled check matters because the shortcut key
    ''' reaches this method without going through the button.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' Mode 3 enables the fields only when the user holds the alter right.
            Call Controla_Botoes(3)

            If txt_Contato.Enabled = True Then
                ' Focus moves only when Habilita_Campo left the contact field enabled.
                txt_Contato.Focus()
            End If

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same two steps as Novo after its Iniciais label, but with no save prompt and
    ''' without closing TbConfiguracao_Pedidos. A later Gravar therefore writes into the row the
    ''' recordset still holds.
    ''' </summary>
    Private Sub Cancelar()

        Try

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()


        Try

            ' The shortcut key bypasses the button, so the button's state is checked here.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' Novo(2) closes the recordset and returns the screen to new-record mode. The next
            ' Gravar then queries the table again for the keys typed on screen.
            Call Novo(2)

            If txt_Contato.Enabled = True Then
                txt_Contato.Focus()
            End If


            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the key fields, then writes every screen field into TbConfiguracao_Pedidos and
    ''' calls Localizar to reload and re-log.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Save is disabled in view and read-only states. This check makes the shortcut key
            ' respect that.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            'Obriga a verificação dos campos que ainda possam estar com o foco, 
            'já que ao clicar no Salvar o campo atual pode não estar validado ainda
            System.Windows.Forms.SendKeys.Send("{TAB}")

            'Verifica se campo obrigatório foi preenchido
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' A non-numeric company or branch code is marked here. These codes are also
            ' concatenated into the SQL below, so they must be numeric before the query runs.
            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Filial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Also catches marks left earlier by the Validating handlers, such as an unknown
            ' company code. Any marked control stops the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                'Se o Vetor estiver com algum indice preenchido. Formulário com códigos obrigatórios ainda não validados ou não preenchidos. 
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Dim Str_SQL As String

            ' The loading state started here is closed by Loading_Fim inside the Localizar call at
            ' the end.
            Call Loading_Inicia(False)

            With TbConfiguracao_Pedidos

                ' State 0 means closed. The recordset is closed here only after Novo(2) or
                ' Excluir. Otherwise it still holds the view row that Localizar opened for
                ' Codigo_Empresa and Codigo_Filial. The arguments 2, 2 are ADO's dynamic cursor
                ' and pessimistic lock values.
                If .State = 0 Then
                    Str_SQL = " SELECT * FROM DBO.TBL_FINANCEIRO_PEFIN_CONFIGURACOES " & _
                              " WHERE (CD_EMPRESA = " & txt_Empresa.Text & ") AND (CD_FILIAL = " & txt_Filial.Text & ") "
                    .Open(Str_SQL, Reflection.Missing.Value, 2, 2)
                    Str_SQL = String.Empty
                End If

                ' An empty result, including an empty view result left open by Localizar, creates
                ' a new row. Only a new row records CD_USUARIO, while CD_USUARIOAT is updated on
                ' every save.
                If .RecordCount <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' Text that is empty or only spaces is saved as DBNull. Other text is saved
                ' exactly as typed, without trimming.
                If Not Trim(txt_Contato.Text) = "" Then
                    .Fields("DS_NOME_CONTATO").Value = txt_Contato.Text
                Else
                    .Fields("DS_NOME_CONTATO").Value = DBNull.Value
                End If

                If Not Trim(txt_Logon.Text) = "" Then
                    .Fields("DS_LOGON").Value = txt_Logon.Text
                Else
                    .Fields("DS_LOGON").Value = DBNull.Value
                End If

                If Not Trim(txt_Ramal.Text) = "" Then
                    .Fields("DS_RAMAL_CONTATO").Value = txt_Ramal.Text
                Else
                    .Fields("DS_RAMAL_CONTATO").Value = DBNull.Value
                End If

                ' A non-numeric sequence falls back to 0. For example, an empty box saves 0 and
                ' "15" saves 15.
                If IsNumeric(txt_Sequencial.Text) = True Then
                    .Fields("NR_SEQUENCIAL").Value = txt_Sequencial.Text
                Else
                    .Fields("NR_SEQUENCIAL").Value = 0
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Both combos are saved as item positions. Localizar restores the first by
                ' SelectedIndex and the second through its Text, so the second combo's item texts
                ' must match their positions for the saved number to select the same item again.
                .Fields("X_UTILIZA_DATA_ORIGINAL_VENCIMENTO_TITULO").Value = cmb_Utiliza_Data_Original_Vencimento_Titulo.SelectedIndex
                .Fields("NUMERO_DIAS_VENCIMENTO_TITULO").Value = cmb_Numero_Dias_Vencimento_Titulo.SelectedIndex

                .Update()

            End With


            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloads from the view, which closes and reopens the recordset. It then runs
            ' Controla_Botoes(4), which logs the differences from the previous snapshot.
            Call Localizar()

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 means open. A failed write that leaves a positioned row is rolled back, so
            ' the half-filled row does not stay pending for the next Gravar.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the configuration for the session's Codigo_Empresa and Codigo_Filial, not for the text
    ''' boxes. It ends by switching the form to view mode.
    ''' </summary>
    Private Sub Localizar()

        Try

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Str_SQL As String

            With TbConfiguracao_Pedidos

                ' ADO cannot open a recordset that is already open, so an earlier Localizar or
                ' Gravar result is closed first.
                If .State = 1 Then
                    .Close()
                End If

                Str_SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_PEFIN_CONFIGURACOES " & _
                          "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL =" & Codigo_Filial & ")"
                .Open(Str_SQL, Reflection.Missing.Value, 2, 2)
                Str_SQL = String.Empty

                ' With no row, the method returns before Controla_Botoes(4). The form keeps its
                ' previous mode (new-record mode after Load), and the empty recordset stays open,
                ' so the next Gravar adds the row through it.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                'CHAVE
                If IsNumeric(.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("NR_SEQUENCIAL").Value) = True Then txt_Sequencial.Text = .Fields("NR_SEQUENCIAL").Value
                If IsNumeric(.Fields("NUMERO_DIAS_VENCIMENTO_TITULO").Value) = True Then cmb_Numero_Dias_Vencimento_Titulo.Text = .Fields("NUMERO_DIAS_VENCIMENTO_TITULO").Value

                If IsDBNull(.Fields("DS_NOME_CONTATO").Value) = False Then txt_Contato.Text = .Fields("DS_NOME_CONTATO").Value
                If IsDBNull(.Fields("DS_LOGON").Value) = False Then txt_Logon.Text = .Fields("DS_LOGON").Value
                If IsDBNull(.Fields("DS_RAMAL_CONTATO").Value) = False Then txt_Ramal.Text = .Fields("DS_RAMAL_CONTATO").Value
                If IsDate(.Fields("DT_ULTIMA_GERACAO").Value) = True Then txt_DtEmissao.Text = .Fields("DT_ULTIMA_GERACAO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Convert.ToInt32 throws on a DBNull flag. In that case the Catch ends the loading
                ' state and the rest of the screen setup is skipped.
                cmb_Utiliza_Data_Original_Vencimento_Titulo.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_DATA_ORIGINAL_VENCIMENTO_TITULO").Value)

                'Mensagem de Pronto (Relacionamentos).
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                'LOG_USUÁRIOS
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                'RELACIONAMENTOS DA CHAVE
                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

            End With


            'Fecha "loading" e libera o formulário para ser utilizado
            Call Loading_Fim(False)

            'Recebe o Nome do Campo que está sendo Utilizado
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Ends the loading state even on failure, so the form is released after an error.
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 comes from Load and the keyboard and may prompt to save first. Comando 2 comes
    ''' from Excluir and closes the recordset. Both paths end by resetting the screen to mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            'Pergunta se o Usuário quer salvar !!!
            If Comando = 0 Then

                ' The Enabled check makes the keyboard route respect the New button's state.
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' An enabled Edit button means view mode with nothing pending, so the prompt is
                ' skipped. Jumping to the label also skips the recordset close.
                If btn_Editar.Enabled = True Then
                    GoTo Iniciais
                End If

                If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                    ' A successful Gravar ends in mode 4, which disables Save. If Save is still
                    ' enabled, validation or the write failed, and the method stops so the typed
                    ' values are kept.
                    If btn_Salvar.Enabled = True Then Exit Sub
                End If

            End If

            If Comando = 2 Then
                ' Closing here makes the next Gravar reopen the table query for the typed keys
                ' instead of writing into the old row.
                If TbConfiguracao_Pedidos.State = 1 Then
                    TbConfiguracao_Pedidos.Close()
                End If
            End If

Iniciais:
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            'Mensagem de Pronto.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes and drops both recordsets before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            'Fecha Conexao
            If TbConfiguracao_Pedidos.State = 1 Then
                TbConfiguracao_Pedidos.Close()
            End If
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_PEFIN_Configuracoes_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users with the alter right are asked about unsaved data. Everyone else closes
            ' without a prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' Modes 1 and 3 both disable Edit, so a disabled Edit means a new or edited record
                ' may be pending. DefaultButton3 makes Cancel the default answer.
                If btn_Editar.Enabled = False Then
                    Dim markBoxResult As MsgBoxResult = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Select Case markBoxResult
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'Limpa Campos Obrigatórios
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                End If

                ' The close is blocked while any control still has an error mark. This covers a
                ' Yes whose save failed validation. Choosing No cleared the marks, so that path
                ' closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each recognised shortcut without Shift runs one action and returns. Handled stays False, so
    ''' the key is not consumed. The toolbar buttons reach these same calls through SendKeys.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves before Cancelar runs, so the field that had focus gets its
                ' validation first.
                If txt_Contato.Enabled = True Then
                    txt_Contato.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_PEFIN_CONFIGURACOES", "SEL_FINANCEIRO_PEFIN_CONFIGURACOES")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Close raises FormClosing, which asks about unsaved changes.
                Me.Close()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Financeiro_PEFIN_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Novo calls Controla_Botoes, and the
    ''' recordset needs its connection and client cursor before Localizar opens it. Novo(0) sets up
    ''' the new-record state, which Localizar then replaces when a row exists.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Configuracoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbConfiguracao_Pedidos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

            Call Localizar()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            ' The key name from Busca_Descricao_Tecla is wrapped in braces, as SendKeys expects.
            ' The click therefore goes through the form's KeyDown dispatch and its Enabled checks.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            ' Saving from the button takes the same route as the shortcut, so Gravar's Enabled
            ' check and validation apply.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the session's company and branch into the key boxes and runs their Validating handlers
    ''' directly. ev.Cancel is not read afterwards, so these calls only fill the description labels
    ''' and the error marks.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Dim ev As New CancelEventArgs

            'Chave
            txt_Empresa.Text = Codigo_Empresa
            txt_Empresa_Validating(Me, ev)

            txt_Filial.Text = Codigo_Filial
            txt_Filial_Validating(Me, ev)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        '** Entra Consulta de Alterações NÃO Permite atualizar os Dados porque a Chave está oculta
        frm_Nome = Me.Name
        ' frm_Nome is set to this form's name before Centra_Pesquisa opens the change-log search,
        ' as the other search buttons do.
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    'INICIO CODIGO PADRÃO DE ENTRADA E SAIDA CAMPO
    Private Sub txt_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.GotFocus
        ' Key fields pass 1 as the last ComFocus argument and other fields pass 0.
        Call ComFocus(Me, txt_Contato, "Contato do PEFIN.", 0)
    End Sub

    Private Sub txt_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.LostFocus
        Call SemFocus(Me, txt_Contato, 1)
    End Sub
    Private Sub txt_Logon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Logon.GotFocus
        Call ComFocus(Me, txt_Logon, "LOGON do Usuário do PEFIN.", 0)
    End Sub

    Private Sub txt_Logon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Logon.LostFocus
        Call SemFocus(Me, txt_Logon, 1)
    End Sub
    'FIM CODIGO PADRÃO DE ENTRADA E SAIDA CAMPO

    'INICIO IDENTIFICAÇÃO DA EMPRESA
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character code is passed through Numeros and replaced by the code it returns.
        ' The branch and date fields use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The search key opens the same company search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' The lookup is skipped when the text equals Variaveis.txt_DescCampo, the value
            ' Localizar records from the active control.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is put into the SQL, so a lookup always compares a number against
            ' CD_EMPRESA.
            If IsNumeric(txt_Empresa.Text) = True Then

                'Mensagem de Pronto.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                System.Windows.Forms.Application.DoEvents()


                Dim TbEmpresa As New ADODB.Recordset
                Dim Str_SQL As String

                With TbEmpresa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Str_SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS " & _
                              "WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEmpresa, Str_SQL)
                    Str_SQL = String.Empty

                    ' An unknown code is marked and Cancel keeps focus in the box. A found code
                    ' shows its name, and an empty message clears the mark.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbEmpresa = Nothing

                End With

            Else
                lbl_Empresa.Text = ""
                ' Non-numeric text is marked but focus may still leave. Gravar's
                ' Verifica_ErrorProvider call then stops the save.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            '** Entra Consulta de Código SoNumeros SoGrade
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    'FIM IDENTIFICAÇÃO DA EMPRESA

    'INÍCIO IDENTIFICAÇÃO FILIAL
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' An empty branch box is marked without a query and without cancelling focus.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) = True Then

                'Mensagem de Pronto.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()


                Dim TbFilial As New ADODB.Recordset, Str_SQL As String

                With TbFilial

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch is checked against the session's Codigo_Empresa, not the company
                    ' typed on screen. A branch valid only for the typed company is therefore
                    ' reported as missing.
                    Str_SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & _
                              " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Str_SQL)
                    Str_SQL = String.Empty

                    ' This has the same effect as the company lookup: an unknown code keeps focus,
                    ' and a known one shows its name and clears the mark.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbFilial = Nothing

                End With

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            '** Entra Consulta de Código
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    'FIM IDENTIFICAÇÃO FILIAL

    'INICIO CODIGO PADRÃO DE VALIDAÇÃO DA DATA
    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        'FORMAT BR
        Try

            ' A blank date is accepted. Otherwise Format_Data decides, and a False result keeps
            ' focus in the box.
            If Not Trim(txt_DtEmissao.Text) = "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = True Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    'FIM CODIGO PADRÃO DE VALIDAÇÃO DA DATA

    'INICIO CODIGO PADRÃO DE ENTRADA E SAIDA CAMPO
    Private Sub txt_Ramal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ramal.GotFocus
        Call ComFocus(Me, txt_Ramal, "Ramal para Contato PEFIN.", 0)
    End Sub

    Private Sub txt_Ramal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ramal.LostFocus
        Call SemFocus(Me, txt_Ramal, 1)
    End Sub

    Private Sub txt_Sequencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Sequencial.GotFocus
        Call ComFocus(Me, txt_Sequencial, "Sequencial do Arquivo PEFIN.", 0)
    End Sub

    Private Sub txt_Sequencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Sequencial.LostFocus
        Call SemFocus(Me, txt_Sequencial, 1)
    End Sub
    'FIM CODIGO PADRÃO DE ENTRADA E SAIDA CAMPO

    Private Sub txt_Sequencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Sequencial.KeyDown
        ' Enter in the sequence field offers to save at once. DefaultButton2 makes No the default
        ' answer, so an extra Enter does not save.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Salvar Configurações?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
End Class
