' Maintains the web-order login for one customer: a code, a login, a password with its
' confirmation and a main seller, kept in the local Usuarios_Web table and copied into the
' usuarios table of a separate MasterWEB database. Toolbar buttons do no work themselves; they
' send their shortcut key through SendKeys, and the form's KeyDown handler sends it on to Novo,
' Gravar, Localizar, Alterar, Excluir, Cancelar, Relatorio or Close. Controla_Botoes switches the
' screen between entry (1), edit (3) and view (4) modes from the Habilitar, Alterar and
' Desabilitar flags of TbPermissoes, which Load fills first. Gravar updates the local row, then
' Gravar_Usuarios_Pedido_WEB mirrors it using the still-open TbContratos_Gestao, and Localizar
' reloads the screen. Globals such as Codigo_Pesquisado, frm_nome and txt_DescCampo carry state
' between this form, the search forms and the field validators.
Imports System
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.ComponentModel
Public Class frm_Entidades_Pedidos_Web

    ' SendKeys braces around a key name.
    Private Const Cd_Novo_Proximo As String = "{"
    Private Const Cd_Novo_Pos As String = "}"

    ''' <summary>
    ''' Recordset on the current Usuarios_Web row. Localizar and Gravar reopen it;
    ''' Gravar_Usuarios_Pedido_WEB later reads address fields from it; Novo(2) and FormClosed close
    ''' it.
    ''' </summary>
    Dim TbContratos_Gestao As New ADODB.Recordset

    ''' <summary>
    ''' Permission row for this user and form, filled in Load. Controla_Botoes, KeyDown and
    ''' FormClosing read its Habilitar, Alterar and Desabilitar fields directly, so it must hold a
    ''' row before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Company CNPJ, decrypted in Load and stripped of punctuation before each web save, where it
    ''' is the tenant key. Example: "12.345.678/0001-90" becomes "12345678000190".
    ''' </summary>
    Dim Nr_CNPJ_Empresa As String = ""

    ''' <summary>
    ''' Screen snapshots for the change history. Each starts with one element, and
    ''' Controla_Botoes(4) writes history only when the previous snapshot has more than one, so the
    ''' first view after entry mode records nothing.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Funções"
    ''' <summary>
    ''' Opens the permission row for this form name and user code and appends a no-access note to
    ''' the title when all three permission flags are false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde! Verificando Permissão do Usuário..."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Ds_Sql As String = "SELECT * FROM Permissoes WHERE Sistema = " & Name & " AND Codigo_Usuario = " & Codigo_Usuario & ";"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Ds_Sql)

            Ds_Sql = String.Empty

            ' All three flags false means the user can neither add, edit nor disable, which is the
            ' same test Controla_Botoes uses to lock the form.
            If TbPermissoes.Fields("Habilitar").Value = False And TbPermissoes.Fields("Alterar").Value = False And TbPermissoes.Fields("Desabilitar").Value = False Then
                Me.Text = Me.Text + " [Sem Permissão de Acesso]"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function
    ''' <summary>
    ''' Takes toolbar icons by fixed position from the main form's shared image list: 0 to 9 follow
    ''' the button order and the history button uses 96, so reordering that list changes the icons
    ''' here.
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

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Comando 1 is entry mode for a new record, 3 is edit mode and 4 is view mode after a load.
    ''' Any other value only runs the all-denied check and clears the status bar.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde! Controlando Acesso..."
            Application.DoEvents()

            ' With no permission at all the form is locked whatever Comando asks for.
            ' Habilita_Campo gets 2 in every read-only branch and 1 wherever Salvar is enabled.
            If TbPermissoes.Fields("Habilitar").Value = False And TbPermissoes.Fields("Alterar").Value = False And TbPermissoes.Fields("Desabilitar").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1

                        If TbPermissoes.Fields("Habilitar").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots stops the next view from writing history that
                        ' compares a new record with the values of the one shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' A disabled Editar button is what Novo, KeyDown and FormClosing read as
                        ' an unsaved edit in progress, so entry mode must leave it off.
                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode changes nothing unless Alterar is granted; without it the buttons
                    ' stay as view mode left them. Excluir also needs Desabilitar.
                    Case 3

                        If TbPermissoes.Fields("Alterar").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("Desabilitar").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' View mode: fields read-only, Novo and Editar follow their permissions, and
                    ' Salvar, Excluir and Cancelar go off, which also ends the pending-edit state.
                    Case 4

                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("Habilitar").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("Alterar").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the snapshot after the screen is loaded. Example: Localizar loads
                        ' code 15 with Anterior at length 1, so nothing is written; after an edit
                        ' and save the reload compares the new values against that first snapshot,
                        ' keyed by txt_Entidade.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "Cliente_Codigo", txt_Entidade.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next view.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the print settings form, clears the shared report formula and calls Centra_Relatorio
    ''' with empty arguments.
    ''' </summary>
    Private Sub Relatorio()

        Try

            frm_Principal.st_Status.Text = "Aguarde! Enviando para Impressora..."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = ""

            Centra_Relatorio("", "", "", Nothing)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub Alterar()

        Try
            ' The shortcut key reaches this method even when the button is off, so the button
            ' state is checked again here.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Entidade.Enabled = True Then
                txt_Entidade.Focus()
            End If

            frm_Principal.st_Status.Text = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' With a numeric code the stored record is reloaded, which drops any unsaved edits; otherwise
    ''' the screen is reset to entry mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(txt_Entidade.Text) = True Then
                Codigo_Pesquisado = txt_Entidade.Text
                Call Localizar()
            Else
                Type_Cast(Me)

                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub Excluir()

        Try

            Dim Rst As Object

            ' Same guard as Alterar: the Excluir shortcut is ignored while its button is disabled.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde! Excluindo Dados..."
            Application.DoEvents()

            If IsNumeric(txt_Entidade.Text) = True Then

                ' 36 + 256 is a question icon (32), Yes/No buttons (4) and the second button as
                ' default (256), so pressing Enter answers No.
                If MsgBox("Deseja Excluir Fabricante com Nome: " + lbl_Entidade.Text + "?", 36 + 256, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The local row is removed first; the web call after it still reads the address
                ' fields from TbContratos_Gestao, which stays open on the row loaded before the
                ' delete.
                CnBanco.Execute("DELETE FROM Usuarios_Web	WHERE (Usuarios_Web.Codigo = " & txt_Entidade.Text & ")", Rst)

                ' True makes the web routine mark the user as removed rather than write the typed
                ' login and password.
                Gravar_Usuarios_Pedido_WEB(True)

            Else

                ' With no numeric code there is nothing to delete; answering Yes still resets the
                ' screen below.
                If MsgBox("Não Existe Registro para ser Excluído!" + Chr(13) + "Continuar?", 36 + 256, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Novo(2) skips the pending-save prompt and closes TbContratos_Gestao before returning
            ' to entry mode.
            Call Novo(2)

            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()
            frm_Principal.st_Status.Text = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Ds_Sql As String

        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            ' Tab moves focus off the current control so its Validating handler runs; the DoEvents
            ' below lets the queued key be processed before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde! Gravando Dados..."
            Application.DoEvents()

            ' Each failed check marks its control in the shared ErrorProvider without stopping, so
            ' one save can report several fields at once.
            If IsNumeric(txt_Entidade.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Campo Requerido!")
            End If

            If Trim(txt_Login.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Login, "Campo Requerido!")
            End If

            If Trim(txt_Senha.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Campo Requerido!")
            End If

            If Trim(txt_Senha_Repete.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Campo Requerido!")
            End If

            If txt_Senha_Repete.Text <> txt_Senha.Text Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Confirmação de Senha Incorreta")
            End If

            ' Catches errors set just above and any left by the field validators, then moves focus
            ' to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existe(m) Campo(s) Requeridos(s) que Não Foi(Ram) Preenchido(s)!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde! Gravando Dados..."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbContratos_Gestao

                Ds_Sql = ""

                ' The same recordset is reused for each load and save, so an open one must be
                ' closed before reopening.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Gravar never adds a row, so the query must already return a row for this code;
                ' updating fields on an empty result raises and ends in the handler below.
                Ds_Sql = "SELECT * FROM Usuarios_Web WHERE Usuarios_Web.Codigo = " & txt_Entidade.Text & ";"

                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Ds_Sql = String.Empty


                .Fields("Usuario_Cadastro").Value = Codigo_Usuario
                .Fields("Login").Value = txt_Login.Text
                .Fields("Senha").Value = txt_Senha.Text
                ' Stores the combo's position, not its text; Localizar restores it by position, so
                ' the item order must stay fixed, and -1 is saved when nothing is selected.
                .Fields("Vendedor").Value = cmb_Vendedor_Principal.SelectedIndex
                .Fields("Data_Atualizacao").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With

            ' The local update is already committed when the web copy runs, so a failure in the
            ' web step leaves the two databases different.
            Gravar_Usuarios_Pedido_WEB(False)

            frm_Principal.st_Status.Text = "Gravação Concluída, Carregando Dados"

            Codigo_Pesquisado = txt_Entidade.Text
            ' Reloading puts the form back in view mode and takes a new history snapshot.
            Call Localizar()

            frm_Principal.st_Status.Text = ""


        Catch Ex As Exception


            ' State 1 is adStateOpen. CancelUpdate is only attempted on a positioned record, since
            ' at BOF or EOF it would raise again inside the handler.
            If TbContratos_Gestao.State = 1 AndAlso Not TbContratos_Gestao.BOF AndAlso Not TbContratos_Gestao.EOF Then TbContratos_Gestao.CancelUpdate()

            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' X_excluir True marks the web user as removed; False writes the typed login. It confirms the
    ''' tenant exists in teste_plataforma, rejects a login already used by another customer of the
    ''' same CNPJ, then updates or adds this customer's usuarios row found by idintegracao.
    ''' </summary>
    Private Sub Gravar_Usuarios_Pedido_WEB(ByVal X_excluir As Boolean)

        Dim oCn As ADODB.Connection = Nothing

        Try

            Dim Ds_inquilino As String
            Dim Conexao_ADO As String

            frm_Principal.st_Status.Text = "Verificando Permissão de Login..."
            Application.DoEvents()

            ' Looked up only to set ACESSO at the end: a numeric Id_inquilino gives 1, anything
            ' else 0.
            Dim Id_inquilino As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "Id_inquilino", "Cliente_Codigo", "Cliente_Codigo = " & txt_Entidade.Text)

            ' Stripping is repeated on every call but changes nothing after the first, so saves in
            ' a row keep the same key.
            Nr_CNPJ_Empresa = Replace(Nr_CNPJ_Empresa, ".", "")
            Nr_CNPJ_Empresa = Replace(Nr_CNPJ_Empresa, "/", "")
            Nr_CNPJ_Empresa = Replace(Nr_CNPJ_Empresa, "-", "")

            frm_Principal.st_Status.Text = "Aguarde! Acessando WEB..."
            Application.DoEvents()

            ' Server, user and password come from program settings, and the connection is built
            ' fresh on each call.
            Conexao_ADO = "Provider=SQLOLEDB.1;Password=" & Configuracao_Programa("PedidosWeb.Senha") & ";Persist Security Info=True;User ID=" & Configuracao_Programa("PedidosWeb.Usuario") & _
                ";Initial Catalog=MasterWEB;Data Source=" & Configuracao_Programa("PedidosWeb.Servidor")

            oCn = New ADODB.ConnectionClass
            With oCn
                If oCn.State = 1 Then oCn.Close()
                ' Both opening the connection and each command may take up to 120 seconds before
                ' ADO gives up.
                .ConnectionTimeout = 120
                .CommandTimeout = 120
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .ConnectionString = Conexao_ADO
                .Open()
            End With
            Conexao_ADO = String.Empty

            frm_Principal.st_Status.Text = "Aguarde! Verificando Banco de Dados WEB..."
            Application.DoEvents()

            Dim RdPlanos As ADODB.Recordset = New ADODB.RecordsetClass
            Dim ADO As String = ""
            With RdPlanos
                .ActiveConnection = oCn
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' The tenant must have a row here; its periodo_ativo_inicio is copied into the
                ' user row further down.
                ADO = "SELECT * FROM teste_plataforma  WHERE [id_inquilino] = '" & Replace(Nr_CNPJ_Empresa, "'", "''") & "'"

                .Open(ADO, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ADO = String.Empty
                ' RecordCount is meaningful because the recordset uses a client-side cursor.
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde! Gravando Dados WEB..."
                    Application.DoEvents()

                    Dim RdBigUsuarios As ADODB.Recordset = New ADODB.RecordsetClass
                    With RdBigUsuarios
                        .ActiveConnection = oCn
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                        ' Looks for the same login under the same CNPJ but a different customer
                        ' code. Example: saving login "ana" for code 15 while code 22 already has
                        ' "ana" stops with a message, and Exit Sub still runs Finally, which
                        ' closes the connection.
                        ADO = "SELECT * FROM usuarios WHERE Login = '" & Replace(txt_Login.Text, "'", "''") & "' AND [CNPJ] = '" & Replace(Nr_CNPJ_Empresa, "'", "''") & "' AND idintegracao <> " & txt_Entidade.Text & ";"

                        .Open(ADO, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ADO = String.Empty
                        ' When removing, a duplicate login does not matter, so the check is
                        ' skipped.
                        If .RecordCount > 0 And X_excluir = False Then
                            MsgBox("Usuário Já Existente!", vbInformation, My.Application.Info.Title)
                            Exit Sub
                        Else
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                            ' Finds this customer's own row; none means a new row is added below.
                            ADO = "SELECT * FROM usuarios WHERE CNPJ = '" & Replace(Nr_CNPJ_Empresa, "'", "''") & "' AND idintegracao = " & txt_Entidade.Text

                            .Open(ADO, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            ADO = String.Empty

                            If .RecordCount <= 0 Then
                                .AddNew()

                                frm_Principal.st_Status.Text = "Aguarde! Gravando Contador..."
                                Application.DoEvents()

                                Dim RdContador As ADODB.Recordset = New ADODB.RecordsetClass
                                With RdContador
                                    .ActiveConnection = oCn
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                                    ' The new row's codigo is the first value this query returns,
                                    ' the largest codigo among rows with a negative idintegracao,
                                    ' used as it is; with no such row, reading the field raises.
                                    ADO = "SELECT codigo FROM usuarios WHERE idintegracao < 0 ORDER BY codigo desc"

                                    .Open(ADO, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    ADO = String.Empty

                                    Dim Numero_Integracao As Long = CLng(RdContador.Fields("codigo").Value)

                                    RdContador.Close()
                                    RdContador = Nothing

                                    RdBigUsuarios.Fields("codigo").Value = Numero_Integracao

                                End With
                            End If

                            Ds_inquilino = ""

                            ' Builds the address label from the local row. Example: "10" and "A"
                            ' give "10-A"; with only the second, "-A". A blank result leaves the
                            ' web field untouched.
                            If Not IsDBNull(TbContratos_Gestao.Fields("Clifor_Enderecos").Value) Then Ds_inquilino = TbContratos_Gestao.Fields("Clifor_Enderecos").Value

                            If Not IsDBNull(TbContratos_Gestao.Fields("Nm_Aux_Endereco").Value) Then Ds_inquilino = Ds_inquilino & "-" & TbContratos_Gestao.Fields("Nm_Aux_Endereco").Value

                            If Trim(Ds_inquilino) <> "" Then RdBigUsuarios.Fields("Nm_Aux_Endereco").Value = Ds_inquilino

                            ' A normal save writes the identity fields; removal keeps the row but
                            ' replaces login and password with a marker and clears idintegracao,
                            ' so later lookups by customer code no longer find it. If no row
                            ' existed, removal adds a new marked row.
                            If Not X_excluir Then

                                RdBigUsuarios.Fields("CNPJ").Value = Nr_CNPJ_Empresa

                                RdBigUsuarios.Fields("nome").Value = txt_Login.Text

                                RdBigUsuarios.Fields("Login").Value = txt_Login.Text
                                RdBigUsuarios.Fields("senha").Value = txt_Senha.Text

                                RdBigUsuarios.Fields("idintegracao").Value = txt_Entidade.Text

                            Else
                                RdBigUsuarios.Fields("Login").Value = "Exluido_"
                                RdBigUsuarios.Fields("nome").Value = txt_Login.Text
                                RdBigUsuarios.Fields("senha").Value = "Exluido_"
                                RdBigUsuarios.Fields("CNPJ").Value = Nr_CNPJ_Empresa
                                RdBigUsuarios.Fields("idintegracao").Value = System.DBNull.Value

                            End If

                            ' Copies the active period start from the tenant's first platform row.
                            RdBigUsuarios.Fields("periodo_ativo_inicio").Value = RdPlanos.Fields("periodo_ativo_inicio").Value

                            ' Records the web login text as the updater, not the local user code.
                            RdBigUsuarios.Fields("Usuario_Atualizou").Value = txt_Login.Text
                            RdBigUsuarios.Fields("Vendedor_Principal").Value = cmb_Vendedor_Principal.SelectedIndex

                            If Not IsNumeric(Id_inquilino) Then
                                RdBigUsuarios.Fields("ACESSO").Value = 0
                            Else
                                RdBigUsuarios.Fields("ACESSO").Value = 1
                            End If


                            RdBigUsuarios.Update()
                            RdBigUsuarios.Close()
                            RdBigUsuarios = Nothing

                            ' Shown after removal too, since both paths share this update.
                            MsgBox("Gravação Concluída com Sucesso!", vbInformation, My.Application.Info.Title)
                        End If
                    End With
                Else
                    ' Reached when teste_plataforma has no row for this CNPJ; nothing is written
                    ' to the web database.
                    MsgBox("Erro ao Gravar Registro, Verifique Cadastro do Cliente.", vbExclamation, My.Application.Info.Title)
                End If

                .Close()
                RdPlanos = Nothing

            End With


            frm_Principal.st_Status.Text = ""


        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Runs on every path, including Exit Sub and caught errors, so the web connection
            ' never outlives the call.
            If oCn IsNot Nothing AndAlso oCn.State = ADODB.ObjectStateEnum.adStateOpen Then oCn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado; zero means nothing to load
    ''' and leaves the screen as it is.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde! Localizando Dados..."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbContratos_Gestao

                Dim Ds_Sql As String

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Ds_Sql = "SELECT * FROM Usuarios_Web WHERE Usuarios_Web.Codigo = " & Codigo_Pesquisado & ";"

                ' Fields are read without an EOF check, so a code with no Usuarios_Web row raises
                ' on the first read and the catch handles it.
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Reset straight away so Shown or a later call does not reload the same record.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                If IsNumeric(.Fields("Codigo").Value) Then
                    txt_Entidade.Text = .Fields("Codigo").Value
                End If

                If Not IsDBNull(.Fields("Login").Value) Then
                    txt_Login.Text = .Fields("Login").Value
                End If

                If Not IsDBNull(.Fields("Senha").Value) Then
                    txt_Senha.Text = .Fields("Senha").Value
                End If

                ' The confirmation box gets the stored password too, so an unchanged reload passes
                ' the match check in Gravar.
                If Not IsDBNull(.Fields("Senha").Value) Then
                    txt_Senha_Repete.Text = .Fields("Senha").Value
                End If

                ' Restores the seller by position, matching how Gravar stored it.
                cmb_Vendedor_Principal.SelectedIndex = Convert.ToInt32(.Fields("Vendedor").Value)

                If IsDate(.Fields("Data_Atualizacao").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("Data_Atualizacao").Value
                End If

                frm_Principal.st_Status.Text = "Carregando Dados Default"
                Application.DoEvents()

                If Not IsDBNull(.Fields("Usuario_Cadastro").Value) Then
                    lbl_Usuario.Text = .Fields("Usuario_Cadastro").Value
                End If

                If Not IsDBNull(.Fields("Usuario_Atualizou").Value) Then
                    lbl_UsuarioAt.Text = .Fields("Usuario_Atualizou").Value
                End If

                If Not IsDBNull(.Fields("Clifor_Nome").Value) Then
                    lbl_Entidade.Text = .Fields("Clifor_Nome").Value
                End If

            End With

            ' Validators exit early when their text equals txt_DescCampo, so the focused field is
            ' not revalidated just because it was loaded.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' View mode also takes the change-history snapshot.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled and offers to save a pending edit.
    ''' Comando 2, used after a delete, closes the record recordset first.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde! Abrindo Formulário..."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    ' 32 + 4 is a question with Yes/No, and 6 is Yes. Answering No discards the
                    ' edit, and the reset below runs either way.
                    If MsgBox("Existe uma Gravação Pendente." & Chr(13) & "Deseja Salvar?", 32 + 4, My.Application.Info.Title) = 6 Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then If TbContratos_Gestao.State = ADODB.ObjectStateEnum.adStateOpen Then TbContratos_Gestao.Close()

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = ""

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Controle do Formulário"
    ''' <summary>
    ''' Closes both recordsets before letting Libera_Form release the form.
    ''' </summary>
    Private Sub frm_Entidades_Pedidos_Web_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbContratos_Gestao.State = ADODB.ObjectStateEnum.adStateOpen Then TbContratos_Gestao.Close()
            TbContratos_Gestao = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub frm_Entidades_Pedidos_Web_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users holding Desabilitar are asked about unsaved edits or kept from closing
            ' while errors remain.
            If TbPermissoes.Fields("Desabilitar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' 32 + 3 + 512 is a question with Yes/No/Cancel and the third button as
                    ' default, so Enter cancels the close.
                    Select Case MsgBox(Me.Text + " " + "Gravação Pendente, Deseja Salvar?", 32 + 3 + 512, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the parent MDI window is closing, declining to save disposes
                            ' this form at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If
                ' Cancels the close if errors remain, for example when Gravar stopped on a
                ' required field after Yes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub frm_Entidades_Pedidos_Web_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Every branch needs an unshifted key; the button handlers send these same codes, so
            ' buttons and keyboard share this path.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Entidade.Enabled = True Then
                    txt_Entidade.Focus()
                End If

            Else

                If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                    e.Handled = False
                    Call Gravar(0)

                Else
                    If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                        e.Handled = False

                        ' Before searching, a user who may edit and has an unsaved edit is offered
                        ' a save when Verifica_Localizar returns true for the typed code.
                        If TbPermissoes.Fields("Alterar").Value = True Then
                            If btn_Editar.Enabled = False Then
                                If Verifica_Localizar(txt_Entidade.Text, "Cliente_Codigo", "Codigo", 0) Then
                                    ' Yes/No question with No as default; 6 is Yes.
                                    If MsgBox("Existe uma Gravação Pendente." & Chr(13) & "Deseja Salvar?", 32 + 4 + 256, My.Application.Info.Title) = 6 Then
                                        Call Gravar(0)
                                    Else
                                        frm_Principal.ErrorProvider.Clear()
                                    End If
                                End If
                            End If
                        End If

                        ' Unresolved field errors block opening the search form.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                        frm_nome = Me.Name
                        ' frm_nome tells the search form who called it; the search is expected to
                        ' leave the chosen code in Codigo_Pesquisado for Localizar.
                        Centra_Pesquisa(frm_PesqEntidades, "txt_Entidade")

                        Call Localizar()

                    Else
                        If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                            e.Handled = False
                            Call Relatorio()

                        Else
                            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                                e.Handled = False
                                Call Alterar()

                            Else
                                If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                                    e.Handled = False
                                    Call Excluir()

                                Else
                                    If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                                        e.Handled = False
                                        ' Focus moves to the code field first so the active
                                        ' control is no longer an edit field when Cancelar resets
                                        ' or reloads the screen.
                                        If txt_Entidade.Enabled = True Then
                                            txt_Entidade.Focus()
                                        End If
                                        Call Cancelar()

                                    Else
                                        If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                                            e.Handled = False
                                            Call Informacao_Tabelas(Me, "Cliente_Codigo", "Cliente_Nome")

                                        Else
                                            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                                                e.Handled = False
                                                Me.Close()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub frm_Entidades_Pedidos_Web_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter_Tab receives every key the form sees.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub frm_Entidades_Pedidos_Web_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Permissions load first because Novo(0) at the end goes through Controla_Botoes,
            ' which reads them.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' A client-side cursor is needed for RecordCount and for the fields to stay readable
            ' while the row is reused in the web save.
            With TbContratos_Gestao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cryptografia As New Cryptografia()

            frm_Principal.st_Status.Text = "Aguarde! Buscando Permissões..."
            Application.DoEvents()

            ' The CNPJ is stored encrypted in Procedures and decrypted with clsCrypto before use.
            Nr_CNPJ_Empresa = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AX.Nome_Empresa", "Procedures", "Procedures.Codigo = " & Codigo_Empresa)

            Nr_CNPJ_Empresa = Cryptografia.clsCrypto(Nr_CNPJ_Empresa, False)

            ' Novo(0) has the same guard as the shortcut: it returns early if btn_Novo is disabled
            ' at this point.
            Call Novo(0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Botões de Comando"
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Sends the Novo key name between the braces so KeyDown runs the same code as the
            ' keyboard shortcut.
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Novo) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Editar) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Excluir) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou is set before the search key is sent so the search form can tell which
            ' form called it.
            frm_Chamou = Me.Name
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Pesquisar) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Imprimir) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Salvar) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Cancelar) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Ajuda) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_InfoTab) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send(Cd_Novo_Proximo & Busca_Descricao_Tecla(Cd_Sair) & Cd_Novo_Pos)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Controle Interno"
    Private Sub frm_Entidades_Pedidos_Web_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            ' When this form is shown after a search that left a code, that record is loaded at
            ' once.
            Select Case frm_nome
                Case "frm_PesqEntidades"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History needs a loaded numeric code; otherwise the click does nothing.
        If Not IsNumeric(txt_Entidade.Text) Then
            Exit Sub
        End If

        frm_nome = Me.Name

        Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End Sub
