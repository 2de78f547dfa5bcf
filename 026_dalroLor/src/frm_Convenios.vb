''' <summary>
''' Maintains rows of TBL_CONVENIOS (name, discount percent, due day, minimum due days and branch)
''' through a toolbar-driven form. Toolbar buttons only send shortcut keystrokes, and
''' frm_Convenios_KeyDown turns each key into Novo, Gravar, Localizar, Alterar, Excluir or Cancelar,
''' so mouse and keyboard share one path. A numeric lbl_Cod marks a stored record and a non-numeric
''' one marks a new record, while a disabled btn_Editar is read as "the screen is being edited".
''' Localizar loads TbConvenio from SEL_CONVENIOS and Gravar writes through that same recordset.
''' Controla_Botoes reads the TbPermissoes flags, so Load must fill TbPermissoes before the first
''' Novo call.
''' </summary>
Public Class frm_Convenios

    ''' <summary>
    ''' Holds the record shown on screen. Localizar reopens it on the SEL_CONVENIOS row, Gravar
    ''' updates or appends through it, and Novo(2) and FormClosed close it, so the next save starts
    ''' from a fresh cursor.
    ''' </summary>
    Private TbConvenio As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags decide
    ''' which buttons are enabled and whether closing or searching asks to save.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen values captured by Controla_Botoes(4) after each load. A length of 1 means the arrays
    ''' were just reset by Controla_Botoes(1).
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous load, compared with Vetor_Dados_Atual to record changes. No
    ''' change history is written while its length is still 1.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Takes the button icons from the shared frm_Principal image list by fixed index. If an index
    ''' is missing, the exception is reported and the buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 prepares a new record, 3 opens the loaded record for
    ''' editing, and 4 shows a freshly loaded record read-only. Other values change only the status
    ''' text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets the locked layout whatever Comando asks
            ' for, so no mode can re-enable Save, Edit or Delete.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    ' New-record mode. Save and Delete depend only on the include right, and
                    ' Delete here acts as "cancel registration" because lbl_Cod is not numeric.
                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element keeps the next
                        ' Controla_Botoes(4) from writing history that compares a new record with
                        ' the one shown before.
                        ReDim Vetor_Dados_Atual(0)

                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Only a suggested code for display. The real key is read with
                        ' Busca_Identity after the insert in Gravar.
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_CONVENIO", "TBL_CONVENIOS", "")

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ' A throwaway CancelEventArgs lets the branch validation run by hand, so
                        ' lbl_Filial shows the session's default branch. Any Cancel it sets is
                        ' ignored.
                        Dim e As New System.ComponentModel.CancelEventArgs

                        Me.ed_Filial.Text = Variaveis.Codigo_Filial

                        Call ed_Filial_Validating(Me, e)

                        ' Cleared so the Validating handlers, which skip when the text equals
                        ' txt_DescCampo, check the new values.
                        txt_DescCampo = ""

                        frm_Principal.ErrorProvider.Clear()

                        Call Formata_Campos()

                    ' Edit mode. Without the alter right, no branch runs and the form stays as it
                    ' was.
                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                        End If

                    ' View mode after a load. New and Edit follow the include and alter rights,
                    ' and Save, Delete and Cancel are off, so btn_Editar is enabled only for users
                    ' with the alter right.
                    Case 4

                        Call Habilita_Campo(2, Me)


                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        Call Formata_Campos()

                        ' Captures the screen exactly as loaded, after Formata_Campos, so
                        ' snapshots of two loads are taken in the same format.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a previous snapshot exists. For example,
                        ' after Novo the first load only stores a baseline, and a later save
                        ' followed by a reload writes the differences under lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONVENIOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next load of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is stored before printing. An unsaved record is saved first, and the
    ''' report is dropped if lbl_Cod is still not numeric, for example when validation blocked the
    ''' save. A record being edited is saved only when the user confirms.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            frm_Chamou = Me.Name

            ' Limits the report to the code in lbl_Cod. For example, code 12 gives
            ' {SEL_CONVENIOS.CD_CONVENIO} = 12.
            Ds_Formula_Relatorio = "{SEL_CONVENIOS.CD_CONVENIO} = " + Me.lbl_Cod.Text

            Call Centra_Relatorio("rel_Convenios.lay", "RELAÇÃO DE CONVÊNIOS.", "Relatório de Convênios", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the button state because the edit shortcut key reaches KeyDown even while btn_Editar
    ''' is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try

            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If Me.txt_Convenio.Enabled = True Then
                Me.txt_Convenio.Focus()
            End If


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Drops unsaved edits. A stored record is reloaded from the database, and an unsaved one is
    ''' cleared back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else

                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a stored record, or abandons an unsaved one, after a confirmation whose default
    ''' answer is No. Both paths end in Novo(2), which closes TbConvenio so the next save appends
    ''' instead of updating the deleted row.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                If MsgBox("Confirma Exclusão do Convênio : " + txt_Convenio.Text + "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Builds the filter from lbl_Cod, which the IsNumeric check above has confirmed is
                ' numeric.
                Call Deleta_Dados("TBL_CONVENIOS", "(CD_CONVENIO = " + Me.lbl_Cod.Text + ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            Call Novo(2)

            If Me.txt_Convenio.Enabled = True Then
                Me.txt_Convenio.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Validates the screen, then inserts or updates through TbConvenio and reloads the row via
    ''' Localizar. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Sends a Tab keystroke so focus leaves the field being typed in.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Formata_Campos runs first because it guarantees txt_PrDesconto is numeric before
            ' CDbl reads it below.
            Call Formata_Campos()

            ' Checked here as well as in txt_Convenio_Validating, so an empty name is flagged even
            ' if the field never got focus.
            If Trim(Me.txt_Convenio.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "Nome do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon on the form blocks the save, including one left by
            ' ed_Filial_Validating for an unknown branch.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConvenio

                Dim Ds_Instrucao_SQL As String = ""

                ' After Novo(2) or on a form that never loaded a record, the recordset is closed.
                ' It is opened filtered on code 0 to get an updatable cursor with the table's
                ' columns for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Ds_Instrucao_SQL = "SELECT * FROM DBO.TBL_CONVENIOS WHERE (CD_CONVENIO = " + "0" + ")"
                    .Open(Ds_Instrucao_SQL, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Ds_Instrucao_SQL = String.Empty
                End If

                ' A non-numeric lbl_Cod means insert, and only then is the creating user set.
                ' Otherwise the fields below overwrite the row that Localizar positioned
                ' TbConvenio on.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                .Fields("DS_CONVENIO").Value = txt_Convenio.Text
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                ' Blank or non-numeric day fields are stored as 0 instead of raising an error on
                ' assignment.
                If IsNumeric(txt_NrDia_Vencimento.Text) = True Then
                    .Fields("NR_DIA_VENCIMENTO").Value = txt_NrDia_Vencimento.Text
                Else
                    .Fields("NR_DIA_VENCIMENTO").Value = 0
                End If

                If IsNumeric(txt_NrDias_Minimo_Vencimento.Text) = True Then
                    .Fields("NR_DIAS_MINIMO_VENCIMENTO").Value = txt_NrDias_Minimo_Vencimento.Text
                Else
                    .Fields("NR_DIAS_MINIMO_VENCIMENTO").Value = 0
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only an insert needs the new key. An update keeps the code already shown.
            If IsNumeric(lbl_Cod.Text) = False Then
                Me.lbl_Cod.Text = Busca_Identity("TBL_CONVENIOS")
            End If

            ' Reloads the saved row so the view columns, labels and view-mode buttons match the
            ' database, and so the history snapshot is taken.
            Codigo_Pesquisado = (lbl_Cod.Text)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception

            ' State 1 is adStateOpen. Pending edits are cancelled only when the recordset is open
            ' and positioned on a row, so the next attempt does not carry half-set fields.
            If TbConvenio.State = 1 AndAlso Not TbConvenio.BOF AndAlso Not TbConvenio.EOF Then TbConvenio.CancelUpdate()

            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose key is in the shared Codigo_Pesquisado. A value of 0 means nothing
    ''' was selected, and the screen is left unchanged.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast is called before any value is copied in, so a column that is null or
            ' invalid below leaves whatever Type_Cast set for that field.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConvenio

                Dim Ds_Instrucao_SQL As String = ""

                If .State = 1 Then
                    .Close()
                End If

                ' The query reads SEL_CONVENIOS instead of the table because it also supplies
                ' DS_LOGIN, DS_LOGINAT and DS_FILIAL for the labels. If no row matches, reading
                ' Fields raises an error that Trata_Erros reports.
                Ds_Instrucao_SQL = "SELECT * FROM DBO.SEL_CONVENIOS WHERE (CD_CONVENIO = " + CStr(Codigo_Pesquisado) + ")"
                .Open(Ds_Instrucao_SQL, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Cleared right after use, so a later Localizar call without a newly chosen code
                ' exits at the guard above.
                Codigo_Pesquisado = 0
                Ds_Instrucao_SQL = String.Empty

                If IsNumeric(.Fields("CD_CONVENIO").Value) = True Then
                    Me.lbl_Cod.Text = .Fields("CD_CONVENIO").Value
                End If


                If IsNumeric(.Fields("CD_CONVENIO").Value) = True Then
                    Me.txt_Codigo.Text = .Fields("CD_CONVENIO").Value
                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then
                    Me.ed_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("PR_DESCONTO").Value) = True Then
                    Me.txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                End If

                If IsNumeric(.Fields("NR_DIA_VENCIMENTO").Value) Then
                    Me.txt_NrDia_Vencimento.Text = .Fields("NR_DIA_VENCIMENTO").Value
                End If

                If IsNumeric(.Fields("NR_DIAS_MINIMO_VENCIMENTO").Value) Then
                    Me.txt_NrDias_Minimo_Vencimento.Text = .Fields("NR_DIAS_MINIMO_VENCIMENTO").Value
                End If

                If IsDBNull(.Fields("DS_CONVENIO").Value) = False Then
                    Me.txt_Convenio.Text = .Fields("DS_CONVENIO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then
                    Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If
            End With

            ' The focused control's text is recorded as txt_DescCampo so its Validating handler
            ' sees no change and does not re-check values just loaded.
            If Not (Me.ActiveControl Is Nothing) Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Comando 0 is a user request: it obeys btn_Novo and offers to save a screen under edit.
    ''' Comando 2 follows a deletion and closes TbConvenio. Every value ends in Type_Cast and
    ''' new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' A disabled btn_Editar means edit or new mode, so there may be unsaved input.
                ' Answering Yes runs Gravar, which reloads the record before the screen is
                ' cleared.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                    End If
                End If
            End If

            If Comando = 2 Then
                If TbConvenio.State = 1 Then
                    TbConvenio.Close()
                End If
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the loaded record on the server with one INSERT ... SELECT. Name, discount and
    ''' day fields are copied, while user, company and branch come from the session and both dates
    ''' from GETDATE(). The copy is then loaded.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try

            If IsNumeric(Me.lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()


            Dim CnBanco As ADODB.Connection = ConexaoBd.CnBanco

            CnBanco.Execute("INSERT INTO DBO.TBL_CONVENIOS (CD_USUARIO, " +
                                                                 "CD_USUARIOAT, " +
                                                                 "CD_EMPRESA, " +
                                                                 "CD_FILIAL, " +
                                                                 "DS_CONVENIO, " +
                                                                 "DT_CADASTRO, " +
                                                                 "DT_ATUALIZACAO, " +
                                                                 "NR_DIA_VENCIMENTO, " +
                                                                 "NR_DIAS_MINIMO_VENCIMENTO, " +
                                                                 "PR_DESCONTO) " +
                                                        "SELECT " & Variaveis.Codigo_Usuario & ", " &
                                                                    Variaveis.Codigo_Usuario & ", " &
                                                                    Variaveis.Codigo_Empresa & ", " &
                                                                    Variaveis.Codigo_Filial & ", " +
                                                                    "DS_CONVENIO, " +
                                                                    "GETDATE(), " +
                                                                    "GETDATE(), " +
                                                                    "NR_DIA_VENCIMENTO, " +
                                                                    "NR_DIAS_MINIMO_VENCIMENTO, " +
                                                                    "PR_DESCONTO " +
                                                                    "FROM DBO.TBL_CONVENIOS " +
                                                                    "WHERE (CD_CONVENIO = " + Me.lbl_Cod.Text + ")")


            ' Key of the row the INSERT just created, which Localizar then loads so the user lands
            ' on the copy.
            Codigo_Pesquisado = Busca_Identity("TBL_CONVENIOS")

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Forces txt_PrDesconto to a number and then applies the "Standard" named format. For example,
    ''' blank or non-numeric text becomes 0 before formatting, so CDbl in Gravar never sees empty
    ''' text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_PrDesconto.Text) = False Then
                txt_PrDesconto.Text = 0
            End If

            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets only if they are open, because Close on a closed ADO recordset raises
    ''' an error. It then drops the references and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Convenios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbConvenio.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbConvenio.Close()
            End If

            TbConvenio = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the alter right are asked, and only while the screen is under edit. Cancel
    ''' keeps the form open, Yes saves first, and No clears the error icons. When the MDI parent is
    ''' closing, No also disposes the form.
    ''' </summary>
    Private Sub frm_Convenios_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", _
                                                  MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If

                ' Runs after the prompt for users with the alter right, so the form stays open
                ' while any error icon remains, for example after a save that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys held in the Cd_ variables, ignored while Shift is
    ''' held. The toolbar buttons send these same keys, so both routes end here.
    ''' </summary>
    Private Sub frm_Convenios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If Me.txt_Convenio.Enabled = True Then
                    Me.txt_Convenio.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)


            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, a record under edit that Verifica_Localizar confirms exists is
                ' offered for saving, with No as the default. Declining clears the error icons so
                ' the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONVENIOS", "CD_CONVENIO", 0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                Variaveis.frm_Nome = Me.Name
                ' The search form is given this form's name. Localizar then loads whatever code it
                ' left in Codigo_Pesquisado, or does nothing when that is 0.
                Call Centra_Pesquisa(frm_PesqConvenios, "frm_Convenios", False, False)

                Call Localizar()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves before Cancelar runs, so the name field receives focus while it is
                ' still enabled.
                If Me.txt_Convenio.Enabled = True Then
                    Me.txt_Convenio.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_CONVENIOS", "SEL_CONVENIOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Convenios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter_Tab receives every key typed on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be loaded before Novo reaches Controla_Botoes, and
    ''' TbConvenio needs its connection and client cursor before Gravar or Localizar opens it.
    ''' </summary>
    Private Sub frm_Convenios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(Me.TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            Me.TbConvenio.ActiveConnection = ConexaoBd.CnBanco
            Me.TbConvenio.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus
        Call ComFocus(Me, Me.txt_Convenio, "Nome do Convênio.", 0)
    End Sub

    ''' <summary>
    ''' Each typed character is passed through Letras and replaced by its result.
    ''' </summary>
    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, Me.txt_Convenio, 1)
    End Sub

    ''' <summary>
    ''' Skips the check when the text equals txt_DescCampo, meaning it is unchanged since focus
    ''' arrived or since the last load. Otherwise an empty name sets the error icon and a filled one
    ''' clears it.
    ''' </summary>
    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
        Try

            If Me.txt_Convenio.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(Me.txt_Convenio.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "O Nome do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so button and keyboard share the checks in
    ''' frm_Convenios_KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the keystroke, so the search started by KeyDown knows which form
    ''' opened it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with a positive code already chosen, that record is
    ''' loaded as soon as the form is visible.
    ''' </summary>
    Private Sub frm_Convenios_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Select Case (Variaveis.frm_Nome)
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, Me.txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrDesconto.KeyDown

    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' NumerosD receives the character code and the text already in the field, and the
        ' character it returns replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, Me.txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        ' Reformats the discount every time the field is left, so the screen always shows a
        ' formatted number.
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Change history exists only for stored records, so an unsaved screen ignores the click.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Sets frm_Chamou and sends the Cd_Pesquisar key, so it follows the same KeyDown branch as the
    ''' search button.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            frm_Chamou = Me.Name

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, Me.ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the branch code against TBL_EMPRESAS_FILIAIS for the session company. An empty code
    ''' is always flagged, and an unchanged code is skipped. An unknown code sets e.Cancel so focus
    ''' stays here, and a found code fills lbl_Filial.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try

            If Me.ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            ElseIf ed_Filial.Text = txt_DescCampo Then
                Exit Sub

            Else

                If IsNumeric(Me.ed_Filial.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim TbFilial As New ADODB.Recordset
                    Dim Ds_Instrucao_SQL As String

                    With TbFilial
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' CLng normalizes the typed digits, so "007" is queried as 7. IsNumeric
                        ' above has already rejected text that CLng could not convert.
                        Ds_Instrucao_SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + CStr(CLng(Me.ed_Filial.Text)) + " AND CD_EMPRESA = " & CStr(Variaveis.Codigo_Empresa)
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Ds_Instrucao_SQL)
                        Ds_Instrucao_SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                        TbFilial = Nothing
                    End With
                Else
                    ' Non-numeric text clears the branch name and flags the field, but does not
                    ' cancel, so focus may still move on.
                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            Exit Sub

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search form. Variaveis.frm_Nome tells that form which screen to return its
    ''' result to.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, Me.txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code field is for lookup only. An existing code loads that record. An unknown code shows
    ''' a message, clears the field and starts a new record instead of saving under the typed
    ''' number.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If Me.txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Skips the database lookup when Verifica_Formulario_Ativo returns False.
            If Verifica_Formulario_Ativo(Me) = False Then
                Exit Sub
            End If

            If IsNumeric(Me.txt_Codigo.Text) Then

                Dim Tabela As New ADODB.Recordset
                Dim Rw As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Tabela

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Rw = "SELECT CD_CONVENIO FROM DBO.TBL_CONVENIOS WHERE (CD_CONVENIO = " + CStr(CLng(Me.txt_Codigo.Text)) + ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Rw)
                    Rw = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CONVENIO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" + Chr(13) + Chr(10) + "O Código Digitado é Utilizado Apenas para Pesquisa.", _
                                MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If Me.txt_Convenio.Enabled = True Then
                            Me.txt_Convenio.Focus()
                        End If

                        ' Cleared before Novo(0) so the unknown code is not left on the new-record
                        ' screen. Novo may still ask to save the current edit first.
                        Me.txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    .Close()

                    Tabela = Nothing
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrMelhor_Dia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Vencimento.GotFocus
        Call ComFocus(Me, Me.txt_NrDia_Vencimento, "Dia para Vencimento das Duplicatas.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDia_Vencimento.KeyPress
        ' Only the characters accepted by Numeros reach the due-day field, in the same way as the
        ' code and branch fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Vencimento.LostFocus
        Call SemFocus(Me, Me.txt_NrDia_Vencimento, 1)
    End Sub

    Private Sub txt_NrDiasLibera_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Minimo_Vencimento.GotFocus
        Call ComFocus(Me, Me.txt_NrDias_Minimo_Vencimento, "Dias Minimo para Vencimento.", 0)
    End Sub

    Private Sub txt_NrDiasLibera_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Minimo_Vencimento.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrDiasLibera_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Minimo_Vencimento.LostFocus
        Call SemFocus(Me, Me.txt_NrDias_Minimo_Vencimento, 1)
    End Sub
End Class
