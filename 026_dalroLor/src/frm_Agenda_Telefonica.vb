' Maintains a phone-book of contacts. Contacts are listed in a grid filtered by an alphabet tab
' and by whatever is typed in the fields, and one contact at a time is loaded, created, edited,
' deleted or saved through the shared ADODB recordset TbAgenda. Toolbar buttons do not act
' directly: each sends its command key, so every action passes through the form's KeyDown handler.
' Button and field states come from Controla_Botoes, which reads the permission recordset filled
' at Load, so Load must run before anything that reads TbPermissoes. Whether lbl_Cod holds a
' number decides throughout whether the current record is new or saved, and a disabled btn_Editar
' is read as "editing in progress".
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial

Public Class frm_Agenda_Telefonica
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Current contact's recordset. Localizar opens it on the SEL_AGENDA_TELEFONICA view, and
    ''' Gravar opens it on TBL_AGENDA_TELEFONICA. When the record is already saved, Gravar writes
    ''' into whatever row Localizar left open. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbAgenda             As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form, filled by Get_Permissao_Usuario at Load. Its X_INCLUIR,
    ''' X_EXCLUIR and X_ALTERAR fields are compared with True/False to decide which buttons are
    ''' enabled.
    ''' </summary>
    Dim TbPermissoes         As New ADODB.Recordset
#Region " Procedimentos "
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed position, 0 to 9.
    ''' The image list order must match this button order, or the buttons show the wrong icons.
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
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets fields and buttons for a form state: 1 after Novo, 3 for Alterar, 4 after a save,
    ''' cancel or load. Any other value only runs the common part at the end. For example, a user
    ''' with only X_INCLUIR gets Novo enabled and Editar disabled under 4. A user with none of the
    ''' three rights always gets the read-only branch, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status text repaint before the menu is reconfigured.
            System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

            ' Uses And rather than AndAlso, so all three permission fields are read on every call.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo is called with 2 wherever Salvar ends up disabled, and with 1
                ' wherever it ends up enabled.
                Call Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' In new mode Excluir is enabled along with Salvar. Because lbl_Cod is not yet
                    ' numeric, Excluir then only asks to cancel the unsaved entry.
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this branch changes nothing, leaving the buttons as they
                    ' were.
                    Case 3 'Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' Editar is re-enabled here. The other handlers read an enabled Editar as "no
                    ' edit in progress".
                    Case 4 'Cancelar ou Gravar
                        Call Procedures.Habilita_Campo(2, Me)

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
                End Select
            End If

            ' Runs for every state, so the grid and tabs are usable again after any command.
            dgv_Contatos.Enabled = True
            tab_Principal.Enabled = True
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report selection formula in the shared Ds_Formula_Relatorio, using the report's
    ''' {VIEW.FIELD} syntax. It always starts with CD_CONTATO &gt; 0 so each optional clause can be
    ''' appended with AND. With entity 15 and DDD 11 it becomes "{...CD_CONTATO} &gt; 0 AND
    ''' {...CD_ENTIDADE} = 15 AND {...NR_DDD} = '11'". The entity code is appended unquoted and the
    ''' DDD quoted.
    ''' </summary>
    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The print-settings form is set up before the formula is written, and the report is
            ' opened afterwards by Centra_Relatorio.
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_AGENDA_TELEFONICA.CD_CONTATO} > 0"

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SEL_AGENDA_TELEFONICA.CD_ENTIDADE} = " & txt_Entidade.Text
            End If

            If Trim(txt_DDD.Text) <> "" Then
                Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SEL_AGENDA_TELEFONICA.NR_DDD} = '" & txt_DDD.Text & "'"
            End If

            Call Procedures.Centra_Relatorio("rel_Agenda_Telefonica.lay", _
                                             "AGENDA TELEFÔNICA.", _
                                             "Agenda Telefônica", _
                                             Nothing, _
                                             "", _
                                             0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when Editar is enabled, so the edit key does nothing while a record is being
    ''' created or edited.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled Then
                Call Controla_Botoes(3)

                If txt_Nome.Enabled = True Then
                    txt_Nome.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards pending changes. A saved record (numeric lbl_Cod) is reloaded from the database. An
    ''' unsaved one is reset and the form goes back to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads this shared code and resets it after opening the record.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Has two roles depending on lbl_Cod. With a numeric code it confirms and then deletes that
    ''' CD_CONTATO row. Without one it only confirms abandoning the unsaved entry. Both paths then
    ''' reset the form and reload the grid. Answering No in either prompt leaves everything
    ''' untouched.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do País : " & txt_Nome.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Procedures.Loading_Inicia(False)

                Call Procedures.Deleta_Dados("TBL_AGENDA_TELEFONICA", _
                                             "(CD_CONTATO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Novo(2) skips the save prompt and closes TbAgenda, so the next Gravar starts from a
            ' freshly opened recordset.
            Call Novo(2)

            If txt_Nome.Enabled = True Then
                txt_Nome.Focus()
            End If

            ' The base filter is passed, but Carrega_Grid still adds the tab prefix and any field
            ' text left after the reset.
            Call Carrega_Grid("(CD_CONTATO > 0)")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the form, copies the fields into TbAgenda and calls Update. It inserts when
    ''' lbl_Cod is not numeric and updates the open row otherwise. Comando 0 also switches the
    ''' buttons to the saved state, and the callers shown all pass 0. It returns early when Salvar
    ''' is disabled, so a save key press outside edit or new mode does nothing.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' The name is the only field checked here. Errors set earlier by the entity and
            ' telephone Validating handlers are still on the ErrorProvider and are caught by the
            ' next check.
            If Trim(txt_Nome.Text) = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Nome, _
                                              "Nome do País é Obrigatório.", _
                                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops the save if any control on the form still carries an ErrorProvider message,
            ' and moves focus to the first one.
            If Verifica_ErrorProvider(Me, _
                                      frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", _
                       MsgBoxStyle.Exclamation, _
                       My.Application.Info.Title)

                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

            Call Procedures.Loading_Inicia(False)

            Dim Sql As String = ""

            'Abre Recordset Com o Registro Selecionado 
            With TbAgenda
                ' Opens on CD_CONTATO = 0, a key the grid never lists (it filters CD_CONTATO > 0),
                ' only to get a recordset of the table to AddNew into. The cursor and lock
                ' arguments 2, 2 are ADO's dynamic cursor and pessimistic locking.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_AGENDA_TELEFONICA WHERE (CD_CONTATO = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then  'Força Reabrir Registro Zerado
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_AGENDA_TELEFONICA WHERE (CD_CONTATO = 0)"
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                End If

                ' CD_USUARIO is set only on insert, while CD_USUARIOAT is overwritten on every
                ' save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_CONTATO").Value = txt_Nome.Text

                ' Each optional field is stored as DBNull when blank (after Trim), never as an
                ' empty or whitespace-only string.
                If Trim(txt_Entidade.Text) <> "" Then
                    .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                Else
                    .Fields("CD_ENTIDADE").Value = System.DBNull.Value
                End If

                If Trim(txt_DDD.Text) <> "" Then
                    .Fields("NR_DDD").Value = txt_DDD.Text
                Else
                    .Fields("NR_DDD").Value = System.DBNull.Value
                End If

                If Trim(txt_Telefone.Text) <> "" Then
                    .Fields("NR_TELEFONE").Value = txt_Telefone.Text
                Else
                    .Fields("NR_TELEFONE").Value = System.DBNull.Value
                End If

                If Trim(txt_Email.Text) <> "" Then
                    .Fields("DS_EMAIL").Value = txt_Email.Text
                Else
                    .Fields("DS_EMAIL").Value = System.DBNull.Value
                End If

                If Trim(txt_Endereco.Text) <> "" Then
                    .Fields("DS_ENDERECO").Value = txt_Endereco.Text
                Else
                    .Fields("DS_ENDERECO").Value = System.DBNull.Value
                End If

                If Trim(txt_Obs.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_Obs.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then
                Call Controla_Botoes(4)
            End If

            ' After Update the new row's CD_CONTATO is read back into lbl_Cod, so from then on the
            ' form treats the record as saved. Because of that, Gravar_Contatos runs only on the
            ' first save of a contact, and later edits do not insert another entity-contact row.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbAgenda.Fields("CD_CONTATO").Value

                Call Gravar_Contatos()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            Call Carrega_Grid("(CD_CONTATO > 0)")
        Catch ex As Exception
            ' On failure, pending field changes are discarded, but only when the recordset is open
            ' and positioned on a row.
            If TbAgenda.State = 1 AndAlso Not TbAgenda.BOF AndAlso Not TbAgenda.EOF Then TbAgenda.CancelUpdate()

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When the contact has a numeric entity code, also inserts a row into TBL_ENTIDADES_CONTATOS.
    ''' The entity and user codes are concatenated into the SQL text. The five text values are bound
    ''' to the ? placeholders in the order they are appended, so the Append order must match the
    ''' column list. Blank boxes are sent as empty strings, not NULL as in Gravar, and the address
    ''' is not copied.
    ''' </summary>
    Private Sub Gravar_Contatos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gravando Contato Entidade."
            System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

            If IsNumeric(txt_Entidade.Text) = True Then
                Dim Cmd As New ADODB.Command

                With Cmd

                    Dim Sql As String = ("INSERT INTO DBO.TBL_ENTIDADES_CONTATOS " & _
                                         "(    CD_ENTIDADE, " & _
                                         "                 CD_USUARIO, " & _
                                         "            CD_USUARIOAT, " & _
                                         "           NR_DDD, " & _
                                         "                   NR_TELEFONE, " & _
                                         "                   DS_EMAIL, " & _
                                         "                   DS_CONTATO, " & _
                                         "                  DS_OBS )" & _
                                         " VALUES " & _
                                         "                                " & _
                                         "(" & Me.txt_Entidade.Text & ", " & _
                                         "" & Codigo_Usuario & ", " & _
                                         "" & Codigo_Usuario & ", " & _
                                         "?, " & _
                                         "?, " & _
                                         "?, " & _
                                         "?, " & _
                                         "?)")

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CommandText = Sql
                    ' Each parameter size is at least 1, so an empty text box still gives a valid
                    ' variable-length size. For example, DDD "11" gives size 2 and "" gives size
                    ' 1.
                    .Parameters.Append(.CreateParameter("NR_DDD", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_DDD.Text)), Me.txt_DDD.Text))
                    .Parameters.Append(.CreateParameter("NR_TELEFONE", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_Telefone.Text)), Me.txt_Telefone.Text))
                    .Parameters.Append(.CreateParameter("DS_EMAIL", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_Email.Text)), Me.txt_Email.Text))
                    .Parameters.Append(.CreateParameter("DS_CONTATO", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_Nome.Text)), Me.txt_Nome.Text))
                    .Parameters.Append(.CreateParameter("DS_OBS", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Me.txt_Obs.Text)), Me.txt_Obs.Text))

                    .Execute()
                End With

                frm_Principal.st_Status.Text = "Gravação Contato Concluída com Sucesso."
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the contact whose code is in the shared Codigo_Pesquisado from the
    ''' SEL_AGENDA_TELEFONICA view into the controls. The view also supplies the logins and entity
    ''' description. Nothing happens unless a code has been set. Each control is written only when
    ''' its field is not null, so null fields leave the control as Type_Cast left it. Ends in the
    ''' saved-record button state.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado <> Nothing Then
                Call Procedures.Type_Cast(Me)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

                Call Procedures.Loading_Inicia(False)

                With TbAgenda
                    If .State = 1 Then .Close()

                    'Abre Query no Recordset 
                    Dim Sql As String = "SELECT * FROM DBO.SEL_AGENDA_TELEFONICA WHERE (CD_CONTATO = " & Codigo_Pesquisado & ")"
                    ' The recordset uses the client-side cursor set at Load (CursorLocation 3).
                    .Open(Sql, , 2, 2)
                    ' Clearing the code here means every later call needs a fresh code from the
                    ' grid, Cancelar or the Shown handler.
                    Codigo_Pesquisado = Nothing
                    Sql = String.Empty

                    'Busca Valores Atribuidos ao Registro 
                    If IsNumeric(.Fields("CD_CONTATO").Value) Then
                        lbl_Cod.Text = .Fields("CD_CONTATO").Value
                    End If

                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                        txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                    End If

                    If Not IsDBNull(.Fields("NR_DDD").Value) Then
                        txt_DDD.Text = .Fields("NR_DDD").Value
                    End If

                    If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then
                        txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                    End If

                    If Not IsDBNull(.Fields("DS_EMAIL").Value) Then
                        txt_Email.Text = .Fields("DS_EMAIL").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_Obs.Text = .Fields("DS_OBS").Value
                    End If

                    If Not IsDBNull(.Fields("DS_CONTATO").Value) Then
                        txt_Nome.Text = .Fields("DS_CONTATO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                        txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                    End If
                End With

                ' txt_DescCampo keeps the focused control's loaded text. The Validating handlers
                ' compare against it and skip validation when the text is unchanged.
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If

                Call Procedures.Loading_Fim(False)

                Call Controla_Botoes(4)
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the form for a new contact. Comando 0 is a user request: it honours btn_Novo, and
    ''' while an edit is in progress (Editar disabled) it offers to save first. Comando 2 comes from
    ''' Excluir: it skips the prompt and closes TbAgenda.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' Gravar(0) ends by disabling Salvar through Controla_Botoes(4). If Salvar
                        ' is still enabled, the save stopped early (for example on validation), so
                        ' the typed data is kept and no new record starts.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbAgenda.State = 1 Then TbAgenda.Close()
            End If

            Call Procedures.Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a WHERE fragment from the given filter plus the tab and field texts, and loads
    ''' matching contacts through Servico.AgendaTelefonica. Entity rows are added when no entity
    ''' code is typed or no contacts are found. Text fields match anywhere in the column, with
    ''' quotes doubled. For example, with tab "M" and only DDD "11" typed, the fragment is
    ''' "(CD_CONTATO &gt; 0) AND (DS_CONTATO Like 'M%') AND (NR_DDD Like '%11%')".
    ''' </summary>
    Private Sub Carrega_Grid(ByVal Filtro As String)
        Dim ConString As String
        Dim listaAgendaTelefonica As List(Of Dominio.Entidades.AgendaTelefonica)
        Dim listaDadosGridEntidade As List(Of Dominio.Entidades.Entidade)
        Try
            dgv_Contatos.DataSource = Nothing
            ' The tab prefix is added only when the name box is empty and the filter is exactly
            ' the base clause. tab_Principal_Click already passes its own prefix, so it is not
            ' added twice, and the "?" tab adds none.
            If (Trim(txt_Nome.Text) = "" And Filtro = "(CD_CONTATO > 0)" And tab_Principal.SelectedTab.Text <> "?") Then
                Filtro += " AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')"
            End If
            If Trim(txt_Nome.Text) <> "" Then
                Filtro = Filtro & " AND (DS_CONTATO Like '%" & Texto_Literal(txt_Nome.Text) & "%')"
            End If
            If Trim(txt_DDD.Text) <> "" Then
                Filtro = Filtro & " AND (NR_DDD Like '%" & Texto_Literal(txt_DDD.Text) & "%')"
            End If
            If Trim(txt_Telefone.Text) <> "" Then
                Filtro = Filtro & " AND (NR_TELEFONE Like '%" & Texto_Literal(txt_Telefone.Text) & "%')"
            End If
            If Trim(txt_Endereco.Text) <> "" Then
                Filtro = Filtro & " AND (DS_ENDERECO Like '%" & Texto_Literal(txt_Endereco.Text) & "%')"
            End If
            If Trim(txt_Email.Text) <> "" Then
                Filtro = Filtro & " AND (DS_EMAIL Like '%" & Texto_Literal(txt_Email.Text) & "%')"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            ConString = Procedures.GetConnectionString()
            Dim entidade = txt_Entidade.Text
            listaAgendaTelefonica = New Servico.AgendaTelefonica(ConString).BuscarContatos(Filtro)
            ' Or evaluates both sides. The entity search runs when the entity box is empty or the
            ' contact search returned nothing.
            If (String.IsNullOrEmpty(txt_Entidade.Text) Or listaAgendaTelefonica.Count = 0) Then
                ' Turns the contact filter into one for the entity search. Removing the base
                ' clause from "(CD_CONTATO > 0) AND (DS_CONTATO Like 'M%')" leaves " AND
                ' (DS_CONTATO Like 'M%')". Dropping " AND" and renaming the column gives "
                ' (DS_FANTASIA Like 'M%')". A filter that was only the base clause becomes empty.
                Filtro = Filtro.Replace("(CD_CONTATO > 0)", "")
                ' Count here is the LINQ count of the string's characters, the same as its length.
                If Filtro.Count > 0 Then
                    If Filtro.Substring(0, 4) = " AND" Then
                        Filtro = Filtro.Remove(0, 4)
                    End If
                    If Filtro.Contains("DS_CONTATO") Then
                        Filtro = Filtro.Replace("DS_CONTATO", "DS_FANTASIA")
                    End If
                End If

                listaDadosGridEntidade = New Servico.AgendaTelefonica(ConString).BuscarDadosContatoEntidades(Codigo_Filial, tab_Principal.SelectedTab.Text, entidade, Filtro)
            End If
            ' The entity list stays Nothing when the entity search was skipped.
            If Not IsNothing(listaDadosGridEntidade) Then
                For Each item In listaDadosGridEntidade
                    Dim Contatos As New Dominio.Entidades.AgendaTelefonica
                    Contatos.DS_TIPO = item.DS_TIPO
                    Contatos.dsContato = item.dsFantasia
                    Contatos.nrDdd = item.nrDdd
                    Contatos.nrTelefone = item.nrTelefone
                    Contatos.dsEmail = item.dsEmail
                    Contatos.dsEntidade = item.dsEntidade
                    ' Entity rows are appended after the contacts in the same list. Only these six
                    ' properties are copied, and DS_TIPO is what the double-click handler checks
                    ' to refuse editing entity rows.
                    listaAgendaTelefonica.Add(Contatos)
                Next
            End If
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Call Procedures.Loading_Inicia(False)

            ' With AutoGenerateColumns turned off in Alinha_Header, only the columns defined on
            ' the grid are shown.
            dgv_Contatos.DataSource = listaAgendaTelefonica
            If dgv_Contatos.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Contatos.Focus()
            End If

            Call Procedures.Loading_Fim(False)

            Filtro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                        Me.Name,
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Doubles single quotes so typed text can sit inside a quoted SQL literal. For example,
    ''' D'Ávila becomes D''Ávila.
    ''' </summary>
    Private Function Texto_Literal(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function
    ''' <summary>
    ''' Centres the first column's header and stops the grid from creating columns from the bound
    ''' list's properties. Load calls it before the first grid load.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Contatos.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Importante: Esta Linha NÃO permite que o Sistema Crie Colunas Automáticas
            dgv_Contatos.AutoGenerateColumns = False
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Closes both recordsets if they are open (State 1), drops them and releases the form through
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbAgenda.State = 1 Then TbAgenda.Close()
            TbAgenda = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For users with X_Alterar, warns when an edit is in progress and lets the user save, discard
    ''' or stay. vbOKCancel (1) plus vbAbortRetryIgnore (2) totals 3, the value of vbYesNoCancel.
    ''' The prompt therefore shows Yes, No and Cancel, with Cancel as the default through
    ''' vbDefaultButton3.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the parent MDI form is closing, the form is disposed straight
                            ' away after discarding.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Closing is still refused while any control holds an ErrorProvider message,
                ' including after Yes when the save failed validation. Users without X_Alterar
                ' skip all of this.
                e.Cancel = Verifica_ErrorProvider(Me, _
                                                  frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central command dispatcher: each Cd_ key without Shift runs one action, and the toolbar
    ''' buttons reach these same branches through SendKeys. e.Shift = 0 compares the Boolean with
    ''' False. Handled is left False so the key continues to the focused control.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Nome.Enabled = True Then txt_Nome.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, an edit in progress is offered for saving. This depends on
                ' Verifica_Localizar's result for the current lbl_Cod, and declining clears the
                ' error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, _
                                              "TBL_AGENDA_TELEFONICA", _
                                              "CD_CONTATO", _
                                              0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' A search does not run while any field still shows a validation error.
                If Verifica_ErrorProvider(Me, _
                                          frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                frm_Nome = Me.Name
                ' The tab is changed before the grid load because Carrega_Grid reads the selected
                ' tab's text to build its name prefix.
                tab_Principal.SelectedIndex = 26
                Call Carrega_Grid("(CD_CONTATO > 0)")
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Nome.Enabled = True Then txt_Nome.Focus()

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Procedures.Informacao_Tabelas(Me, _
                                                   "TBL_AGENDA_TELEFONICA", _
                                                   "SEL_AGENDA_TELEFONICA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                ' Close raises FormClosing, which may still cancel it.
                Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Delegates Enter-key handling to Enter_Tab for the whole form.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters here. Permissions are loaded first because Novo(0) at the end calls
    ''' Controla_Botoes, which reads them. Alinha_Header runs before any grid binding. The
    ''' connection and client cursor (CursorLocation 3) are set on TbAgenda before Localizar or
    ''' Gravar first open it.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, _
                                                  Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me)
            Call Alinha_Header()

            TbAgenda.ActiveConnection = ConexaoBd.CnBanco
            TbAgenda.CursorLocation = 3

            Call Novo(0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the field hint for the name box through ComFocus.
    ''' </summary>
    Private Sub txt_Pais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome.GotFocus
        Try
            Call Procedures.ComFocus(Me, _
                                     txt_Nome, _
                                     "Nome txt_Pais.", _
                                     Nothing)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character passes through Letras before it reaches the name box.
    ''' </summary>
    Private Sub txt_Pais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Skips validation when the name is unchanged since focus arrived (txt_DescCampo). Otherwise
    ''' it sets the required-name error or clears it with an empty message. It does not set
    ''' e.Cancel, so focus can still leave a blank name, and Gravar's own check catches it.
    ''' </summary>
    Private Sub txt_Pais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nome.Validating
        Try
            If txt_Nome.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Nome.Text) = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Nome, _
                                              "O Nome do País é Obrigatório.", _
                                              ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Nome, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the click into the Novo key so mouse and keyboard run the same KeyDown branch. The
    ''' remaining buttons below follow the same pattern with their own keys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Records this form as the caller before the search key is sent.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'Armazena Qual o Formulário Chamou a Pesquisa
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub txt_Pais_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Nome.TextChanged
    End Sub
    ''' <summary>
    ''' When another screen opened this form with frm_Nome set to CHAMOU_CADASTRO and a positive
    ''' code in Codigo_Pesquisado, loads that contact. This runs after Load's Novo(0) has reset the
    ''' form.
    ''' </summary>
    Private Sub frm_Agenda_Telefonica_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the GotFocus hint, called with mode 1 like the other boxes.
    ''' </summary>
    Private Sub txt_Pais_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Nome, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call Procedures.ComFocus(Me, txt_Entidade, "Código do Cliente/Fornecedor.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade, 1)
    End Sub
    ''' <summary>
    ''' Each key code goes through Numeros and back to a character, which filters the entity box per
    ''' keystroke.
    ''' </summary>
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the entity search, the same as clicking btn_Entidade.
    ''' </summary>
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks a typed entity code against TBL_ENTIDADES and shows its description. An unknown code
    ''' sets an error and cancels validation, so focus stays in the box. A non-numeric or empty
    ''' entry clears the description and any error. An unchanged value (txt_DescCampo) is not
    ''' rechecked.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents() 'Mostra Processos restantes do Windows

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String

                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client cursor (3) lets RecordCount below give the real row count.
                    .CursorLocation = 3

                    'Contabiliza Quantos Registros Existem no Sistema com o Mesmo Valor
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                    Me.Name, _
                                                    0, _
                                                    TbBusca, _
                                                    Sql)
                    Sql = String.Empty
                    ' Zero rows means no entity has that code.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                      txt_Entidade, _
                                                      "Nenhuma Entidade com este Código.", _
                                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                      txt_Entidade, _
                                                      "", _
                                                      ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbBusca = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Entidade, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome so the entity search knows which form asked, then opens it through
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, _
                                            "frm_Clientes", _
                                            False, _
                                            False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hint for the DDD box.
    ''' </summary>
    Private Sub txT_DDD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.GotFocus
        Call Procedures.ComFocus(Me, txt_DDD, "Número do DDD do Telefone.", 0)
    End Sub
    ''' <summary>
    ''' Each keystroke goes through the same Numeros filter as the entity box.
    ''' </summary>
    Private Sub txT_DDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Calls SemFocus with mode 1 when focus leaves the DDD box.
    ''' </summary>
    Private Sub txT_DDD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.LostFocus
        Call Procedures.SemFocus(Me, txt_DDD, 1)
    End Sub
    ''' <summary>
    ''' Hint for the telephone box.
    ''' </summary>
    Private Sub txt_Telefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.GotFocus
        Try
            Call Procedures.ComFocus(Me, _
                                     txt_Telefone, _
                                     "Número do Telefone de Contato.", _
                                     0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each keystroke goes through the same Numeros filter as the entity and DDD boxes.
    ''' </summary>
    Private Sub txt_Telefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Telefone_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.LostFocus
        Try
            Call Procedures.SemFocus(Me, _
                                     txt_Telefone, _
                                     1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises the telephone number. Dashes are removed, fewer than 8 characters is rejected
    ''' with focus kept, and otherwise a dash goes after the fourth character. "12345678" becomes
    ''' "1234-5678", "123456789" becomes "1234-56789", and "1234567" is rejected. Revalidating
    ''' "1234-5678" gives the same result, since the dash is removed before being reinserted. The
    ''' dashed form is what Gravar stores and what Carrega_Grid searches with.
    ''' </summary>
    Private Sub txt_Telefone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone.Validating
        Try
            If txt_Telefone.Text = txt_DescCampo Then Exit Sub

            If Len(txt_Telefone.Text) > 0 Then
                txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")

                If Len(txt_Telefone.Text) < 8 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                  txt_Telefone, _
                                                  "Nr. de Telefone Informado é Inválido.", _
                                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) & "-" & Mid(txt_Telefone.Text, 5)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                                  txt_Telefone, _
                                                  "", _
                                                  ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Telefone, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Hint for the email box.
    ''' </summary>
    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        Call Procedures.ComFocus(Me, txt_Email, "Endereço de Email.", 0)
    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        Call Procedures.SemFocus(Me, txt_Email, 1)
    End Sub
    ''' <summary>
    ''' Hint for the observations box.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs.GotFocus
        Call Procedures.ComFocus(Me, txt_Obs, "Observações.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs.LostFocus
        Call Procedures.SemFocus(Me, txt_Obs, 1)
    End Sub
    ''' <summary>
    ''' Enter in the observations box saves after confirmation, then starts a new contact and
    ''' refreshes the grid. If Gravar stopped on validation, Editar is still disabled, so Novo(0)
    ''' asks about saving again.
    ''' </summary>
    Private Sub txt_Obs_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Contato?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
                Call Novo(0)
                Call Carrega_Grid("(CD_CONTATO > 0)")
                txt_Nome.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hint for the address box.
    ''' </summary>
    Private Sub txt_Endereco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.GotFocus
        Call Procedures.ComFocus(Me, txt_Endereco, "Endereço do Contato.", 0)
    End Sub
    ''' <summary>
    ''' Each keystroke goes through Letras, as in the name box.
    ''' </summary>
    Private Sub txt_Endereco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Endereco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.LostFocus
        Call Procedures.SemFocus(Me, txt_Endereco, 1)
    End Sub

    ''' <summary>
    ''' Opens the double-clicked contact for editing. EndEdit commits any cell edit first. Rows with
    ''' DS_TIPO "E" come from the entity search and are refused, and any other row's CD_CONTATO is
    ''' handed to Localizar through Codigo_Pesquisado.
    ''' </summary>
    Private Sub dgv_Contatos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Contatos.DoubleClick
        Try
            If dgv_Contatos.RowCount <= 0 Then
                Exit Sub
            End If
            dgv_Contatos.EndEdit()
            If dgv_Contatos.CurrentRow.Cells("DS_TIPO").Value = "E" Then
                MsgBox("Não é permitido a edição de uma entidade", MsgBoxStyle.Information)
                Exit Sub
            End If
            Codigo_Pesquisado = dgv_Contatos.CurrentRow.Cells("CD_CONTATO").Value
            Call Localizar()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                        Me.Name,
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form, which may prompt to save an edit in progress, and reloads the grid for the
    ''' clicked tab. Each letter tab from A to Z passes the base clause plus a name prefix of that
    ''' letter, and "?" passes only the base clause. A tab text outside these cases leaves the grid
    ''' cleared by Novo without reloading it.
    ''' </summary>
    Private Sub tab_Principal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Principal.Click
        Call Procedures.Type_Cast(Me)
        Call Novo(0)

        Select Case tab_Principal.SelectedTab.Text
            Case "A"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "B"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "C"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "D"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "E"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "F"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "G"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "H"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "I"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "J"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "K"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "L"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "M"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "N"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "O"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "P"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "Q"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "R"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "S"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "T"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "U"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "V"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "W"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "X"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "Y"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "Z"
                Call Carrega_Grid("(CD_CONTATO > 0) AND (DS_CONTATO Like '" & tab_Principal.SelectedTab.Text & "%')")
            Case "?"
                Call Carrega_Grid("(CD_CONTATO > 0)")
        End Select
    End Sub
End Class
