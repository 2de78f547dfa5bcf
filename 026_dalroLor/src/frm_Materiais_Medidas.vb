' Edits one measure record from TBL_MATERIAIS_MEDIDAS, read back through the SEL_MATERIAIS_MEDIDAS
' view, with new, save, edit, delete, cancel, search, print and change-history actions. Toolbar
' buttons do not act directly: each sends its configured shortcut key with SendKeys, and the
' KeyDown handler sends that key to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir, Cancelar
' or Close. Controla_Botoes sets which fields and buttons are enabled from the permission flags in
' TbPermissoes and the current mode, and a disabled btn_Editar serves as the sign that the screen
' holds unsaved work. Localizar loads the code held in the shared Codigo_Pesquisado, sets it back
' to zero and then switches to browse mode, which also records field changes. Load binds TbMedida
' to the connection and hands TbPermissoes to Get_Permissao_Usuario before any handler reads
' permission fields.
Imports System.ComponentModel

Public Class frm_Materiais_Medidas
    ''' <summary>
    ''' Recordset for the record on screen; Localizar opens it on the view, and Gravar reuses it
    ''' while open so an existing row is updated in place; Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbMedida As New ADODB.Recordset
    ''' <summary>
    ''' Permission row whose X_INCLUIR, X_EXCLUIR and X_ALTERAR fields are read by Controla_Botoes,
    ''' Relatorio, the search shortcut and FormClosing.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken each time the form enters browse mode; a one-element
    ''' array means no snapshot has been taken yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot compared with the current one to write change history; reset to one
    ''' element when a new entry starts, so the first browse after that only sets a baseline.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permission query for this form name and the logged user into TbPermissoes, then
    ''' appends a read-only suffix to the title when none of the three flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' Client-side cursor location, the same setting Load gives TbMedida.
                .CursorLocation = 3

                ' Filters by both the form's Name and Codigo_Usuario, so the row describes this
                ' user's rights on this screen only.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sql)
                Sql = String.Empty

                If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                    Text &= " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes every toolbar image from the shared list on frm_Principal by fixed index; if an index
    ''' does not exist, the exception stops the remaining assignments and is reported by
    ''' Trata_Erros.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a blank new entry, 3 unlocks the loaded record for editing, and 4 returns
    ''' to browse mode after a load or save; any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets locked fields and disabled edit buttons
            ' whatever Comando is, so no snapshots are taken and no history is written for them.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled during a new entry so the user can abandon it:
                            ' with no numeric code Excluir asks "Cancelar Cadastro?" instead of
                            ' deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots here means that after the first save of this new
                        ' record, browse mode stores a baseline instead of logging every field as
                        ' changed.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without change rights this case changes nothing, so the buttons keep
                        ' their browse-mode state.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Disabling btn_Editar marks the record as being edited; Relatorio,
                            ' Novo, the search shortcut and FormClosing test it to offer saving.
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Example: after a record loads, Anterior has one element, so nothing is
                        ' logged and this snapshot becomes the baseline; after the user edits and
                        ' saves, Localizar comes back here, and the new snapshot and the baseline
                        ' go to Grava_Vetor_Dados_Tela with the record code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_MEDIDAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record exists in the database before printing, because the report selects it
    ''' by code. An unsaved new entry is saved first, and if it still has no numeric code
    ''' (validation failed or saving is disabled), nothing is printed.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' For a saved record under edit, the user may save first; answering No prints the
                ' version already stored, since the report reads the database view.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            '******************************************************************************************************************************
            '
            '         FONTE DE DADOS - REPORT FAST OU CRYSTAL, SE TIVER SELECIONAR ABAIXO
            '
            '******************************************************************************************************************************

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Shared selection formula limiting the report to the record on screen, e.g. a code of
            ' 12 gives "{SEL_MATERIAIS_MEDIDAS.CD_MEDIDA} = 12".
            ds_Formula_Relatorio = "{SEL_MATERIAIS_MEDIDAS.CD_MEDIDA} = " & lbl_Cod.Text

            '******************************************************************************************************************************
            '******************************************************************************************************************************

            '******************************************************************************************************************************
            '
            '         IDENTIFICAÇÃO DO NOME DO RELATÓRIO FÍSICO (LAY) QUE ESTÁ NO FORMATO REPORT FAST
            '
            '******************************************************************************************************************************

            Centra_Relatorio("rel_Materiais_Medidas.lay", "RELAÇÃO DE MEDIDAS CADASTRADOS.", "Relatório de Medidas Cadastrados", Nothing, "", 0)

            '******************************************************************************************************************************
            '******************************************************************************************************************************
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless btn_Editar is enabled, which is only the case in browse mode for a user
    ''' with change rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then
                Exit Sub
            Else
                Controla_Botoes(3)

                If txt_Medida.Enabled Then
                    txt_Medida.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Discards edits: a saved record is reloaded from the database through Localizar, while an
    ''' unsaved new entry is reset and put back into new-entry mode.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded record after confirmation, with No as the default button; for an unsaved
    ''' entry it only confirms abandoning it. Both paths end in Novo(2), which closes TbMedida and
    ''' starts a blank entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) Then
                    If MsgBox("Confirma Exclusão da Medida : " & txt_Medida.Text & "?", vbQuestion + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Loading_Inicia()

                    ' The record code from lbl_Cod is the only delete condition, so exactly one
                    ' row is targeted.
                    Deleta_Dados("TBL_MATERIAIS_MEDIDAS", "(CD_MEDIDA = " & lbl_Cod.Text & ")")
                Else
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                Novo(2)

                If txt_Medida.Enabled Then
                    txt_Medida.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the form, inserts or updates through TbMedida, gets the new identity for inserts,
    ''' then reloads through Localizar so the screen shows the stored row and browse mode records
    ''' history.
    ''' </summary>
    Private Sub Gravar(ByVal [Comando] As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Moves focus off the current field so its own validation runs; the DoEvents below
            ' lets the queued keystroke be processed before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Trim(txt_Medida.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Medida, "Nome da Medida é Obrigatório.")
            End If

            ' An error left on any control of the form blocks saving, not only the medida check
            ' just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia()

            With TbMedida
                ' When closed (blank start or after Novo(2)), the recordset is opened on the base
                ' table with a filter meant to return no rows, which gives an updatable recordset
                ' for AddNew.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_MEDIDAS WHERE (CD_MEDIDA = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' Only new rows get the creating user; the updating user and timestamp below are
                ' written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario
                End If

                !CD_USUARIOAT = Codigo_Usuario

                !DS_MEDIDA = txt_Medida.Text
                !DS_OBS = txt_OBS.Text

                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert the label takes the identity value, so the following Localizar loads
            ' the row just created and reopens TbMedida on the view.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_MEDIDAS")

            ' Localizar reads this shared value and sets it back to zero.
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending changes are cancelled only when the recordset is open and on a row; the
            ' buttons are left untouched, so the user stays in edit mode and can retry.
            If TbMedida.State = 1 AndAlso Not TbMedida.BOF AndAlso Not TbMedida.EOF Then TbMedida.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' A Codigo_Pesquisado of zero means nothing to load (for example a search closed without a
    ''' choice), so the form keeps its current contents and mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs before any field is filled, as it does in Novo and Cancelar before a
            ' blank entry.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia()

            With TbMedida
                ' Closed first so that reopening replaces the previous record, including the empty
                ' recordset Gravar may have opened.
                If .State = 1 Then .Close()
                Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_MEDIDAS WHERE (CD_MEDIDA = " & Codigo_Pesquisado & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Reset right after use so a later call does not reload the same record by
                ' accident.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' When no row matches, the method returns without calling Controla_Botoes, so the
                ' buttons keep their previous state.
                If .RecordCount <= 0 Then
                    Loading_Fim()
                    Exit Sub
                End If

                ' Each control is filled only when its column holds a usable value; null columns
                ' leave the control as Type_Cast set it.
                If IsNumeric(.Fields("CD_MEDIDA").Value) Then lbl_Cod.Text = .Fields("CD_MEDIDA").Value
                If IsDBNull(.Fields("DS_MEDIDA").Value) = False Then txt_Medida.Text = .Fields("DS_MEDIDA").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' Stores the focused control's loaded text in txt_DescCampo; txt_Medida_Validating
            ' compares against it to skip validation of an unchanged value. This is skipped when
            ' either caller tag is "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Browse mode is set only after every field is filled, because Controla_Botoes(4)
            ' takes the history snapshot from the screen.
            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it respects btn_Novo and offers to save unsaved work. Comando 2
    ''' follows a delete or abandon and closes TbMedida, so the next Gravar opens an empty recordset
    ''' and inserts.
    ''' </summary>
    Private Sub Novo(ByVal [Comando] As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If [Comando] = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                ' A disabled btn_Editar means unsaved work; if saving leaves an error on the form,
                ' the current entry is kept, and answering No drops it.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            If [Comando] = 2 Then
                If TbMedida.State = 1 Then
                    TbMedida.Close()
                End If
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets if open and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Medidas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMedida.State = 1 Then TbMedida.Close()
            TbMedida = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with change rights are asked about unsaved work: Cancel keeps the form open, Yes
    ''' saves, and No clears errors so the close can go ahead, disposing explicitly when the MDI
    ''' parent is closing.
    ''' </summary>
    Private Sub frm_Materiais_Medidas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If (e.CloseReason = CloseReason.MdiFormClosing) Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Any error still shown, for example after a failed save, keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for all actions, reached both by shortcut keys and by the toolbar buttons
    ''' through SendKeys; each key counts only when Shift is not held.
    ''' </summary>
    Private Sub frm_Materiais_Medidas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Medida.Enabled Then
                    txt_Medida.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, unsaved edits of a user with change rights may be saved, if
                ' Verifica_Localizar accepts the current code; answering No clears errors so the
                ' search is not blocked.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_MEDIDAS", "CD_MEDIDA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' Caller tag set before the search opens; Localizar then loads whatever code is in
                ' Codigo_Pesquisado, and does nothing if it is still zero.
                frm_Nome = Me.Name & "_Medidas"

                Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Medidas")
                Localizar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus is moved before Cancelar reloads or resets the fields.
                If txt_Medida.Enabled Then
                    txt_Medida.Focus()
                End If

                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_MEDIDAS", "SEL_MATERIAIS_MEDIDAS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Medidas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: permissions come first because Novo calls Controla_Botoes, which reads
    ''' TbPermissoes, and TbMedida gets its connection before Novo because Gravar and Localizar open
    ''' it without passing one.
    ''' </summary>
    Private Sub frm_Materiais_Medidas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbMedida
                .ActiveConnection = ConexaoBd.CnBanco
                ' Client-side cursor, which lets Localizar rely on RecordCount to detect a missing
                ' record.
                .CursorLocation = 3
                Novo(0)
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Medida_GotFocus(sender As Object, e As EventArgs) Handles txt_Medida.GotFocus
        ComFocus(Me, txt_Medida, "Nome da Medida.")
    End Sub
    Private Sub txt_Medida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Medida.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Medida_LostFocus(sender As Object, e As EventArgs) Handles txt_Medida.LostFocus
        SemFocus(Me, txt_Medida)
    End Sub
    Private Sub txt_Medida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Medida.Validating
        Try
            ' An unchanged value (equal to txt_DescCampo) skips validation, leaving any existing
            ' error state as it is; Gravar repeats the empty check anyway.
            If txt_Medida.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Medida.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Medida, "O Nome da Medida é Obrigatório.")
            Else
                ' Calling without a message clears the error on this field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Medida)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Turns the click into this action's shortcut key, in SendKeys brace form, so the
            ' KeyDown handler runs the same path as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search shortcut, which affects the
            ' txt_DescCampo step in Localizar.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Medidas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another screen opened this form with the "CHAMOU_CADASTRO" tag and a positive
            ' code, that record is loaded once the form is visible.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Try
            ComFocus(Me, txt_OBS, "Observações Gerais.")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Try
            SemFocus(Me, txt_OBS)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for a saved record, one with a numeric code; the caller tag is
        ' set to this form before the history search opens.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
End Class
