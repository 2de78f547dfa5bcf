' Maintains one NCM record per screen through ADODB: TbPermissoes holds the current user's rights
' for this form, and TbMedida is both the recordset that Localizar loads and the one Gravar
' writes. Every toolbar button sends its function key with SendKeys, so mouse and keyboard both go
' through the KeyDown handler, which dispatches to Novo, Gravar, Localizar (after a search form),
' Relatorio, Alterar, Excluir and Cancelar. Controla_Botoes is the state switch: command 1 puts
' the screen in new-record mode, 3 in edit mode, and 4 in the locked view that follows a load.
' Load must fill TbPermissoes and give TbMedida its connection before Novo(0) runs. Shared globals
' such as Codigo_Pesquisado, frm_Nome, frm_Chamou and txt_DescCampo carry the selected code and
' the calling context between forms.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Estoque

Public Class frm_Materiais_NCM

#Region " Variaveis dos Formulários "
    ''' <summary>
    ''' Holds the record on screen. After Localizar it stays open on the loaded row, so the next
    ''' Gravar updates that row in place. When it is closed, Gravar opens an empty schema-only query
    ''' to add a row. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbMedida As New ADODB.Recordset

    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields are
    ''' read by Controla_Botoes, Relatorio, KeyDown and FormClosing, so it must be open before any
    ''' of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes(4) to log changes. A one-element array means there
    ''' is no previous snapshot yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#End Region

#Region " Procedimentos e Funções Diversas "
    ''' <summary>
    ''' Opens this user's permission row for this form. If the user may neither include, delete nor
    ''' alter, it appends a read-only marker to the caption. It returns no value.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Filters the permission view by the form's Name and the global Codigo_Usuario, so
                ' every form gets its own row per user.
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' All three rights false is the read-only case. Any single true right leaves the
                ' caption unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                    TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Takes each toolbar icon from the main form's shared image list by fixed position. The
    ''' history button uses position 96, so the list must have at least 97 images or the Catch
    ''' reports the error.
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
            btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 is new record, 3 is edit and 4 is after a save or load. Any other value changes
    ''' only the status text. The read-only check runs before the Select, so a user with no rights
    ''' gets a fully disabled screen whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no include, delete or alter right, Habilita_Campo(2) disables the fields and
            ' every editing button is turned off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Habilita_Campo is called with 1 to enable the form's fields for input and with 2
                ' to disable them.
                Select Case Comando
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' In new mode Excluir is enabled even though no row exists yet.
                            ' Excluir then offers to cancel the unsaved entry instead of deleting.
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the first load after a new
                        ' record is not compared against stale data. Without this,
                        ' Grava_Vetor_Dados_Tela would log differences against the previous
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The two tax percentage fields are blanked so that Formata_Campos
                        ' replaces them with a formatted zero.
                        ed_PrTributos.Text = ""
                        ed_PrTributos_Importacao.Text = ""

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' If the user lacks X_ALTERAR, nothing changes, so the screen stays locked
                    ' even though the hotkey was pressed.
                    Case 3 'Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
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
                    ' Reached from Localizar after every load, including the reload that follows a
                    ' save. Fields are locked, and Novo and Editar follow the include and alter
                    ' rights.
                    Case 4 'Salvar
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

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a fresh snapshot and compares it with the previous one only when a
                        ' previous snapshot exists. After Novo, the first load only stores the
                        ' snapshot. After an edit and save, the reload compares the post-save
                        ' screen with the pre-edit snapshot and records the differences under
                        ' TBL_MATERIAIS_NCM and the code in lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then 'para prevenir da função anterior
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_NCM", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the report has a saved record. An unsaved record is saved first, and the report
    ''' is skipped if there is still no numeric code. A saved record in edit mode (Editar disabled)
    ''' gets a save prompt when the user may alter.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' Gravar leaves lbl_Cod non-numeric when validation fails or an error occurs,
                ' which stops the report here.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Opens the print configuration form before the report is built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared formula global limits the report to the current CD_NCM. For example, code
            ' 15 gives "{SEL_MATERIAIS_NCM.CD_NCM} = 15".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_NCM.CD_NCM} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Materiais_Medidas.lay", "RELAÇÃO DE MEDIDAS CADASTRADOS.", "Relatório de Medidas Cadastrados")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The Editar button state acts as the guard, so the hotkey does nothing while the screen is
    ''' already editable or the user lacks the alter right.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_NrNCM.Enabled = True Then txt_NrNCM.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' For a saved record, the row is reloaded from the database and unsaved edits are discarded.
    ''' Otherwise the form is cleared and set back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then
                ' Localizar reads its key only from the Codigo_Pesquisado global, so the global
                ' must be set before the call.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' With a saved code it asks to confirm, defaulting to No, and deletes the row by CD_NCM.
    ''' Without a code it only asks to discard the unsaved entry. Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão da Medida : " & txt_NCM.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                Call Deleta_Dados("TBL_MATERIAIS_NCM", "(CD_NCM = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Novo(2) closes TbMedida so the deleted row is not reused, then clears the screen.
            Call Novo(2)

            If txt_NrNCM.Enabled = True Then txt_NrNCM.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Normalises the numeric fields. Non-numeric tax percentages become 0 and a non-numeric
    ''' conversion factor becomes 1, then all are reformatted. For example, "2" in the factor field
    ''' becomes 2 with six decimals, and 1234.5 gets a group separator and six decimals. Separators
    ''' follow the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            If Not IsNumeric(ed_PrTributos.Text) Then ed_PrTributos.Text = 0
            If Not IsNumeric(ed_PrTributos_Importacao.Text) Then ed_PrTributos_Importacao.Text = 0

            ' "Standard" gives two decimals with group separators, so 12.5 is shown as 12.50.
            ed_PrTributos.Text = Format(CDbl(ed_PrTributos.Text), "Standard")
            ed_PrTributos_Importacao.Text = Format(CDbl(ed_PrTributos_Importacao.Text), "Standard")

            If Not IsNumeric(txtConversaoUnidadeTributavel.Text) Then txtConversaoUnidadeTributavel.Text = 1
            txtConversaoUnidadeTributavel.Text = Format(CDbl(txtConversaoUnidadeTributavel.Text), "#,######0.000000")


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Saving is only possible while btn_Salvar is enabled, which is new or edit mode with
            ' the matching right.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab leaves the focused control, and the DoEvents below processes it. This
            ' lets that control's Validating handler run before the required-field checks read the
            ' ErrorProvider.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Required fields register their errors on the shared ErrorProvider.
            ' Verifica_ErrorProvider then also sees errors left by the Validating handlers.
            If Trim(txt_NCM.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "Descrição NCM é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrNCM.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrNCM, "Código do NCM é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' Validation failure exits with btn_Salvar still enabled. Novo relies on that
                ' state to tell a failed save from a successful one.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbMedida

                ' A closed recordset means no record is loaded, for example after Novo(2). CD_NCM
                ' = 0 returns no rows, so the open only provides the column layout for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_NCM WHERE (CD_NCM = 0)"
                    .Open(SQL,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty

                End If

                ' A non-numeric code marks a new row. Only a new row gets the creating user, while
                ' CD_USUARIOAT is overwritten on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    TbMedida.Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                TbMedida.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                TbMedida.Fields("NR_NCM").Value = txt_NrNCM.Text
                TbMedida.Fields("DS_NCM").Value = txt_NCM.Text
                TbMedida.Fields("DS_ALIQUOTA").Value = txt_Aliquota.Text
                ' The update timestamp comes from the database server, not the local clock.
                TbMedida.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If Not String.IsNullOrWhiteSpace(txtUnidadeTributavel.Text) Then
                    TbMedida.Fields("DS_UNIDADE_TRIBUTAVEL").Value = txtUnidadeTributavel.Text
                Else
                    TbMedida.Fields("DS_UNIDADE_TRIBUTAVEL").Value = DBNull.Value
                End If
                If IsNumeric(txtConversaoUnidadeTributavel.Text) Then
                    TbMedida.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value = CDbl(txtConversaoUnidadeTributavel.Text)
                Else
                    TbMedida.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value = DBNull.Value
                End If
                ' The combo's position is stored as the IPI seal flag. Localizar restores it with
                ' Convert.ToInt32, so the item order must match the stored values.
                TbMedida.Fields("X_SELO_IPI").Value = cmb_Controla_Selo_IPI.SelectedIndex

                ' A blank or non-numeric chapter is stored as NULL rather than failing the numeric
                ' conversion.
                TbMedida.Fields("CD_CAPITULO").Value = If(Not IsNumeric(txt_Capitulo.Text), DBNull.Value, txt_Capitulo.Text)

                .Update()

            End With

            ' Runs only after the row has been written. It is passed the NCM number, not the
            ' internal code.
            Set_IBPT(False, txt_NrNCM.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's key is fetched as the table's identity. Reloading through Localizar then
            ' locks the screen with Controla_Botoes(4) and records the change snapshot.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_NCM")
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Pending field changes are cancelled only when the recordset is open and positioned
            ' on a row, so that CancelUpdate has a current record.
            If TbMedida.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbMedida.BOF AndAlso Not TbMedida.EOF Then
                TbMedida.CancelUpdate()
            End If

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the controls. A zero key means no
    ''' search result and does nothing.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared before loading, so any column skipped below (null or
            ' non-numeric) leaves its control empty rather than showing the previous record.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbMedida

                ' Closing before each Open lets the same recordset serve both the schema-only
                ' query in Gravar and this lookup.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_NCM WHERE (CD_NCM = " & Codigo_Pesquisado & ")"
                ' Reads from the SEL_MATERIAIS_NCM view rather than the table, and the rows opened
                ' here are the ones Gravar later updates.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Resetting the key at once means a later Localizar without a new search result
                ' exits at the zero check.
                Codigo_Pesquisado = 0
                SQL = String.Empty
                ' If no row matches, the loading indicator is closed and the cleared form is left
                ' as is.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it passes its own type test (numeric, not null
                ' or date), so null columns never reach the text boxes.
                If IsNumeric(.Fields("CD_NCM").Value) Then lbl_Cod.Text = .Fields("CD_NCM").Value
                If IsNumeric(.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value) Then ed_PrTributos.Text = .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value
                If IsNumeric(.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value) Then ed_PrTributos_Importacao.Text = .Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value
                If Not IsDBNull(.Fields("NR_NCM").Value) Then txt_NrNCM.Text = .Fields("NR_NCM").Value
                If Not IsDBNull(.Fields("DS_NCM").Value) Then txt_NCM.Text = .Fields("DS_NCM").Value
                If Not IsDBNull(.Fields("DS_ALIQUOTA").Value) Then txt_Aliquota.Text = .Fields("DS_ALIQUOTA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_UNIDADE_TRIBUTAVEL").Value) Then txtUnidadeTributavel.Text = .Fields("DS_UNIDADE_TRIBUTAVEL").Value
                If IsNumeric(.Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value) Then txtConversaoUnidadeTributavel.Text = .Fields("VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL").Value
                cmb_Controla_Selo_IPI.SelectedIndex = Convert.ToInt32(.Fields("X_SELO_IPI").Value)

                If IsNumeric(.Fields("CD_CAPITULO").Value) Then txt_Capitulo.Text = .Fields("CD_CAPITULO").Value

            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' The creating and last-updating login names come from the view's joined columns, not
            ' from the table itself.
            If Not IsDBNull(TbMedida.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbMedida.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbMedida.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbMedida.Fields("DS_LOGINAT").Value


            ' Unless the form was opened from another registration form, the active control's text
            ' is stored in txt_DescCampo. The Validating handlers skip their checks while a
            ' control's text still equals it.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then
                    txt_DescCampo = ActiveControl.Text
                End If
            End If

            ' This locks the screen and records the change snapshot, and must run after every
            ' field has been filled.
            Controla_Botoes(4)
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request for a new record and Comando 2 follows a deletion. Only Comando
    ''' 0 checks the Novo button and offers to save an editable record first.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        ' A successful save ends in Controla_Botoes(4), which disables Salvar. A
                        ' Salvar that is still enabled, or errors that are still set, mean the
                        ' save failed, so the screen is kept for correction.
                        If btn_Salvar.Enabled = True Then Exit Sub
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            'Novo = 0
            If Comando = 2 Then 'Excluir = 2
                ' State 1 is open. Closing the recordset makes the next Gravar open a fresh empty
                ' query instead of reusing the deleted row.
                If TbMedida.State = 1 Then TbMedida.Close()
            End If

            Call Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region " Eventos de Controle do Form "

    ''' <summary>
    ''' Closes both recordsets when they are open, drops them and passes the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_NCM_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbMedida.State = 1 Then TbMedida.Close()
            TbMedida = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with the alter right and a screen in edit mode (Editar disabled) are prompted.
    ''' Cancel keeps the form open, Yes tries to save, and No clears the errors. When the parent MDI
    ''' form is closing, No also disposes this form.
    ''' </summary>
    Private Sub frm_Materiais_NCM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select
                End If

                ' A failed save leaves errors on the provider and keeps the form open. After No,
                ' the provider was cleared and the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Each Cd_ global holds a key code, and each action fires only when Shift is not held. The
    ''' toolbar buttons reach the same branches by sending these keys.
    ''' </summary>
    Private Sub frm_Materiais_NCM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)

                If txt_NrNCM.Enabled = True Then txt_NrNCM.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' If the editable record already exists in TBL_MATERIAIS_NCM, the user is asked
                ' whether to save it before searching (default No). Declining clears the error
                ' marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_NCM", "CD_NCM") = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' The search is not opened while validation errors remain.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the search form which form called it. Localizar then loads
                ' whatever code the search left in Codigo_Pesquisado, and does nothing if that
                ' code is 0.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqMateriais_NCM, "frm_Materiais_NCM")
                Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False
                ' Focus moves to the NCM number before Cancelar clears or reloads the screen.
                If txt_NrNCM.Enabled = True Then txt_NrNCM.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_NCM", "SEL_MATERIAIS_NCM")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Materiais_NCM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives the form and the key event for every key pressed on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Permissions are read first because Controla_Botoes reads them, and
    ''' TbMedida gets its connection before Novo(0) and any Open.
    ''' </summary>
    Private Sub frm_Materiais_NCM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbMedida

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives Localizar an accurate RecordCount for its no-row
                ' check.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Starts the form in new-record mode through the same path as the Novo key.
            Novo(0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Medida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.GotFocus

        ' These handlers serve txt_NCM despite their names.
        Call ComFocus(Me, txt_NCM, "Descrição NCM.", 0)

    End Sub

    Private Sub txt_Medida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NCM.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Medida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.LostFocus

        Call SemFocus(Me, txt_NCM, 1)

    End Sub

    ''' <summary>
    ''' Skipped while the text equals txt_DescCampo. Otherwise a blank description sets the required
    ''' error and any text clears it, because an empty message clears the mark.
    ''' </summary>
    Private Sub txt_Medida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NCM.Validating

        Try

            If txt_NCM.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_NCM.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "Descrição do NCM é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' Busca_Descricao_Tecla gives the key name for the code, and the braces make SendKeys
            ' send it as a named key that KeyDown handles.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou is set to this form so that the check in Localizar treats the search as
            ' started from here.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' When another registration form opened this one with a positive code, that record is loaded
    ''' as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Materiais_NCM_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then

                        Localizar()

                    End If
            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_NrNCM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNCM.GotFocus

        Call ComFocus(Me, txt_NrNCM, "Número NCM.", 0)

    End Sub

    Private Sub txt_NrNCM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNCM.LostFocus

        Call SemFocus(Me, txt_NrNCM, 1)

    End Sub

    Private Sub txt_Aliquota_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota.GotFocus

        Call ComFocus(Me, txt_Aliquota, "Descrição Alíquota [Ex: 12 - 17 - NT].", 0)

    End Sub

    Private Sub txt_Aliquota_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota.LostFocus

        Call SemFocus(Me, txt_Aliquota, 1)

    End Sub

    Private Sub txt_Capitulo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Capitulo.GotFocus

        Call ComFocus(Me, txt_Capitulo, "Descrição Alíquota [Ex: 12 - 17 - NT].", 0)

    End Sub

    Private Sub txt_Capitulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Capitulo.LostFocus

        Call SemFocus(Me, txt_Capitulo, 1)

    End Sub

    Private Sub txt_Capitulo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Capitulo.KeyPress

        ' Each typed character is passed through Numeros by its character code, and the character
        ' it returns replaces the typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is only available for a saved record, and frm_Nome tells the log search
        ' which form's record to show.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txtConversaoUnidadeTributavel_GotFocus(sender As Object, e As EventArgs) Handles txtConversaoUnidadeTributavel.GotFocus
        Call ComFocus(Me, txtConversaoUnidadeTributavel, "Fator de Conversão.", 0)
    End Sub

    Private Sub txtConversaoUnidadeTributavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConversaoUnidadeTributavel.KeyPress
        ' NumerosD also gets the field's current text, so whether a character is accepted can
        ' depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtConversaoUnidadeTributavel_LostFocus(sender As Object, e As EventArgs) Handles txtConversaoUnidadeTributavel.LostFocus
        Call SemFocus(Me, txtConversaoUnidadeTributavel, 1)
    End Sub

    ''' <summary>
    ''' Reformats the conversion factor only when its text changed. A non-numeric entry becomes the
    ''' default factor of 1.
    ''' </summary>
    Private Sub txtConversaoUnidadeTributavel_Validating(sender As Object, e As CancelEventArgs) Handles txtConversaoUnidadeTributavel.Validating

        Try
            If txtConversaoUnidadeTributavel.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txtUnidadeTributavel_GotFocus(sender As Object, e As EventArgs) Handles txtUnidadeTributavel.GotFocus
        Call ComFocus(Me, txtUnidadeTributavel, "Unidade Tributável.", 1)
    End Sub

    Private Sub txtUnidadeTributavel_LostFocus(sender As Object, e As EventArgs) Handles txtUnidadeTributavel.LostFocus
        Call SemFocus(Me, txtUnidadeTributavel, 1)
    End Sub

    Private Sub txtUnidadeTributavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnidadeTributavel.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txtUnidadeTributavel_Validating(sender As Object, e As CancelEventArgs) Handles txtUnidadeTributavel.Validating

        Try
            If txtUnidadeTributavel.Text = txt_DescCampo Then Exit Sub
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub CadastroTPNToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CadastroTPNToolStripMenuItem.Click
        ' The TPN registration needs a saved code. An empty label gets an error mark and nothing
        ' opens.
        If lbl_Cod.Text.Equals("") Then
            Provider_Erro(frm_Principal.ErrorProvider, lbl_Cod, "Campo obrigatório.", ErrorIconAlignment.MiddleLeft)
            Return
        End If
        ' The entity carries the code, NCM description and NCM number read from the screen, and is
        ' handed to the TPN form through its constructor.
        Dim vMaterialNcm As New Mivorio.Empresarial.Entities.Estoque.Cadastros.MaterialNcm With {.Codigo = lbl_Cod.Text, .DescricaoNcm = txt_NCM.Text, .NumeroNcm = txt_NrNCM.Text}
        Centra_Detalhamento(New FrmCadastroTPN(vMaterialNcm))
    End Sub
#End Region

End Class
