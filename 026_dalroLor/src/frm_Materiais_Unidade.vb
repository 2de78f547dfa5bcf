' Maintains rows of TBL_MATERIAIS_UNIDADE in a form with new, edit, save, delete, search, print
' and cancel actions. Toolbar clicks send the configured shortcut key, so mouse and keyboard both
' reach the action routines through KeyDown and pass the same enabled-button guards. TbUnidade
' holds the record on screen. Localizar fills the controls from it and Gravar writes them back
' through it. TbPermissoes, loaded once in Load, decides which buttons Controla_Botoes enables in
' its three modes. The shared Codigo_Pesquisado is set before each Localizar call, which reads it
' and then resets it.
Imports Mivorio.Empresarial.Dominio.Entidades.Cidasc

Public Class frm_Materiais_Unidade
    ''' <summary>
    ''' Holds the unit record being shown or saved. Localizar reopens it on the
    ''' SEL_MATERIAIS_UNIDADE view. Gravar opens it on an empty query of the table only when it is
    ''' closed (State 0), then inserts or updates through it.
    ''' </summary>
    Dim TbUnidade As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form. X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' are read directly in many places, so it must be opened in Load before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Name of the form that opened this one, set in Shown. When it is not empty, a successful save
    ''' copies the code and name back to that form and closes this one.
    ''' </summary>
    Dim frm_Detalhamento As String
    ''' <summary>
    ''' Screen snapshots used to log changes. A one-element array means there is no baseline yet.
    ''' Mode 1 of Controla_Botoes resets both to that state, and mode 4 compares and then rolls them
    ''' forward.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}


#Region "Permissão de Usuario"

    ''' <summary>
    ''' Opens this form's permission row for Codigo_Usuario into TbPermissoes and marks the title as
    ''' read-only when the user may neither include, delete nor alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' The status text is set before DoEvents so it repaints before the blocking database
            ' call.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' ABRE RECORDSET
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql_Str As String
                ' The form name goes in quoted because DS_NOMEFORM is text. The user code goes in
                ' unquoted because CD_CODUSUARIO is numeric.
                Sql_Str = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql_Str)
                Sql_Str = String.Empty

                ' VB's And evaluates all three fields. The suffix is added only when every one of
                ' them is False.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If


            End With
        Catch ex As Exception
            ' The reflected method name is appended to the message so the error report shows which
            ' routine failed; the same pattern repeats in every handler below.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

#End Region