#End Region

#Region "Código"
    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Informe o Código da Entidade!", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Every typed character passes through Letras before it reaches the field.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try
            ' The search key in this field behaves like the search button next to it.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            Dim Ds_Sql As String

            ' Unchanged text since the last load or focus skips validation and its database query.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde! Verificando Código Requerido..."
                Application.DoEvents()

                Dim X_Rst As ADODB.Recordset
                X_Rst = New ADODB.RecordsetClass

                With X_Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Matches by exact code or by a name containing the typed text, and the first
                    ' row returned decides. Example: typing 12 also matches any customer whose
                    ' name contains "12", and the query has no ORDER BY.
                    Ds_Sql = "SELECT Clifor_Codigo, Clifor_Nome, dbo.Tabela_Situacao_Tabelas.Ds_Situacao, Usuarios_Web.Login FROM Clifor LEFT OUTER JOIN Usuarios_Web ON dbo.Clifor.Clifor_Codigo = Usuarios_Web.Codigo LEFT OUTER JOIN dbo.Tabela_Situacao_Tabelas ON dbo.Clifor.Situacao = dbo.Tabela_Situacao_Tabelas.Id_Iten LEFT OUTER JOIN dbo.Tabela_Situacao_Cadastro ON dbo.Clifor.Situacao_Cadastro = dbo.Tabela_Situacao_Cadastro.Id_Iten WHERE (dbo.Clifor.Clifor_Codigo <> 0) AND (dbo.Clifor.Clifor_Codigo = '" & txt_Entidade.Text & "')"
                    Ds_Sql = Ds_Sql & " OR (dbo.Clifor.Clifor_Nome LIKE '%" & txt_Entidade.Text & "%')"

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst, Ds_Sql)

                    Ds_Sql = String.Empty

                    ' No match at all keeps focus in the field with an error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Entidade Inexistente!")
                        e.Cancel = True
                    Else
                        ' A customer that already has a web login is loaded in full; otherwise
                        ' only the name is shown and the error is cleared, ready for a new login.
                        If Not IsDBNull(.Fields("Login").Value) Then
                            Codigo_Pesquisado = .Fields("Clifor_Codigo").Value
                            Localizar()
                        Else
                            lbl_Entidade.Text = .Fields("Clifor_Nome").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                        End If
                    End If

                    .Close()
                    X_Rst = Nothing

                End With
            Else
                ' Text that is not numeric opens the search form; if a numeric code comes back,
                ' validation runs again with txt_DescCampo cleared so the early exit does not skip
                ' it.
                If txt_Entidade.Text <> "" Then
                    frm_nome = Me.Name
                    Centra_Pesquisa(frm_PesqEntidades, "txt_Entidade")

                    If IsNumeric(txt_Entidade.Text) = False Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                    Else
                        Dim CancelE As New CancelEventArgs
                        txt_DescCampo = ""
                        Call txt_Entidade_Validating(Me, CancelE)
                    End If
                Else
                    ' An empty code only clears the name and marks the field required; focus is
                    ' not held here.
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Campo Requerido!")
                End If
            End If


        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            frm_nome = Me.Name

            Centra_Pesquisa(frm_PesqEntidades, "txt_Entidade")

            ' The search result is validated right away, and txt_DescCampo is cleared so the
            ' unchanged-text check cannot skip it.
            Dim CancelE As New CancelEventArgs
            txt_DescCampo = ""
            Call txt_Entidade_Validating(Me, CancelE)

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Login"
    Private Sub txt_Login_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Login.GotFocus
        ComFocus(Me, txt_Login, "Campo Lote", 0)
    End Sub
    Private Sub txt_Login_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Login.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Login_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Login.LostFocus
        SemFocus(Me, txt_Login, 1)
    End Sub
    Private Sub txt_Login_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Login.Validating

        Try

            ' Like the code field, unchanged text skips validation.
            If txt_Login.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Login.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Login, "Campo Requerido!")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Login, "")
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub
#End Region

