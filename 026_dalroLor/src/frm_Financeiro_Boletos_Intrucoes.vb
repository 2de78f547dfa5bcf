' Maintains boleto instruction records in TBL_FINANCEIRO_BOLETOS_INSTRUCOES: a numeric code, a
' bank instruction code and a description. Toolbar clicks send each button's shortcut key with
' SendKeys, so clicks and keys both go through the KeyDown handler, which dispatches to Novo,
' Gravar, Localizar, Alterar, Excluir, Cancelar and Relatorio. TbPermissoes must be loaded at Load
' before anything calls Controla_Botoes, because every button state is derived from its X_INCLUIR,
' X_ALTERAR and X_EXCLUIR flags. TbBoleto_Carteira is shared between saving and displaying: Gravar
' writes through it and then calls Localizar, which reopens it on the view and ends in
' Controla_Botoes(4). That last step compares screen snapshots kept in the two Vetor_Dados arrays
' to write change history.
Imports System
Imports System.Drawing.Printing
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

''' <summary>
''' Several methods treat a disabled btn_Editar as "a record is being typed or edited and may be
''' unsaved", and use it to decide whether to offer saving before moving on.
''' </summary>
Public Class frm_Financeiro_Boletos_Intrucoes

    ''' <summary>
    ''' Shared by Gravar, which opens it on the table for writing, and Localizar, which reopens it
    ''' on SEL_FINANCEIRO_BOLETOS_INSTRUCOES for display. Its connection and client cursor are set
    ''' in Load, so neither method sets them again.
    ''' </summary>
    Private TbBoleto_Carteira As New ADODB.Recordset                             'RecordSet    
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Controla_Botoes, Relatorio, FormClosing and KeyDown
    ''' read its flags from the current row, so it must stay open with a row for the whole life of
    ''' the form.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset                                  'RecordSet

    ''' <summary>
    ''' Snapshot of the screen, taken each time Controla_Botoes(4) runs after a record has been
    ''' located.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot. ReDim to a single element means "no baseline yet": Controla_Botoes(4)
    ''' writes history only when this array has more than one entry, then copies the new snapshot
    ''' here.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Builds a query on the permissions view filtered by this form's Name and Codigo_Usuario,
    ''' opens it into TbPermissoes, and appends " - SOMENTE LEITURA" to the title when insert,
    ''' delete and alter are all false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim ComandoSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & _
                                       " WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                       " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' With no matching row, the field reads below raise an ADO error, and the Catch passes
            ' it to Trata_Erros.
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ComandoSQL)
            ComandoSQL = String.Empty

            'Exibir no titulo do formulario o status de somente leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Takes the main form's shared image list. Positions 0 to 9 go to the toolbar buttons in the
    ''' order shown, and 96 goes to the history button. A list with fewer images raises an error,
    ''' which the Catch reports.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' Assigning the list to the menu bar as well lets the bar draw the same images as the
            ' buttons.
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
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 is a new record, 3 is editing, and 4 is a record just located. Any other value
    ''' only updates the status text. When insert, delete and alter are all false, the same locked
    ''' state is applied whatever Comando is, and the snapshot and history step of case 4 is
    ''' skipped.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            'Quando o Usuario tiver somente premissão de Leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Mode 2 is used on every locked path in this form and mode 1 on every editable
                ' path.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Novo Registro

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Delete is enabled on a new entry so the user can discard it: with a
                            ' non-numeric code, Excluir asks "Cancelar Cadastro?" instead of
                            ' deleting anything.
                            btn_Excluir.Enabled = True
                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means the first Controla_Botoes(4) after this
                        ' record is saved only records a baseline. An insert therefore writes no
                        ' change history; only later edits of the saved record are compared.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' A disabled btn_Editar is the unsaved-edit marker that Novo, Relatorio,
                        ' FormClosing and KeyDown test before offering to save.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission this case changes nothing, and the buttons keep
                    ' their located-record state.
                    Case 3 'Alterar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            ' Editing enables the fields and disables btn_Editar, which turns on
                            ' the unsaved-edit marker until Controla_Botoes(4) re-enables it.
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

                    ' Reached from Localizar after a successful load. Re-enabling btn_Editar for
                    ' users with alter permission clears the unsaved-edit marker.
                    Case 4 'Pesquisar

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

                        ' Trace: a record is picked, so Anterior has one element and only the
                        ' baseline is kept. The user edits and saves, Localizar runs again, and
                        ' Atual now differs from the stored baseline. Because Anterior has more
                        ' than one entry, both arrays are passed to Grava_Vetor_Dados_Tela under
                        ' this table and code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_BOLETOS_INSTRUCOES", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the record exists before printing. A record without a numeric code is saved
    ''' first, and printing stops if it still has no numeric code, for example when Gravar stopped
    ''' on a validation error. A located record with an unsaved edit gets a save prompt instead.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(txt_Codigo.Text) Then

                Gravar(0)

                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    ' Answering No prints the last saved data, not what is on screen.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' Opens the print settings form before the report is prepared.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current instruction. For example, code 12 gives
            ' "{SEL_FINANCEIRO_BOLETOS_INSTRUCOES.CD_INSTRUCAO} = 12".
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_BOLETOS_INSTRUCOES.CD_INSTRUCAO} = " & txt_Codigo.Text
            Centra_Relatorio("rel_Boletos_Carteira.lay", "RELAÇÃO DE CARTEIRA DE BOLETOS CADASTRADAS.", "Relatório de Carteira de Boletos Cadastradas")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The btn_Editar guard stops the shortcut key from starting an edit when the button state does
    ''' not allow one. Controla_Botoes(3) then applies the edit state.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then Exit Sub
            Controla_Botoes(3)

            If txt_Instrucao.Enabled Then txt_Instrucao.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A numeric code reloads the stored row through Localizar. Otherwise
    ''' the screen is reset to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(txt_Codigo.Text) Then
                ' Codigo_Pesquisado is the shared input that Localizar reads and then sets to
                ' zero.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Guarded by btn_Excluir so the shortcut follows the button state. A numeric code deletes that
    ''' row after confirmation, with No as the default button. Any other code only confirms
    ''' abandoning the entry. Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then

                If MsgBox("Confirma Exclusão da Carteira : " & txt_Instrucao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)
                ' The delete condition uses the code typed on screen, for example "(CD_INSTRUCAO =
                ' 7)".
                Deleta_Dados("TBL_FINANCEIRO_BOLETOS_INSTRUCOES", "(CD_INSTRUCAO = " & txt_Codigo.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Mode 2 closes TbBoleto_Carteira, so the next Gravar reopens a fresh recordset and
            ' does not reuse the one positioned on the deleted row.
            Novo(2)

            If txt_Instrucao.Enabled Then txt_Instrucao.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    '
    'Função : Executa a gravação dos dados
    '
    Private Sub Gravar(ByVal Comando As Byte)

        ' Save flow: button guard, required-field checks, choose between insert and update, write
        ' the fields, then reload through Localizar so the screen shows the view's derived columns
        ' and the button and history state is refreshed. Every caller passes 0.
        Try

            ' Because of this guard, the Gravar(0) calls in the save prompts do nothing whenever
            ' Salvar is disabled, as in the locked and located-record states.
            If Not btn_Salvar.Enabled Then Exit Sub

            'Aciona o Evento Validating do ultimo controle que recebeu o foco
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'Verificando se existe algum campo não preenchido apresentando mensagem e saindo do processo
            If Trim(txt_Codigo.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Código da Instrução é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Both checks write to frm_Principal.ErrorProvider, the same provider the Validating
            ' handlers use, so the check below also sees errors left by those handlers.
            If Trim(txt_Instrucao.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Instrucao, "Nome da Instrução é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any pending error stops the save before the database is touched, and focus moves to
            ' the control with the error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbBoleto_Carteira
                ' State 0 is closed. The first save opens a query that matches code 0, which gives
                ' a writable recordset with the table's columns and normally no rows to fetch,
                ' ready for AddNew.
                If .State = 0 Then
                    Dim ComandoSQL As String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_INSTRUCOES" &
                                               " WHERE (CD_INSTRUCAO = 0)"
                    .Open(ComandoSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ComandoSQL = String.Empty
                End If


                ' Insert or update is chosen by counting rows with the typed code. For example,
                ' code 7 with no row means AddNew, and only then is the creator CD_USUARIO set.
                ' Code 7 with a row means the recordset is reopened on that row and overwritten.
                If Busca_Count("TBL_FINANCEIRO_BOLETOS_INSTRUCOES", "CD_INSTRUCAO = " & CLng(txt_Codigo.Text)) <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                Else
                    ' ADO raises an error when Open is called on a recordset that is already open,
                    ' so it is closed first.
                    .Close()

                    Dim ComandoSQL As String = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_INSTRUCOES" &
                                               " WHERE CD_INSTRUCAO = " & CLng(txt_Codigo.Text)
                    .Open(ComandoSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ComandoSQL = String.Empty
                End If

                ' These fields are written on both paths, so CD_USUARIOAT and DT_ATUALIZACAO
                ' always reflect the latest save, stamped with the server's time.
                .Fields("CD_INSTRUCAO").Value = txt_Codigo.Text
                .Fields("CD_INSTRUCAO_BANCO").Value = txt_Codigo_Instrucao_Banco.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_INSTRUCAO").Value = txt_Instrucao.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Update commits the new or edited row through the pessimistic-lock recordset.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            Codigo_Pesquisado = CLng(txt_Codigo.Text)
            ' Reloading fills the labels that only the view supplies and ends in
            ' Controla_Botoes(4), which leaves edit mode and records the change history.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is open. A pending AddNew or edit is cancelled only when the recordset is
            ' open and on a row, which leaves it ready for the next attempt.
            If TbBoleto_Carteira.State = 1 AndAlso Not TbBoleto_Carteira.BOF AndAlso Not TbBoleto_Carteira.EOF Then TbBoleto_Carteira.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    '
    'Função : Controla a localização dos registros e apresenta na tela
    '
    Private Sub Localizar()

        ' Loads the row whose code is in Codigo_Pesquisado from the view into the screen, then
        ' switches to the located-record state. When no row matches, the screen and buttons stay
        ' as they were.
        Try

            ' Only negative codes are rejected here; zero still runs the query.
            If Codigo_Pesquisado < 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbBoleto_Carteira
                ' The previous recordset, whether opened by Gravar on the table or by an earlier
                ' search, is closed so that it can be reopened on the view.
                If .State = 1 Then .Close()

                Dim ComandoSQL As String = "SELECT * FROM DBO.SEL_FINANCEIRO_BOLETOS_INSTRUCOES" &
                                           " WHERE (CD_INSTRUCAO = " & Codigo_Pesquisado & ")"

                .Open(ComandoSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The shared code is consumed, so a later Shown event or search does not reload
                ' the same record by accident.
                Codigo_Pesquisado = 0
                ComandoSQL = String.Empty

                'Verificando se não retornou nenhum registro
                If .RecordCount <= 0 Then

                    ' Returning here skips Controla_Botoes, so the form keeps whatever mode it was
                    ' in.
                    Loading_Fim(False)
                    Exit Sub

                End If

                ' The code box is only overwritten when the column holds a number.
                If IsNumeric(.Fields("CD_INSTRUCAO").Value) Then txt_Codigo.Text = .Fields("CD_INSTRUCAO").Value

                ' A NULL column clears its text box.
                If Not IsDBNull(.Fields("CD_INSTRUCAO_BANCO").Value) Then txt_Codigo_Instrucao_Banco.Text = .Fields("CD_INSTRUCAO_BANCO").Value Else txt_Codigo_Instrucao_Banco.Text = ""

                If Not IsDBNull(.Fields("DS_INSTRUCAO").Value) Then txt_Instrucao.Text = .Fields("DS_INSTRUCAO").Value Else txt_Instrucao.Text = ""

                ' A NULL or invalid date leaves the label's current text in place rather than
                ' clearing it.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT come only from the view, which is why Gravar reloads
                ' through Localizar after saving.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value Else lbl_Usuario.Text = ""
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value Else lbl_UsuarioAt.Text = ""

            End With

            ' The Validating handlers exit when their text equals txt_DescCampo. Setting it to the
            ' focused control's loaded text stops that control's Validating from treating the
            ' newly loaded value as a user change.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it checks btn_Novo and offers to save an unsaved edit. Comando
    ''' 2 follows a delete and closes TbBoleto_Carteira. Any other value skips both. All modes then
    ''' reset the screen and apply the new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub
                ' A disabled btn_Editar marks an unsaved edit, so the prompt appears only when
                ' there may be changes to lose.
                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

            End If

            If Comando = 2 Then
                If TbBoleto_Carteira.State = 1 Then TbBoleto_Carteira.Close()
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Closes each recordset only if it is open (State 1), releases both references, and then hands
    ''' the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Intrucoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbBoleto_Carteira.State = 1 Then TbBoleto_Carteira.Close()
            TbBoleto_Carteira = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission get the unsaved-record prompt and the error check. Cancel
    ''' keeps the form open, Yes saves, and No clears the errors and disposes the form when the MDI
    ''' parent is closing.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Intrucoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing = True Then Me.Dispose()
                    End Select

                End If

                ' After the prompt, closing is still blocked while any error remains. For example,
                ' a Yes whose save stopped on a validation error leaves the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut codes held in the Cd_ variables. Each toolbar button
    ''' sends its key here through SendKeys. Only unshifted presses are handled.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Intrucoes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'Buscando as teclas de Atalho do Botão Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)
                If txt_Instrucao.Enabled Then txt_Instrucao.Focus()

                'Buscando as teclas de Atalho do Botão Salvar
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)

                'Buscando as teclas de Atalho do Botão Pesquisar
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' Before searching, an unsaved edit of a code that Verifica_Localizar accepts is
                ' offered for saving. Declining clears the errors so they do not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then

                    If Verifica_Localizar(txt_Codigo.Text, "TBL_FINANCEIRO_BOLETOS_INSTRUCOES", "CD_INSTRUCAO") Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If

                    End If

                End If

                ' Errors left by a failed save or by validation stop the search from opening.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome records this form as the caller in shared state before the search form
                ' opens.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Instrucoes, "frm_Financeiro_Boletos_Intrucoes")
                ' A record picked in the search starts with no previous snapshot.
                If Codigo_Pesquisado > 0 Then ReDim Vetor_Dados_Anterior(0)

                ' Codigo_Pesquisado holds whatever the search left. Negative values make Localizar
                ' exit, and a code with no row leaves the screen unchanged.
                Call Localizar()


                'Buscando as teclas de Atalho do Botão Imprimir
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Relatorio()

                'Buscando as teclas de Atalho do Botão Editar
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Call Alterar()

                'Buscando as teclas de Atalho do Botão Excluir
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Excluir()

                'Buscando as teclas de Atalho do Botão Cancelar
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False
                ' Focus moves before the reload, so the description box is the active control when
                ' Localizar sets txt_DescCampo from it.
                If txt_Instrucao.Enabled Then txt_Instrucao.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                ' Shows information about both the table and the view that this form works with.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_INSTRUCOES", "SEL_FINANCEIRO_BOLETOS_INSTRUCOES")

                'Buscando as teclas de Atalho do Botão Sair
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Financeiro_Boletos_Intrucoes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press is passed to Enter_Tab, the shared helper that handles the Enter key
            ' for this form.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Financeiro_Boletos_Intrucoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Permissions must load first, because Novo(0) at the end of Load calls
            ' Controla_Botoes, which reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and client cursor are set once here. Every later Open in Gravar and
            ' Localizar relies on them.
            With TbBoleto_Carteira
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Starts the form on a blank new entry.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The key name is wrapped in braces, which is SendKeys' syntax for a named key, so the
            ' click is handled as the matching shortcut in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only for search, storing this form's name in shared state before
            ' the key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another form opened this one with the "CHAMOU_CADASTRO" marker and a positive code,
    ''' that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Intrucoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Instrucao_GotFocus(sender As Object, e As EventArgs) Handles txt_Instrucao.GotFocus
        ' ComFocus receives the control and its label text when the field gains focus, and
        ' SemFocus is called when it loses focus.
        ComFocus(Me, txt_Instrucao, "Nome da Instrução.", 0)
    End Sub

    Private Sub txt_Instrucao_LostFocus(sender As Object, e As EventArgs) Handles txt_Instrucao.LostFocus
        SemFocus(Me, txt_Instrucao, 1)
    End Sub

    Private Sub txt_Instrucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Instrucao.KeyPress
        'Permite somente números e Letras
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Skipped when the text still matches the value recorded on focus. An empty name sets the
    ''' error, and any other value clears it by setting an empty message.
    ''' </summary>
    Private Sub txt_Instrucao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Instrucao.Validating

        Try

            If txt_Instrucao.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Instrucao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Instrucao, "O Nome da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Instrucao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código do Instrução.", 0)
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        'Permite somente números
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Typing the code of an existing row loads that row with a fresh history baseline. A code with
    ''' no row leaves the screen as a new entry with that code, which Gravar will insert.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                ' A separate local recordset is used so the check does not disturb
                ' TbBoleto_Carteira. It is closed and released after the check.
                Dim Tb_RecordSet As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                With Tb_RecordSet
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim ComandoSQL As String = "SELECT CD_INSTRUCAO FROM DBO.TBL_FINANCEIRO_BOLETOS_INSTRUCOES" &
                                               " WHERE (CD_INSTRUCAO = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_RecordSet, ComandoSQL)
                    ComandoSQL = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_INSTRUCAO").Value
                        ' Resetting the baseline stops the previous record's snapshot from being
                        ' compared with this one.
                        ReDim Vetor_Dados_Anterior(0)
                        Localizar()
                    End If

                    .Close()

                    Tb_RecordSet = Nothing

                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' History is only available for a record with a numeric code. frm_Nome tells the shared state
    ''' which form the log belongs to.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            'Log de Alterações                
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

    Private Sub txt_Codigo_Instrucao_Banco_Instrucao_Banco_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Instrucao_Banco.GotFocus
        ' Uses the same focus helpers as the other text boxes, with its own label text.
        ComFocus(Me, txt_Codigo_Instrucao_Banco, "Código do Instrução.", 0)
    End Sub

    Private Sub txt_Codigo_Instrucao_Banco_Instrucao_Banco_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Instrucao_Banco.LostFocus
        SemFocus(Me, txt_Codigo_Instrucao_Banco, 1)
    End Sub

    Private Sub txt_Codigo_Instrucao_Banco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Instrucao_Banco.KeyPress
        'Permite somente números
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A changed numeric bank code immediately offers to save. When Salvar is disabled, Gravar's
    ''' guard turns a Yes into no action.
    ''' </summary>
    Private Sub txt_Codigo_Instrucao_Banco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo_Instrucao_Banco.Validating
        Try

            If txt_Codigo_Instrucao_Banco.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo_Instrucao_Banco.Text) Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
