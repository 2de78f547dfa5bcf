' Maintains the accounting history register in TBL_CONTABIL_HISTORICO through one edit form: a
' code, a name, an optional linked code and a set of combo-box flags per row. Most toolbar buttons
' only send the keystroke bound to their action, and the form's KeyDown handler sends those keys
' on to Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or the search, so mouse and keyboard
' share one path. Reads go through the SEL_CONTABIL_HISTORICO view into the shared recordset
' TbHistoricos. Gravar writes through whatever query that recordset has open, and reopens it on
' the table when it is closed. Controla_Botoes sets the mode from the permission row in
' TbPermissoes, and the other methods read a disabled btn_Editar as meaning a record is being
' inserted or edited. The shared Codigo_Pesquisado carries the code to load into Localizar, which
' clears it after use.
Imports ADODB
Public Class frm_Contabil_Historicos

    ''' <summary>
    ''' Holds the record on screen. Localizar opens it on the view for one code, Gravar edits or
    ''' appends through it, and Novo(2) and FormClosed close it. Its connection and client-side
    ''' cursor are set once in Load, so every later Open reuses them.
    ''' </summary>
    Dim TbHistoricos As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled in Load by Get_Permissao_Usuario.
    ''' Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read on every mode change and in several
    ''' key and closing handlers, until FormClosed closes it.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values that Controla_Botoes(4) takes after each load; it is compared
    ''' with Vetor_Dados_Anterior so that changed values can be logged.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot. A length of 1, which is the size from this declaration and from each
    ''' ReDim in Controla_Botoes(1), means no record has been loaded since the last reset, so no log
    ''' is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#Region "Funcoes"

    ''' <summary>
    ''' Opens the permission view for this form name and Codigo_Usuario into TbPermissoes. When the
    ''' row grants none of include, delete or alter, it appends a read-only suffix to the window
    ''' title. Load fills TbPermissoes through Get_Permissao_Usuario rather than through this
    ''' function.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                'Criar SQL para carregar a pesquisa
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                    "(DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' The flag test below reads the current row, so the query has to return at least
                ' one row for this user and form.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                'caso não tenha parmissão de Incluir, Alterar ou Excluir, avisa ao usuário que será acesso somente de leitura
                If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                    Me.Text &= " - SOMENTE LEITURA"
                End If

            End With
        Catch exerro As System.Exception
            ' Each method here reports failures to Trata_Erros, together with its own name taken
            ' by reflection, instead of letting the exception reach its caller.
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons by index from the shared image list on the main form, so these
    ''' positions have to match the order of that list. The change-history button uses index 96 of
    ''' the same list.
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

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between modes: Comando 1 prepares a new record, 3 unlocks the current
    ''' record for editing, and 4 returns to browsing after a load and logs changes. Any other value
    ''' only updates the status text. A user with none of the three rights always ends read-only,
    ''' whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' The status text and DoEvents let the main window repaint before the slower work that
            ' follows holds the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            'lê o que pode, o que não pode fazer, inibe todos os botões, deixa somente o botão de Sair habilitado
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 2 on every path that locks the screen and with 1
                ' where the user may type. This branch also disables the four editing buttons and
                ' leaves the rest of the toolbar as it was.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1 'botão novo

                        'testa permissão para incluir
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            ' With include rights the fields open and both Salvar and Excluir
                            ' become available for the new record; without them the screen stays
                            ' locked even though Novo was requested.
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        'reinicia os vetores para gravar log de dados modificados
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both arrays to a single element makes the next
                        ' Controla_Botoes(4) treat the first load as the baseline and skip
                        ' logging.
                        ReDim Vetor_Dados_Anterior(0)

                        ' Disabling btn_Editar marks insert/edit mode. Novo, Relatorio,
                        ' FormClosing and the search key test it to decide whether to offer
                        ' saving.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'carrega próximo código
                        txt_Codigo.Text = Busca_MaxItem("CD_HISTORICO", "TBL_CONTABIL_HISTORICO")

                        ' A new record starts with index 1 in cmb_Ativo. Gravar stores
                        ' SelectedIndex as X_ATIVO, so the row is saved with X_ATIVO = 1 unless
                        ' the user changes it.
                        cmb_Ativo.SelectedIndex = 1

                        '"Limpa icones de erro"
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode needs X_ALTERAR. Without it nothing changes here, and the buttons
                    ' stay as the last Controla_Botoes(4) left them.
                    Case 3 'botão editar

                        'verifica permissão para alterar
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False

                            'verifica permissão para excluir
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    ' Browse mode after a load: fields are locked, Novo and Editar follow the
                    ' rights, and Salvar, Excluir and Cancelar are off. Example: Novo resets both
                    ' snapshots to length 1. Loading code 5 stores its screen in
                    ' Vetor_Dados_Atual, and since Vetor_Dados_Anterior.Length is 1 it is only
                    ' copied across. After an edit, Gravar reloads code 5, the new snapshot is
                    ' compared with the stored one, and Grava_Vetor_Dados_Tela logs the
                    ' differences under code 5.
                    Case 4 'botão cancelar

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

                        '"Limpa icones de erro"
                        frm_Principal.ErrorProvider.Clear()

                        'entrou na tela, carrega vetor de dados atuais da tela
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'verifica se os dados foram alterados
                        If Vetor_Dados_Anterior.Length > 1 Then
                            'caso o segundo vetor dados anterior contenha valores, executa a gravação de log
                            'faz a gravação dos dados que foram alterados na tela
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_HISTORICO", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'faz a atribuição para o vetor anterior com os campos carregados
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            ' Also reached after the read-only branch, so the status line is reset on every path
            ' that does not throw.
            frm_Principal.st_Status.Text = "Pronto."
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Prints the whole register, but first makes sure the screen is saved. A record without a
    ''' numeric code is saved first, and printing is abandoned if it still has no code. A numeric
    ''' code in edit mode asks whether to save.
    ''' </summary>
    Private Sub Relatorio()
        Try
            'Valida se existe algum dado pendente de gravação
            If IsNumeric(txt_Codigo.Text) = False Then
                Call Gravar()
                ' Gravar fills txt_Codigo from Busca_MaxItem before it validates. The code
                ' therefore stays non-numeric only when Gravar returned at its btn_Salvar check or
                ' that lookup gave no number.
                If IsNumeric(txt_Codigo.Text) = False Then
                    Exit Sub
                End If
            Else
                ' A numeric code with btn_Editar disabled means a record is in insert or edit
                ' mode. Only users with X_ALTERAR are asked, and printing goes ahead whatever they
                ' answer.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar()
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The print-settings form is opened before the selection formula and layout are passed
            ' on.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Carrega parâmetros específicos para o relatório(Caso Existam)
            Ds_Formula_Relatorio = "{SEL_CONTABIL_HISTORICO.CD_HISTORICO} > 0"

            ' The selection formula CD_HISTORICO > 0 prints layout rel_Historicos.lay for every
            ' history with a positive code, not just the one on screen.
            Call Centra_Relatorio("rel_Historicos.lay", "RELAÇÃO DE HISTÓRICOS CADASTRADOS.", "Relatório de Históricos Cadastrados", Nothing)

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode only when btn_Editar is enabled, which Controla_Botoes(4) allows only for
    ''' users with X_ALTERAR. The guard is needed because the keyboard shortcut reaches this method
    ''' even when the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)

                If txt_Codigo.Enabled Then
                    '"Seta o foco"
                    txt_Codigo.Focus()
                End If
            Else
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Drops edits by reloading the record from the database when the code is numeric; otherwise it
    ''' resets the screen for a new record. When a numeric code has no row yet, as with a code
    ''' filled in for a new record, Localizar only puts the Busca_MaxItem value back in txt_Codigo.
    ''' It then returns before Controla_Botoes(4), so the mode stays as it was.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(txt_Codigo.Text) Then
                ' Codigo_Pesquisado is the shared input of Localizar and has to be set first,
                ' because Localizar returns at once when it is 0.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric code, deletes the displayed history after confirmation; without one, asks
    ''' whether to abandon the new record. Both paths end in Novo(2), which closes TbHistoricos and
    ''' prepares a fresh record without offering to save.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            'Caso esteja em um registro já criado, deleta e em seguida inicializa novo
            If IsNumeric(txt_Codigo.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter on this prompt
                ' does not delete.
                If MsgBox("Confirma Exclusão da Histórico : " & txt_Historico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia()

                ' The row is removed by its code, taken from txt_Codigo, which has just passed
                ' IsNumeric.
                Call Deleta_Dados("TBL_CONTABIL_HISTORICO", "(CD_HISTORICO = " & txt_Codigo.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Comando 2 skips the btn_Novo check and the save prompt, so the deleted record is not
            ' offered for saving again.
            Call Novo(2)

            If txt_Codigo.Enabled Then
                '"Seta o foco"
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the screen, then reloads the saved row through Localizar. The reload
    ''' refreshes the fields only the view has, such as DS_LOGIN and the dates, and returns the form
    ''' to browse mode. It does nothing when btn_Salvar is disabled, which is the case in browse
    ''' mode and for users without the needed rights.
    ''' </summary>
    Private Sub Gravar(Optional ByVal Comando As Byte = 0)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            'aplicado para tirar o foco do ultimo campo, RICHTEXT por exemplo e permitir a gravação do que foi alterado
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' A blank or non-numeric code is replaced by the Busca_MaxItem value before
            ' validation, so a code is in place before the row is written.
            If IsNumeric(txt_Codigo.Text) = False Then
                txt_Codigo.Text = Busca_MaxItem("CD_HISTORICO", "TBL_CONTABIL_HISTORICO")
            End If

            ' Repeats the Validating rule for txt_Historico, because the user may never have
            ' entered that field. The icon set here is what Verifica_ErrorProvider finds next.
            If Trim(txt_Historico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nome do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon left on the form, from this check or from a control's Validating
            ' handler, blocks the save and sends focus to a flagged control through
            ' Seta_Foco_Erro.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()

                Loading_Inicia()

                With TbHistoricos

                    ' After Novo(2) or on a first save the recordset is closed, so it is opened on
                    ' the table filtered to CD_HISTORICO = 0 to give AddNew a table-based set to
                    ' append to. When it is still open from Localizar, the current row of that
                    ' open query is the one being edited.
                    If .State = ObjectStateEnum.adStateClosed Then
                        Dim SQL As String = "SELECT * FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = 0)"
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        SQL = String.Empty
                    End If

                    ' AddNew runs only when the code is not yet in the table. CD_USUARIO is set
                    ' only then, while CD_USUARIOAT below is overwritten on every save.
                    If Verifica_Existe(txt_Codigo.Text, "TBL_CONTABIL_HISTORICO", "CD_HISTORICO") = False Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If

                    .Fields("CD_HISTORICO").Value = txt_Codigo.Text
                    ' An empty or non-numeric linked code is stored as NULL, and for NULL
                    ' Localizar leaves txt_CodigoVinculado untouched.
                    .Fields("CD_HISTORICO_VINCULADO").Value = IIf(IsNumeric(txt_CodigoVinculado.Text), txt_CodigoVinculado.Text, DBNull.Value)
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_HISTORICO").Value = txt_Historico.Text
                    ' Each flag column stores the SelectedIndex of its combo box, and Localizar
                    ' writes the value straight back as SelectedIndex. The item order of each
                    ' combo therefore defines the stored values, and reordering items changes what
                    ' existing rows mean. A combo with no selection stores -1.
                    .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                    .Fields("X_COMPLEMENTO").Value = cmb_Complemento.SelectedIndex
                    .Fields("X_DOCUMENTO").Value = cmb_Documento.SelectedIndex
                    .Fields("X_ENTIDADE").Value = cmb_Entidade.SelectedIndex
                    .Fields("X_PARCELA").Value = cmb_Parcela.SelectedIndex
                    .Fields("X_CHEQUE").Value = cmb_Cheque.SelectedIndex
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Fields("X_USAR_OBSERVACOES_COMPLEMENTO").Value = cmb_Usar_Complemento_Baixa.SelectedIndex
                    .Fields("X_USAR_OBSERVACAO_COMPLEMENTO_LANCAMENTO_DIARIO").Value = cmb_Usar_Complemento_Lancamento_Diario.SelectedIndex
                    .Fields("X_REFERENTE").Value = cmb_Referente.SelectedIndex
                    .Fields("X_UTILIZAR_SEPARADOR_DADOS").Value = cmb_UtilizarSeparadorDados.SelectedIndex
                    .Fields("X_ESPECIE").Value = cmbEspecie.SelectedIndex
                    .Fields("X_COTACAO").Value = cmbCotacao.SelectedIndex
                    .Fields("X_COMPLEMENTO_NOTA_FISCAL").Value = cmb_ComplementoNotaFiscal.SelectedIndex
                    .Fields("X_EXIBIR_NUMERO_NFSE").Value = cmbExibirNumeroNfse.SelectedIndex

                    ' Update commits the new or edited row; a failure here goes to the Catch
                    ' below.
                    .Update()

                End With
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Localizar reloads the saved code and calls Controla_Botoes(4), which leaves the form
            ' in browse mode and logs what changed.
            Codigo_Pesquisado = txt_Codigo.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch exerro As System.Exception
            ' State 1 is adStateOpen. When the set is on a row, pending AddNew or field changes
            ' are cancelled, so a failed save does not leave a half-edited row in the shared
            ' recordset for the next attempt.
            If TbHistoricos.State = 1 AndAlso Not TbHistoricos.BOF AndAlso Not TbHistoricos.EOF Then TbHistoricos.CancelUpdate()
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the history whose code is in Codigo_Pesquisado from the view into the controls, then
    ''' switches to browse mode. When no row matches, txt_Codigo gets the Busca_MaxItem value and
    ''' the method returns before the mode switch.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            With TbHistoricos

                ' The recordset is closed first because an ADO Recordset has to be closed before
                ' Open can run again with a new query.
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim SQL As String = "SELECT * FROM DBO.SEL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                ' Resetting right after Open means each request loads only once, so a later call
                ' from Shown or the search with nothing new pending does nothing.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' RecordCount is exact here because the client-side cursor set in Load fetches the
                ' whole result.
                If .RecordCount <= 0 Then
                    txt_Codigo.Text = Busca_MaxItem("CD_HISTORICO", "TBL_CONTABIL_HISTORICO")

                    Loading_Fim()

                    Exit Sub
                Else
                    ' Text fields are only overwritten when the column has a value, so a NULL
                    ' column leaves the control's previous text.
                    If IsNumeric(.Fields("CD_HISTORICO").Value) Then
                        txt_Codigo.Text = .Fields("CD_HISTORICO").Value
                    End If

                    If IsDBNull(.Fields("DS_HISTORICO").Value) = False Then
                        txt_Historico.Text = .Fields("DS_HISTORICO").Value
                    End If
                    If Not IsDBNull(TbHistoricos.Fields("CD_HISTORICO_VINCULADO").Value) Then
                        txt_CodigoVinculado.Text = .Fields("CD_HISTORICO_VINCULADO").Value
                    End If
                    ' The flag columns go straight into SelectedIndex. Each has to be non-NULL,
                    ' since Convert.ToInt32 throws on DBNull, and has to be a valid item index of
                    ' its combo, or the load stops in the Catch.
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                    cmb_Complemento.SelectedIndex = Convert.ToInt32(.Fields("X_COMPLEMENTO").Value)

                    cmb_Documento.SelectedIndex = Convert.ToInt32(.Fields("X_DOCUMENTO").Value)

                    cmb_Entidade.SelectedIndex = Convert.ToInt32(.Fields("X_ENTIDADE").Value)

                    cmb_Parcela.SelectedIndex = Convert.ToInt32(.Fields("X_PARCELA").Value)

                    cmb_Cheque.SelectedIndex = Convert.ToInt32(.Fields("X_CHEQUE").Value)

                    ' Dates are copied as text only when IsDate accepts the column value.
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    cmb_Usar_Complemento_Baixa.SelectedIndex = Convert.ToInt32(.Fields("X_USAR_OBSERVACOES_COMPLEMENTO").Value)
                    cmb_Usar_Complemento_Lancamento_Diario.SelectedIndex = Convert.ToInt32(.Fields("X_USAR_OBSERVACAO_COMPLEMENTO_LANCAMENTO_DIARIO").Value)
                    cmb_Referente.SelectedIndex = Convert.ToInt32(.Fields("X_REFERENTE").Value)
                    cmb_UtilizarSeparadorDados.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZAR_SEPARADOR_DADOS").Value)
                    cmbEspecie.SelectedIndex = Convert.ToInt32(.Fields("X_ESPECIE").Value)
                    cmbCotacao.SelectedIndex = Convert.ToInt32(.Fields("X_COTACAO").Value)
                    cmb_ComplementoNotaFiscal.SelectedIndex = Convert.ToInt32(.Fields("X_COMPLEMENTO_NOTA_FISCAL").Value)
                    cmbExibirNumeroNfse.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_NUMERO_NFSE").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    ' The login names come only from the view, which is why Gravar reloads through
                    ' Localizar after saving.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If


                End If
            End With

            Loading_Fim()

            'carrega valor atual do objeto atual para evitar erro em cancelamento de edição sem alterar dados
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Controla_Botoes(4) also takes the screen snapshot, so it has to run after every
            ' field above is filled.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the screen for a new history. Comando 0 is the user path: it obeys btn_Novo and,
    ''' while a record is in edit mode, offers to save it first. Comando 2 comes from Excluir: it
    ''' skips both steps and closes TbHistoricos, so the next Gravar reopens it on the table query.
    ''' </summary>
    Private Sub Novo(Optional ByVal Comando As Byte = 0)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                'Testa se o botão está habilitado
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' Novo goes on to reset the screen whatever the outcome of this save.
                        Call Gravar()
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbHistoricos.State = ObjectStateEnum.adStateOpen Then
                    TbHistoricos.Close()
                End If
            End If

            Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


#End Region

#Region "Eventos"

    ''' <summary>
    ''' Closes whichever recordsets are still open, drops both references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Contabil_Historicos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbHistoricos.State = ObjectStateEnum.adStateOpen Then
                TbHistoricos.Close()
            End If

            TbHistoricos = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Offers to save only to users with X_ALTERAR, and only while btn_Editar is disabled. Cancel
    ''' keeps the form open, Yes saves, and No clears the error icons so the final check does not
    ''' block closing. The close is then cancelled if any error icon remains, for example when the
    ''' Yes save failed validation.
    ''' </summary>
    Private Sub frm_Contabil_Historicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            'não faz nada, não fecha a tela, foi clicado em cancelar
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar()
                        Case MsgBoxResult.No

                            '"Limpa icones de erro"
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                'ira descartar edições e encerra a tela
                                Me.Dispose()
                            End If
                    End Select
                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Handles all the action keys. The toolbar buttons send these same keys, so each action starts
    ''' here whether clicked or typed. Each branch needs Shift to be up (e.Shift = 0) and leaves
    ''' e.Handled False.
    ''' </summary>
    Private Sub frm_Contabil_Historicos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo()
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar()

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before the search opens, a record in edit mode whose code passes
                ' Verifica_Localizar is offered for saving, with No as the default. Declining
                ' clears the error icons, so the check below does not stop the search.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CONTABIL_HISTORICO", "CD_HISTORICO") Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar()
                            Else
                                '"Limpa icones de erro"
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                'caso exista erro de validação de campos, abandona a pesquisa
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome is set for the search form that Centra_Pesquisa opens. Localizar then
                ' loads whatever code the search left in Codigo_Pesquisado, and does nothing if it
                ' is still 0.
                frm_Nome = Me.Name & "_Historicos"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos")
                Call Localizar()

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
                ' Moving focus first makes WinForms raise Validating on the control being left
                ' before Cancelar reloads the record.
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_HISTORICO", "SEL_CONTABIL_HISTORICO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing, which may still cancel it.
                Me.Close()

            End If
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Contabil_Historicos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key press on the form passes through Enter_Tab.
            Enter_Tab(Me, e)

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters here. Permissions are loaded first because Controla_Botoes, reached
    ''' through Novo at the end, reads TbPermissoes, and the recordset's connection has to be set
    ''' before any Open.
    ''' </summary>
    Private Sub frm_Contabil_Historicos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbHistoricos

                ' Only the connection and cursor location are set here; each Open in Localizar and
                ' Gravar supplies its own query, cursor type and lock type.
                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Called with Comando 0, so it passes the btn_Novo check and ends in
            ' Controla_Botoes(1).
            Call Novo()

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub

#Region "Objetos"

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        Try

            Call ComFocus(Me, txt_Historico, "Nome do Histórico.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Skips validation when the text equals txt_DescCampo, which Localizar also sets from the
    ''' active control after a load. Otherwise it sets the required-name message on the error icon,
    ''' passing an empty message when a name is present. Gravar, FormClosing and the search key read
    ''' that icon through Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try

            If txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Historico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Nome do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Each toolbar button turns its action key into its SendKeys name through
    ''' Busca_Descricao_Tecla and sends it, so the click is handled by KeyDown in the same way as
    ''' the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'Variável de chamada do formulário de consulta
            frm_Chamou = Me.Name

            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Historico_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.TextChanged

    End Sub

    ''' <summary>
    ''' Lets another screen open this form on a given record. When frm_Nome is "CHAMOU_CADASTRO" and
    ''' Codigo_Pesquisado holds a positive code, that record is loaded once the form is visible,
    ''' after Load has already prepared a new one.
    ''' </summary>
    Private Sub frm_Contabil_Historicos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        Try
            Call SemFocus(Me, txt_Historico)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The GotFocus and LostFocus pairs pass each control and its caption to ComFocus and SemFocus;
    ''' the caption text is the only thing that differs between the controls.
    ''' </summary>
    Private Sub cmb_Ativo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.GotFocus
        Try

            Call ComFocus(Me, cmb_Ativo, "Histórico Ativo.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub cmb_Ativo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Ativo.LostFocus
        Try
            Call SemFocus(Me, cmb_Ativo)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Complemento.GotFocus
        Try

            Call ComFocus(Me, cmb_Complemento, "Complemento.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Complemento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Complemento.LostFocus
        Try
            Call SemFocus(Me, cmb_Complemento)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Parcelas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Parcela.GotFocus
        Try

            Call ComFocus(Me, cmb_Parcela, "Parcelas.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Parcelas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Parcela.LostFocus
        Try
            Call SemFocus(Me, cmb_Parcela)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Entidade.GotFocus
        Try

            Call ComFocus(Me, cmb_Entidade, "Entidade.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Entidade.LostFocus
        Try
            Call SemFocus(Me, cmb_Entidade)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Documento.GotFocus
        Try

            Call ComFocus(Me, cmb_Documento, "Documento.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Documento.LostFocus
        Try
            Call SemFocus(Me, cmb_Documento)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Cheque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Cheque.GotFocus
        Try

            Call ComFocus(Me, cmb_Cheque, "Cheque.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Cheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Cheque.LostFocus
        Try
            Call SemFocus(Me, cmb_Cheque)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Try

            Call ComFocus(Me, txt_Codigo, "Código do Histórico.")

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by the one Numeros returns for its code;
        ' txt_CodigoVinculado uses the same replacement.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, txt_Codigo)
        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Typing the code of an existing history and leaving the box loads it: entering 12 when row 12
    ''' exists sets Codigo_Pesquisado to 12 and calls Localizar. A numeric code with no row is left
    ''' as typed, so the next Gravar inserts under it. A value equal to txt_DescCampo skips the
    ''' query.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then

                ' A separate recordset is used so that the lookup leaves TbHistoricos alone, which
                ' Localizar then reopens for the full load.
                Dim TbPesquisa As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                Dim SQL As String

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, SQL)
                    SQL = String.Empty

                    'Caso Tenha encontrado Algo pesquisando Por Codigo, Carrega...
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_HISTORICO").Value
                        Call Localizar()
                    End If

                    .Close()
                End With

                TbPesquisa = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch exerro As System.Exception
            Trata_Erros(exerro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CodigoVinculado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodigoVinculado.GotFocus
        Call ComFocus(Me, txt_CodigoVinculado, "Código do Histórico Vinculado.")
    End Sub
    Private Sub txt_CodigoVinculado_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CodigoVinculado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CodigoVinculado_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_CodigoVinculado.LostFocus
        Call SemFocus(Me, txt_CodigoVinculado, 2)
    End Sub
#End Region

    ''' <summary>
    ''' Opens frm_PesqLog_Alteracoes for the current history only when the code is numeric, setting
    ''' frm_Nome to this form's name before the call.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If

    End Sub
#End Region

End Class