#Region "Senha"
    Private Sub txt_Senha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.GotFocus
        ComFocus(Me, txt_Senha, "Campo Lote", 0)
    End Sub
    Private Sub txt_Senha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.LostFocus
        SemFocus(Me, txt_Senha, 1)
    End Sub
    Private Sub txt_Senha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha.Validating
        Try

            ' Only emptiness is checked here; whether it matches the confirmation is checked in
            ' the confirmation field and again in Gravar.
            If txt_Senha.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Senha.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Campo Requerido!")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "")
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Senha Repete"
    Private Sub txt_Senha_Repete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Repete.GotFocus
        ComFocus(Me, txt_Senha_Repete, "Campo Lote", 0)
    End Sub
    Private Sub txt_Senha_Repete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha_Repete.LostFocus
        SemFocus(Me, txt_Senha_Repete, 1)
    End Sub
    Private Sub txt_Senha_Repete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha_Repete.Validating

        Try

            If txt_Senha_Repete.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Senha_Repete.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Campo Requerido!")
            Else

                ' The match is checked only when the confirmation field is validated, so changing
                ' the password afterwards is caught by Gravar.
                If txt_Senha_Repete.Text <> txt_Senha.Text Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "Confirmação de Senha Incorreta!")
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Senha_Repete, "")
                End If

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + Chr(13) + Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub
#End Region


End Class
