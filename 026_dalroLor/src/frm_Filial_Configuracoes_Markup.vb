' Maintains one markup-pricing configuration row per branch and company (CD_FILIAL, CD_EMPRESA) in
' TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP, using the single ADODB recordset TbUsuarios_Teclas to
' both read and write it. Toolbar clicks are turned into keystrokes, and KeyDown maps those keys
' to Novo, Gravar, Alterar and Cancelar. Each of these ends in Controla_Botoes, which switches the
' screen between new, edit and view modes. Gravar writes the row and then reloads it through
' Localizar. The return to view mode (case 4) compares the screen snapshots held in
' Vetor_Dados_Atual and Vetor_Dados_Anterior, and records the differences under the row's CD_ID.
Imports ADODB

Public Class frm_Filial_Configuracoes_Markup
    ''' <summary>
    ''' Shared by Localizar and Gravar. It is given its connection and a client-side cursor in Load,
    ''' and FormClosed closes it and releases it. Gravar reuses the recordset as Localizar left it,
    ''' positioned on the loaded row, and only reopens it when it is closed.
    ''' </summary>
    Private TbUsuarios_Teclas As New ADODB.Recordset

    ''' <summary>
    ''' Snapshot of the screen values taken on each return to view mode; Vetor_Dados_Anterior keeps
    ''' the snapshot from the pass before. Both start as single-slot arrays, and that size is what
    ''' the Length &gt; 1 test in Controla_Botoes uses to skip the first comparison.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' The numbers are positions in the image list shared from frm_Principal, so reordering that
    ''' list changes the icons shown here without any error.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only modes 1, 3 and 4 have branches. Any other value, 2 included, passes through the Select
    ''' and only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'Comando 1 ==> Novo
            'Comando 2 ==> Gravar
            'Comando 3 ==> Alterar
            'Comando 4 ==> Cancelar / Sair

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the slower work below starts.
            Application.DoEvents()

            Select Case Comando
                Case 1 'NOVO
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    'Inicializa Campos
                    txt_Lucro_Estimado.Text = 0
                    txt_Pr_Despesas_Fixas.Text = 0

                    ' Resetting both snapshots to a single slot means that the next view-mode pass
                    ' does not compare a new record against the values of the previously shown
                    ' one.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    frm_Principal.ErrorProvider.Clear()

                    Call Formata_Campos()

                ' Edit mode keeps the current values and only changes which buttons are enabled.
                ' Because btn_Editar is disabled here, Alterar, Novo's save prompt and view mode
                ' can all tell that an edit is in progress.
                Case 3   'ALTERAR |
                    Call Habilita_Campo(1, Me)

                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                ' View mode. It runs after every Localizar and after a save with Comando 0. It
                ' formats the fields, finds the row's CD_ID and then rolls the screen snapshots
                ' forward.
                Case 4   ' CANCELAR
                    Call Habilita_Campo(2, Me)
                    btn_Editar.Enabled = True

                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()
                    Call Formata_Campos()

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    ' CD_ID is read with the same branch/company filter that Localizar and Gravar
                    ' use. When no row exists yet the result is not numeric, and the method
                    ' returns before either snapshot is touched.
                    Dim Busca_Cd_ID As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    If Not IsNumeric(Busca_Cd_ID) Then Exit Sub

                    ed_Codigo.Text = Busca_Cd_ID

                    ' Example: after Load, Localizar reaches this point with Vetor_Dados_Anterior
                    ' still at one slot, so nothing is recorded. After the user edits and saves,
                    ' the snapshot taken here holds the new values, Anterior holds the old ones,
                    ' and both go to Grava_Vetor_Dados_Tela with the CD_ID.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", Busca_Cd_ID, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The assignment copies the array reference, so both fields point to the same
                    ' array until the next Carrega_Vetor_Dados_Tela call replaces
                    ' Vetor_Dados_Atual.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reached from the edit shortcut key. A disabled btn_Editar means the screen is already in new
    ''' or edit mode, and in that case the call does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards unsaved changes by rebuilding the screen from the database, or from a blank new
    ''' record when no row exists.
    ''' </summary>
    Private Sub Cancelar()
        Try
            ' The reload-or-clear decision is taken from whether a saved row exists for this branch
            ' and company. When none exists, the screen is cleared and put in new-record mode.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is the value used by the save key and by Novo's prompt; it also returns the
    ''' buttons to view mode after writing. Because of the btn_Salvar check, saving works only in
    ''' new or edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Wh_Cd_Filial As String

        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a Tab keystroke so focus moves off the field being typed in before the values
            ' are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            Call Formata_Campos()

            ' These four boxes are converted with CDbl below. Forcing any non-numeric text to 0
            ' first keeps an empty or invalid box from throwing during the write.
            If Not IsNumeric(txt_Lucro_Estimado.Text) Then txt_Lucro_Estimado.Text = 0
            If Not IsNumeric(txt_Pr_Despesas_Fixas.Text) Then txt_Pr_Despesas_Fixas.Text = 0
            If Not IsNumeric(txt_Pr_Despesas_FixasST.Text) Then txt_Pr_Despesas_FixasST.Text = 0
            If Not IsNumeric(txt_Lucro_Minimo_Estimado.Text) Then txt_Lucro_Minimo_Estimado.Text = 0

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbUsuarios_Teclas
                ' The recordset is normally already open from Localizar. It is closed at this
                ' point only after Novo(2) or before any load has succeeded, and then it is
                ' reopened with the same filter and lock mode.
                If .State = ObjectStateEnum.adStateClosed Then
                    Wh_Cd_Filial = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE (CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")"
                    .Open(Wh_Cd_Filial, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Wh_Cd_Filial = String.Empty
                End If

                'Condição para alteração de registro.
                If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) <= 0 Then .AddNew()

                ' The update goes into the current row: a new one from AddNew when the count is
                ' zero, otherwise the row returned by the filter. The branch and company keys are
                ' written in both cases.
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                ' Combo boxes are stored as their item position, and Localizar writes the number
                ' straight back into SelectedIndex. For example, choosing the third ICMS item
                ' stores X_ICMS = 2, so reordering or inserting items changes the meaning of rows
                ' that are already saved.
                .Fields("X_ICMS").Value = cmb_ICMS.SelectedIndex
                .Fields("X_PIS_COFINS").Value = cmb_PIS_COFINS.SelectedIndex
                .Fields("X_IPI").Value = cmb_IPI.SelectedIndex
                .Fields("X_FRETE").Value = cmb_Frete.SelectedIndex
                .Fields("X_OUTRAS").Value = cmb_Outras.SelectedIndex
                .Fields("X_ATUALIZA_TABELA_PRECO").Value = cmb_Atualiza_Tabela_Preco.SelectedIndex
                .Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value = cmb_Custo_Tabela_Preco.SelectedIndex
                .Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value = cmb_Atualiza_Custo.SelectedIndex
                .Fields("NR_FORMA_CALCULO").Value = cmb_Calculo_Markup.SelectedIndex
                ' CDbl follows the current culture, which is the same culture Format used to
                ' produce the "Standard" text in Formata_Campos, so the grouped and two-decimal
                ' text parses back to the typed number.
                .Fields("NR_PR_DESPESAS_FIXAS").Value = CDbl(txt_Pr_Despesas_Fixas.Text)
                .Fields("NR_LUCRO_ESTIMADO").Value = CDbl(txt_Lucro_Estimado.Text)
                .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value = CDbl(txt_Lucro_Minimo_Estimado.Text)
                .Fields("NR_PR_DESPESAS_FIXAS_ST").Value = CDbl(txt_Pr_Despesas_FixasST.Text)
                ' A rule box that is empty or holds only spaces is stored as NULL instead of as
                ' blank text. Localizar skips NULL columns, so the box keeps whatever state it had
                ' before the load.
                If Trim(txt_Regra_Markup.Text) <> "" Then
                    .Fields("DS_REGRA_MARKUP").Value = txt_Regra_Markup.Text
                Else
                    .Fields("DS_REGRA_MARKUP").Value = DBNull.Value
                End If
                If Trim(txt_Regra_Markup_Minimo.Text) <> "" Then
                    .Fields("DS_REGRA_MARKUP_MINIMO").Value = txt_Regra_Markup_Minimo.Text
                Else
                    .Fields("DS_REGRA_MARKUP_MINIMO").Value = DBNull.Value
                End If
                If Trim(txt_Regra_Tabela_Preco_Minimo.Text) <> "" Then
                    .Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value = txt_Regra_Tabela_Preco_Minimo.Text
                Else
                    .Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value = DBNull.Value
                End If
                If Trim(txt_Regra_Tabela_Preco.Text) <> "" Then
                    .Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value = txt_Regra_Tabela_Preco.Text
                Else
                    .Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value = DBNull.Value
                End If
                .Fields("NR_ARREDONDAMENTO_MARKUP").Value = cmb_Arredondamento_Markup.SelectedIndex

                ' The row is written only here. Any exception thrown before this line jumps to the
                ' handler, which cancels the pending edit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' With Comando 0 the view-mode pass runs here on the values just saved, and it runs
            ' once more inside Localizar after the reload. Any other value skips this first pass.
            If Comando = 0 Then
                Controla_Botoes(4)
            End If

            ' Reloading puts back the stored and formatted values. That includes the
            ' NULL-versus-text choice for the rule fields, which makes the screen match the
            ' database.
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate is only attempted when the recordset is open
            ' and positioned on a record, so a failure that happens while opening does not raise a
            ' second error inside the handler.
            If TbUsuarios_Teclas.State = 1 AndAlso Not TbUsuarios_Teclas.BOF AndAlso Not TbUsuarios_Teclas.EOF Then TbUsuarios_Teclas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Called from Load, from Cancelar, after every save and from Shown. It always closes and
    ''' reopens the recordset, so the data is read fresh instead of coming from an earlier open.
    ''' </summary>
    Private Sub Localizar()
        Dim YBusca As String

        Try
            Call Type_Cast(Me)

            txt_Lucro_Estimado.Text = 0
            txt_Pr_Despesas_Fixas.Text = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbUsuarios_Teclas
                ' Closing first is required because ADODB refuses to open a recordset that is
                ' already open, and Gravar leaves it open.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                YBusca = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE (CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")"
                .Open(YBusca, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clears the searched-code value that Shown checks before it loads.
                Codigo_Pesquisado = 0
                YBusca = String.Empty

                ' With the client cursor set in Load, RecordCount gives the actual number of rows.
                ' With none, loading stops before the field reads, and the button state is not
                ' touched here.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each combo takes back the position number that Gravar stored. A stored value
                ' that falls outside the combo's item range throws, and the exception goes to the
                ' handler before view mode is set.
                cmb_ICMS.SelectedIndex = Convert.ToInt32(.Fields("X_ICMS").Value)
                cmb_PIS_COFINS.SelectedIndex = Convert.ToInt32(.Fields("X_PIS_COFINS").Value)
                cmb_IPI.SelectedIndex = Convert.ToInt32(.Fields("X_IPI").Value)
                cmb_Frete.SelectedIndex = Convert.ToInt32(.Fields("X_FRETE").Value)
                cmb_Outras.SelectedIndex = Convert.ToInt32(.Fields("X_OUTRAS").Value)
                cmb_Atualiza_Tabela_Preco.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_TABELA_PRECO").Value)
                cmb_Custo_Tabela_Preco.SelectedIndex = Convert.ToInt32(.Fields("X_CUSTO_ATUALIZA_TABELA_PRECO").Value)
                cmb_Atualiza_Custo.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO").Value)
                ' The numeric boxes receive the raw stored value. Formata_Campos, which runs
                ' inside Controla_Botoes(4) below, then reformats them.
                cmb_Calculo_Markup.SelectedIndex = .Fields("NR_FORMA_CALCULO").Value
                txt_Lucro_Estimado.Text = .Fields("NR_LUCRO_ESTIMADO").Value
                txt_Lucro_Minimo_Estimado.Text = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value
                txt_Pr_Despesas_Fixas.Text = .Fields("NR_PR_DESPESAS_FIXAS").Value
                txt_Pr_Despesas_FixasST.Text = .Fields("NR_PR_DESPESAS_FIXAS_ST").Value
                ' Only non-NULL rule texts are copied into the boxes. The NULL case relies on the
                ' Type_Cast call at the start of this method having reset the boxes.
                If Not IsDBNull(.Fields("DS_REGRA_MARKUP").Value) Then txt_Regra_Markup.Text = .Fields("DS_REGRA_MARKUP").Value
                If Not IsDBNull(.Fields("DS_REGRA_MARKUP_MINIMO").Value) Then txt_Regra_Markup_Minimo.Text = .Fields("DS_REGRA_MARKUP_MINIMO").Value
                If Not IsDBNull(.Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value) Then txt_Regra_Tabela_Preco.Text = .Fields("DS_REGRA_MARKUP_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value) Then txt_Regra_Tabela_Preco_Minimo.Text = .Fields("DS_REGRA_MARKUP_TABELA_PRECO_MINIMO").Value
                cmb_Arredondamento_Markup.SelectedIndex = .Fields("NR_ARREDONDAMENTO_MARKUP").Value

            End With
            Call Loading_Fim(False)

            ' Switching to view mode also seeds or compares the change-history snapshots, as
            ' described in Controla_Botoes.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the new-record key. Comando 2 also closes the recordset, so the next
    ''' Gravar opens it again and makes its own add-or-update decision.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Dim Resposta As Integer

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled btn_Editar means new or edit mode. Only then is the user asked
                ' whether to save the pending values before the screen is cleared.
                If Not btn_Editar.Enabled Then
                    Resposta = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    ' 6 is the Yes result of MsgBox. Gravar(0) saves the values, reloads and
                    ' returns to view mode, and then the lines below still switch the screen to
                    ' new mode.
                    If Resposta = 6 Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbUsuarios_Teclas.State = ObjectStateEnum.adStateOpen Then TbUsuarios_Teclas.Close()
            End If

            ' Type_Cast runs before Controla_Botoes(1), so that mode's zero defaults and
            ' formatting are applied after it.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs from the Validating event of each numeric box, from Load, from Gravar and from modes 1
    ''' and 4. It always handles all four boxes, not just the one that lost focus.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            ' Non-numeric text is replaced by 0 before formatting, so the four boxes always hold
            ' numbers that Gravar can convert.
            If Not IsNumeric(txt_Lucro_Estimado.Text) Then
                txt_Lucro_Estimado.Text = 0
            End If

            If Not IsNumeric(txt_Pr_Despesas_Fixas.Text) Then
                txt_Pr_Despesas_Fixas.Text = 0
            End If


            If Not IsNumeric(txt_Pr_Despesas_FixasST.Text) Then
                txt_Pr_Despesas_FixasST.Text = 0
            End If

            If Not IsNumeric(txt_Lucro_Minimo_Estimado.Text) Then
                txt_Lucro_Minimo_Estimado.Text = 0
            End If

            ' "Standard" is the named format with thousand separators and two decimal places.
            txt_Lucro_Estimado.Text = Format(txt_Lucro_Estimado.Text, "Standard")
            txt_Pr_Despesas_Fixas.Text = Format(txt_Pr_Despesas_Fixas.Text, "Standard")
            txt_Pr_Despesas_FixasST.Text = Format(txt_Pr_Despesas_FixasST.Text, "Standard")
            ' Example: in a culture that uses a comma for thousands and a dot for decimals, 1234.5
            ' becomes "1,234.50", and 0 becomes "0.00".
            txt_Lucro_Minimo_Estimado.Text = Format(CDbl(txt_Lucro_Minimo_Estimado.Text), "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The recordset is closed before it is dropped, which releases the lock taken when it was
    ''' opened with pessimistic locking.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbUsuarios_Teclas.State = ObjectStateEnum.adStateOpen Then TbUsuarios_Teclas.Close()

            TbUsuarios_Teclas = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both the real shortcut keys and the keystrokes sent by the toolbar buttons. Each
    ''' action fires only when Shift is not held, and exits after the first match.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Handled stays False, so the key still goes on to normal processing after the action
            ' runs.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Call Cancelar()
                Exit Sub
            End If

            ' Opens the table information view for this form's table, together with the second
            ' name passed beside it.
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each key pressed anywhere on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row a second time only when the caller set frm_Nome to "CHAMOU_CADASTRO" and
    ''' Codigo_Pesquisado is still greater than zero when the form first appears.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' The order matters: the recordset gets its connection and client cursor before Localizar
    ''' makes the first Open, and Formata_Campos runs first so the numeric boxes hold formatted
    ''' numbers even when no row exists.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbUsuarios_Teclas
                .ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount in Localizar return a real count.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Formata_Campos()
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The click does not call Alterar directly. It sends the key that Busca_Descricao_Tecla
    ''' describes for Cd_Editar, so clicks and the keyboard follow the same KeyDown path, including
    ''' the Shift check.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The GotFocus/LostFocus pairs below pass each box to ComFocus together with its hint text and
    ''' to SemFocus when focus leaves.
    ''' </summary>
    Private Sub txt_Lucro_Estimado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Estimado.GotFocus
        Call ComFocus(Me, txt_Lucro_Estimado, "Informe o % Lucro Estimado.", 0)
    End Sub
    Private Sub txt_Lucro_Estimado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Estimado.LostFocus
        Call SemFocus(Me, txt_Lucro_Estimado, 1)
    End Sub
    ''' <summary>
    ''' Each keystroke is replaced by the character code that Funcoes.NumerosD returns for the key
    ''' and the active control's current text. The same filter is used on all four numeric boxes.
    ''' </summary>
    Private Sub txt_Lucro_Estimado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lucro_Estimado.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Pr_Despesas_Fixas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pr_Despesas_Fixas.GotFocus
        Call ComFocus(Me, txt_Pr_Despesas_Fixas, "Informe o % de Despesas Fixas.", 0)
    End Sub
    Private Sub txt_Pr_Despesas_Fixas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pr_Despesas_Fixas.LostFocus
        Call SemFocus(Me, txt_Pr_Despesas_Fixas, 1)
    End Sub
    Private Sub txt_Pr_Despesas_Fixas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pr_Despesas_Fixas.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Pr_Despesas_FixasST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pr_Despesas_FixasST.GotFocus
        Call ComFocus(Me, txt_Pr_Despesas_FixasST, "Informe o % de Despesas Fixas ST.", 0)
    End Sub
    Private Sub txt_Pr_Despesas_FixasST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pr_Despesas_FixasST.LostFocus
        Call SemFocus(Me, txt_Pr_Despesas_FixasST, 1)
    End Sub
    Private Sub txt_Pr_Despesas_FixasST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pr_Despesas_FixasST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Leaving any numeric box reformats all four of them through Formata_Campos.
    ''' </summary>
    Private Sub txt_Lucro_Estimado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lucro_Estimado.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_Pr_Despesas_FixasST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pr_Despesas_FixasST.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_Pr_Despesas_Fixas_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pr_Despesas_Fixas.Validating
        Call Formata_Campos()
    End Sub


    Private Sub txt_Lucro_Minimo_Estimado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Minimo_Estimado.GotFocus
        Call ComFocus(Me, txt_Lucro_Minimo_Estimado, "Informe o % Lucro Mínimo Estimado.", 0)
    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lucro_Minimo_Estimado.LostFocus
        Call SemFocus(Me, txt_Lucro_Minimo_Estimado, 1)
    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lucro_Minimo_Estimado.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Lucro_Minimo_Estimado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lucro_Minimo_Estimado.Validating
        Call Formata_Campos()
    End Sub


    ''' <summary>
    ''' The change log can only be opened after the configuration row exists. frm_Nome is set first
    ''' so that the log form knows which screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    '***************************
    Private Sub txt_Regra_Markup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup.GotFocus
        ' The four rule boxes share one hint text and run their keys through Funcoes.Letras with
        ' False as the second argument.
        Call ComFocus(Me, txt_Regra_Markup, "Regra para Cálculo do Markup.", 0)
    End Sub
    Private Sub txt_Regra_Markup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Markup.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Markup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup.LostFocus
        Call SemFocus(Me, txt_Regra_Markup, 1)
    End Sub
    ''' <summary>
    ''' The four rule buttons open the same frm_Regra form. Each sets frm_Chamou to the form name
    ''' plus its own suffix before opening, and that suffix is how the opened form is told which
    ''' rule field is involved.
    ''' </summary>
    Private Sub btn_Regra_Markup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Markup.Click
        frm_Chamou = Me.Name & "_Regra_Markup"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    '***************************
    Private Sub txt_Regra_Markup_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup_Minimo.GotFocus
        Call ComFocus(Me, txt_Regra_Markup_Minimo, "Regra para Cálculo do Markup.", 0)
    End Sub
    Private Sub txt_Regra_Markup_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Markup_Minimo.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Markup_Minimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup_Minimo.LostFocus
        Call SemFocus(Me, txt_Regra_Markup_Minimo, 1)
    End Sub
    Private Sub btn_Regra_Markup_Minimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Markup_Minimo.Click
        frm_Chamou = Me.Name & "_Regra_Markup_Minimo"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' Opens the per-state markup detail form frm_Filial_Configuracoes_Markup_UF through
    ''' Centra_Detalhamento, with 5 as the second argument.
    ''' </summary>
    Private Sub btn_MarkupEstado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_MarkupEstado.Click
        Call Centra_Detalhamento(frm_Filial_Configuracoes_Markup_UF, 5)
    End Sub


    '***************************
    Private Sub btn_Regra_Tabela_Preco_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Tabela_Preco.Click
        ' Same pattern as the markup rule buttons, with the suffix naming the price-table rule
        ' field.
        frm_Chamou = Me.Name & "_Regra_Tabela_Preco"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub btn_Regra_Tabela_Preco_Minimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Tabela_Preco_Minimo.Click
        frm_Chamou = Me.Name & "_Regra_Tabela_Preco_Minimo"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    '***************************



    '***************************
    Private Sub txt_Regra_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Tabela_Preco.GotFocus
        ' Same hint and key filter as the markup rule boxes, applied to the price-table rule
        ' field.
        Call ComFocus(Me, txt_Regra_Tabela_Preco, "Regra para Cálculo do Markup.", 0)
    End Sub
    Private Sub txt_Regra_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Tabela_Preco.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Regra_Tabela_Preco, 1)
    End Sub
    '***************************
    Private Sub txt_Regra_Tabela_Preco_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Tabela_Preco_Minimo.GotFocus
        Call ComFocus(Me, txt_Regra_Tabela_Preco_Minimo, "Regra para Cálculo do Markup.", 0)
    End Sub
    Private Sub txt_Regra_Tabela_Preco_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Tabela_Preco_Minimo.KeyPress
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_Tabela_Preco_Minimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Tabela_Preco_Minimo.LostFocus
        Call SemFocus(Me, txt_Regra_Tabela_Preco_Minimo, 1)
    End Sub
    '***************************




End Class
