' Maintains the tax grade header table (TBL_GRADE_TRIBUTARIA) in a single-record screen: finding,
' creating, editing, deleting, copying and printing a grade whose item rows live in
' TBL_GRADE_TRIBUTARIA_ITENS. Most toolbar buttons only send their configured shortcut key, so
' those actions all pass through the KeyDown handler, which dispatches to Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar and Relatorio. The screen's state is held in lbl_Cod, where a numeric
' value means a stored record is loaded and anything else means a new one. It is also held in the
' TbGrade recordset, which stays open, and in the permission row of TbPermissoes, which Load fills
' before anything reads it. Localizar is the common end point of saving, of cancelling a stored
' record and of searching. It reloads the row, resets the buttons through Controla_Botoes(4) and
' logs field changes between two screen snapshots.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Public Class frm_Grade_Tributaria
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recordset of the current grade. Localizar reopens it on the view for one code, and Gravar
    ''' updates that open row or opens a table query to append to. Novo(2) and FormClosed close it.
    ''' Its connection and client cursor are set once in Load.
    ''' </summary>
    Dim TbGrade As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario in Load.
    ''' Controla_Botoes, Relatorio, FormClosing and the search key read its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Screen snapshots used to log field changes. Controla_Botoes(4) takes the current one and
    ''' writes differences only when the previous one has more than one element, so a one-element
    ''' array means there is no earlier snapshot of this record to compare against.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the current user, and appends a
    ''' read-only marker to the title when none of the three flags is set. The value returned is 0
    ''' on every path, including after an error.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim qr As String = "SELECT * " &
                                   "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                   "WHERE (DS_NOMEFORM = '" & Me.Name & "')" &
                                   " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name, 0, TbPermissoes, qr)

                qr = Nothing

                ' This is the same read-only test as in Controla_Botoes: only when include, delete
                ' and change are all false; any single right leaves the title unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Copies toolbar icons from the main form's shared image list by fixed index. An index past
    ''' the end of the list throws, which is reported through Trata_Erros and leaves the remaining
    ''' buttons without an icon.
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

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Manutencao_Grade.Image = frm_Principal.img_Menus.Images(174)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field editability and button states for a mode: 1 after starting a new record, 3 when
    ''' editing begins, 4 after a record is loaded. The read-only test comes first and overrides the
    ''' mode, so a user with no include, change or delete right gets a locked screen whatever
    ''' Comando is. For other users, any value outside 1, 3 and 4 changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1
                        'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Shrinking both snapshots matters because Gravar sets lbl_Cod before
                        ' reloading. Example: with grade 5 shown, Novo clears the snapshots;
                        ' saving creates grade 9 and sets lbl_Cod to "9"; Localizar then sees the
                        ' same code and keeps the empty previous snapshot, so the new row is not
                        ' logged as a change to grade 5.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The code box only shows the value Busca_MaxItem gives for CD_GRADE.
                        ' Whether Gravar inserts or updates is decided by lbl_Cod, not by this
                        ' box.
                        txt_Codigo.Text = Busca_MaxItem("CD_GRADE", "TBL_GRADE_TRIBUTARIA", "")

                        'Limpa Campos de validação Obrigatória.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        'Editar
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

                    ' Browse mode after a load: fields are locked, Save, Delete and Cancel are
                    ' off, and New and Edit follow the include and change rights.
                    Case 4
                        'Localizar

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

                        'Limpa Campos de validação Obrigatória.
                        frm_Principal.ErrorProvider.Clear()

                        ' Example: loading grade 7 while grade 3 was shown makes Localizar shrink
                        ' the previous snapshot, so nothing is written here. Saving grade 7 later
                        ' reloads the same code, keeps the previous snapshot, and passes both
                        ' snapshots to Grava_Vetor_Dados_Tela with lbl_Cod as the key.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_GRADE_TRIBUTARIA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The snapshot just taken becomes the baseline for the next reload of the
                        ' same record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Prints the loaded grade, saving first when needed. With no stored record it calls Gravar and
    ''' gives up if that did not produce a numeric code. While an existing record is being edited
    ''' (Edit off and the change right set), it offers to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(Nothing)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?",
                               MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(Nothing)
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits report rows to the current grade; with lbl_Cod "12" it
            ' reads {SEL_GRADE_TRIBUTARIA_ITENS.CD_GRADE} = 12. It goes into a shared variable, so
            ' it must be assigned before Centra_Relatorio runs.
            Ds_Formula_Relatorio = "{SEL_GRADE_TRIBUTARIA_ITENS.CD_GRADE} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Grade_Tributaria.lay", "GRADE TRIBUTÁRIA.", "Relatório de Grade Tributária", Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The Edit button's enabled state is the guard, so pressing the Edit key while already editing
    ''' or entering a new record does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Grade.Enabled Then txt_Grade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A stored record is reloaded from the database through Localizar.
    ''' An unsaved new record is cleared and the screen is put back into new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()

            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded grade and its items inside one transaction, or abandons an unsaved new
    ''' record. Either way it ends by starting a fresh record through Novo(2), which also closes
    ''' TbGrade.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                'EXCLUINDO TABELAS FILHAS OU QUE FAZ RELACIONAMENTO DE INTEGRIDADE

                Dim ds_resp As System.Int32

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                ds_resp = MsgBox("Confirma Exclusão da Grade Tribtuária : " & txt_Grade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If ds_resp = vbNo Then
                    Exit Sub
                End If

                'INICIALIZA A BARRA DE PROGESSO
                Call Loading_Inicia(False)

                ' When the transaction cannot start, nothing has been deleted and the record stays
                ' on screen.
                If Transacao_Iniciar(Me) = False Then
                    Exit Sub
                End If

                ' Child item rows are removed before the header row, since they reference it by
                ' CD_GRADE.
                Call Deleta_RegTabela("TBL_GRADE_TRIBUTARIA_ITENS", "CD_GRADE", lbl_Cod.Text)
                Call Deleta_Dados("TBL_GRADE_TRIBUTARIA", "(CD_GRADE = " & lbl_Cod.Text & ")")

                ' Deleta_Dados reports a failed delete itself without raising it: a grade still
                ' found was not deleted, and its items are put back.
                If Verifica_Localizar(lbl_Cod.Text, "TBL_GRADE_TRIBUTARIA", "CD_GRADE") Then
                    Call Transacao_Cancelar(Me)
                    Exit Sub
                End If

                ' A failed commit returns before Novo, leaving the record on screen rather than
                ' clearing it.
                If Transacao_Finalizar(Me) = False Then
                    Exit Sub
                End If

            Else
                Dim ds_resp As MsgBoxResult
                ds_resp = MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If ds_resp = vbNo Then Exit Sub

            End If

            Call Novo(2)

            If txt_Grade.Enabled Then txt_Grade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception

            ' Any exception rolls back, so items already deleted are restored when the header
            ' delete throws.
            Call Transacao_Cancelar(Me)

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Validates and writes the header row, then reloads it. A screen whose lbl_Cod is not numeric
    ''' is appended as a new row, with CD_USUARIO set only then. Otherwise the row left open in
    ''' TbGrade by Localizar is updated in place. Callers pass Nothing for Comando, which is 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}") 'Guarda o ultimo campo quando não perde o foco...

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' The empty-name check is repeated here because txt_Grade_Validating skips its own
            ' check while the text still equals txt_DescCampo.
            If Trim(txt_Grade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade, "Nome da Grade Tributária é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon still set on the form stops the save and moves focus through
            ' Seta_Foco_Erro. The icon may come from this check or from an earlier Validating.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Grava os Dados do Formulário.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            'INICIALIZA A BARRA DE PROGESSO
            Call Loading_Inicia(False)

            With TbGrade
                ' When TbGrade is closed (on first use, or after Novo(2)), a table query on
                ' CD_GRADE = 0 is opened to supply the columns for AddNew. The arguments 2, 2 are
                ' the ADO dynamic cursor and pessimistic lock values.
                If .State = 0 Then
                    Dim qr As String
                    qr = "SELECT * " &
                         "FROM DBO.TBL_GRADE_TRIBUTARIA " &
                         "WHERE (CD_GRADE = 0)"
                    .Open(qr, , 2, 2)

                    qr = Nothing
                End If

                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' CD_USUARIOAT and DS_GRADE are written on every save. DS_OBS is stored as NULL
                ' when blank or all spaces, and Localizar then leaves the box as Type_Cast set it.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_GRADE").Value = txt_Grade.Text


                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()


            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the generated key is fetched so the following Localizar reloads the
            ' row just written; a new grade stored as 9 sets lbl_Cod to "9" and Codigo_Pesquisado
            ' to 9.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_GRADE_TRIBUTARIA")
            End If

            ' Reloading refreshes dates and login names from the view and returns the screen to
            ' browse mode through Controla_Botoes(4).
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' CancelUpdate is tried only on an open recordset positioned on a row. An error raised
            ' before the open, or on an empty set, is just reported.
            If TbGrade.State = 1 AndAlso Not TbGrade.BOF AndAlso Not TbGrade.EOF Then TbGrade.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the grade whose code is in the shared Codigo_Pesquisado, then zeroes it, so a second
    ''' call without a new code does nothing. Switching to a different code drops the previous
    ''' snapshot, which keeps change logging tied to one record.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            'INICIALIZA A BARRA DE PROGESSO
            Call Loading_Inicia(False)

            With TbGrade

                ' The recordset is reopened on the view each time, and the row it leaves open is
                ' the one Gravar later updates.
                If .State = 1 Then .Close()

                Dim qr As String = "SELECT * FROM DBO.SEL_GRADE_TRIBUTARIA " &
                                   "WHERE (CD_GRADE = " & Codigo_Pesquisado & ")"

                .Open(qr, , 2, 2)

                Codigo_Pesquisado = Nothing
                qr = Nothing

                ' Each control is filled only when its column holds a usable value, so a null
                ' column leaves the control as Type_Cast set it.
                If IsNumeric(.Fields("CD_GRADE").Value) Then lbl_Cod.Text = .Fields("CD_GRADE").Value
                If IsNumeric(.Fields("CD_GRADE").Value) Then txt_Codigo.Text = .Fields("CD_GRADE").Value
                If Not IsDBNull(.Fields("DS_GRADE").Value) Then txt_Grade.Text = .Fields("DS_GRADE").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' The Validating handlers skip their checks while a control's text equals
            ' txt_DescCampo. Refreshing it with the focused control's loaded text keeps that value
            ' from being treated as an edit.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 comes from the New key, from Load and from a failed code
    ''' search. It needs New enabled and, while editing, offers to save, stopping if the save left
    ''' error icons. Comando 2 comes from Excluir and closes TbGrade, so the next Gravar reopens the
    ''' table query.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Edit being off means the screen is in edit or new-record mode. The same test
                ' marks unsaved work in FormClosing, Relatorio and the search key.
                If btn_Editar.Enabled = False Then
                    Dim Resp As MsgBoxResult

                    Resp = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    If Resp = vbYes Then
                        Call Gravar(Nothing)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    End If

                End If
            End If

            If Comando = 2 Then
                'Cancela a pesquisa que estava sendo efetuada, caso haja alguma pendente...
                If TbGrade.State = 1 Then TbGrade.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the loaded grade and all of its item rows inside one transaction, then shows the
    ''' copy. The header copy keeps the name but not the observation, and records the current user
    ''' as both creator and updater. Each item keeps its values under the new grade code, with
    ''' GETDATE() for its dates.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try

            Dim ResultadoCopia As Int32

            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ResultadoCopia = MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
            If ResultadoCopia = vbNo Then
                Exit Sub
            End If

            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            ' The name is cut to 44 characters before " COPIA" is added, giving at most 50. A
            ' 60-character name keeps its first 44 characters plus the six-character suffix.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            System.Windows.Forms.Application.DoEvents()

            '1 - INSERT CABEÇALHO
            CnBanco.Execute("INSERT INTO DBO.TBL_GRADE_TRIBUTARIA " &
                            "(CD_USUARIO,             CD_USUARIOAT,       DS_GRADE,                              DT_CADASTRO, DT_ATUALIZACAO)" &
                            "SELECT " &
                            "   " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(DS_GRADE, 1, 44) + ' COPIA', GETDATE(),   GETDATE() " &
                            "FROM DBO.TBL_GRADE_TRIBUTARIA " &
                            "WHERE (CD_GRADE = " & lbl_Cod.Text & ")")

            ' Codigo_Pesquisado now holds the copy's key. It feeds each item insert and the final
            ' Localizar, which therefore shows the copy rather than the source.
            Codigo_Pesquisado = Busca_Identity("TBL_GRADE_TRIBUTARIA")

            '2.1 - INSERT ITENS

            Dim TbCopia As New ADODB.Recordset

            With TbCopia
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim qr As String

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            System.Windows.Forms.Application.DoEvents()

            With TbCopia

                If .State = 1 Then .Close()

                qr = "SELECT * " &
                     "FROM DBO.TBL_GRADE_TRIBUTARIA_ITENS " &
                     "WHERE CD_GRADE = " & lbl_Cod.Text

                ' A client-side recordset lists the source grade's items. Each one is copied by
                ' its CD_ID with INSERT ... SELECT, so the values go from row to row without
                ' passing through the form.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCopia, qr)

                qr = Nothing

                ' A grade with no items gets only its header copied.
                If .RecordCount > 0 Then
                    While Not .EOF
                        CnBanco.Execute("INSERT INTO DBO.TBL_GRADE_TRIBUTARIA_ITENS " &
                                        "(CD_GRADE,              CD_ESTADO,     CD_USUARIO,             CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO, AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, AL_PIS, AL_COFINS, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL, CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO, CD_FILIAL, CD_EMPRESA)" &
                                        "SELECT " &
                                        "   " & Codigo_Pesquisado & ", " &
                                        "   CD_ESTADO, " &
                                        "   " & Codigo_Usuario & ", " &
                                        "   " & Codigo_Usuario & ", " &
                                        "   GETDATE(),   GETDATE(),      AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_LUCRO, VL_PAUTA, AL_ICMS, AL_ICMS_SUBST, AL_PIS, AL_COFINS, CD_TIPODOCUMENTO, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL,  CD_CME_SAIDA, CD_CME_ENTRADA, CD_CLASSIFICACAO, CD_FILIAL, CD_EMPRESA " &
                                        "FROM DBO.TBL_GRADE_TRIBUTARIA_ITENS " &
                                        "WHERE (CD_GRADE = " & lbl_Cod.Text & ")" &
                                        " AND (CD_ID = " & .Fields("CD_ID").Value & ")")


                        .MoveNext()


                    End While
                End If

            End With

            TbCopia.Close()
            TbCopia = Nothing

            If Transacao_Finalizar(Me) = False Then
                Exit Sub

            End If

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception

            ' The rollback is wrapped so that an error raised there does not replace the original
            ' error reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes each recordset only if it is open, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbGrade.State = 1 Then TbGrade.Close()
            TbGrade = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks about unsaved work only for users with the change right and only while Edit is off.
    ''' Cancel, the default button, keeps the form open; Yes saves; No clears the error icons. The
    ''' final line then keeps the form open while any error icon remains, which covers a Yes whose
    ''' save failed validation.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr &
                                                "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(Nothing)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select

                End If

                'Valida o formulário antes de fechar.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the configured shortcut codes, and most toolbar buttons send these same keys, so
    ''' each action has one entry point. Every branch requires Shift to be up and exits after its
    ''' action, so one key press runs at most one action.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(Nothing)
                If txt_Grade.Enabled Then txt_Grade.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(Nothing)
                Exit Sub
            End If

            ' Before searching, a stored record under edit may be saved. Verifica_Localizar limits
            ' the prompt to codes that exist in the table, and any remaining error icon cancels
            ' the search.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_GRADE_TRIBUTARIA", "CD_GRADE", Nothing) = True Then
                            Dim Resp As MsgBoxResult
                            Resp = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                            If Resp = vbYes Then
                                Call Gravar(Nothing)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub


                ' frm_Nome tells the search form which caller it serves. The following Localizar
                ' loads whatever code was left in Codigo_Pesquisado and does nothing when that
                ' code is 0.
                frm_Nome = Me.Name & "_Grade_Tributaria"
                Call Centra_Pesquisa(frm_PesqGrade_Tributaria, "frm_Grade_Tributaria", False, False)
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
                If txt_Grade.Enabled Then txt_Grade.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_GRADE_TRIBUTARIA", "SEL_GRADE_TRIBUTARIA")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Grade_Tributaria_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions load first because Controla_Botoes and FormClosing read
    ''' TbPermissoes fields, and TbGrade gets its connection before Novo so that the later opens in
    ''' Gravar and Localizar have one.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbGrade
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(Nothing)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Grade_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade.GotFocus
        Call ComFocus(Me, txt_Grade, "Nome da Grade.", Nothing)
    End Sub

    Private Sub txt_Grade_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade.LostFocus
        Call SemFocus(Me, txt_Grade, 1)
    End Sub

    Private Sub txt_Grade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grade.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, Nothing)
    End Sub

    ''' <summary>
    ''' Skipped while the text equals txt_DescCampo. Otherwise it sets the error icon, or clears it
    ''' by passing an empty message; Gravar, FormClosing and the search key test that icon.
    ''' </summary>
    Private Sub txt_Grade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grade.Validating
        Try

            If txt_Grade.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Grade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade, "O Nome da Grade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends the key text for its configured code, so the click is handled by
            ' KeyDown exactly like the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_TextChanged(sender As Object, e As EventArgs) Handles txt_Grade.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opens this one with frm_Nome "CHAMOU_CADASTRO" and a positive code, that
    ''' record is loaded right after the form appears. Load has already started a new record by
    ''' then.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()

                    End If

            End Select

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History needs a stored record, so it returns at once while lbl_Cod is not numeric; item
        ' detail below does the same.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    Private Sub btn_DetalhamentoGradeTributaria_Click(sender As Object, e As EventArgs) Handles btn_DetalhamentoGradeTributaria.Click

        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Call Centra_Detalhamento(frm_Grade_Tributaria_Itens, 3)

    End Sub


    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", Nothing)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The character's code goes through Numeros and back to a character, so the box receives
        ' whatever Numeros returns for the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code box is a lookup, not the key being saved. A code that exists loads that grade. One
    ''' that does not shows a warning, clears the box and starts a new record through Novo(0);
    ''' typing 15 with no grade 15 ends in a blank new screen. Text that is not numeric triggers no
    ''' lookup.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim TbPesquisa As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim qr As String
                    qr = "SELECT CD_GRADE " &
                         "FROM DBO.TBL_GRADE_TRIBUTARIA " &
                         "WHERE (CD_GRADE = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                         Me.Name, 0, TbPesquisa, qr)

                    qr = Nothing

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_GRADE").Value
                        Call Localizar()

                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Grade.Enabled Then txt_Grade.Focus()
                        txt_Codigo.Text = ""

                        Call Novo(Nothing)

                    End If

                    ' The lookup recordset is closed in both branches once the result is known.
                    .Close()

                End With

                TbPesquisa = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", Nothing)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_Manutencao_Grade_Click(sender As Object, e As EventArgs) Handles btn_Manutencao_Grade.Click
        ' frm_Nome is set before the maintenance screen opens so that screen can tell this form
        ' called it.
        frm_Nome = Me.Name

        Call Centra_Detalhamento(frm_Grade_Tributaria_Manutencao, 3)

    End Sub
End Class
