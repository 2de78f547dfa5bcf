' Runs a Windows Forms screen that creates, edits, deletes, looks up and prints the web service
' settings for electronic service invoices (NFS-e). Each setting is one TBL_NFSE_WEBSERVICE row:
' service, schema, URL and environment for a company and branch. Keyboard shortcuts in the KeyDown
' handler drive the actions (Novo, Gravar, Localizar, Alterar, Excluir, Cancelar, Relatorio). Each
' action ends in Controla_Botoes, which sets toolbar and field state from the TbPermissoes flags.
' Localizar and Gravar share the TbNFeConfiguracoes recordset, so whether it is open decides
' whether a save edits the loaded row or adds a new one.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_NFSe_WebServices
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by Localizar, which opens it on the SEL_NFSE_WEBSERVICE view positioned on one row,
    ''' and Gravar, which updates that open row or, when closed, reopens it empty on the table to
    ''' add one.
    ''' </summary>
    Private TbNFeConfiguracoes As ADODB.Recordset
    ''' <summary>
    ''' Permission row whose X_INCLUIR, X_ALTERAR and X_EXCLUIR flags gate every toolbar state and
    ''' the save prompts; it must be open before any action runs.
    ''' </summary>
    Private TbPermissoes As Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken at each save or load, compared against the previous
    ''' snapshot to record what changed.
    ''' </summary>
    Private Vetor_Dados_Atual() As String
    ''' <summary>
    ''' Snapshot from the previous save or load; a one-element array marks a record with no earlier
    ''' snapshot.
    ''' </summary>
    Private Vetor_Dados_Anterior() As String

    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents cmb_Ambiente As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmb_Servico As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Endereco As System.Windows.Forms.TextBox
    Friend WithEvents txt_Schema As System.Windows.Forms.TextBox
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label

    ''' <summary>
    ''' Puts buttons and fields in the state for a command: 1 starts a new record, 3 enters editing,
    ''' 4 shows a saved or loaded record read-only. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the three permissions the form stays read-only whatever command was
            ' asked for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1  'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled on a new record because on an unsaved record
                            ' it cancels the entry instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' ReDim(0) gives one-element arrays, so the first save of a new record
                        ' skips the change comparison at step 118.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Dim e As New CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ' Setting Text from code does not raise Validating, so the handler is
                        ' called directly with a fresh CancelEventArgs to process the default
                        ' branch code.
                        ed_Filial.Text = Codigo_Filial
                        ed_Filial_Validating(Me, e)

                        txt_DescCampo = ""

                        ' Index 1 is the default environment; it is saved as NR_AMBIENTE 2 because
                        ' Gravar stores SelectedIndex + 1.
                        cmb_Ambiente.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()

                        Configura_WebServices()

                    Case 3  'EDITAR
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

                    Case 4  'SALVAR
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

                        ' The comparison runs only when a prior snapshot of more than one element
                        ' exists, e.g. after a load or an earlier save. The current snapshot then
                        ' becomes the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_NFSE_WEBSERVICE", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current record. An unsaved record is saved first and printing stops if that save
    ''' yields no code. A record being edited (Editar disabled while altering is allowed) offers a
    ''' save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters the report to the current record, e.g. code 7 gives
            ' "{SEL_NFSE_WEBSERVICE.CD_WEBSERVICE} = 7".
            Ds_Formula_Relatorio = "{SEL_NFSE_WEBSERVICE.CD_WEBSERVICE} = " & lbl_Cod.Text

            'Chama o Relatório

            Call Centra_Relatorio("rel_NFSe_WebService.lay", "WEBSERVICE NFS-e.", "WebService NFS-e", Nothing, "", 0)
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters editing only when Editar is enabled, i.e. a record is shown read-only.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Endereco.Enabled Then txt_Endereco.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database, discarding unsaved edits. An unsaved one is
    ''' cleared and a fresh new record is started.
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
        Catch Erro As Exception
            Call Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' On a saved record asks to delete it, with No as the default button, and removes the row by
    ''' its code. On an unsaved record asks to cancel the entry. Either way the form is reset
    ''' through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Configuração : " & cmb_Servico.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_NFSE_WEBSERVICE", "(CD_WEBSERVICE = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Novo(2)

            If txt_Endereco.Enabled Then txt_Endereco.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the screen. Comando 0 also moves the buttons to the saved state; other
    ''' values leave button state to the caller.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke so focus leaves the field being typed in before the
            ' required-field checks run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Endereco.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Endereço do WebService é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Schema.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Schema, "Schema de Validação dos Arquivos é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any error icon left on the form, from these checks or from field validation, blocks
            ' the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then 'Se For Novo Registro, antes de Gravar o mesmo verifica se Já Existe
                ' Blocks a new record matching an existing one on service, company, branch and
                ' environment. Single quotes in the service text are doubled so the literal stays
                ' intact, and the environment uses the same +1 mapping as the save.
                If Busca_Count("TBL_NFSE_WEBSERVICE", "(DS_SERVICO = '" & Replace(cmb_Servico.Text, "'", "''") & "') AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(ed_Filial.Text) & ") AND (NR_AMBIENTE = " & cmb_Ambiente.SelectedIndex + 1 & ")") > 0 Then
                    MsgBox("Já Existe um WebService NFS-e Configurado com os Dados Informados.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFeConfiguracoes
                ' State 0 means closed: no record was loaded or Novo(2) closed it. Opening with
                ' CD_WEBSERVICE = 0 yields an empty updatable set (cursor and lock type 2) to
                ' receive AddNew. Otherwise the fields below overwrite the row Localizar loaded.
                If .State = 0 Then
                    Dim Sql As String

                    Sql = "SELECT * " +
                          "FROM DBO.TBL_NFSE_WEBSERVICE " +
                          "WHERE (CD_WEBSERVICE = 0)"

                    .Open(Sql, , 2, 2)

                    Sql = String.Empty
                End If

                ' Only a new row gets the creating user; every save stamps the updating user and
                ' the server date and time.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("DS_SERVICO").Value = cmb_Servico.Text
                .Fields("DS_SCHEMA").Value = txt_Schema.Text
                .Fields("DS_URL").Value = txt_Endereco.Text
                ' Combo index 0 is stored as 1, index 1 as 2; Localizar subtracts 1 to restore it.
                .Fields("NR_AMBIENTE").Value = cmb_Ambiente.SelectedIndex + 1
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then Call Controla_Botoes(4)

            'Atualiza o Cod. do Registro que foi Gravado
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new row's code is read back after Update so later saves, prints and deletes
                ' refer to it.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_NFSE_WEBSERVICE")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            ' Undoes pending field changes only when the recordset is open and positioned on a
            ' row, so the next save does not carry them.
            If TbNFeConfiguracoes.State = 1 AndAlso Not TbNFeConfiguracoes.BOF AndAlso Not TbNFeConfiguracoes.EOF Then TbNFeConfiguracoes.CancelUpdate()
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado and does nothing while it is zero. The
    ''' form is cleared first, so a lookup returning no row leaves it empty.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFeConfiguracoes
                ' Closes any earlier set so the view query replaces it; a later Gravar then
                ' updates this row rather than adding one.
                If .State = 1 Then .Close()

                Dim Sql As String

                Sql = "SELECT * " +
                      "FROM DBO.SEL_NFSE_WEBSERVICE " +
                      "WHERE (CD_WEBSERVICE = " & Codigo_Pesquisado & ")"

                .Open(Sql, , 2, 2)

                ' Reset right after the query so a repeated call without a new search exits at the
                ' top.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_WEBSERVICE").Value) Then lbl_Cod.Text = .Fields("CD_WEBSERVICE").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                ' Reverses the save mapping, e.g. NR_AMBIENTE 2 selects index 1.
                cmb_Ambiente.SelectedIndex = Convert.ToInt32(.Fields("NR_AMBIENTE").Value) - 1

                If Not IsDBNull(.Fields("DS_SERVICO").Value) Then cmb_Servico.Text = .Fields("DS_SERVICO").Value
                If Not IsDBNull(.Fields("DS_SCHEMA").Value) Then txt_Schema.Text = .Fields("DS_SCHEMA").Value
                If Not IsDBNull(.Fields("DS_URL").Value) Then txt_Endereco.Text = .Fields("DS_URL").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
            End With

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Application.DoEvents()

            ' Command 4 also takes the first snapshot of the loaded values for later change
            ' comparison.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a blank record. Comando 0 comes from the keyboard: it needs Novo enabled and offers
    ''' to save an edit in progress. Comando 2 comes from Excluir.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then 'Botao Excluir Precionado e Esta Cancelando Cadastro
                ' Closing the recordset makes the next Gravar open an empty set and add a row
                ' instead of writing to the deleted or abandoned one.
                If TbNFeConfiguracoes.State = 1 Then TbNFeConfiguracoes.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the two recordsets only if open (State 1) and drops them before releasing the form.
    ''' </summary>
    Private Sub frm_NFSe_WebServices_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbNFeConfiguracoes.State = 1 Then TbNFeConfiguracoes.Close()
            TbNFeConfiguracoes = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps each function key code to an action, only when Shift is not held.
    ''' </summary>
    Private Sub frm_NFSe_WebServices_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then 'Novo
                e.Handled = False
                Call Novo(0)
                If txt_Endereco.Enabled Then txt_Endereco.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Localizar
                e.Handled = False

                ' While a record is being edited with alter permission, offers to save it before
                ' searching. Declining clears the error icons so the check below does not block
                ' the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then 'Se For Permitido Alterar Cadastro
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_NFSE_WEBSERVICE", "CD_WEBSERVICE", 0) Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' Leftover validation errors cancel the search, keeping the user on the current
                ' record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                frm_Nome = Me.Name

                ' After the search form closes, Localizar loads the record whose code is in
                ' Codigo_Pesquisado, or does nothing if it is still zero.
                Call Centra_Pesquisa(frm_PesqNFSe_WebServices, Me.Name, False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Editar
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancelar
                e.Handled = False
                ' Focus moves to the URL field before cancelling, while it is still enabled.
                If txt_Endereco.Enabled Then txt_Endereco.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Infomações das Tabelas
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NFSE_WEBSERVICE", "SEL_NFSE_WEBSERVICE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'Sair
                e.Handled = False
                Me.Close()
            End If
        Catch Erro As Exception
            Trata_Erros(Erro.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
