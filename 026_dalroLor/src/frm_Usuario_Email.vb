' Maintains the email accounts of one user in TBL_USUARIO_EMAIL. Each row links the user code
' taken from the open users form to a branch, an email configuration, an account name, a password,
' a header and a footer. Toolbar buttons send the configured shortcut keys, and the form's KeyDown
' handler routes those keys to Novo, Gravar, Alterar, Excluir, Cancelar, the search and Localizar.
' Controla_Botoes decides which buttons and fields are usable from the permission recordset loaded
' at startup, and in its save/load state it compares screen snapshots to record changes. TbEmails
' is shared: Localizar leaves it open on the loaded row so Gravar edits that row in place, while
' Gravar reopens it empty to add a new row, and BuscarEmailsUsuario refreshes the grid after each
' save or delete.
Imports System.ComponentModel
Imports ADODB
Imports System.Text
Public Class frm_Usuario_Email
    ''' <summary>
    ''' TbPermissoes is filled once at load and read by Controla_Botoes and the search key. TbEmails
    ''' stays open between Localizar and Gravar, so the row it is positioned on is the one a save
    ''' updates.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset, TbEmails As New ADODB.Recordset
    ''' <summary>
    ''' Both snapshots start as one-element arrays, so the Length &gt; 1 test in Controla_Botoes(4)
    ''' stays false until a real screen snapshot has been taken.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}, Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' Set at load from the users form and used to filter both the grid query and the duplicate
    ''' check in Gravar.
    ''' </summary>
    Dim codUsuario As Integer

    ''' <summary>
    ''' Points the toolbar at the main form's image list and gives each button a fixed index from
    ''' it. Index 4 is not used by any button here. A missing image raises an error that is
    ''' reported, and any buttons not yet assigned keep their old images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(3)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 is new-record mode, 3 is edit mode and 4 is the state after a save, cancel or
    ''' load; any other value changes only the grid and the status text. If the user has none of the
    ''' include, delete or alter rights, fields and action buttons are locked whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Call Application.DoEvents()
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New mode unlocks the fields only with include rights, then resets both
                    ' snapshots so the next state-4 pass has no earlier snapshot to compare
                    ' against.
                    Case 1 'Novo
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Call My.Forms.frm_Principal.ErrorProvider.Clear()
                    ' Without alter rights this case changes nothing, so fields and buttons stay
                    ' as they were.
                    Case 3 'Editar
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Takes a fresh snapshot of the screen. A change record is written only when
                    ' an earlier snapshot exists, for example after Localizar and then a save. The
                    ' current snapshot becomes the baseline for the next comparison.
                    Case 4 'Salvar/Excluir/Cancelar
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Call My.Forms.frm_Principal.ErrorProvider.Clear()
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' After Novo reset the baseline to length 1, the first state-4 pass only
                        ' stores a snapshot, so a newly added record writes no comparison.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_USUARIO_EMAIL", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' The grid is re-enabled on every path so the user can still pick another record.
            dgvEmails.Enabled = True
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request and is gated by the Novo button and a save prompt. Comando 2
    ''' comes from Excluir and also closes TbEmails so the next save starts from an empty recordset.
    ''' Every path then clears the screen and enters new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Call Application.DoEvents()
            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Editar is disabled while a record is being entered or edited, so that is when
                ' unsaved data may exist and the user is asked to save.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful Gravar(0) ends in Controla_Botoes(4), which disables
                        ' Salvar. If Salvar is still enabled, validation failed and the form stays
                        ' as it is.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEmails.State = 1 Then TbEmails.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while Salvar is enabled, so the shortcut key does nothing outside new or edit
    ''' mode. Comando 0 switches the buttons to state 4 after saving; other values leave them
    ''' unchanged.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Queues a Tab so focus leaves the current field and its Validating handler runs
            ' before the required-field checks.
            Call SendKeys.Send("{TAB}")
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            If IsNumeric(txtConfiguracao.Text) = False Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtConfiguracao, "Código da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txtFilial.Text) = False Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtFilial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If String.IsNullOrEmpty(txtEmail.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtEmail, "Campo Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If String.IsNullOrEmpty(txtNomeConta.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtNomeConta, "Campo Nome Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If String.IsNullOrEmpty(txtSenha.Text) Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtSenha, "Campo Senha é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Errors set either by the checks above or by earlier Validating handlers block the
            ' save, and focus moves to a field with an error.
            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Looks for another email row of the same user and branch, excluding the current
            ' record; Val turns an empty code into 0 for new records. A result above zero is
            ' treated as an existing row, so each user can have at most one email per branch.
            Dim qtdRegistros As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_EMAIL FROM TBL_USUARIO_EMAIL WHERE CD_FILIAL = {txtFilial.Text} AND CD_USUARIO = {codUsuario} AND CD_EMAIL <> {Val(lbl_Cod.Text)}", 0, False)

            If qtdRegistros > 0 Then
                MsgBox($"Já existe um email para o usuário {codUsuario} e filial {txtFilial.Text}", MsgBoxStyle.Information)
                Exit Sub
            End If

            With TbEmails
                Dim Sql As String = ""
                ' A closed recordset, or a new record while an earlier row is still open, is
                ' reopened on code 0 with a pessimistic lock as a target for AddNew. When a loaded
                ' record is open, the recordset is still positioned on it and the field
                ' assignments below edit it.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_USUARIO_EMAIL WHERE (CD_EMAIL = 0)"
                    Call .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_USUARIO_EMAIL WHERE (CD_EMAIL = 0)"
                    Call .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' Only new rows get the user code, taken from the users form's code box, so an
                ' edit never moves an email to another user.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call .AddNew()
                    .Fields.Item("CD_USUARIO").Value = frm_Usuarios.txt_Codigo.Text
                End If
                .Fields.Item("DS_EMAIL").Value = Me.txtEmail.Text
                .Fields.Item("DS_NOME_CONTA").Value = Me.txtNomeConta.Text
                .Fields.Item("DS_SENHA_EMAIL").Value = Me.txtSenha.Text
                .Fields.Item("DS_CABECALHO_EMAIL").Value = Me.txtCabecalho.Text
                .Fields.Item("DS_RODAPE_EMAIL").Value = Me.txtRodape.Text
                ' CDbl is reached only after the IsNumeric checks above have passed for both code
                ' fields.
                .Fields.Item("CD_CONFIGURACAO_EMAIL").Value = CDbl(Me.txtConfiguracao.Text)
                .Fields.Item("CD_FILIAL").Value = CDbl(Me.txtFilial.Text)
                .Update()
            End With

            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then
                Call Controla_Botoes(4)
            End If

            ' For a new row, the code is read back from the recordset after Update. This makes
            ' later saves update that row instead of adding a second one.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = TbEmails.Fields.Item("CD_EMAIL").Value
            End If

            BuscarEmailsUsuario()

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' Undoes the pending AddNew or edit when the recordset is open and on a row, so a
            ' failed save leaves no half-filled buffer for the next attempt.
            If TbEmails.State = 1 AndAlso Not TbEmails.BOF AndAlso Not TbEmails.EOF Then TbEmails.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database on each call, listing code, branch name and address for
    ''' the current user. It has no error handler of its own, so a failure goes to the caller's
    ''' handler.
    ''' </summary>
    Private Sub BuscarEmailsUsuario()
        Dim sql As New StringBuilder()

        sql.Append("SELECT EMAIL.CD_EMAIL, FILIAL.DS_FILIAL, EMAIL.DS_EMAIL ")
        sql.Append("FROM TBL_USUARIO_EMAIL EMAIL ")
        sql.Append("INNER JOIN TBL_EMPRESAS_FILIAIS FILIAL ")
        sql.Append("ON EMAIL.CD_FILIAL = FILIAL.CD_FILIAL ")
        sql.Append($"WHERE EMAIL.CD_USUARIO = {codUsuario}")

        Call Loading_Inicia(False)

        Dim dataTableEmails As New ADODB.Recordset
        Dim DataSet As New DataSet
        Dim BindingSource As New BindingSource

        ' The result is loaded into the DataSet under the table name TBL_USUARIO_EMAIL, which the
        ' binding below must match to find it.
        Call Set_Data_Pesquisa(sql.ToString(), DataSet, "TBL_USUARIO_EMAIL", 0)

        BindingSource.DataSource = DataSet
        BindingSource.DataMember = DataSet.Tables("TBL_USUARIO_EMAIL").TableName

        dgvEmails.DataSource = BindingSource

        Call Loading_Fim(False)
    End Sub

    ''' <summary>
    ''' Column 0 is CD_EMAIL, the first column selected in BuscarEmailsUsuario. Its value is passed
    ''' to Localizar through the shared Codigo_Pesquisado.
    ''' </summary>
    Private Sub dgvEmails_DoubleClick(sender As Object, e As EventArgs) Handles dgvEmails.DoubleClick
        Try
            If dgvEmails.RowCount > 0 Then
                Codigo_Pesquisado = dgvEmails.CurrentRow.Cells(0).Value

                Localizar()
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Edit is refused unless a record is loaded and the Editar button is enabled.
    ''' Controla_Botoes(3) then unlocks the fields if the user has alter rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If txtConfiguracao.Enabled = True Then
                txtConfiguracao.Focus()
            End If
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database, discarding unsaved edits and restoring the
    ''' baseline snapshot. An unsaved new entry is just cleared and stays in new mode, without the
    ''' save prompt that Novo(0) shows.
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
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a code present, the row is deleted after a confirmation that defaults to No. Without
    ''' one, the confirmation only abandons the entry. Both paths refresh the grid and return to new
    ''' mode through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Call Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                If MsgBox("Confirma exclusão do email : " & Me.txtEmail.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_USUARIO_EMAIL", "(CD_EMAIL = " & Me.lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            BuscarEmailsUsuario()

            Call Novo(2)

            If txtConfiguracao.Enabled = True Then
                txtConfiguracao.Focus()
            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado; zero means nothing was
    ''' chosen and leaves the form unchanged. The screen is cleared first, so columns that come back
    ''' null leave their controls empty.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Call Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEmails
                If .State = 1 Then .Close()
                Dim Sql As String
                Sql = "SELECT E.CD_EMAIL, E.CD_FILIAL, F.DS_FILIAL, E.DS_EMAIL, E.DS_NOME_CONTA, E.DS_SENHA_EMAIL, E.DS_CABECALHO_EMAIL, E.DS_RODAPE_EMAIL, E.CD_CONFIGURACAO_EMAIL, C.DS_CONFIGURACAO FROM TBL_USUARIO_EMAIL E INNER JOIN TBL_CONFIGURACOES_EMAIL C ON C.CD_CONFIGURACAO = E.CD_CONFIGURACAO_EMAIL INNER JOIN TBL_EMPRESAS_FILIAIS F ON F.CD_FILIAL = E.CD_FILIAL WHERE E.CD_EMAIL = " & Codigo_Pesquisado
                .ActiveConnection = CnBanco
                .Open(Sql, , Global.ADODB.CursorTypeEnum.adOpenDynamic, Global.ADODB.LockTypeEnum.adLockPessimistic)
                ' Reset right after the query runs so a later call without a new selection does
                ' not reload the same record.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                If IsNumeric(.Fields.Item("CD_EMAIL").Value) = True Then lbl_Cod.Text = .Fields.Item("CD_EMAIL").Value
                If IsNumeric(.Fields.Item("CD_EMAIL").Value) = True Then txtCodigo.Text = .Fields.Item("CD_EMAIL").Value
                If IsNumeric(.Fields.Item("CD_CONFIGURACAO_EMAIL").Value) = True Then txtConfiguracao.Text = .Fields.Item("CD_CONFIGURACAO_EMAIL").Value
                If IsNumeric(.Fields.Item("CD_FILIAL").Value) = True Then txtFilial.Text = .Fields.Item("CD_FILIAL").Value

                If IsDBNull(.Fields.Item("DS_CONFIGURACAO").Value) = False Then lbl_Configuracao.Text = .Fields.Item("DS_CONFIGURACAO").Value
                If IsDBNull(.Fields.Item("DS_FILIAL").Value) = False Then lblFilial.Text = .Fields.Item("DS_FILIAL").Value
                If IsDBNull(.Fields.Item("DS_EMAIL").Value) = False Then txtEmail.Text = .Fields.Item("DS_EMAIL").Value
                If IsDBNull(.Fields.Item("DS_NOME_CONTA").Value) = False Then txtNomeConta.Text = .Fields.Item("DS_NOME_CONTA").Value
                If IsDBNull(.Fields.Item("DS_SENHA_EMAIL").Value) = False Then txtSenha.Text = .Fields.Item("DS_SENHA_EMAIL").Value
                If IsDBNull(.Fields.Item("DS_CABECALHO_EMAIL").Value) = False Then txtCabecalho.Text = .Fields.Item("DS_CABECALHO_EMAIL").Value
                If IsDBNull(.Fields.Item("DS_RODAPE_EMAIL").Value) = False Then txtRodape.Text = .Fields.Item("DS_RODAPE_EMAIL").Value
            End With

            ' Stores the focused control's current text. The Validating handlers skip their lookup
            ' when a field's text still equals it, so loading a record does not trigger a needless
            ' lookup.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' State 4 here takes the baseline snapshot that a later save compares against.
            Call Controla_Botoes(4)

            Call Loading_Fim(False)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must load before Novo(0), because Controla_Botoes reads TbPermissoes. The user
    ''' code is read from the users form, so that form must be open with a numeric code or the
    ''' conversion to Integer fails. The grid headers are styled before any data is bound, so the
    ''' grid's CD_EMAIL, DS_FILIAL and DS_EMAIL columns must already exist by those names.
    ''' </summary>
    Private Sub frm_Usuario_Email_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tabM As New nMivorio.TabOrder.TabOrderManager(Me)
        tabM.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
        Call Get_Permissao_Usuario(TbPermissoes, Me)
        Call Carrega_Imagens()
        Call Carrega_Configuracoes_Formulario(Me)
        Call Cria_TxtFoco(Me)
        TbEmails.ActiveConnection = CnBanco
        ' A client-side cursor is set once here and kept across every reopen done by Localizar and
        ' Gravar.
        TbEmails.CursorLocation = CursorLocationEnum.adUseClient

        dgvEmails.Columns.Item("CD_EMAIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvEmails.Columns.Item("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvEmails.Columns.Item("DS_EMAIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        codUsuario = frm_Usuarios.txt_Codigo.Text
        BuscarEmailsUsuario()
        Call Novo(0)
    End Sub

    ''' <summary>
    ''' Closes each recordset only if it is open (State 1) before dropping it, then hands the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEmails.State = 1 Then TbEmails.Close()
            TbEmails = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key instead of acting directly, so mouse
    ''' and keyboard reach the same branch of the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The calling form's name is recorded before the search key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch fires only when Shift is not held. Every branch repeats the gates of the method
    ''' it calls, so a key pressed while its button is disabled has no effect.
    ''' </summary>
    Private Sub frm_Usuario_Email_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then  'Novo
                e.Handled = False
                Call Novo(0)
                If txtConfiguracao.Enabled = True Then
                    txtConfiguracao.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then  'Gravar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_USUARIO_EMAIL", "CD_EMAIL", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                Call My.Forms.frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' The search form is opened under the name frm_Usuario_Email_Padroes. Localizar
                ' then runs with whatever Codigo_Pesquisado holds, and zero leaves the screen
                ' unchanged.
                frm_Nome = "frm_Usuario_Email_Padroes"
                Call Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Usuario_Email_Padroes", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then  'Editar
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then  'Excluir
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then  'Cancelar
                e.Handled = False
                ' Focus moves to the configuration field before the cancel runs.
                If txtConfiguracao.Enabled = True Then
                    txtConfiguracao.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then  'Info
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_USUARIO_EMAIL", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuario_Email_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened with frm_Nome set to CHAMOU_CADASTRO and a code preset, the record is loaded and
    ''' the window keeps its size. In every other case the window is maximized.
    ''' </summary>
    Private Sub frm_Usuario_Email_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Typing an existing code loads that record. An unknown code shows a message, clears the box
    ''' and returns to new mode, so the box is used only for searching. Non-numeric text, or text
    ''' unchanged since the last load, is ignored.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        Try
            If txtCodigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtCodigo.Text) = True Then
                Dim TbPentest As New ADODB.Recordset, Sql As String
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Call Application.DoEvents()
                With TbPentest
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_EMAIL FROM DBO.TBL_USUARIO_EMAIL WHERE (CD_EMAIL = " & Me.txtCodigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPentest, Sql)
                    Sql = String.Empty
                    If TbPentest.RecordCount > 0 Then
                        Codigo_Pesquisado = TbPentest.Fields.Item("CD_EMAIL").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        If txtConfiguracao.Enabled = True Then
                            txtConfiguracao.Focus()
                        End If
                        txtCodigo.Text = ""
                        Call Novo(0)
                    End If
                    Call .Close()
                End With
                TbPentest = Nothing
            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty box is flagged but does not hold focus. A numeric code is looked up for the current
    ''' company: when no match is found, focus stays in the field (e.Cancel); when a match is found,
    ''' the description is shown and the error mark is removed by setting an empty message. Any
    ''' other text clears the description and is flagged.
    ''' </summary>
    Private Sub txtConfiguracao_Validating(sender As Object, e As CancelEventArgs) Handles txtConfiguracao.Validating
        Try
            If txtConfiguracao.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtConfiguracao, "Código da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txtConfiguracao.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txtConfiguracao.Text) = True Then

                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração."
                    Call Application.DoEvents()
                    Dim TbConfiguracoes As New ADODB.Recordset, Sql As String
                    With TbConfiguracoes
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_CONFIGURACAO FROM DBO.SEL_CONFIGURACOES_EMAIL WHERE CD_CONFIGURACAO = " & txtConfiguracao.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfiguracoes, Sql)
                        Sql = String.Empty
                        If TbConfiguracoes.RecordCount = 0 Then
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtConfiguracao, "Nenhuma Configuração com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Configuracao.Text = TbConfiguracoes.Fields.Item("DS_CONFIGURACAO").Value
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtConfiguracao, "", ErrorIconAlignment.MiddleLeft)
                            ' Clearing the stored text means a later Validating pass on another
                            ' field will not skip its lookup just because it matches the old
                            ' value.
                            txt_DescCampo = ""
                        End If
                        Call .Close()
                    End With
                    TbConfiguracoes = Nothing
                Else
                    lbl_Configuracao.Text = ""
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtConfiguracao, "Código da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the configuration check, but against TBL_EMPRESAS_FILIAIS for the current
    ''' company. An empty box also clears the branch name, and a match does not reset txt_DescCampo.
    ''' </summary>
    Private Sub txtFilial_Validating(sender As Object, e As CancelEventArgs) Handles txtFilial.Validating
        Try
            If txtFilial.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtFilial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lblFilial.Text = ""
                Exit Sub
            End If
            If txtFilial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txtFilial.Text) = True Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Call Application.DoEvents()
                Dim TbFilial As New ADODB.Recordset, Sql As String
                With TbFilial
                    If .State = 1 Then .Close()
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txtFilial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Sql)
                    Sql = String.Empty
                    If TbFilial.RecordCount = 0 Then
                        Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtFilial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lblFilial.Text = TbFilial.Fields.Item("DS_FILIAL").Value
                        Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtFilial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Call .Close()
                End With
                TbFilial = Nothing
            Else
                lblFilial.Text = ""
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtFilial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name before opening the three-column search form.
    ''' </summary>
    Private Sub btnConfiguracao_Click(sender As Object, e As EventArgs) Handles btnConfiguracao.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqPadrao_Tres_Colunas, frm_Nome, False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFilial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqFilial, frm_Nome, False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key in the field opens the same lookup as its button by calling
    ''' the click handler directly.
    ''' </summary>
    Private Sub txtConfiguracao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConfiguracao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnConfiguracao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character is passed by its code through Numeros and replaced by the character for
    ''' the code that Numeros returns. The branch field below filters its input the same way.
    ''' </summary>
    Private Sub txtConfiguracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConfiguracao.KeyPress
        Try
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFilial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnFilial_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFilial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilial.KeyPress
        Try
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