#Region "Carrega Imagens Menus"

    ''' <summary>
    ''' Shares the main form's image list with the toolbar and assigns icons by fixed position, so
    ''' reordering that list changes the icons here.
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

            ' The history button takes an icon from far down the shared list rather than from the
            ' 0 to 9 toolbar block.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botões de Acordo com Seguranca"

    ''' <summary>
    ''' Sets field and button states for a mode: 1 is a new record, 3 is editing the loaded record
    ''' and 4 is viewing after a load. Any other value only changes the status text. Without any of
    ''' the three permissions, fields are locked and the editing buttons are disabled, whatever the
    ''' mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                ' Habilita_Campo gets 1 in the branches that allow saving and 2 in the branches
                ' that lock the record.
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Field setup and the company-type check also run in mode 3, but in the
                        ' opposite order.
                        Configura_Campos(Me)
                        Call HabilitaCampoIndustriaQuimica()

                        ' Clearing both snapshots means the first mode 4 pass after a new record
                        ' only takes a baseline and logs nothing.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The proposed code is only a suggestion. Gravar checks it again and takes
                        ' a fresh one if another row took it in the meantime.
                        txt_Codigo.Text = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE")
                        frm_Principal.ErrorProvider.Clear()

                        Exit Select

                    ' Edit mode acts only when X_ALTERAR is set. Otherwise every control keeps the
                    ' state left by mode 4. The delete button follows X_EXCLUIR separately.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call HabilitaCampoIndustriaQuimica()

                            Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If


                        Exit Select

                    ' View mode locks the fields and turns off save, delete and cancel. New and
                    ' edit follow the include and alter permissions.
                    Case 4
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

                        ' Example: after loading code 5, Vetor_Dados_Anterior has length 1, so
                        ' nothing is logged and the new snapshot becomes the baseline. After the
                        ' user edits and saves, Gravar calls Localizar, which comes back here. The
                        ' baseline is now longer than 1, so the before and after screens are
                        ' logged under code 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_UNIDADE", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Both names then point to the same array until the next mode 4 call
                        ' assigns a fresh snapshot to Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        Exit Select
                End Select
            End If


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Relatório"

    ''' <summary>
    ''' Prints the current unit. A record without a numeric code is saved first, and printing stops
    ''' if the code is still not numeric or is not in the table. A loaded record that is being
    ''' edited by a user who may alter prompts for a save first, and printing goes on whatever the
    ''' answer.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(txt_Codigo.Text) Then
                Call Gravar(0)

                If Not IsNumeric(txt_Codigo.Text) OrElse Not Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_UNIDADE", "CD_UNIDADE") Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ''  IMPRIMIR PESQUISA

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print configuration form is opened before the report is started.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula restricts the report to the row whose CD_UNIDADE equals the
            ' code on screen.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_UNIDADE.CD_UNIDADE} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Materiais_SubGrupo.lay", "RELAÇÃO DE SUBGRUPOS CADASTRADOS.", "Relatório de Sub-Grupos Cadastrados")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botão Editar"

    ''' <summary>
    ''' The enabled check makes the shortcut key obey the same rule as the button, so without alter
    ''' permission nothing happens.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botão Cancelar"

    ''' <summary>
    ''' Discards unsaved changes. A numeric code is reloaded from the database and reformatted;
    ''' otherwise the form goes back to an empty new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) Then
                ' Localizar reads and clears this shared value, so it must be set immediately
                ' before the call.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
                Call Formata_Campos()
            Else
                ' Type_Cast runs before the mode change here, just as it does at the start of
                ' Localizar and in Novo.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botão Excluir"
    ''' <summary>
    ''' Deletes the record on screen, or abandons it when it has no numeric code and was never
    ''' stored. Both confirmations use vbDefaultButton2, so pressing Enter answers No.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then
                If MsgBox("Confirma Exclusão da Unidade : " & txt_Unidade.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia()

                ' The row is deleted by its key alone, using the code text as the condition value.
                Call Deleta_Dados("TBL_MATERIAIS_UNIDADE", "(CD_UNIDADE = " & txt_Codigo.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Mode 2 of Novo closes TbUnidade, so the next save opens a fresh empty recordset and
            ' does not touch the deleted row.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Incluir e Gravar"

    ''' AO CLICKAR NO BOTÃO GRAVAR OU NA TECLA ATALHO Ctrl + G

    Private Sub Gravar(ByVal Comando As Byte)
        ' Validates and stores the record on screen, inserting or updating through TbUnidade, then
        ' reloads it. The Comando argument is not read in this method.
        Dim Unidade As String

        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The TAB moves focus off the current field so its Validating handler runs. The
            ' DoEvents below lets that keystroke be processed before the checks read the fields.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()


            ' A record typed without a code gets the next free one instead of failing validation.
            If Not IsNumeric(txt_Codigo.Text) = True Then
                txt_Codigo.Text = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE")
            End If

            ' Each check only sets an ErrorProvider message and does not stop. All missing fields
            ' are marked first and then judged together below, together with any errors left by
            ' Validating handlers.
            If Not IsNumeric(txt_NrDosagem.Text) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDosagem, "Dosagem da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrCapacidade.Text) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCapacidade, "Capacidade da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Unidade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Nome da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Abreviatura.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviatura, "Nome do Abreviatura da Unidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider reports whether any control still has an error message, and
            ' Seta_Foco_Erro moves focus to the first one. Callers such as Novo check the same
            ' provider to see if the save was refused.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            ' A closed recordset occurs on a fresh form or after a delete. CD_UNIDADE = 0 is used
            ' as a condition that returns no rows, giving an updatable recordset with the table's
            ' columns for AddNew. Open without a connection argument uses the ActiveConnection set
            ' in Load.
            If TbUnidade.State = 0 Then
                Dim Sql_Str As String

                Sql_Str = "SELECT * FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = 0)"
                TbUnidade.Open(Sql_Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql_Str = String.Empty

            End If

            ' Decides between insert and update. OrElse stops before CDbl reads the field when
            ' there is no current row. Example: a new record shows code 15 while the recordset is
            ' still open on code 7, so 7 differs from 15 and a row is added. Reloading code 7 and
            ' saving it again updates that row instead.
            If TbUnidade.BOF OrElse TbUnidade.EOF OrElse CDbl(TbUnidade.Fields("CD_UNIDADE").Value) <> CDbl(txt_Codigo.Text) Then
                ' Another session may have taken the proposed code since it was shown, so a fresh
                ' one is fetched before inserting.
                If Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_UNIDADE", "CD_UNIDADE") Then
                    txt_Codigo.Text = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE")
                End If
                TbUnidade.AddNew()
                ' The creating user is written only on insert. The updating user below is written
                ' on every save.
                TbUnidade.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If


            TbUnidade.Fields("CD_UNIDADE").Value = txt_Codigo.Text
            TbUnidade.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            TbUnidade.Fields("DS_UNIDADE").Value = txt_Unidade.Text
            TbUnidade.Fields("DS_ABREVIATURA").Value = txt_Abreviatura.Text
            TbUnidade.Fields("DS_OBS").Value = txt_OBS.Text

            ' CDbl throws on non-numeric text, which sends control to the Catch. Dosage and
            ' capacity were checked above. The conversion factor, PIS and COFINS depend on
            ' Formata_Campos having filled them with defaults.
            TbUnidade.Fields("NR_DOSAGEM").Value = CDbl(txt_NrDosagem.Text)

            TbUnidade.Fields("NR_CAPACIDADE").Value = CDbl(txt_NrCapacidade.Text)
            TbUnidade.Fields("NR_FATOR_CONVERSAO").Value = CDbl(txt_NrFator_Conversao.Text)

            TbUnidade.Fields("AL_PIS").Value = CDbl(txt_PrPis.Text)
            TbUnidade.Fields("AL_COFINS").Value = CDbl(txt_PrCofins.Text)
            TbUnidade.Fields("X_INTEIRA").Value = X_Inteira.Checked

            ' An empty code or measure id is stored as NULL, not as an empty string.
            TbUnidade.Fields("CD_UNIDADE_AGROTOXICO").Value = If(txtUnidadeAgrotoxico.Text <> "", txtUnidadeAgrotoxico.Text, DBNull.Value)
            TbUnidade.Fields("CD_UNIDADE_MEDIDA_AGROTOXICO").Value = If(lblUnidadeMedidaAgrotoxico.Text <> "", lblUnidadeMedidaAgrotoxico.Text, DBNull.Value)
            TbUnidade.Fields("DS_UNIDADE_AGROTOXICO").Value = lblUnidadeAgrotoxico.Text
            ' The combo index, 0 or 1, is stored as the flag. Localizar maps a true flag back to
            ' index 1.
            TbUnidade.Fields("X_REALIZAR_CALCULO_PELA_AREA_TOTAL").Value = cmbRealizarCalculoPelaAreaTotal.SelectedIndex
            ' Stored values are one more than the combo index, and no selection becomes NULL.
            ' Example: the third item, index 2, is saved as 3, and Localizar subtracts 1 to select
            ' it again.
            TbUnidade.Fields("CD_UNIDADE_MEDIDA_SIPROQUIM").Value = If(cmbUnMedSIPROQUIM.SelectedIndex = -1, DBNull.Value, cmbUnMedSIPROQUIM.SelectedIndex + 1)

            Unidade = cmb_UnidadeCTE.Text
            ' Only the text before the first " - " is stored. Example: "KG - QUILOGRAMA" is stored
            ' as "KG". Text without the separator is stored whole, and empty text stays empty.
            Unidade = Split(Unidade, " - ")(0)
            TbUnidade.Fields("DS_UNIDADE_CTE").Value = Unidade

            ' The timestamp comes from the database server, not from the local clock.
            TbUnidade.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()
            TbUnidade.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' When opened from another form, the new code and name are written into that form's
            ' fields before this one closes.
            If frm_Detalhamento <> "" Then

                Select Case frm_Detalhamento

                    Case "frm_Materiais"
                        frm_Materiais.txt_Unidade.Text = txt_Codigo.Text()
                        frm_Materiais.lbl_Unidade.Text = txt_Unidade.Text()
                        Exit Select


                End Select

                Codigo_Pesquisado = txt_Codigo.Text
                ' Clearing the field descriptor keeps the Validating handlers from skipping a
                ' value only because it matches the previous descriptor.
                txt_DescCampo = ""
                Call Localizar()
                Me.Close()

                Exit Sub
            End If

            ' Reloading shows the columns that exist only in the view, such as the logins and
            ' dates. It also runs mode 4, which logs the changes just saved.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, pending AddNew or field edits are discarded, but only when the recordset
            ' is open and on a row. A later save then starts from a clean state.
            If TbUnidade.State = 1 AndAlso Not TbUnidade.BOF AndAlso Not TbUnidade.EOF Then TbUnidade.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


#End Region


#Region "Localizar"

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado, fills the controls and
    ''' switches to view mode. NULL columns leave their controls unchanged, so callers run Type_Cast
    ''' or Cancelar first to avoid showing values from a previous record.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            ' The recordset is closed before reopening because an open ADO recordset cannot be
            ' opened again.
            If TbUnidade.State = 1 Then
                TbUnidade.Close()
            End If

            Dim Sql_Str As String

            Sql_Str = "SELECT * FROM DBO.SEL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & Codigo_Pesquisado & ")"
            TbUnidade.Open(Sql_Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' The shared code is cleared right after use, so a later call without a new code exits
            ' at the top and does not reload a stale record.
            Codigo_Pesquisado = Nothing
            Sql_Str = String.Empty

            ' The cursor location set in Load is client-side, so RecordCount is a real count. With
            ' no match, the screen keeps its contents and only the next free code is proposed.
            If TbUnidade.RecordCount <= 0 Then
                Call Loading_Fim()
                txt_Codigo.Text = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE")
                Exit Sub
            End If

            If IsNumeric(TbUnidade.Fields("CD_UNIDADE").Value) = True Then
                txt_Codigo.Text = TbUnidade.Fields("CD_UNIDADE").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("DS_UNIDADE").Value) = True Then
                txt_Unidade.Text = TbUnidade.Fields("DS_UNIDADE").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("DS_ABREVIATURA").Value) = True Then
                txt_Abreviatura.Text = TbUnidade.Fields("DS_ABREVIATURA").Value
            End If


            If Not IsDBNull(TbUnidade.Fields("DS_OBS").Value) = True Then
                txt_OBS.Text = TbUnidade.Fields("DS_OBS").Value
            End If


            If IsNumeric(TbUnidade.Fields("NR_DOSAGEM").Value) = True Then
                txt_NrDosagem.Text = TbUnidade.Fields("NR_DOSAGEM").Value
            End If

            If IsNumeric(TbUnidade.Fields("NR_CAPACIDADE").Value) = True Then
                txt_NrCapacidade.Text = TbUnidade.Fields("NR_CAPACIDADE").Value
            End If

            If IsNumeric(TbUnidade.Fields("NR_FATOR_CONVERSAO").Value) = True Then
                txt_NrFator_Conversao.Text = TbUnidade.Fields("NR_FATOR_CONVERSAO").Value
            End If


            If IsNumeric(TbUnidade.Fields("AL_PIS").Value) = True Then
                txt_PrPis.Text = TbUnidade.Fields("AL_PIS").Value
            End If


            If IsNumeric(TbUnidade.Fields("AL_COFINS").Value) = True Then
                txt_PrCofins.Text = TbUnidade.Fields("AL_COFINS").Value
            End If


            If IsDate(TbUnidade.Fields("DT_CADASTRO").Value) = True Then
                lbl_DtCadastro.Text = TbUnidade.Fields("DT_CADASTRO").Value
            End If

            If IsDate(TbUnidade.Fields("DT_ATUALIZACAO").Value) = True Then
                lbl_DtAtualizacao.Text = TbUnidade.Fields("DT_ATUALIZACAO").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("CD_UNIDADE_AGROTOXICO").Value) = True Then
                txtUnidadeAgrotoxico.Text = TbUnidade.Fields("CD_UNIDADE_AGROTOXICO").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("CD_UNIDADE_MEDIDA_AGROTOXICO").Value) = True Then
                lblUnidadeMedidaAgrotoxico.Text = TbUnidade.Fields("CD_UNIDADE_MEDIDA_AGROTOXICO").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("DS_UNIDADE_AGROTOXICO").Value) = True Then
                lblUnidadeAgrotoxico.Text = TbUnidade.Fields("DS_UNIDADE_AGROTOXICO").Value
            End If

            ' X_INTEIRA is assigned without a NULL check, unlike the text columns above.
            X_Inteira.Checked = TbUnidade.Fields("X_INTEIRA").Value
            ' The CTE combo is set before the area-total combo. Its SelectedIndexChanged handler
            ' overwrites the area-total index, and the next line then restores the stored flag.
            cmb_UnidadeCTE.SelectedIndex() = TbUnidade.Fields("DS_UNIDADE_CTE").Value
            cmbRealizarCalculoPelaAreaTotal.SelectedIndex = If(TbUnidade.Fields("X_REALIZAR_CALCULO_PELA_AREA_TOTAL").Value, 1, 0)

            If Not IsDBNull(TbUnidade.Fields("CD_UNIDADE_MEDIDA_SIPROQUIM").Value) Then
                ' Reverses the +1 applied in Gravar, and NULL clears the selection.
                cmbUnMedSIPROQUIM.SelectedIndex = TbUnidade.Fields("CD_UNIDADE_MEDIDA_SIPROQUIM").Value - 1
            Else
                cmbUnMedSIPROQUIM.SelectedIndex = -1
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbUnidade.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = TbUnidade.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(TbUnidade.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = TbUnidade.Fields("DS_LOGINAT").Value
            End If

            ''  APLICA O DESCRITOR DO CAMPO
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                ' When not opened as a detail form, the active control's text is saved as the
                ' field descriptor. Each Validating handler here exits early when its text equals
                ' it, so leaving a field that still shows the loaded value skips checks and
                ' reformatting.
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Mode 4 runs after all controls are filled so its snapshot holds the loaded values.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The SIPROQUIM unit combo is usable only when the company type is 3. The database is queried
    ''' on every call, so a change to the company is picked up the next time new or edit mode is
    ''' entered.
    ''' </summary>
    Private Sub HabilitaCampoIndustriaQuimica()

        If Me.VerificarTipoEmpresa() = 3 Then
            cmbUnMedSIPROQUIM.Enabled = True
        Else
            cmbUnMedSIPROQUIM.Enabled = False
        End If

    End Sub

    Private Function VerificarTipoEmpresa() As Integer

        ' The company code comes from the shared Variaveis module and is formatted straight into
        ' the statement.
        Dim consulta As String = String.Format("SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa)

        Return Funcoes.retornarValorConsulta(Of Integer)(consulta, 0)


    End Function

#End Region

#Region "Novo Registro"

    ''' <summary>
    ''' Starts a new record. Comando 0 is a user action: it obeys the new button and offers to save
    ''' a record that is still being edited. Comando 2 comes after a delete and closes TbUnidade.
    ''' Both then clear the screen, apply default numbers and enter mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled edit button means the screen is in new or edit mode, so it may hold
                ' unsaved data.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Gravar leaves its error messages set when it refuses to save, so they
                        ' are checked here to keep the unsaved data on screen.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbUnidade.State = 1 Then
                    TbUnidade.Close()
                End If
            End If


            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills empty or invalid numeric fields with defaults, then formats all five. Dosage and
    ''' capacity default to 0, and the conversion factor, PIS and COFINS default to 1. Every numeric
    ''' Validating handler calls this, so leaving any one of them reformats all five.
    ''' </summary>
    Private Sub Formata_Campos()
        Try


            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrDosagem.Text) Then
                txt_NrDosagem.Text = 0
            End If

            If Not IsNumeric(txt_NrCapacidade.Text) Then
                txt_NrCapacidade.Text = 0
            End If

            If Not IsNumeric(txt_NrFator_Conversao.Text) Then
                txt_NrFator_Conversao.Text = 1
            End If


            If Not IsNumeric(txt_PrCofins.Text) Then
                txt_PrCofins.Text = 1
            End If

            If Not IsNumeric(txt_PrPis.Text) Then
                txt_PrPis.Text = 1
            End If

            txt_NrDosagem.Text = Format(txt_NrDosagem.Text, "Standard")
            ' The separators follow the current culture. Example: 1234.5 shows as 1,234.500 in
            ' en-US, and the factor 1 shows as 1.000000.
            txt_NrCapacidade.Text = Format(CDbl(txt_NrCapacidade.Text), "#,#####0.000")
            txt_NrFator_Conversao.Text = Format(CDbl(txt_NrFator_Conversao.Text), "#,######0.000000")
            txt_PrPis.Text = Format(CDbl(txt_PrPis.Text), "#,#####0.00000")
            txt_PrCofins.Text = Format(CDbl(txt_PrCofins.Text), "#,#####0.00000")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Fechar Formulário"

    ''' <summary>
    ''' Closes whichever recordsets are still open, drops both references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbUnidade.State = 1 Then
                TbUnidade.Close()
            End If
            TbUnidade = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users who may alter are asked about unsaved work, and only while the edit button is
    ''' disabled. Cancel, the default button, keeps the form open. Yes tries to save, and No
    ''' discards the changes. After the prompt, any ErrorProvider message left, such as from a
    ''' refused save, also keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form disposes itself at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Teclas de Atalhos"

    ''' <summary>
    ''' Single entry point for all actions. Toolbar clicks send the same configured keys, so both
    ''' paths pass the same guards. Each key acts only with Shift not pressed, and And evaluates
    ''' both sides.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled stays False, so the key is not marked as consumed here.
                e.Handled = False

                Call Novo(0)

                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, a user who may alter and is in new or edit mode is offered a
                ' save when Verifica_Localizar returns True for the code on screen. The default is
                ' No, which clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_UNIDADE", "CD_UNIDADE") Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If

                        End If
                    End If
                End If

                ' Errors left by a refused save stop the search so the unsaved data stays on
                ' screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If


                ''  CARREGA FORMULARIO DE PESQUISA 
                frm_Nome = Me.Name & "_Unidade"
                ' frm_Nome is set to this form's name plus "_Unidade" just before the search form
                ' is shown. Localizar then runs and does nothing unless Codigo_Pesquisado holds a
                ' code.
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False)
                Call Localizar()

                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus is moved to the code field before the reload.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

                Call Cancelar()
                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows information for the base table and for the view this form reads from.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_UNIDADE", "SEL_MATERIAIS_UNIDADE")

                Exit Sub


            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

                Exit Sub

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region


#Region "Carrega Formulário"

    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo(0), which reaches Controla_Botoes
    ''' and reads TbPermissoes. TbUnidade's connection and client cursor must be set before Gravar
    ''' or Localizar open it.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim TabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim nTabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try
            nTabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

            '   DEFINE A ORDEM DE TAB NO FORMULÁRIO
            TabOrder.SetTabOrder(nTabScheme)

            ''  VERIFICA PERMISSÕES
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ''  MONTA DICAS 
            Call Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            ''  CARREGAR CONFIGURAÇÕES DE ORDENACAO E LARGURAS
            Carrega_Configuracoes_Formulario(Me)

            '  INICIA TXT FOCO
            Call Cria_TxtFoco(Me)

            ' The Open calls in Gravar and Localizar pass no connection and rely on this one. The
            ' client cursor is what makes RecordCount usable in Localizar.
            With TbUnidade
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The informational control is shown only when the integration check returns True.
            InformativoTalroLix.Visible = VerificarIntegracaoTalroLix()

            ' Opening the form goes through the same new-record path as the New key, including its
            ' button guard and save prompt.
            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region
#Region "Txt_Unidade"

    Private Sub txt_Unidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.GotFocus
        ' ComFocus gets the hint text for this field. SemFocus on LostFocus is its counterpart.
        Call ComFocus(Me, txt_Unidade, "Nome da Unidade.")

    End Sub

    Private Sub txt_Unidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.LostFocus
        Call SemFocus(Me, txt_Unidade)

    End Sub

    Private Sub txt_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
        ' Each typed character is passed through Letras, and its result replaces the key.
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    ''' <summary>
    ''' Marks an empty name as an error and clears the mark otherwise, so the check in Gravar sees
    ''' the current state. Text equal to the field descriptor skips the check.
    ''' </summary>
    Private Sub txt_Unidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade.Validating
        Try
            If txt_Unidade.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Unidade.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "O Nome do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botões Menus"

    ''' <summary>
    ''' Sends the configured New key so the click is handled by KeyDown. Busca_Descricao_Tecla gives
    ''' the key name that goes inside the braces SendKeys expects. The other toolbar handlers below
    ''' work the same way for their keys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub


    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' The search button records this form as the caller before sending the key. Localizar
            ' reads frm_Chamou when it decides whether to set the field descriptor.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub


    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region


    Private Sub txt_Unidade_TextChanged(sender As Object, e As EventArgs) Handles txt_Unidade.TextChanged

    End Sub

    ''' <summary>
    ''' When opened with frm_Nome set to "CHAMOU_CADASTRO", the calling form's name is kept for
    ''' Gravar. A positive code passed in is then loaded.
    ''' </summary>
    Private Sub frm_Materiais_Unidade_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Abreviatura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Abreviatura.GotFocus
        ' ComFocus is passed an extra argument of 1 here, unlike the other fields.
        Call ComFocus(Me, txt_Abreviatura, "Abreviatura da Unidade.", 1)

    End Sub

    Private Sub txt_Abreviatura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Abreviatura.LostFocus
        Call SemFocus(Me, txt_Abreviatura)

    End Sub

    Private Sub txt_Abreviatura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Abreviatura.KeyPress
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    Private Sub txt_Abreviatura_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Abreviatura.Validating
        Try
            ' Same pattern as the name field: an empty abbreviation is marked and a filled one is
            ' cleared.
            If txt_Abreviatura.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Abreviatura.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviatura, "Descrição da Abreviação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviatura, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDosagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDosagem.GotFocus
        Call ComFocus(Me, txt_NrDosagem, "Dosagem da Unidade - Receituário.")

    End Sub

    Private Sub txt_NrDosagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDosagem.KeyPress
        ' NumerosD gets the key code and the field's current text, and its returned code replaces
        ' the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrDosagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDosagem.LostFocus
        Call SemFocus(Me, txt_NrDosagem)

    End Sub

    Private Sub txt_NrDosagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDosagem.Validating
        Try
            If txt_NrDosagem.Text = txt_DescCampo Then Exit Sub
            ' The whole numeric group is reformatted, not only this field.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Try
            Call ComFocus(Me, txt_OBS, "Observações Gerais.")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Try
            Call SemFocus(Me, txt_OBS)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Unidade.")

    End Sub

    ''' <summary>
    ''' Shared by the code field and the agrotoxic unit code field. Each key goes through Numeros.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress, txtUnidadeAgrotoxico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus, txtUnidadeAgrotoxico.LostFocus

        ' Uses sender so one handler serves both fields.
        Call SemFocus(Me, sender)
    End Sub

    ''' <summary>
    ''' When a numeric code that exists in the table is typed, that record is loaded at once. An
    ''' unknown code is left as typed, so a later save inserts it under that code unless Gravar
    ''' finds it taken.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Dim tb As ADODB.Recordset
        Dim Sql_Str As String

        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub


            If IsNumeric(txt_Codigo.Text) = True Then

                ' A separate recordset is used so TbUnidade keeps its current row if the code is
                ' not found.
                tb = New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With tb
                    ' ABRE RECORDSET
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql_Str = "SELECT CD_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, tb, Sql_Str)
                    Sql_Str = String.Empty

                    If .RecordCount > 0 Then
                        ' The code is taken from the database row and handed to Localizar through
                        ' the shared variable.
                        Codigo_Pesquisado = .Fields("CD_UNIDADE").Value
                        Call Localizar()
                    End If

                    ' The lookup recordset is closed and released in both cases; only TbUnidade
                    ' carries the loaded record.
                    .Close()

                    tb = Nothing
                End With

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub OnTxtUnidadeAgrotoxicoGotFocus(sender As Object, e As EventArgs) Handles txtUnidadeAgrotoxico.GotFocus
        Call ComFocus(Me, txtUnidadeAgrotoxico, "Código da Unidade Agrotóxico.")
    End Sub

    Private Sub txt_NrCapacidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCapacidade.GotFocus
        Call ComFocus(Me, txt_NrCapacidade, "Capacidade da Unidade.")

    End Sub

    Private Sub txt_NrCapacidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCapacidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrCapacidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCapacidade.LostFocus
        Call SemFocus(Me, txt_NrCapacidade)

    End Sub

    Private Sub txt_NrCapacidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCapacidade.Validating
        Try
            If txt_NrCapacidade.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Needs a numeric code. The log form is opened with frm_Nome set to this form's name.
        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
    End Sub

    Private Sub txt_NrFator_Conversao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFator_Conversao.GotFocus
        Call ComFocus(Me, txt_NrFator_Conversao, "Fator de Conversão.")

    End Sub

    Private Sub txt_NrFator_Conversao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrFator_Conversao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrFator_Conversao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFator_Conversao.LostFocus
        Call SemFocus(Me, txt_NrFator_Conversao)

    End Sub

    Private Sub txt_NrFator_Conversao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrFator_Conversao.Validating
        Try
            If txt_NrFator_Conversao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_NrFator_Conversao.Text) AndAlso Convert.ToDecimal(txt_NrFator_Conversao.Text) > 1 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Abreviatura, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' The factor is reformatted together with the other numeric fields.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_PrPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis.GotFocus
        Call ComFocus(Me, txt_PrPis, "% Pis por Quantidade.")

    End Sub

    Private Sub txt_PrPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPis.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis.LostFocus
        Call SemFocus(Me, txt_PrPis)

    End Sub

    Private Sub txt_PrPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrPis.Validating
        Try
            If txt_PrPis.Text = txt_DescCampo Then Exit Sub
            ' Leaving PIS reformats the whole numeric group.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_PrCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins.GotFocus
        Call ComFocus(Me, txt_PrCofins, "% Cofins por Quantidade.")

    End Sub

    Private Sub txt_PrCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins.LostFocus
        Call SemFocus(Me, txt_PrCofins)

    End Sub

    Private Sub txt_PrCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrCofins.Validating
        Try
            If txt_PrCofins.Text = txt_DescCampo Then Exit Sub
            ' Leaving COFINS reformats the whole numeric group.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first CTE unit, index 0, enables the area-total combo and sets it to 1. Any other
    ''' choice disables it and sets it to 0. Example: choosing index 2 saves a 0 flag unless the
    ''' user goes back to index 0.
    ''' </summary>
    Private Sub cmb_UnidadeCTE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_UnidadeCTE.SelectedIndexChanged
        cmbRealizarCalculoPelaAreaTotal.Enabled = (cmb_UnidadeCTE.SelectedIndex = 0)
        cmbRealizarCalculoPelaAreaTotal.SelectedIndex = If(cmb_UnidadeCTE.SelectedIndex = 0, 1, 0)
    End Sub

    ''' <summary>
    ''' Opens the measure picker modally and reads its choice after it closes. When nothing is
    ''' returned, the three fields keep their values. Otherwise they receive the code, the
    ''' description in upper case and the measure id, which Gravar stores in CD_UNIDADE_AGROTOXICO,
    ''' DS_UNIDADE_AGROTOXICO and CD_UNIDADE_MEDIDA_AGROTOXICO.
    ''' </summary>
    Private Sub btnUnidadeAgrotoxico_Click(sender As Object, e As EventArgs) Handles btnUnidadeAgrotoxico.Click
        Dim frmAgrotoxicoMedida As New FrmAgrotoxicoMedida()

        frmAgrotoxicoMedida.ShowDialog()

        Dim agrotoxicoMedida As AgrotoxicoMedida = frmAgrotoxicoMedida.ObterAgrotoxicoMedida()

        If Not IsNothing(agrotoxicoMedida) Then
            txtUnidadeAgrotoxico.Text = agrotoxicoMedida.cdUnidadeMedida
            lblUnidadeAgrotoxico.Text = agrotoxicoMedida.dsDescricao.ToUpper()
            lblUnidadeMedidaAgrotoxico.Text = agrotoxicoMedida.idAgrotoxicoMedida.ToString()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the code also clears both labels, so Gravar stores NULL in both code columns and an
    ''' empty description.
    ''' </summary>
    Private Sub txtUnidadeAgrotoxico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUnidadeAgrotoxico.Validating
        If txtUnidadeAgrotoxico.Text = "" Then
            lblUnidadeAgrotoxico.Text = ""
            lblUnidadeMedidaAgrotoxico.Text = ""
        End If
    End Sub

End Class
