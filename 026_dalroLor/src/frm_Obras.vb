' Maintains the register of works: it loads one row from the SEL_OBRAS view by code, shows it in
' text boxes, and writes new or edited rows back to TBL_OBRAS through a pessimistic ADODB
' recordset. Most toolbar buttons only send their configured hotkey, so actions run through the
' KeyDown dispatcher into Novo, Gravar, Localizar, Alterar, Excluir, Cancelar and Relatorio.
' Controla_Botoes sets the screen state (1 new, 3 editing, 4 viewing) from the permission flags
' that Load reads into TbPermissoes, so permissions must be loaded before the first Novo call. The
' shared Codigo_Pesquisado value is the hand-off between steps: callers set it, Localizar consumes
' it and resets it to 0, and Gravar and Cancelar reload the record through it.
Imports ADODB
Public Class frm_Obras

#Region "VARIÁVEIS"

    ''' <summary>
    ''' Holds the record currently shown or being saved. Its open state decides Gravar's path: when
    ''' closed, Gravar opens an empty result to add into; when open after Localizar, the loaded row
    ''' is edited in place.
    ''' </summary>
    Dim TbObras As Recordset = New Recordset
    ''' <summary>
    ''' Single permission row for this form and user, with the X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags read by Controla_Botoes, Relatorio, FormClosing and KeyDown. It stays open until the
    ''' form closes.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset
    Dim CEP As String
    Dim Ds_UF As String
    ''' <summary>
    ''' Screen values captured at the latest Localizar. Controla_Botoes compares them with the
    ''' previous capture to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Values from the prior load. Controla_Botoes(1) resets this to one element, so the first load
    ''' after a new record writes no log entry.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#End Region

    ''' <summary>
    ''' Builds a query on the permissions view filtered by this form's Name and the logged user's
    ''' code, and opens it into TbPermissoes. If all three flags are False, it appends a read-only
    ''' marker to the form caption. Load uses Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQL As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '----------------------
            'Busca Detalhes da Permissão de Acesso do Usuario para o Formulário Aberto!
            '----------------------
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "')" & _
                  " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The current method name and form name are passed along, together with the open mode
            ' 0, for the helper's own use.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL)
            SQL = System.String.Empty

            '----------------------
            'Verifica Permissão de Acesso do Usuario para o Formulário Aberto!
            '----------------------
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            'Adiciona Imagens para os Botões
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Indices 0 to 9 map to the toolbar buttons in order and come from the main form's
            ' shared image list. Each index must exist there, or this line throws and the Catch
            ' reports the error.
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            ' The history button uses index 96 of the same list, and the detail button uses index
            ' 10.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state for a mode: 1 starts a blank record, 3 starts editing a
    ''' loaded one, and 4 shows a loaded record. Any other value only updates the status text. It
    ''' reads TbPermissoes, so the permission row must already be open.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            '----------------------
            'Verifica as Permissões de Acesso do Usuario ao Formulário Aberto!
            'Se Sem Poder de Alteração/Exclusão, Usuario tem Apenas Leitura e Desabilita Functions do Botões
            '----------------------
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1

                        ' In new mode, fields unlock only with the add permission. Without it the
                        ' form still clears, but the user cannot type or save.
                        If TbPermissoes("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Shrinking both arrays to one element marks "no loaded record". The next
                        ' mode-4 pass then skips the log write, because its Length > 1 test fails.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Detalhamento.Enabled = False

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Fills the code box with the value Busca_MaxItem returns for CD_OBRA.
                        ' lbl_Cod is left as Type_Cast set it, and its non-numeric value is what
                        ' tells Gravar to insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_OBRA", "TBL_OBRAS", "")

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' Edit mode does nothing at all without the alter permission, so the
                        ' buttons stay as mode 4 left them.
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

                    ' View mode after a load or save: fields lock, New and Edit follow their
                    ' permissions, and Save, Delete and Cancel turn off. Because Edit is enabled
                    ' only here, several methods treat "Edit disabled" as meaning unsaved work is
                    ' on screen.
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

                        btn_Detalhamento.Enabled = True

                        'Carrega Vetor Dados Atual com os Dados da Tela para Validar com o Vetor Anterior na Gravação
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A Length above 1 means an earlier load captured real values. For
                        ' example, load record 7 (Anterior becomes the capture), edit and save:
                        ' Gravar calls Localizar, which recaptures into Atual, and both arrays go
                        ' to Grava_Vetor_Dados_Tela for record 7.
                        If Vetor_Dados_Anterior.Length > 1 Then

                            'Passa Vetor para Validar e Gravar em Log_Alterações
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_OBRAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        'Guarda Vetor Dados Anterior para Validar alterações de Sql Update ou Insert
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current record. An unsaved record is saved first, and the report is skipped if
    ''' there is still no numeric code, for example when validation stopped the save.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else

                If TbPermissoes("X_ALTERAR").Value = True Then

                    ' A disabled Edit button means the form is in new or edit mode, so the user is
                    ' asked whether to save before printing. Answering No prints the stored row,
                    ' not the text on screen.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter restricts the view to one code, so lbl_Cod 15 gives
            ' {SEL_OBRAS.CD_OBRA} = 15.
            Ds_Formula_Relatorio = "{SEL_OBRAS.CD_OBRA} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Obras.lay", "RELAÇÃO DE OBRAS CADASTRADAS.", "Relatório de Obras Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only acts while Edit is enabled, which is view mode with the alter permission. It then
    ''' switches to mode 3 and focuses the name field if that field is unlocked.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled Then

                Call Controla_Botoes(3)

                If txt_Obra.Enabled Then txt_Obra.Focus()

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar, while a
    ''' record that was never saved is cleared and the form returns to new mode.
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

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the shown record after confirmation, or abandons an unsaved new entry. In both cases
    ''' it ends in Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled Then

                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) Then

                    ' DefaultButton2 makes No the default answer, so pressing Enter does not
                    ' delete anything.
                    If MsgBox("Confirma Exclusão da Obra : " & txt_Obra.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                    Call Loading_Inicia(False)

                    'Deleta Registro
                    Call Deleta_Dados("TBL_OBRAS", "(" & "CD_OBRA" & " = " & lbl_Cod.Text & ")")

                Else

                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                End If

                ' Mode 2 closes TbObras, so the next Gravar opens a fresh empty recordset instead
                ' of writing over the deleted row.
                Call Novo(2)

                If txt_Obra.Enabled Then txt_Obra.Focus()

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates and then inserts or updates the shown record. Afterwards it reloads it through
    ''' Localizar, which puts the form in view mode and writes the change log. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Save is enabled only in new or edit mode with the matching permission, so calls from
            ' Relatorio, Novo, FormClosing and KeyDown do nothing in view or read-only mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Tabbing away from the focused control raises its Validating event first, so errors
            ' for the field being typed in are set before the ErrorProvider check below.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '----------------------
            'Verifica se Campos Obrigatórios foram Preenchidos!
            '----------------------
            If Trim(txt_Obra.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nome da Obra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '----------------------
            'Trata erros de Preenchimento Obrigatório pelo ErrorProvider
            'O Mesmo com Bug, para sua funcionalidade
            '----------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbObras

                Dim SQL As String = ""

                ' State 0 is a closed recordset. That happens for a new entry after Novo(2) or on
                ' first use. A query with CD_OBRA = 0 matches no row but gives the field layout
                ' that AddNew needs.
                If .State = 0 Then

                    SQL = "SELECT * FROM DBO.TBL_OBRAS WHERE (CD_OBRA = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = System.String.Empty

                End If

                ' A non-numeric lbl_Cod means an unsaved entry, so a row is added and the creating
                ' user is stamped once. Otherwise the row loaded by Localizar is edited in place,
                ' and only the updating user and date change.
                If Not IsNumeric(lbl_Cod.Text) Then

                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_OBRA").Value = txt_Obra.Text
                .Fields("NR_CD_OBRA").Value = txt_Nr_Cod_Obra.Text
                .Fields("NR_CD_ART").Value = txt_Nr_Cod_Art.Text

                .Fields("NR_CD_ENCAP").Value = txtCodigoEncapsulamento.Text


                ' The update timestamp comes from the database server through
                ' Busca_DataHora_Servidor, so it does not depend on the client clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, the code is taken from Busca_Identity for TBL_OBRAS and shown in
            ' lbl_Cod.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_OBRAS")
            End If

            ' Putting the code into Codigo_Pesquisado makes Localizar reopen the saved row from
            ' the view. That refreshes joined fields such as the login names and switches the form
            ' to mode 4.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending edits are undone only when the recordset is open and positioned on a row. An
            ' error before Open leaves nothing to cancel.
            If TbObras.State = 1 AndAlso Not TbObras.BOF AndAlso Not TbObras.EOF Then TbObras.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado into the controls and puts the form in
    ''' view mode. A code of 0 makes the call do nothing, so callers must set the code first.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado <> 0 Then

                ' Type_Cast runs before the fields are filled. Null columns are skipped below, so
                ' those controls keep whatever state this call leaves.
                Call Type_Cast(Me)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()

                Call Loading_Inicia(False)

                'Busca a Obra de acordo com o Código Informado.
                With TbObras

                    Dim SQL As String = ""

                    ' Closing first lets the same recordset be reopened for each new code. A
                    ' pessimistic dynamic open keeps the row editable for a later Gravar.
                    If .State = 1 Then .Close()

                    SQL = "SELECT * FROM DBO.SEL_OBRAS WHERE (CD_OBRA = " & Codigo_Pesquisado & ")"

                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ' Resetting the code at once means repeated calls, for example from Shown or
                    ' after the search dialog, do nothing unless a caller sets a new code.
                    Codigo_Pesquisado = 0
                    SQL = System.String.Empty

                    ' CD_OBRA fills both the hidden key label, which drives insert versus update,
                    ' and the visible search box.
                    If IsNumeric(TbObras("CD_OBRA").Value) Then lbl_Cod.Text = TbObras("CD_OBRA").Value
                    If IsNumeric(TbObras("CD_OBRA").Value) Then txt_Codigo.Text = TbObras("CD_OBRA").Value

                    If Not IsDBNull(TbObras("DS_OBRA").Value) Then txt_Obra.Text = TbObras("DS_OBRA").Value
                    If Not IsDBNull(TbObras("NR_CD_OBRA").Value) Then txt_Nr_Cod_Obra.Text = TbObras("NR_CD_OBRA").Value
                    If Not IsDBNull(TbObras("NR_CD_ART").Value) Then txt_Nr_Cod_Art.Text = TbObras("NR_CD_ART").Value

                    If Not IsDBNull(TbObras("NR_CD_ENCAP").Value) Then txtCodigoEncapsulamento.Text = TbObras("NR_CD_ENCAP").Value

                    If IsDate(TbObras("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbObras("DT_CADASTRO").Value
                    If IsDate(TbObras("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbObras("DT_ATUALIZACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    'Dados de Cadastro e Atualização buscando o Login de Usuário
                    If Not IsDBNull(TbObras("DS_LOGIN").Value) Then lbl_Usuario.Text = TbObras("DS_LOGIN").Value
                    If Not IsDBNull(TbObras("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbObras("DS_LOGINAT").Value

                End With

                ' Validating handlers skip a field whose text equals txt_DescCampo. Storing the
                ' focused control's loaded text stops that field from being checked as if the user
                ' had changed it.
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

                ' Mode 4 also captures the screen values and, after an earlier load, logs the
                ' differences.
                Call Controla_Botoes(4)

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request that needs New enabled and offers to save
    ''' pending edits. Comando 2 comes after a delete and closes the recordset. Other values only
    ''' reset the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                ' Edit disabled means new or edit mode, so there may be unsaved input. Gravar
                ' itself does nothing if Save is off.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If

            End If

            If Comando = 2 Then

                If TbObras.State = 1 Then TbObras.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Frees both recordsets and hands the form to Libera_Form once it has closed.
    ''' </summary>
    Private Sub frm_Obras_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            'Descarrega Dados da Memoria - Tabela.
            If TbObras.State = 1 Then TbObras.Close()
            TbObras = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Asks about unsaved work before closing, but only for users with the alter permission, since
    ''' only they can be in an editing state. Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Obras_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.No

                            'Apaga Erros do ErrorProvider, pois, por Bug na Procedure Verifica_ErrorProvider
                            'o Mesmo só funciona na primeira Vez que é Estanciado na memória
                            frm_Principal.ErrorProvider.Clear()
                            ' When the main MDI window is closing, declining to save disposes this
                            ' form directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                End If

                'Trata erros de Preenchimento Obrigatório pelo ErrorProvider
                'O Mesmo com Bug, para sua funcionalidade
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher: each configurable key (Cd_Novo, Cd_Salvar and the rest), pressed without
    ''' Shift, runs one action. The toolbar buttons send these same keys, so keyboard and mouse
    ''' share one path.
    ''' </summary>
    Private Sub frm_Obras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False

                Call Novo(0)

                If txt_Obra.Enabled Then txt_Obra.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                'Localizar.
                e.Handled = False

                If TbPermissoes("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        ' Before searching in new or edit mode, the user is offered a save when
                        ' Verifica_Localizar returns True for the current code. Otherwise stale
                        ' errors are cleared so they do not block the search.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_OBRAS", "CD_OBRA", 0) Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Call Gravar(0)

                            Else

                                'Apaga Erros do ErrorProvider, pois, por Bug na Procedure Verifica_ErrorProvider
                                'o Mesmo só funciona na primeira Vez que é Estanciado na memória
                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                'Trata erros de Preenchimento Obrigatório pelo ErrorProvider
                'O Mesmo com Bug, para sua funcionalidade
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_nome tells the shared search form which screen opened it. Localizar then
                ' loads whatever code Codigo_Pesquisado holds when the dialog returns, and does
                ' nothing if it is 0.
                frm_nome = Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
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

                ' Focus moves before Cancelar runs, which lets the field being left validate
                ' first.
                If txt_Obra.Enabled Then txt_Obra.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                'Mostra Informações das Tabelas Utilizadas neste Formulário.
                Call Informacao_Tabelas(Me, "TBL_OBRAS", "SEL_OBRAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False
                Call Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Obras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Obras_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            'Busca Permissões de Acesso do Usuario Logado.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Adiciona Dicas para BarraMenus
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Adiciona Icones para Menus
            Call Carrega_Imagens()

            'Carrega Configurações do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Carrega Foco nos txts
            Call Cria_TxtFoco(Me)

            With TbObras

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus

        Call ComFocus(Me, txt_Obra, "Nome da Obra.", 0)

    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus

        Call SemFocus(Me, txt_Obra, 1)

    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress

        ' Each typed character passes through Letras, which returns the character to keep. The
        ' same filter applies to the other text fields.
        e.KeyChar = CChar(Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating

        Try

            ' An unchanged value, equal to the text recorded in txt_DescCampo, skips validation.
            If txt_Obra.Text = txt_DescCampo Then
                Exit Sub
            End If

            '----------------------
            'Verifica se Campo Obrigatório foi Preenchido!
            '----------------------
            If Trim(txt_Obra.Text) = "" Then
                ' The name is the only required field. A blank or all-space value sets the error,
                ' and any other text passes an empty message, which keeps Gravar's ErrorProvider
                ' check in step with what is typed.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "O Nome da Obra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Nr_Cod_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Cod_Obra.GotFocus

        Call ComFocus(Me, txt_Nr_Cod_Obra, "Código da Obra.", 0)

    End Sub

    Private Sub txt_Nr_Cod_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Cod_Obra.LostFocus

        Call SemFocus(Me, txt_Nr_Cod_Obra, 1)

    End Sub

    Private Sub txt_Nr_Cod_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nr_Cod_Obra.KeyPress

        e.KeyChar = CChar(Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Nr_Cod_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Cod_Obra.Validating

        Try

            If txt_Nr_Cod_Obra.Text = txt_DescCampo Then
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub


    Private Sub txt_Nr_Cod_Art_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Cod_Art.GotFocus

        Call ComFocus(Me, txt_Nr_Cod_Art, "Código ART.", 0)

    End Sub

    Private Sub txt_Nr_Cod_Art_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Cod_Art.LostFocus

        Call SemFocus(Me, txt_Nr_Cod_Art, 1)

    End Sub

    Private Sub txt_Nr_Cod_Art_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nr_Cod_Art.KeyPress

        e.KeyChar = CChar(Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Nr_Cod_Art_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Cod_Art.Validating

        Try

            If txt_Nr_Cod_Art.Text = txt_DescCampo Then
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Attached to txtCodigoEncapsulamento and also to txt_Nr_Cod_Art, applying the same Letras
    ''' filter.
    ''' </summary>
    Private Sub txtCodigoEncapsulamentoKeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nr_Cod_Art.KeyPress, txtCodigoEncapsulamento.KeyPress

        e.KeyChar = CChar(Letras(e.KeyChar, False))

    End Sub

    ''' <summary>
    ''' Attached to both controls, but it compares only txtCodigoEncapsulamento against
    ''' txt_DescCampo. It sets no error either way.
    ''' </summary>
    Private Sub txtCodigoEncapsulamentoValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Cod_Art.Validating, txtCodigoEncapsulamento.Validating

        Try

            If txtCodigoEncapsulamento.Text = txt_DescCampo Then
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub


    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            ' Turns the click into the configured key through Busca_Descricao_Tecla, so KeyDown
            ' performs the action with its permission and state checks.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou records this form as the caller before the search key reaches KeyDown.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Obra_TextChanged(sender As Object, e As EventArgs) Handles txt_Obra.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_nome set to CHAMOU_CADASTRO and a positive
    ''' Codigo_Pesquisado, that record loads as soon as the form is shown. Otherwise Load has
    ''' already left it in new mode.
    ''' </summary>
    Private Sub frm_Obras_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case frm_nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history needs a saved record, so this does nothing without a numeric code.
        ' frm_nome tells the log search form which screen called it.
        If IsNumeric(lbl_Cod.Text) Then

            frm_nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

#Region "TxBox Codigo"

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' The character goes to Numeros as its Int32 code and comes back as a character, so only
        ' what Numeros keeps reaches the code box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Typing a code and leaving the box loads that record. The box only searches; it is never
    ''' written as the key of a new row.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric or empty input does nothing. For example, entering 42 runs a check query
            ' on TBL_OBRAS for code 42 before any load.
            If IsNumeric(txt_Codigo.Text) Then

                Dim Rst_RecordSet As Recordset = New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Rst_RecordSet
                    Dim SQL As String
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of matches,
                    ' which the test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_OBRA FROM DBO.TBL_OBRAS WHERE (CD_OBRA = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_RecordSet, SQL)
                    SQL = System.String.Empty
                    ' If found, the code is handed to Localizar. If not, the user is told, the box
                    ' is cleared, and Novo(0) resets the form, first offering to save pending
                    ' edits.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_OBRA").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        If txt_Obra.Enabled Then txt_Obra.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    ' The temporary recordset is closed and released on both paths. Only TbObras
                    ' stays open for editing.
                    .Close()
                End With

                Rst_RecordSet = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

    Private Sub btn_Endereco_Click(sender As Object, e As EventArgs) Handles btn_Endereco.Click
        ' The address detail opens only for a saved record, with frm_nome naming this form as the
        ' caller and mode 1 passed to Centra_Detalhamento.
        If IsNumeric(lbl_Cod.Text) Then
            frm_nome = Name
            Call Centra_Detalhamento(frm_Obras_Endereco, 1)
        End If
    End Sub

End Class
