' Lets the user create, view, edit, delete and print vehicle model records through ADODB
' recordsets on the shared connection ConexaoBd.CnBanco. Most toolbar buttons only send their
' configured shortcut key. Clicks and keystrokes therefore meet in the form's KeyDown handler,
' which dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio.
' TbPermissoes is loaded first at Load and is read by Controla_Botoes and by every save prompt, so
' it must hold a row before any of them runs. TbModelo holds the current record: Localizar reopens
' it from the SEL_ view, and Gravar writes through it or adds a row. The screen mode is read from
' button state, with btn_Editar disabled meaning a new or edited record may be unsaved.
Imports System.ComponentModel

Public Class frm_Veiculos_Modelo

    ''' <summary>
    ''' Current record cursor. Localizar opens it on DBO.SEL_ENTIDADES_VEICULOS_MODELOS for one
    ''' code. Gravar updates the open row in place, or opens the table filtered on code 0 when the
    ''' cursor is closed, so that AddNew has an updatable cursor.
    ''' </summary>
    Private TbModelo As New ADODB.Recordset
    ''' <summary>
    ''' Permission flags X_INCLUIR, X_EXCLUIR and X_ALTERAR for this form and user, filled by
    ''' Get_Permissao_Usuario at Load and read field by field wherever an action is gated.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela used for change history; a length of 1 (the
    ''' single empty element) means no baseline has been taken yet.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Opens TbPermissoes with a client cursor on the permissions view for this form name and
    ''' Codigo_Usuario, and appends " - SOMENTE LEITURA" to the caption when the user may neither
    ''' insert, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' And, not AndAlso, so all three flags are read; the caption changes only when every
            ' one of them is False.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed positions in the main form's shared image list, so reordering
    ''' that list changes the icons here.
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
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 is new, 3 is edit and 4 is view, per the case
    ''' comments; any other value changes nothing beyond the read-only check and the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or alter right gets locked fields and no editing
            ' buttons whatever Comando asks; the early exit also skips the snapshot step of case
            ' 4.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            Select Case Comando
                Case 1 'Novo
                    ' In new mode Excluir stays enabled with insert permission because, with no
                    ' saved code, Excluir only asks to discard the unsaved entry.
                    If TbPermissoes!X_INCLUIR = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If
                    ' Both snapshots are reset to the empty one-element state so that the next
                    ' view only stores a baseline and does not log a new record as a change.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    frm_Principal.ErrorProvider.Clear()
                Case 3 'Editar
                    ' Without alter permission nothing changes here, so the form stays in its
                    ' previous mode.
                    If TbPermissoes!X_ALTERAR = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        ' In edit mode deletion needs its own right, separate from alter.
                        If TbPermissoes!X_EXCLUIR = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If
                Case 4 'Visualiza
                    Habilita_Campo(2, Me)
                    If TbPermissoes!X_INCLUIR = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If
                    btn_Salvar.Enabled = False
                    If TbPermissoes!X_ALTERAR = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    ' After a record is shown, its screen values become the current snapshot. When
                    ' a baseline exists (length greater than 1), Grava_Vetor_Dados_Tela receives
                    ' both arrays, the table name and the code in lbl_Cod. Example: opening record
                    ' 5 stores a baseline only; editing and saving it calls Localizar again, which
                    ' reaches this point with both snapshots and records the difference.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_VEICULOS_MODELOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the report for the record on screen, filtered by its code, so the record must exist
    ''' in the database first.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' A non-numeric lbl_Cod means the record was never saved, so a save is attempted; if
            ' validation stops it, the code is still not numeric and nothing is printed.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' An existing record whose btn_Editar is disabled is being edited, so the user is
                ' offered a save before printing.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter is passed through the global Ds_Formula_Relatorio, which Centra_Relatorio
            ' uses together with the layout file name.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_VEICULOS_MODELOS.CD_MODELO_VEICULO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Modelo.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", "Relatório de Regiões Cadastradas", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode. The shortcut key reaches this method even when the button is disabled, so
    ''' the button state is checked first.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)
            If txt_Modelo.Enabled = True Then
                txt_Modelo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A saved record is reloaded from the database through
    ''' Codigo_Pesquisado and Localizar; an unsaved one is cleared and left in new mode.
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

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved record, or discards an unsaved one; both questions default to No
    ''' (vbDefaultButton2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Modelo : " & txt_Modelo.Text & "?",
                          vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The delete filters on the code in lbl_Cod, which is numeric at this point.
                Deleta_Dados("TBL_ENTIDADES_VEICULOS_MODELOS", "(CD_MODELO_VEICULO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?",
                          vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            ' Novo(2) closes TbModelo as well as clearing the screen, so the next save adds a new
            ' row and does not write to the removed one.
            Novo(2)
            If txt_Modelo.Enabled = True Then
                txt_Modelo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates required fields, then inserts or updates through TbModelo and reloads the saved
    ''' record. Every caller reaches it through this guard, so a disabled Salvar button blocks
    ''' keyboard saves too.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The Tab moves focus out of the field being typed in so its Validating handler can
            ' run; DoEvents then lets the queued keystroke be processed before the checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks add to any errors the Validating handlers already set, such as an
            ' unknown brand code, and Verifica_ErrorProvider then checks all of them on the form.
            If Trim(txt_Modelo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Nome da Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Marca.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Sql As String = ""
            With TbModelo
                ' A closed cursor means no record has been loaded since the last Novo(2) or since
                ' Load; the query on code 0 opens a dynamic, pessimistically locked cursor used
                ' only for AddNew.
                If TbModelo.State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_VEICULOS_MODELOS WHERE (CD_MODELO_VEICULO = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' An unsaved record gets a new row and its creator; an existing one keeps its
                ' creator, and both record the current user as the last editor.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                End If
                !CD_USUARIOAT = Codigo_Usuario
                !CD_MARCA_VEICULO = txt_Marca.Text
                !DS_MODELO_VEICULO = txt_Modelo.Text
                ' Blank optional fields are written as NULL, not as empty strings;
                ' DS_CLASSIFICACAO and DS_OBS below follow the same rule.
                If Trim(txt_Tipo.Text) <> "" Then
                    !DS_TIPO_VEICULO = txt_Tipo.Text
                Else
                    !DS_TIPO_VEICULO = DBNull.Value
                End If
                If Trim(txt_Classificacao.Text) <> "" Then
                    !DS_CLASSIFICACAO = txt_Classificacao.Text
                Else
                    !DS_CLASSIFICACAO = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    !DS_OBS = txt_OBS.Text
                Else
                    !DS_OBS = DBNull.Value
                End If
                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
                ' For an existing record this updates the row that Localizar loaded from the view.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new key comes from Busca_Identity for the table, and it becomes
            ' the code to reload.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_VEICULOS_MODELOS")
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' Reloading fills the fields the table lacks, such as logins, brand name and dates. It
            ' also returns the form to view mode, which logs the change history.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' If the failure left an open cursor on a row, its pending edit is cancelled so the
            ' next save does not carry half-written values (1 is adStateOpen).
            If TbModelo.State = 1 AndAlso Not TbModelo.BOF AndAlso Not TbModelo.EOF Then TbModelo.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado; 0 means nothing was chosen,
    ''' so the call does nothing.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()
            Loading_Inicia(False)
            With TbModelo
                ' The cursor is reopened for every search so that Gravar always writes to the
                ' record on screen.
                If TbModelo.State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_VEICULOS_MODELOS WHERE (CD_MODELO_VEICULO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The code is consumed here, so a later call without a new search does nothing.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Only non-null columns are copied, so fields whose column is NULL keep whatever
                ' state Type_Cast left them in.
                If IsNumeric(!CD_MODELO_VEICULO.Value) Then
                    lbl_Cod.Text = !CD_MODELO_VEICULO.Value
                End If
                If IsNumeric(!CD_MARCA_VEICULO.Value) Then
                    txt_Marca.Text = !CD_MARCA_VEICULO.Value
                End If
                If Not IsDBNull(!DS_MODELO_VEICULO.Value) Then
                    txt_Modelo.Text = !DS_MODELO_VEICULO.Value
                End If
                If Not IsDBNull(!DS_TIPO_VEICULO.Value) Then
                    txt_Tipo.Text = !DS_TIPO_VEICULO.Value
                End If
                If Not IsDBNull(!DS_CLASSIFICACAO.Value) Then
                    txt_Classificacao.Text = !DS_CLASSIFICACAO.Value
                End If
                If Not IsDBNull(!DS_OBS.Value) Then
                    txt_OBS.Text = !DS_OBS.Value
                End If
                If IsDate(!DT_CADASTRO.Value) Then
                    lbl_DtCadastro.Text = !DT_CADASTRO.Value
                End If
                If IsDate(!DT_ATUALIZACAO.Value) Then
                    lbl_DtAtualizacao.Text = !DT_ATUALIZACAO.Value
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(!DS_LOGIN.Value) Then lbl_Usuario.Text = !DS_LOGIN.Value
                If Not IsDBNull(!DS_LOGINAT.Value) Then lbl_UsuarioAt.Text = !DS_LOGINAT.Value
                If Not IsDBNull(!DS_MARCA_VEICULO.Value) Then lbl_Marca.Text = !DS_MARCA_VEICULO.Value

            End With

            ' The active control's loaded text goes into txt_DescCampo, which the Validating
            ' handlers compare against to skip work when the value has not changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' View mode also takes the change history snapshot, so it must come after all fields
            ' are filled.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the screen for a new record. Comando 0 is a user request and checks the Novo button
    ''' first; 2 comes from Excluir and also closes TbModelo.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else
                    ' With btn_Editar disabled, a new or edited record may be unsaved, so the user
                    ' can save it before it is cleared.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing the cursor makes Gravar take the AddNew path on a fresh cursor.
                If TbModelo.State = ADODB.ObjectStateEnum.adStateOpen Then TbModelo.Close()
            End If

            Type_Cast(Me)
            ' Mode 1 also empties both snapshot arrays.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets, then calls Libera_Form for this form.
    ''' </summary>
    Private Sub frm_Veiculos_Modelo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbModelo.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbModelo.Close()
            End If
            TbModelo = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with alter permission are asked about unsaved work. With btn_Editar disabled they
    ''' choose Yes to save, No to drop changes, or Cancel, the default, to keep the form open.
    ''' </summary>
    Private Sub frm_Veiculos_Modelo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes!X_Alterar = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(013) & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' The close is cancelled while any field error remains, for example when the save
                ' above failed validation, so invalid data is not silently lost.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys in the Cd_ globals, which the toolbar buttons also
    ''' send. Each key acts only without Shift, and e.Handled stays False.
    ''' </summary>
    Private Sub frm_Veiculos_Modelo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Modelo.Enabled = True Then
                    txt_Modelo.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then 'Pesquisar
                e.Handled = False
                ' Before leaving an edited existing record for a search, Verifica_Localizar is
                ' consulted and the user may save; the default answer is No, which clears the
                ' field errors.
                If TbPermissoes!X_ALTERAR = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_VEICULOS_MODELOS", "CD_MODELO_VEICULO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If

                    End If
                End If

                ' Any remaining error, such as from a save that failed validation, stops the
                ' search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome tells the shared search form which lookup to run. Localizar then loads
                ' the code it left in Codigo_Pesquisado, or does nothing if that is still 0.
                frm_Nome = Me.Name & "_Modelo"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Veiculos_Modelo", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Imprimir
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Editar
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then 'Excluir
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'Cancelar
                e.Handled = False
                If txt_Modelo.Enabled = True Then
                    txt_Modelo.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Informaçes da Tabela
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_VEICULOS_MODELOS", "SEL_ENTIDADES_VEICULOS_MODELOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Veiculos_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press on the form goes through the shared Enter_Tab helper.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Permissions are loaded before Novo(0), whose Controla_Botoes reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Veiculos_Modelo_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The cursor gets its connection and client location here because Gravar and Localizar
            ' open it without passing a connection.
            With TbModelo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Modelo.GotFocus
        ' The shared ComFocus and SemFocus helpers handle entering and leaving each field, with
        ' the hint text shown here.
        ComFocus(Me, txt_Modelo, "Nome da Modelo.", 0)
    End Sub

    Private Sub txt_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Modelo.LostFocus
        SemFocus(Me, txt_Modelo, 1)
    End Sub

    Private Sub txt_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Modelo.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    ''' <summary>
    ''' Marks the model name as required, and skips the check when the text still equals the loaded
    ''' value in txt_DescCampo.
    ''' </summary>
    Private Sub txt_Modelo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Modelo.Validating

        Try

            If txt_Modelo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Modelo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "O Nome da Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error for this control.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so clicks and keystrokes share the KeyDown
    ''' code path and its permission guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try
            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Veiculos_Modelo_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The change log form opens only for a saved record, and frm_Nome tells it which screen is
    ''' asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        ComFocus(Me, txt_Tipo, "Tipo do Veículo.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ComFocus(Me, txt_Classificacao, "Classificação do Veículo.", 0)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Marca do Veiculo.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown

        Try

            ' The search key typed in the brand field opens the same lookup as the brand button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' The character code goes through Numeros and its result is turned back into the typed
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the brand code against the brand table. Example: typing 12 when brand 12 exists shows
    ''' its name in lbl_Marca and clears the error; a code with no row sets an error and e.Cancel
    ''' keeps focus in the field.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating

        Try

            ' A non-numeric entry is flagged and erased, so the field is never left holding text
            ' that the save would reject.
            If Not IsNumeric(txt_Marca.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Marca é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                txt_Marca.Text = ""
            ElseIf txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Marca.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                    Application.DoEvents()
                    Dim TbMarca As New ADODB.Recordset
                    With TbMarca
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    Dim Sql As String = "SELECT DS_MARCA_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS_MARCAS WHERE CD_MARCA_VEICULO = " & txt_Marca.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMarca, Sql)
                    Sql = String.Empty
                    With TbMarca
                        ' RecordCount is reliable here because the cursor location is adUseClient.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Marca.Text = !DS_MARCA_VEICULO.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    TbMarca = Nothing
                Else
                    lbl_Marca.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click

        Try

            ' The suffix "_Marca" selects the brand lookup in the shared search form.
            frm_Nome = Me.Name & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Estados", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        Try

            ' Key combinations with Ctrl are left to the text box.
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If

            ' Enter in the observations field does not add a line; it saves instead. An unsaved
            ' record is saved directly, and an edited existing one gets a save prompt that
            ' defaults to No.
            If e.KeyCode = Keys.Return Then
                e.SuppressKeyPress = True

                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    If TbPermissoes!X_ALTERAR = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
