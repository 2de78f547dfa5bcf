' Shows one sent-email record read from the view SEL_EMAIL_ENVIADO, saves its sender field back to
' TBL_EMAIL_ENVIADO, and writes its attachments from TBL_EMAIL_ENVIADO_ANEXO to an Arquivos folder
' beside the executable so they can be listed and opened. Load fills TbPermissoes, binds
' TbEmail_Enviado to the shared connection and calls Novo(0). Toolbar buttons do not act on their
' own: they send their configured shortcut key, and KeyDown dispatches search, print, cancel,
' table info and exit. TbEmail_Enviado is shared state: Localizar opens it on the view, and Gravar
' updates that open row or reopens an empty set on the table to insert. Controla_Botoes sets the
' editing or viewing state from the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags after each of these
' steps.
Imports System.IO
Imports ADODB

Public Class frm_Email_Enviado

    ''' <summary>
    ''' Shared recordset of the current record; Localizar opens it on SEL_EMAIL_ENVIADO, while
    ''' Gravar reopens it on TBL_EMAIL_ENVIADO for a new row and otherwise updates whatever row is
    ''' already open.
    ''' </summary>
    Dim TbEmail_Enviado As New ADODB.Recordset
    ''' <summary>
    ''' Permission row filled by Get_Permissao_Usuario in Load; its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags gate the buttons, save prompts and closing, so every method reading it
    ''' expects Load to have run first.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Takes fixed positions of the main form's shared image list, 0 to 9 for the standard buttons
    ''' and 20 for the send-email button; a list with fewer images raises an error that is caught
    ''' and reported.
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
            btn_Enviar_Email.Image = frm_Principal.img_Menus.Images(20)

        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 is the new-record state, 3 editing and 4 viewing after a load or save; any other
    ''' value only updates the status text. If all three permission flags are False, the read-only
    ''' branch runs whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the work below; the same pairing of status text
            ' and DoEvents recurs throughout the form.
            Application.DoEvents()

            'Verifica se esta sem permissao para a abertura da tela
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    'Novo
                    Case 1
                        'Valida Permissao para Incluir
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' In the new-record state Excluir is enabled together with Salvar, and
                            ' both follow the include permission only.
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    ' Only acts when X_ALTERAR is True; without it the buttons keep their previous
                    ' state for this command.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            'Valida Permissao para Excluir
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                        'Restauração e Localizar.
                    Case 4
                        ' Example: X_INCLUIR False and X_ALTERAR True gives Novo disabled and
                        ' Editar enabled, with Salvar, Excluir and Cancelar always disabled here.
                        Habilita_Campo(2, Me)

                        'Valida Permissao para Incluir
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        'Valida Permissao para Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        ' Sets the attachment list back to enabled with the normal window colour
                        ' right after Habilita_Campo(2), so attachments stay clickable while the
                        ' record is only being viewed.
                        lst_Anexos.BackColor = SystemColors.Window
                        lst_Anexos.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric lbl_Cod means the record was never stored, so it is saved first and the report
    ''' stops if there is still no code, for example when validation fails or Salvar is disabled.
    ''' With a code, a save is offered only to users who may alter and only while Editar is
    ''' disabled, which is the editing state.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            ' The report filter is built from the code on screen; for lbl_Cod "15" it becomes
            ' {SEL_EMAIL_ENVIADO.CD_EMAIL} = 15, and it is set just before Centra_Relatorio is
            ' called.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            'Configuração da Impressão
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Configuração da Impressão
            Ds_Formula_Relatorio = "{SEL_EMAIL_ENVIADO.CD_EMAIL} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Email_Enviado.lay", "RELAÇÃO DE EMAIL ENVIADO.", "Relatório de Email Enviado")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A stored record is reloaded from the database through Codigo_Pesquisado and Localizar,
    ''' discarding edits on screen; an unsaved one is reset to the new-record state instead.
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
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 switches the form to the viewing state after a successful save, and other values
    ''' leave the buttons alone. The method returns silently when Salvar is disabled, so callers
    ''' check lbl_Cod or btn_Salvar afterwards to learn whether it saved.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Sql As String
        Try
            'Verifica se o botao gravar pode ser usado.
            If Not btn_Salvar.Enabled = True Then Exit Sub
            ' Força o Tab nos txt_Vencimento
            System.Windows.Forms.SendKeys.Send("{TAB}")

            ' ed_Remetente is the only required field checked here; its error is raised through
            ' the main form's ErrorProvider so that Verifica_ErrorProvider sees it together with
            ' any other outstanding errors.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Validação dos txt_Vencimentos com erro ou obrigatórios.
            If Trim(ed_Remetente.Text) = "" Then _
            Provider_Erro(frm_Principal.ErrorProvider, ed_Remetente, "Nome da Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Verifica se existe campos obrigatórios não preenchidos.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any outstanding error stops the save before the recordset is touched, and focus
                ' is sent to an erroneous control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", _
                MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            'Inclusão de Email
            With TbEmail_Enviado
                Sql = ""
                ' State 0 means closed. Filtering on CD_EMAIL = 0 opens the table for its columns
                ' so AddNew has somewhere to go; the 2, 2 arguments are adOpenDynamic and
                ' adLockPessimistic.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_EMAIL_ENVIADO WHERE (CD_EMAIL = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_EMAIL_ENVIADO WHERE (CD_EMAIL = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                End If

                'Necessário para add novo.
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' CD_USUARIO is written only when the row is created, while CD_USUARIOAT and
                    ' DT_ATUALIZACAO are rewritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_EMAIL_REMETENTE").Value = ed_Remetente.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With
            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Controla_Botoes(4) disables Salvar, which is what Novo tests to tell whether the
            ' save finished.
            If Comando = 0 Then Controla_Botoes(4)
            ' For a new row, the code is read back from the recordset's current row after Update,
            ' so later saves see a numeric lbl_Cod and update instead of inserting again.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbEmail_Enviado.Fields("CD_EMAIL").Value
            End If
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' Pending edits are cancelled only when the recordset is open (State 1) and positioned
            ' on a row, before the error is reported.
            If TbEmail_Enviado.State = 1 AndAlso Not TbEmail_Enviado.BOF AndAlso Not TbEmail_Enviado.EOF Then TbEmail_Enviado.CancelUpdate()
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is a shared variable set by Cancelar, the search form or whoever opened
    ''' this form; 0 means nothing was chosen. It is reset to 0 as soon as the query opens, so a
    ''' later call will not reload the same record by accident.
    ''' </summary>
    Private Sub Localizar()
        Dim Sql As String
        Try
            'Variavel Publica da Pesquisa.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            'Fecha o RecrodSet de Pesquisa caso já aberto.
            With TbEmail_Enviado
                If .State = 1 Then .Close()
                '1º Passo: Realizar a pesquisa pelo código.
                Sql = "SELECT * FROM DBO.SEL_EMAIL_ENVIADO WHERE (CD_EMAIL = " & Codigo_Pesquisado & ")"
                ' If no row matches, reading the fields below raises an error that lands in the
                ' Catch, and the form keeps its previous button state.
                .Open(Sql, , 2, 2)
                Codigo_Pesquisado = 0
                Sql = String.Empty

                'Preenchimento dos campos pesquisados no RecorSet do TbEmail_Enviado Aberto.
                If IsNumeric(.Fields("CD_EMAIL").Value) Then lbl_Cod.Text = .Fields("CD_EMAIL").Value
                If Not IsDBNull(.Fields("DS_EMAIL_REMETENTE").Value) Then ed_Remetente.Text = .Fields("DS_EMAIL_REMETENTE").Value
                If Not IsDBNull(.Fields("DS_EMAIL_DESTINATARIO").Value) Then ed_Destinatario.Text = .Fields("DS_EMAIL_DESTINATARIO").Value
                If Not IsDBNull(.Fields("DS_ASSUNTO").Value) Then ed_Assunto.Text = .Fields("DS_ASSUNTO").Value
                If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then ed_Mensagem.Text = .Fields("DS_MENSAGEM").Value
                ' The flag converted to an integer becomes the combo index, so True gives 1 and
                ' selects the second entry, while False gives 0 and selects the first.
                cmb_Email_Enviado.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIADO_SUCESSO").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With 'TbEmail_Enviado

            ' Attachments are only fetched once lbl_Cod holds a numeric code taken from the loaded
            ' row.
            If IsNumeric(lbl_Cod.Text) Then Localizar_Anexos()

            ' Captures the loaded text of the focused control; ed_Remetente's Validating compares
            ' against it and skips the automatic save when nothing changed.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Controla_Botoes(4)
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses its own short-lived recordset, client-side so that RecordCount is available, opened
    ''' read-only (lock type 1) and closed here or in the Catch.
    ''' </summary>
    Private Sub Localizar_Anexos()
        Dim TbAnexo As New ADODB.Recordset
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim Sql As String = ""
            With TbAnexo
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                '1º Passo: Realizar a pesquisa pelo código.
                Sql = "SELECT *  FROM DBO.TBL_EMAIL_ENVIADO_ANEXO WHERE (CD_EMAIL = " & lbl_Cod.Text & ")"
                .Open(Sql, , 2, 1)
                Sql = String.Empty

                ' The list is cleared only when the query returns rows; with no attachments it
                ' keeps whatever entries it already had.
                If .RecordCount > 0 Then
                    If lst_Anexos.Items.Count > 0 Then lst_Anexos.Items.Clear()
                    Do Until .EOF
                        If Not IsDBNull(.Fields("IM_ANEXO").Value) Then
                            Dim Arquivo As Byte() = .Fields("IM_ANEXO").Value
                            Dim arquivoComparador As New MemoryStream(Arquivo)
                            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                            ' Caminho_Anexo returns Nothing for a stored name that resolves
                            ' outside the Arquivos folder, and such rows are neither written nor
                            ' listed.
                            Dim Caminho As String = Caminho_Anexo(.Fields("DS_NOME_ARQUIVO").Value.ToString)
                            If Caminho IsNot Nothing Then
                                ' Creates or truncates the file to empty first, because
                                ' OpenOrCreate alone would leave the tail of a longer earlier file
                                ' after the new bytes.
                                File.CreateText(Caminho).Close()
                                Using arquivoCom As New FileStream(Caminho, FileMode.OpenOrCreate, FileAccess.Write)
                                    ' The MemoryStream wraps the same array, so its Length equals
                                    ' the attachment's byte count and the whole blob is written.
                                    arquivoCom.Write(Arquivo, 0, arquivoComparador.Length)
                                End Using

                                lst_Anexos.Items.Add(.Fields("DS_NOME_ARQUIVO").Value)
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With 'TbAnexo

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Fechar_Recordset(TbAnexo)
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves Nome inside the Arquivos folder and returns the full path, or Nothing when the
    ''' result falls outside it. The trailing separator keeps a sibling such as Arquivos2 from
    ''' passing the prefix test. Example: "a.pdf" becomes ...\Arquivos\a.pdf, while "..\a.pdf"
    ''' resolves to the application folder and returns Nothing.
    ''' </summary>
    Private Function Caminho_Anexo(ByVal Nome As String) As String
        Dim Pasta As String = Path.GetFullPath(My.Application.Info.DirectoryPath & "\Arquivos")
        If Not Pasta.EndsWith(Path.DirectorySeparatorChar.ToString) Then Pasta &= Path.DirectorySeparatorChar
        Dim Caminho As String = Path.GetFullPath(Pasta & Nome)
        If Not Caminho.StartsWith(Pasta, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return Caminho
    End Function

    ''' <summary>
    ''' Comando 0 asks to save first while Editar is disabled (the editing state) and aborts when
    ''' Salvar is still enabled afterwards, meaning the save did not finish. Comando 2 closes the
    ''' recordset so the next Gravar reopens an empty table set.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled = True Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                'Fecha o RecrodSet de Localizar.
                If TbEmail_Enviado.State = 1 Then TbEmail_Enviado.Close()
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets only if open (State 1) and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Email_Enviado_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha os Recordsets abertos.
            If TbEmail_Enviado.State = 1 Then TbEmail_Enviado.Close()
            TbEmail_Enviado = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only for users with alter permission while Editar is disabled. OkCancel (1) plus
    ''' AbortRetryIgnore (2) add up to 3, the YesNoCancel style, so the buttons are Yes, No and
    ''' Cancel, with Cancel as the default through DefaultButton3.
    ''' </summary>
    Private Sub frm_Email_Enviado_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled = True Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        ' Yes saves; if validation fails there, the ErrorProvider check after the
                        ' Select keeps the form open.
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No

                            'Se o motivo do fechamento é por causa de um MDI
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Runs for every permitted close that was not cancelled, so any outstanding field
                ' error stops the form from closing.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Cd_ values are the configured shortcut keys, and e.Shift = 0 means Shift is not held.
    ''' Each branch handles one command and exits, so a single key triggers at most one action.
    ''' </summary>
    Private Sub frm_Email_Enviado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                'Verifica se esta sem permissao para Atera
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled = True Then
                        ' While editing, a save is offered (default No) only when
                        ' Verifica_Localizar returns True for the current code; answering No
                        ' clears the field errors so the search can proceed.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_EMAIL_ENVIADO", "CD_EMAIL", 0) Then
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                'Pesquisa
                frm_Nome = Me.Name
                ' frm_Nome tells the search form who opened it; Localizar then loads whatever
                ' Codigo_Pesquisado holds afterwards, and a 0 leaves the form as it is.
                Centra_Pesquisa(frm_PesqEmail_Enviado, "frm_Email_Enviado")
                Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to ed_Remetente before Cancelar reloads or resets the record, but
                ' only when that field is enabled.
                If ed_Remetente.Enabled = True Then ed_Remetente.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_EMAIL_ENVIADO", "SEL_EMAIL_ENVIADO")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Enviado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Email_Enviado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            TbEmail_Enviado.ActiveConnection = ConexaoBd.CnBanco
            TbEmail_Enviado.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Novo(0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus receives the hint text shown for this field; SemFocus undoes it when focus leaves.
    ''' </summary>
    Private Sub txt_Remetente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Remetente.GotFocus
        ComFocus(Me, ed_Remetente, "Nome do Email.")
    End Sub

    Private Sub txt_Remetente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Remetente.LostFocus
        SemFocus(Me, ed_Remetente)
    End Sub

    Private Sub txt_Remetente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Remetente.KeyPress
        ' Every typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Leaving the field saves at once when the text is non-empty and differs from txt_DescCampo.
    ''' An empty value only raises the required-field error, and calling Provider_Erro without a
    ''' message clears that error before the save.
    ''' </summary>
    Private Sub txt_Remetente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Remetente.Validating
        Try
            If ed_Remetente.Text = txt_DescCampo Then Exit Sub
            If Trim(ed_Remetente.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Remetente, "O Nome do Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, ed_Remetente)
            Gravar(0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each Click handler from here to btn_Sair_Click sends its shortcut key as text, so mouse and
    ''' keyboard take the same path through KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Remetente_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Remetente.TextChanged

    End Sub

    ''' <summary>
    ''' Runs after Load, which already reset the form through Novo(0); when opened with frm_Nome
    ''' CHAMOU_CADASTRO and a positive Codigo_Pesquisado, the requested record is loaded straight
    ''' away.
    ''' </summary>
    Private Sub frm_Email_Enviado_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" : If Codigo_Pesquisado > 0 Then Me.Localizar()
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The path is rebuilt from the list text through Caminho_Anexo, and the file is opened only if
    ''' Localizar_Anexos wrote it; Process.Start hands it to the program associated with its type.
    ''' </summary>
    Private Sub lst_Anexos_Click(sender As Object, e As EventArgs) Handles lst_Anexos.Click
        Try
            If lst_Anexos.Items.Count <= 0 OrElse lst_Anexos.SelectedIndex < 0 Then Exit Sub

            If MsgBox("Abrir Anexo?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim Caminho As String = Caminho_Anexo(lst_Anexos.Items(lst_Anexos.SelectedIndex).ToString)
            If Caminho Is Nothing Then Exit Sub

            If File.Exists(Caminho) Then
                System.Diagnostics.Process.Start(Caminho)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Enviar_Email_Click(sender As Object, e As EventArgs) Handles btn_Enviar_Email.Click
        ' frm_Chamou is set before frm_Email is shown; unlike the other handlers, this one has no
        ' Try block.
        frm_Chamou = "reenviar_Email"
        Centra_Pesquisa_Sem_Maximizar(frm_Email)
    End Sub
End Class
