' Maintains the agricultural data attached to one billing note: a single row in
' TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS (guide type, state, guide series and number) and
' a grid of pesticide rows in TBL_DEFENSIVOS_AGRICOLAS, each holding a prescription number and a
' technical-responsible entity. Load reads permissions and binds the recordset, and Shown copies
' the header from frm_Notas_Faturamento, loads the row and the grid, then enters edit mode unless
' the NF-e status blocks changes. Toolbar buttons only send their shortcut key, so every action
' runs through the KeyDown dispatcher. Controla_Botoes switches between new, edit and consult
' modes, and consult mode also logs field changes. Pesticide rows are written to the database at
' once, and _defensivosInseridos remembers the ones added since the last save so that cancelling
' or closing without saving can delete them again.
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Ninject
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento

Public Class frm_Notas_Faturamento_Dados_Agropecuarios

    ''' <summary>
    ''' Updatable recordset holding this note's agricultural row. Localizar and Gravar open it, and
    ''' Novo(2) and FormClosed close it. Load sets a client-side cursor so that RecordCount gives a
    ''' real count.
    ''' </summary>
    Dim TabelaDadosAgropecuarios As New Recordset

    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' decide which toolbar buttons and modes are allowed.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Screen snapshots used for change logging. Both are reset to one element on Novo, and a
    ''' length above 1 means a real snapshot has already been taken.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' Ids of pesticide rows inserted since the last successful Gravar. Cancelar, FormClosing and
    ''' ApagarDefensivosPendentes delete exactly these ids when the user declines to save.
    ''' </summary>
    Private _defensivosInseridos As New List(Of Integer)
    ''' <summary>
    ''' Id of the pesticide row being edited. Zero means SalvarDefensivo inserts a new row instead
    ''' of updating one.
    ''' </summary>
    Private _idDefensivoEdicao As Integer = 0

    ''' <summary>
    ''' Created in Load. _repositorio runs the raw pesticide INSERT/UPDATE, and _contexto, resolved
    ''' from the IoC kernel, reads the pesticide list for the grid.
    ''' </summary>
    Private _repositorio As RepositorioBaseEmpresarial
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Takes the toolbar icons by fixed index from the main form's shared image list. A missing
    ''' index throws and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 = new record, 3 = edit, 4 = consult. Any other value only gets past the
    ''' no-permission check.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Application.DoEvents()

            ' A user without include, delete and alter rights always gets a read-only form,
            ' whatever the requested mode.
            If TbPermissoes!X_INCLUIR.Value = False And TbPermissoes!X_EXCLUIR.Value = False And TbPermissoes!X_ALTERAR.Value = False Then
                Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

                Exit Sub
            End If

            Select Case Comando
                Case 1 'Novo
                    If TbPermissoes!X_INCLUIR.Value = True Then
                        Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        Me.btn_Salvar.Enabled = False
                        Me.btn_Excluir.Enabled = False
                    End If

                    ' Resetting both snapshots to one element means the next consult pass only
                    ' stores a baseline and writes no change log.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    Me.btn_Novo.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    ' A new record always starts from the header of the note currently open in
                    ' frm_Notas_Faturamento.
                    Carrega_Dados_Cabecalho()

                    frm_Principal.ErrorProvider.Clear()

                Case 3 ''Alterar

                    ' Without alter permission nothing changes here, so the form stays in whatever
                    ' state it had.
                    If TbPermissoes!X_ALTERAR.Value = True Then
                        Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Editar.Enabled = False

                        If TbPermissoes!X_EXCLUIR.Value = True Then
                            Me.btn_Excluir.Enabled = True
                        Else
                            Me.btn_Excluir.Enabled = False
                        End If

                        Me.btn_Cancelar.Enabled = True
                    End If

                Case 4 'Consulta

                    Habilita_Campo(2, Me)

                    If TbPermissoes!X_INCLUIR.Value = True Then
                        Me.btn_Novo.Enabled = True
                    Else
                        Me.btn_Novo.Enabled = False
                    End If

                    Me.btn_Salvar.Enabled = False

                    If TbPermissoes!X_ALTERAR.Value = True Then
                        Me.btn_Editar.Enabled = True
                    Else
                        Me.btn_Editar.Enabled = False
                    End If

                    Me.btn_Excluir.Enabled = False
                    Me.btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' Change logging: the current screen is captured and, if an earlier snapshot
                    ' exists, both are handed to Grava_Vetor_Dados_Tela keyed by the note's
                    ' lançamento. For example, after Novo the first consult only stores a
                    ' baseline, while a consult after editing and saving compares against that
                    ' baseline.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", Me.txtLancamento.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next consult.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only if the note is not authorized (100), cancelled (101) or denied
    ''' (301/302), judged by the first three characters of the status text on the billing form.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" Then
                MsgBox("Não é Possível Alterar uma NF-e Autorizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" Then
                MsgBox("Não é Possível Alterar uma NF-e Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "302" Then
                MsgBox("Não é Possível Alterar uma NF-e Denegada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The edit button's enabled state doubles as the permission and mode gate, because
            ' Controla_Botoes only enables it in consult mode for users with alter rights.
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a saved note (numeric lançamento), any pending pesticide rows are offered for saving,
    ''' and then the screen is reloaded from the database. Without one, the form is simply reset to
    ''' a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txtLancamento.Text) Then
                If _defensivosInseridos.Count > 0 Then

                    Select Case MsgBox("Existem defensivos agrícolas não salvos." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            Exit Sub
                        Case MsgBoxResult.No
                            ' Declining to save removes the pesticide rows inserted since the last
                            ' save, so the database matches what was there before editing.
                            ApagarDefensivosPendentes()
                            CarregaGridDefensivos()
                    End Select

                End If

                ' Localizar returns at once when Codigo_Pesquisado is 0, so it must be set before
                ' the reload.
                Variaveis.Codigo_Pesquisado = txtLancamento.Text

                Localizar()

            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a saved row (numeric lblID), deletes that row and every pesticide row of the note.
    ''' Without one, the new entry is abandoned and the note's pesticide rows are still deleted.
    ''' Either way the grid is reloaded and the form returns to a blank new record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            Application.DoEvents()

            If IsNumeric(lblID.Text) Then

                If MsgBox("Confirma Exclusão da Informação Agropecuária ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                Deleta_Dados("TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", "CD_ID = " & lblID.Text)

                Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_NOTA = " & txtLancamento.Text)

                Linha_Atual = Linha_Atual - 1
            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_NOTA = " & txtLancamento.Text)

            End If

            CarregaGridDefensivos()

            ' Novo(2) closes the recordset, so the next Gravar reopens it fresh.
            Novo(2)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the agricultural row: it appends a new one when lblID is not numeric and otherwise
    ''' updates the row loaded by Localizar, then reloads the screen through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Sql As String

            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The Tab is queued and pumped by the DoEvents below, so the focused field's
            ' Validating runs before the error provider is checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            ' State 0 is a closed recordset. It is opened with a CD_LANCAMENTO = 0 filter so
            ' AddNew has an updatable recordset with the table's columns. When lblID is not
            ' numeric, an already open recordset is reopened the same way so the append does not
            ' go onto the previously loaded row.
            If TabelaDadosAgropecuarios.State = 0 Then
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = 0)"
                TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            ElseIf Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.Close()
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = 0)"
                TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            End If

            If Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.AddNew()
                ' lblID is set from Busca_MaxItem for this note, so the record counts as existing
                ' and later saves take the update path.
                lblID.Text = Busca_MaxItem("CD_ID", "TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                TabelaDadosAgropecuarios.Fields("CD_USUARIO").Value = Codigo_Usuario
                TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value = Now.Date
            End If

            TabelaDadosAgropecuarios.Fields("CD_LANCAMENTO").Value = txtLancamento.Text

            TabelaDadosAgropecuarios.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            ' The update timestamp comes from the database server, not the local clock.
            TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(DateInterval.Day)

            ' Index 0 and no selection (-1) both save NULL. For example, index 2 is stored as 2,
            ' and Localizar later restores SelectedIndex 2 from it.
            If cmbTipoGuia.SelectedIndex > 0 Then
                TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = cmbTipoGuia.SelectedIndex
            Else
                TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = Nothing
            End If

            If cmbUF.Text <> "" Then
                TabelaDadosAgropecuarios.Fields("DS_UF").Value = cmbUF.Text
            Else
                TabelaDadosAgropecuarios.Fields("DS_UF").Value = Nothing
            End If

            If txtSerieGuia.Text <> "" Then
                TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = txtSerieGuia.Text
            Else
                TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = Nothing
            End If

            If txtNumeroGuia.Text <> "" Then
                TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = txtNumeroGuia.Text
            Else
                TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = Nothing
            End If

            TabelaDadosAgropecuarios.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Once the row is saved, the pesticides added so far count as confirmed and are no
            ' longer rolled back on cancel.
            _defensivosInseridos.Clear()

            Variaveis.Codigo_Pesquisado = txtLancamento.Text

            Localizar()

        Catch EX As Exception
            ' Only an open recordset positioned on a record can have pending field edits to
            ' discard, so CancelUpdate runs only in that case before the error is reported.
            If TabelaDadosAgropecuarios.State = 1 AndAlso Not TabelaDadosAgropecuarios.BOF AndAlso Not TabelaDadosAgropecuarios.EOF Then TabelaDadosAgropecuarios.CancelUpdate()
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the note's agricultural row by txtLancamento, not by Codigo_Pesquisado. That variable
    ''' only works as a "reload requested" flag and is reset to 0 here, so a repeated call without
    ''' setting it does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim Sql As String

            If Variaveis.Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            ' State 1 is open. The recordset must be closed before it can be reopened with the new
            ' query.
            If TabelaDadosAgropecuarios.State = 1 Then
                TabelaDadosAgropecuarios.Close()
            End If

            Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS WHERE (CD_LANCAMENTO = " & txtLancamento.Text & ")"

            TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Variaveis.Codigo_Pesquisado = 0

            Sql = String.Empty

            ' No row yet: the form goes to consult mode with its fields as they are, so the user
            ' can start one with the edit button.
            If TabelaDadosAgropecuarios.RecordCount <= 0 Then
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            ' Each column is copied only when it holds a usable value, so NULL columns leave the
            ' matching control unchanged rather than throwing on the conversion.
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_ID").Value) Then
                lblID.Text = TabelaDadosAgropecuarios.Fields("CD_ID").Value
            End If

            If IsDate(TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value
            End If

            If IsDate(TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value
            End If

            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value) Then
                txtReceituario.Text = TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value
            End If
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value) Then
                txtResponsavelTecnico.Text = TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value
            End If
            If IsNumeric(TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value) Then
                ' NR_TIPO_GUIA is the combo index saved by Gravar. A value beyond the list's items
                ' throws and is reported through Trata_Erros.
                cmbTipoGuia.SelectedIndex = TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value
            End If
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("DS_UF").Value) Then
                cmbUF.Text = TabelaDadosAgropecuarios.Fields("DS_UF").Value
            End If
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value) Then
                txtSerieGuia.Text = TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value
            End If
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("NR_GUIA").Value) Then
                txtNumeroGuia.Text = TabelaDadosAgropecuarios.Fields("NR_GUIA").Value
            End If


            Application.DoEvents()

            ' Consult mode also takes the change-log snapshot of the values just loaded.
            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's "new" shortcut: it honours the new button's state and offers to save
    ''' unsaved edits. Comando 2 comes from Excluir and closes the recordset. Every path then clears
    ''' the controls and enters new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" Then
                MsgBox("Não é Possível Alterar uma NF-e Autorizada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" Then
                MsgBox("Não é Possível Alterar uma NF-e Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "302" Then
                MsgBox("Não é Possível Alterar uma NF-e Denegada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Application.DoEvents()

            If Comando = 0 Then

                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' A disabled edit button means the form is already in new or edit mode, so there
                ' may be unsaved changes.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' If saving left validation errors, the new record is not started, so the
                        ' user can fix them.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            End If

            ' Type_Cast is given the whole form before Controla_Botoes(1) refills the header
            ' fields.
            Type_Cast(Me)

            Controla_Botoes(1)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies lançamento, customer, issue date and user from frm_Notas_Faturamento, so that form
    ''' must be loaded with the note this form belongs to.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            Application.DoEvents()

            Me.txtLancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
            Me.txtEntidade.Text = frm_Notas_Faturamento.txt_Cliente.Text
            Me.lblEntidade.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            Me.txtEmissao.Text = frm_Notas_Faturamento.txt_DtEmissao.Text
            Me.txtUsuario.Text = frm_Notas_Faturamento.lbl_Usuario.Text

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both ADODB recordsets before Libera_Form, so nothing keeps the connection busy
    ''' after the form is gone.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Agropecuarios_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            TabelaDadosAgropecuarios = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: each shortcut (only without Shift) maps to one action, and the toolbar
    ''' buttons reach these same actions by sending the shortcut key. The print key is accepted but
    ''' runs nothing.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Agropecuarios_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab gets every key press typed on the form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Dados_Agropecuarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            'Key press para tab
            Enter_Tab(Me, e)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If another part of the program reopened this form with frm_Nome "CHAMOU_CADASTRO" and a
    ''' pending code, only the reload runs. Otherwise the header is copied, the row and grid are
    ''' loaded, the grid's button captions are set, and edit mode is entered unless the status is
    ''' 100, 101 or 301.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Dados_Agropecuarios_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If

            Carrega_Dados_Cabecalho()
            ' Localizar needs a nonzero Codigo_Pesquisado to run, so the note's lançamento is
            ' assigned before calling it.
            Codigo_Pesquisado = txtLancamento.Text
            Localizar()

            CarregaGridDefensivos()

            ' UseColumnTextForButtonValue makes every row's button show the column's Text, so
            ' these captions appear on all rows.
            CType(dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            CType(dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).Text = "Editar"

            CType(dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            CType(dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).Text = "Excluir"

            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" OrElse
                Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" OrElse
                Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Then
                Exit Sub
            End If

            ' Alterar only acts if Localizar's consult mode enabled the edit button, so users
            ' without alter rights stay read-only.
            Alterar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be loaded before Novo/Controla_Botoes read
    ''' TbPermissoes, and the recordset needs its connection and client cursor before any Open.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Dados_Agropecuarios_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            TabelaDadosAgropecuarios.ActiveConnection = ConexaoBd.CnBanco
            TabelaDadosAgropecuarios.CursorLocation = CursorLocationEnum.adUseClient

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            Me._repositorio = New RepositorioBaseEmpresarial()
            Me._contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' For an authorized (100), cancelled (101) or denied (301) note, Novo is skipped and
            ' the form only shows the data.
            If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" OrElse
                Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" OrElse
                Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Then
                Exit Sub
            End If

            Novo(0)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter rights are asked about unsaved data, detected by the disabled edit
    ''' button that marks new or edit mode. Cancel keeps the form open, Yes saves, and No rolls back
    ''' the pending pesticides.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Dados_Dados_Agropecuarios_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar.Value = True Then
                If Me.btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            ApagarDefensivosPendentes()
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing, the form is disposed directly
                            ' after declining to save.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                ' Whatever the answer, remaining validation errors keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so mouse and keyboard share one path
    ''' through the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history can only be opened for a saved row. frm_Nome tells the log search which
    ''' form is asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lblID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Both shared caller variables are set to this form before the entity search opens with the
    ''' "frm_Responsavel_Tecnico" mode string.
    ''' </summary>
    Private Sub btnResponsavelTecnico_Click(sender As System.Object, e As System.EventArgs) Handles btnResponsavelTecnico.Click
        Try
            frm_Nome = Me.Name

            frm_Chamou = Me.Name

            Centra_Pesquisa(frm_PesqEntidades, "frm_Responsavel_Tecnico", False, False)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtResponsavelTecnico_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtResponsavelTecnico.KeyPress
        ' Each typed character goes through Numeros and is replaced by the character it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtResponsavelTecnico_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtResponsavelTecnico.KeyDown
        Try
            ' The search key opens the entity search. Enter first runs validation on all child
            ' controls and adds or updates the pesticide only if every control passes.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnResponsavelTecnico_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter Then
                If ValidateChildren() Then
                    SalvarDefensivo()
                End If
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Blank input clears the error and the name label and is accepted. Input equal to
    ''' Variaveis.txt_DescCampo skips the lookup. A numeric code is looked up in TBL_ENTIDADES, and
    ''' a missing entity cancels validation so focus stays in the field. Non-numeric input gets an
    ''' error message without cancelling.
    ''' </summary>
    Private Sub txtResponsavelTecnico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtResponsavelTecnico.Validating
        Try
            If Trim(txtResponsavelTecnico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
                lblResponsavelTecnico.Text = ""
                Exit Sub
            End If

            If txtResponsavelTecnico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtResponsavelTecnico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."

                Application.DoEvents()

                Dim TabelaConsulta As New Recordset
                Dim Sql As String = ""

                With TabelaConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ENTIDADE " &
                          "FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txtResponsavelTecnico.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TabelaConsulta, Sql)

                    Sql = String.Empty

                    ' With a client-side cursor, RecordCount is the real row count, so 0 means no
                    ' entity with this code.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lblResponsavelTecnico.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TabelaConsulta = Nothing

                End With
            Else
                lblResponsavelTecnico.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNumeroGuia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroGuia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Adds a pesticide row, or updates the one chosen with the grid's edit button, after checking
    ''' in order: prescription number present, technical responsible present, the 20-row limit for
    ''' new rows, and a numeric prescription number.
    ''' </summary>
    Private Sub SalvarDefensivo()
        Try

            If String.IsNullOrEmpty(txtReceituario.Text.Trim()) Then
                MsgBox("Informe o Número do Receituário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtReceituario.Focus()
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtResponsavelTecnico.Text.Trim()) Then
                MsgBox("Informe o Responsável Técnico.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtResponsavelTecnico.Focus()
                Exit Sub
            End If

            ' The limit applies only to inserts. With 20 rows an edit still goes through, because
            ' it adds no row.
            If _idDefensivoEdicao = 0 AndAlso dvgDefensivos.Rows.Count >= 20 Then
                MsgBox("Limite Máximo de 20 Defensivos Agrícolas por NF-e Atingido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsNumeric(txtReceituario.Text) Then
                MsgBox("O Número do Receituário deve Conter Apenas Dígitos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtReceituario.Focus()
                Exit Sub
            End If

            Dim Campos As New Dictionary(Of String, Object)
            Dim sql As New StringBuilder

            ' Update path: only the prescription, the responsible and the update timestamp change
            ' on the chosen row.
            If _idDefensivoEdicao <> 0 Then
                sql.AppendLine("UPDATE TBL_DEFENSIVOS_AGRICOLAS")
                sql.AppendLine($"SET NR_RECEITUARIO = '{txtReceituario.Text}',")
                sql.AppendLine($"    CD_RESPONSAVEL_TECNICO = {CLng(txtResponsavelTecnico.Text)},")
                sql.AppendLine($"    DT_ATUALIZACAO = GETDATE()")
                sql.AppendLine($"WHERE CD_ID = {_idDefensivoEdicao}")
            Else
                ' Values are stored as SQL fragments. Text is pre-quoted and GETDATE() is left
                ' unquoted so the server evaluates it. Dictionary order keeps keys and values
                ' aligned in the joined lists, e.g. (CD_LANCAMENTO_NOTA,NR_RECEITUARIO,...) VALUES
                ' (123,'456',...).
                Campos.Add("CD_LANCAMENTO_NOTA", txtLancamento.Text)
                Campos.Add("NR_RECEITUARIO", $"'{txtReceituario.Text}'")
                Campos.Add("CD_RESPONSAVEL_TECNICO", CLng(txtResponsavelTecnico.Text))
                Campos.Add("DT_CADASTRO", "GETDATE()")
                Campos.Add("CD_USUARIO", Codigo_Usuario)
                Campos.Add("CD_USUARIOAT", Codigo_Usuario)

                sql.AppendLine($"INSERT INTO TBL_DEFENSIVOS_AGRICOLAS ({String.Join(",", Campos.Keys)})")
                sql.AppendLine($"VALUES ({String.Join(",", Campos.Values)})")
            End If

            _repositorio.ExecutarComando(sql.ToString)

            ' The code takes the Busca_MaxItem result minus one as the id of the row just
            ' inserted, and records it for rollback only if it is positive.
            If _idDefensivoEdicao = 0 Then
                Dim defensivoId = CInt(Busca_MaxItem("CD_ID", "TBL_DEFENSIVOS_AGRICOLAS", $"CD_LANCAMENTO_NOTA = {txtLancamento.Text}") - 1)

                If defensivoId > 0 Then
                    _defensivosInseridos.Add(defensivoId)
                End If
            End If

            ' Whichever path ran, the form returns to insert mode with empty inputs and a
            ' refreshed grid.
            _idDefensivoEdicao = 0

            txtReceituario.Clear()
            txtResponsavelTecnico.Clear()
            lblResponsavelTecnico.Text = ""

            CarregaGridDefensivos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from _contexto, filtering pesticides by the note's lançamento converted to
    ''' Double. If txtLancamento is not numeric, CDbl throws and the grid stays empty after the
    ''' error is reported.
    ''' </summary>
    Private Sub CarregaGridDefensivos()

        Try

            dvgDefensivos.Rows.Clear()

            Dim defensivos = _contexto.BuscarTodosRegistros(Of DefensivoAgricola)(Function(x) x.CodigoLancamentoNota = CDbl(txtLancamento.Text)).ToList

            For Each defensivo In defensivos
                ' Null entries from the query are skipped instead of producing blank rows.
                If defensivo IsNot Nothing Then
                    Dim row = dvgDefensivos.Rows.Add()

                    dvgDefensivos.Rows(row).Cells("CD_ID").Value = defensivo.Codigo
                    dvgDefensivos.Rows(row).Cells("NR_RECEITUARIO").Value = defensivo.NumeroReceituario
                    dvgDefensivos.Rows(row).Cells("CD_RESPONSAVEL").Value = defensivo.CodigoResponsavelTecnico
                    dvgDefensivos.Rows(row).Cells("DT_CADASTRO").Value = defensivo.DataCadastro
                End If
            Next

            ' Focus returns to the prescription field, ready for the next entry.
            txtReceituario.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every pesticide inserted since the last save in one statement, e.g. ids 15 and 16
    ''' give "CD_ID IN (15,16)". The list is then emptied and the grid reloaded. An empty list does
    ''' nothing.
    ''' </summary>
    Private Sub ApagarDefensivosPendentes()
        Try
            If _defensivosInseridos.Count = 0 Then
                Exit Sub
            End If

            Dim defensivosId = String.Join(",", _defensivosInseridos)

            Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", $"CD_ID IN ({defensivosId})")

            _defensivosInseridos.Clear()

            CarregaGridDefensivos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dvgDefensivos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dvgDefensivos.CellClick
        Try
            ' A row index of -1 is the header row, which has no pesticide.
            If e.RowIndex < 0 Then
                Exit Sub
            End If

            Dim defensivoId = CInt(dvgDefensivos.Rows(e.RowIndex).Cells("CD_ID").Value)

            ' The delete button removes the row at once after confirmation. It also drops the id
            ' from edit mode and from the pending rollback list, so neither refers to a deleted
            ' row.
            If e.ColumnIndex = dvgDefensivos.Columns("btnExcluirDefensivo").Index Then

                If MsgBox("Confirma exclusão do defensivo agrícola?", MsgBoxStyle.Question +
                          MsgBoxStyle.YesNo +
                          MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub
                End If

                Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", $"CD_ID = {defensivoId}")

                If _idDefensivoEdicao = defensivoId Then _idDefensivoEdicao = 0

                If _defensivosInseridos.Contains(defensivoId) Then
                    _defensivosInseridos.Remove(defensivoId)
                End If

                CarregaGridDefensivos()
            ElseIf e.ColumnIndex = dvgDefensivos.Columns("btnEditarDefensivo").Index Then
                _idDefensivoEdicao = defensivoId
                dvgDefensivos.Rows(e.RowIndex).Selected = True

                txtReceituario.Text = dvgDefensivos.Rows(e.RowIndex).Cells("NR_RECEITUARIO").Value.ToString
                txtResponsavelTecnico.Text = dvgDefensivos.Rows(e.RowIndex).Cells("CD_RESPONSAVEL").Value.ToString

                txtReceituario.Focus()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
