' Maintains rows of TBL_FORMULARIOS on a Windows Forms screen: it creates, loads, edits, deletes
' and prints them, and it can store an attached .lay report file as bytes in the row. Every
' toolbar button queues a key through SendKeys. frm_Formularios_KeyDown turns each key into a call
' to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio, so mouse and keyboard share
' one path. Controla_Botoes sets the controls for new (1), edit (3) or view (4) mode, using the
' permission flags in TbPermissoes. TbFormularios, Caminho_Arquivo and the two snapshot arrays are
' shared between calls. Load must fill permissions and the connection before the first Novo.
Imports System.IO

Public Class frm_Formularios
    ''' <summary>
    ''' Stays open between calls. Localizar opens it on the SEL_FORMULARIOS row being viewed, and
    ''' Gravar then updates that same row in place. For a new record, Gravar reopens it on an empty
    ''' TBL_FORMULARIOS set so it can AddNew.
    ''' </summary>
    Private TbFormularios As New ADODB.Recordset
    ''' <summary>
    ''' Filled once by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags
    ''' gate every mode change, so it must be loaded before any call to Controla_Botoes.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Full path of the report file that Gravar will read into IM_RELATORIO. It is set by the file
    ''' dialog or by Localizar after it writes the stored copy to disk. Empty means no report is
    ''' saved.
    ''' </summary>
    Dim Caminho_Arquivo As String
    ''' <summary>
    ''' Screen snapshot taken on each entry into view mode. Each ReDim (0) leaves a one-element
    ''' array, which Controla_Botoes treats as "no baseline yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Takes button images by fixed position from the main form's shared image list. Reordering
    ''' that list changes every icon on this screen.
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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares an empty record, 3 unlocks the current record for editing, and 4 locks it
    ''' into view mode and logs changes. Any other value only runs the permission check and resets
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user who has none of the insert, delete or alter rights always gets a locked
            ' screen, whatever Comando asks for. The jump to Finaliza skips the mode logic.
            If TbPermissoes("X_INCLUIR").Value = False And _
                TbPermissoes("X_EXCLUIR").Value = False And _
                    TbPermissoes("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Finaliza
            End If

            Select Case Comando

                Case 1

                    If TbPermissoes("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If
                    ' Resets both snapshots so the next view-mode pass only records a baseline.
                    ' Without this, the new record's data would be compared with the previous
                    ' record's data.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' Clearing the path means a new record saves no report unless a file is picked
                    ' for it.
                    Caminho_Arquivo = ""
                    lk_Arquivo_Relatorio.Text = ""
                    frm_Principal.ErrorProvider.Clear()

                Case 3

                    ' Without alter permission, edit mode changes nothing and the screen stays as
                    ' it was.
                    If TbPermissoes("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False
                        If TbPermissoes("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If

                Case 4

                    Call Habilita_Campo(2, Me)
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
                    ' Example: right after a reset, Anterior has Length 1, so the first pass only
                    ' stores the baseline. On a later pass Anterior holds a full snapshot, and
                    ' both arrays are handed over with lbl_Cod.Text as the row key.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_FORMULARIOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' This assigns a reference, so Anterior now points to the same array object
                    ' that Atual holds.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

' Target of the GoTo in the no-permission branch, so the status text is reset on every path.
Finaliza:
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record exists in the database before printing, because the report filter is
    ''' built from lbl_Cod.Text.
    ''' </summary>
    Private Sub Relatorio()
        Try

            ' An unsaved record is saved first. If lbl_Cod is still not numeric afterwards (failed
            ' validation or a disabled Salvar), printing stops.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Example: with code 15 this holds {SEL_FORMULARIOS.CD_FORMULARIO} = 15, which limits
            ' the report to the current row.
            Ds_Formula_Relatorio = "{SEL_FORMULARIOS.CD_FORMULARIO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Formularios.lay", "RELAÇÃO DE FORMULÁRIOS CADASTRADOS.", _
                                  "Relatório de Formulários Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the button state keeps the shortcut key under the same permission and mode rules as
    ''' the button itself.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database, which discards unsaved edits. An unsaved
    ''' new record is simply cleared.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                ' Localizar reads this shared code and then resets it to 0.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A stored record is deleted by its code. An unsaved one is only discarded. Either way the
    ''' screen ends up empty in new mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Formulário : " & txt_Formulario.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_FORMULARIOS", "(CD_FORMULARIO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
            End If
            ' Novo(2) skips the save prompt and closes TbFormularios, so the next Gravar starts
            ' from a fresh empty set.
            Call Novo(2)
            If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0 a successful save switches the screen to view mode; other values skip that
    ''' step. Success leaves the key in lbl_Cod and reloads the row. Failure leaves btn_Salvar
    ''' enabled, which Novo and FormClosing check to decide whether to stop.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim SQL As String

            ' The disabled Salvar button also keeps the Save shortcut from writing in view mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab and waits for it, so the focused field loses focus and its own Validating
            ' handler runs before the checks below.
            SendKeys.SendWait("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' All three required-field checks run before the decision, so every empty field gets
            ' its error marker at once.
            If Trim(txt_Formulario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "Nome da Tela é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_NomeForm.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "Nome Form é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Modulo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modulo, "Código do Módulo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This also catches errors left by the Validating handlers, such as an unknown module
            ' code, not only the ones set just above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbFormularios
                SQL = ""
                ' State 0 means closed. WHERE CD_FORMULARIO = 0 opens an empty, updatable set that
                ' is used only to AddNew.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_FORMULARIOS WHERE (CD_FORMULARIO = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    SQL = "SELECT * FROM DBO.TBL_FORMULARIOS WHERE (CD_FORMULARIO = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' The creating user is written only on insert. CD_USUARIOAT below is written on
                ' every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_FORMULARIO").Value = txt_Formulario.Text
                .Fields("DS_NOMEFORM").Value = txt_NomeForm.Text
                .Fields("CD_MODULO").Value = txt_Modulo.Text

                ' A blank observation rule is stored as NULL, not as an empty string.
                If Trim(txt_Regra_OBS.Text) <> "" Then
                    .Fields("DS_REGRA_OBS").Value = txt_Regra_OBS.Text
                Else
                    .Fields("DS_REGRA_OBS").Value = DBNull.Value
                End If
                ' The combo index is stored as the flag value, and Localizar restores it the same
                ' way. Item order in the combos must match the stored values (index 0 means 0,
                ' index 1 means 1).
                .Fields("X_UTILIZA_DADOS_ADICIONAIS").Value = cmb_Dados_Adicionais.SelectedIndex
                .Fields("X_EXIBIR_GRUPO_RELATORIOS").Value = cmb_Exibir_Grupo_Relatorios.SelectedIndex
                If Trim(txt_Formulario_Adicional.Text) <> "" Then
                    .Fields("DS_ENDERECO_FORMULARIO").Value = txt_Formulario_Adicional.Text
                Else
                    .Fields("DS_ENDERECO_FORMULARIO").Value = DBNull.Value
                End If
                ' Uses the server's clock for the update time, not the workstation's.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Bytes are stored only when the name box is filled, a path is known and that file
                ' exists. In every other case both report columns become NULL, which removes any
                ' report stored before.
                If Trim(ed_Arquivo_Relatorio.Text) <> "" Then

                    If Trim(Caminho_Arquivo) <> "" Then
                        If File.Exists(Caminho_Arquivo) = True Then
                            Dim stream As New FileStream(Caminho_Arquivo, FileMode.Open, FileAccess.Read)
                            ' The upper bound is Length - 1, so the array holds exactly Length
                            ' bytes, and a single Read fills it.
                            Dim fileBytes(stream.Length - 1) As Byte
                            stream.Read(fileBytes, 0, fileBytes.Length)
                            stream.Close()

                            .Fields("IM_RELATORIO").Value = fileBytes
                            .Fields("DS_NOME_RELATORIO").Value = ed_Arquivo_Relatorio.Text
                        Else
                            .Fields("DS_NOME_RELATORIO").Value = DBNull.Value
                            .Fields("IM_RELATORIO").Value = DBNull.Value
                        End If
                    Else
                        .Fields("DS_NOME_RELATORIO").Value = DBNull.Value
                        .Fields("IM_RELATORIO").Value = DBNull.Value
                    End If
                Else
                    .Fields("DS_NOME_RELATORIO").Value = DBNull.Value
                    .Fields("IM_RELATORIO").Value = DBNull.Value
                End If

                ' Writes the insert or update. Until this line runs, the field assignments exist
                ' only in the recordset.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' View mode is entered before Localizar runs, so Localizar's own Controla_Botoes(4)
            ' then compares against this snapshot.
            If Comando = 0 Then Call Controla_Botoes(4)

            ' For a new record, the key the database assigned is read from the row just written.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = TbFormularios("CD_FORMULARIO").Value
                ' Sets every permission flag to 1 for CD_CODUSUARIO 0 on this form code, in both
                ' permission tables.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES " & _
                                "        SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 " & _
                                "WHERE CD_CODUSUARIO = 0 " & _
                                "AND CD_FORMULARIO = " & lbl_Cod.Text)
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                "SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 " & _
                                "WHERE CD_CODUSUARIO = 0 " & _
                                "AND CD_FORMULARIO = " & lbl_Cod.Text)
            End If
            ' Reloading through Localizar fills the fields that only the view provides, such as
            ' login names and the module description.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Drops pending field changes on the current row so they are not carried into the next
            ' save attempt.
            If TbFormularios.State = 1 AndAlso Not TbFormularios.BOF AndAlso Not TbFormularios.EOF Then TbFormularios.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose code is in Codigo_Pesquisado and fills the controls. If a report is
    ''' stored, it writes that report to rpt\Personalizado\ and points the link at the copy. A code
    ''' of 0 does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' The screen goes through Type_Cast before it is filled. The IsDBNull guards below
            ' leave a control untouched when its column is NULL.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbFormularios
                Dim SQL As String = ""
                If TbFormularios.State = 1 Then .Close()
                SQL = "SELECT CD_FORMULARIO, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, CD_MODULO, DS_MODULO, DS_LOGINAT, DS_FORMULARIO, " & _
                        "DS_NOMEFORM, DS_ENDERECO_FORMULARIO, DT_CADASTRO, DT_ATUALIZACAO, DS_NOME_RELATORIO, IM_RELATORIO, X_STATUS, " & _
                        "X_EXIBIR_GRUPO_RELATORIOS, X_CAMPO_PESQUISA, X_UTILIZA_DADOS_ADICIONAIS, DS_REGRA_OBS " & _
                        "FROM DBO.SEL_FORMULARIOS " & _
                        "WHERE (CD_FORMULARIO = " & Codigo_Pesquisado & ")"
                ' The row is opened updatable and kept open, because Gravar later edits this same
                ' row.
                TbFormularios.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                ' Reset at once, so a later Shown or a later search does not load this code again.
                Codigo_Pesquisado = 0
                SQL = String.Empty
                If IsNumeric(TbFormularios.Fields("CD_FORMULARIO").Value) = True Then lbl_Cod.Text = TbFormularios.Fields("CD_FORMULARIO").Value
                If IsNumeric(TbFormularios.Fields("CD_MODULO").Value) = True Then txt_Modulo.Text = TbFormularios.Fields("CD_MODULO").Value
                If IsDBNull(TbFormularios.Fields("DS_FORMULARIO").Value) = False Then txt_Formulario.Text = TbFormularios.Fields("DS_FORMULARIO").Value
                If IsDBNull(TbFormularios.Fields("DS_NOMEFORM").Value) = False Then txt_NomeForm.Text = TbFormularios.Fields("DS_NOMEFORM").Value
                If IsDate(TbFormularios.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = TbFormularios.Fields("DT_CADASTRO").Value
                If IsDate(TbFormularios.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = TbFormularios.Fields("DT_ATUALIZACAO").Value
                cmb_Dados_Adicionais.SelectedIndex = Convert.ToInt32(TbFormularios.Fields("X_UTILIZA_DADOS_ADICIONAIS").Value)
                cmb_Exibir_Grupo_Relatorios.SelectedIndex = Convert.ToInt32(TbFormularios.Fields("X_EXIBIR_GRUPO_RELATORIOS").Value)
                If IsDBNull(TbFormularios.Fields("DS_REGRA_OBS").Value) = False Then txt_Regra_OBS.Text = TbFormularios.Fields("DS_REGRA_OBS").Value
                If IsDBNull(TbFormularios.Fields("DS_ENDERECO_FORMULARIO").Value) = False Then txt_Formulario_Adicional.Text = TbFormularios.Fields("DS_ENDERECO_FORMULARIO").Value
                ' The local copy is made only when both the name and the bytes are present. A NULL
                ' name clears the report controls. A name without bytes leaves them as they were.
                If IsDBNull(TbFormularios.Fields("DS_NOME_RELATORIO").Value) = False Then
                    If IsDBNull(TbFormularios.Fields("IM_RELATORIO").Value) = False Then

                        ed_Arquivo_Relatorio.Text = TbFormularios.Fields("DS_NOME_RELATORIO").Value

                        ' Both folders are created if missing, but only Personalizado is used
                        ' here.
                        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\rpt\Personalizado\") = False Then
                            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\rpt\Personalizado\")
                        End If

                        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\rpt\Grafico\") = False Then
                            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\rpt\Grafico\")
                        End If

                        ' GetFullPath normalises the folder path, which keeps its trailing
                        ' backslash for the comparison below.
                        Dim Pasta_Relatorio As String = Path.GetFullPath(My.Application.Info.DirectoryPath & "\rpt\Personalizado\")
                        Dim Arquivo_Local As String = Path.GetFullPath(Path.Combine(Pasta_Relatorio, ed_Arquivo_Relatorio.Text))

                        ' Accepts only a file directly inside the folder. Example: "rel.lay"
                        ' resolves to the folder plus rel.lay and passes. "..\rel.lay" resolves to
                        ' the parent folder and fails, as does a rooted name. A failed name writes
                        ' nothing and clears the link.
                        If Path.GetFileName(Arquivo_Local) <> "" AndAlso _
                           String.Equals(Path.GetDirectoryName(Arquivo_Local) & "\", Pasta_Relatorio, StringComparison.OrdinalIgnoreCase) Then

                            ' The old copy is removed so the stored version always replaces it.
                            If File.Exists(Arquivo_Local) = True Then
                                File.Delete(Arquivo_Local)
                            End If

                            Dim abyBuffer As Byte() = .Fields("IM_RELATORIO").Value
                            Dim ms As New MemoryStream(abyBuffer)

                            ' Creates an empty file. The FileStream below then writes from offset
                            ' 0, so no bytes from an earlier, longer file can remain.
                            File.CreateText(Arquivo_Local).Close()

                            Dim fs As New FileStream(Arquivo_Local, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)

                            ' The MemoryStream wraps the same buffer, so its length equals the
                            ' buffer length and the whole report is written.
                            fs.Write(abyBuffer, 0, CType(ms.Length, Integer))

                            fs.Close()

                            lk_Arquivo_Relatorio.Text = Arquivo_Local
                            ' Pointing the path at the local copy means a later save reads the
                            ' report back from this file.
                            Caminho_Arquivo = Arquivo_Local
                        Else
                            lk_Arquivo_Relatorio.Text = ""
                            Caminho_Arquivo = ""
                        End If
                    End If

                Else
                    ed_Arquivo_Relatorio.Text = ""
                    lk_Arquivo_Relatorio.Text = ""
                    Caminho_Arquivo = ""
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' These descriptions exist only in the view; Gravar never writes them.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_MODULO").Value) = False Then lbl_Modulo.Text = .Fields("DS_MODULO").Value
            End With

            ' Validating handlers compare a field's text with txt_DescCampo and skip when they
            ' match, so a freshly loaded value is not flagged again.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's New action. It obeys the button state and offers to save an edit
    ''' first. Comando 2 comes from Excluir and closes the recordset. Every value that gets past the
    ''' checks ends with an empty screen in mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Salvar still being enabled means the save failed. Stopping here keeps
                        ' the user's input instead of clearing it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbFormularios.State = 1 Then TbFormularios.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets if open and releases them before Libera_Form.
    ''' </summary>
    Private Sub frm_Formularios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbFormularios.State = 1 Then TbFormularios.Close()
            TbFormularios = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys held in the shared Cd_* codes. The toolbar buttons
    ''' send these same keys. Each branch ignores the key when Shift is held.
    ''' </summary>
    Private Sub frm_Formularios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, an edited record that already exists (checked through
                ' Verifica_Localizar) may be saved. Answering No clears its error markers.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FORMULARIOS", "CD_FORMULARIO", 0) = True Then
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Error markers that remain, for example from a save that failed validation, block
                ' the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' The search screen is told which list to show. Localizar then loads whatever is
                ' in Codigo_Pesquisado, and 0 leaves the screen unchanged.
                frm_Nome = Me.Name & "_Formularios"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Formularios", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Formulario.Enabled = True Then txt_Formulario.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FORMULARIOS", "SEL_FORMULARIOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form passes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Formularios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Formulario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario.GotFocus
        Try
            Call ComFocus(Me, txt_Formulario, "Nome da Tela.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Formulario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario.LostFocus
        Try
            Call SemFocus(Me, txt_Formulario, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A value equal to txt_DescCampo is left alone. Otherwise a blank name sets the error marker,
    ''' and any other text clears it with an empty message.
    ''' </summary>
    Private Sub txt_Formulario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Formulario.Validating
        Try
            If txt_Formulario.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Formulario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "Nome da Tela é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Formulario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' SendKeys.Send only queues the key. The action itself runs later in frm_Formularios_KeyDown,
    ''' like the other toolbar buttons below.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search button records this form as the caller before sending its key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NomeForm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeForm.GotFocus
        Try
            Call ComFocus(Me, txt_NomeForm, "Nome do Form.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opens this one with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' code, that record is loaded right after the Load handler's Novo(0).
    ''' </summary>
    Private Sub frm_Formularios_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NomeForm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeForm.LostFocus
        Try
            Call SemFocus(Me, txt_NomeForm, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo runs Controla_Botoes, and the
    ''' connection and client cursor must be set before any Open on TbFormularios.
    ''' </summary>
    Private Sub frm_Formularios_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbFormularios
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter rights, and prompts only when Editar is disabled, meaning a
    ''' record is being created or edited.
    ''' </summary>
    Private Sub frm_Formularios_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbOKCancel (1) plus vbAbortRetryIgnore (2) gives style 3, which shows Yes,
                    ' No and Cancel. vbDefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbAbortRetryIgnore + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            ' A save that failed leaves Salvar enabled, and the screen stays open.
                            If btn_Salvar.Enabled = True Then e.Cancel = True : Exit Sub
                            GoTo Temp
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI window is closing, the form is disposed right
                            ' away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
' Reached after a successful save, after No, or when nothing is being edited. The close is
' cancelled while any error marker remains.
Temp:
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NomeForm_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NomeForm.Validating
        Try
            If txt_NomeForm.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_NomeForm.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "Nome do Form é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeForm, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modulo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modulo.GotFocus
        Try
            Call ComFocus(Me, txt_Modulo, "Código do Módulo.", 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modulo.LostFocus
        Try
            Call SemFocus(Me, txt_Modulo, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modulo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Modulo.KeyPress
        ' Each typed character goes through Numeros by its code, and the returned code becomes the
        ' character that is accepted.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Modulo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Modulo.KeyDown
        Try
            ' The field's search key opens the module search, the same as its button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Modulo_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code is looked up in TBL_FORMULARIOS_MODULOS. An unknown code sets an error and
    ''' cancels so focus stays in the field. A known code fills lbl_Modulo and clears the error.
    ''' Non-numeric text, including blank, sets an error without cancelling.
    ''' </summary>
    Private Sub txt_Modulo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Modulo.Validating
        Try
            If txt_Modulo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Modulo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Módulo."
                Application.DoEvents()
                Dim TbPesquisa As New ADODB.Recordset
                Dim SQL As String
                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The IsNumeric check above means only numeric text reaches this query string.
                    SQL = "SELECT DS_MODULO FROM DBO.TBL_FORMULARIOS_MODULOS WHERE CD_MODULO = " & txt_Modulo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modulo, "Nenhum Módulo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Modulo.Text = .Fields("DS_MODULO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modulo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbPesquisa = Nothing
                End With
            Else
                lbl_Modulo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modulo, "Código do Módulo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic search with frm_Nome set to "frm_Formularios_Modulos".
    ''' </summary>
    Private Sub btn_Modulo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Modulo.Click
        Try
            frm_Nome = Me.Name & "_Modulos"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is available only for a record that has already been saved.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Regra_OBS_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_OBS.GotFocus
        Call ComFocus(Me, txt_Regra_OBS, "Regra para Observação do Item Emissão Nota Fiscal.", 0)
    End Sub

    Private Sub txt_Regra_OBS_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_OBS_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_OBS.LostFocus
        Call SemFocus(Me, txt_Regra_OBS, 1)
    End Sub

    Private Sub btn_Regra_OBS_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regra_OBS.Click
        ' Works only for a saved record whose form name is one of the two listed. Example:
        ' "frm_Ordem_Servico_Produtos" sets frm_Chamou to "frm_Ordem_Servico_Produtos_Regra_OBS".
        ' Any other name gets a warning.
        If IsNumeric(lbl_Cod.Text) = True AndAlso Trim(txt_NomeForm.Text) <> "" Then
            Select Case txt_NomeForm.Text
                Case "frm_Ordem_Servico_Servicos"
                    frm_Chamou = txt_NomeForm.Text & "_Regra_OBS"
                Case "frm_Ordem_Servico_Produtos"
                    frm_Chamou = txt_NomeForm.Text & "_Regra_OBS"
                Case Else
                    MsgBox("Regra não Habilitada para o Programa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
            End Select
            Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
        End If
    End Sub

    Private Sub txt_Arquivo_Relatorio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Arquivo_Relatorio.GotFocus
        Call ComFocus(Me, ed_Arquivo_Relatorio, "Nome do Arquivo.", 0)
    End Sub

    Private Sub txt_Arquivo_Relatorio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Arquivo_Relatorio.LostFocus
        Call SemFocus(Me, ed_Arquivo_Relatorio, 1)
    End Sub

    Private Sub txt_Arquivo_Relatorio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Arquivo_Relatorio.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Stores the chosen .lay file's full path in Caminho_Arquivo but shows only its name. The file
    ''' is read into the database on the next save.
    ''' </summary>
    Private Sub btn_Arquivo_Relatorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Arquivo_Relatorio.Click
        Try

            Dim ofb As New OpenFileDialog
            ofb.Title = "Selecione o Documento"
            ofb.Filter = "Documento (*.lay) |*.lay"

            If ofb.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Caminho_Arquivo = ofb.FileName

                Dim DadosArquivo As New FileInfo(Caminho_Arquivo)

                ed_Arquivo_Relatorio.Text = DadosArquivo.Name

                lk_Arquivo_Relatorio.Text = DadosArquivo.Name

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Nome_Relatorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar_Nome_Relatorio.Click

        ' The next save will store NULL in both report columns.
        Caminho_Arquivo = ""

        ed_Arquivo_Relatorio.Text = ""

        lk_Arquivo_Relatorio.Text = ""

    End Sub

    Private Sub lk_Arquivo_Relatorio_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lk_Arquivo_Relatorio.LinkClicked

        ' Opens the file with the program the shell associates with it, and only when the file
        ' exists.
        If File.Exists(Caminho_Arquivo) = True Then
            Process.Start(Caminho_Arquivo) 'executa arquivo 
        End If

    End Sub

    Private Sub txt_Formulario_Adicional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario_Adicional.GotFocus
        Call ComFocus(Me, txt_Formulario_Adicional, "Nome do Formulário Adicional.", 0)
    End Sub

    Private Sub txt_Formulario_Adicional_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulario_Adicional.LostFocus
        Call SemFocus(Me, txt_Formulario_Adicional, 1)
    End Sub

    Private Sub txt_Formulario_Adicional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Formulario_Adicional.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Any file type may be chosen. Only its full path is kept, saved as DS_ENDERECO_FORMULARIO,
    ''' and the file contents are never stored.
    ''' </summary>
    Private Sub btn_Formulario_Adicional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Formulario_Adicional.Click

        Try
            Dim ofb As New OpenFileDialog
            ofb.Title = "Selecione o Documento"
            ofb.Filter = "Documento (*.*) |*.*"

            If ofb.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                txt_Formulario_Adicional.Text = ofb.FileName
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Limpar_Formulario_Adicional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar_Formulario_Adicional.Click

        ' Blank text is saved as NULL in DS_ENDERECO_FORMULARIO.
        txt_Formulario_Adicional.Text = ""

    End Sub

End Class
