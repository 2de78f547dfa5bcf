''' <summary>
''' Edits the international shipping and payment data attached to one purchase order, loading it
''' from the view SEL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS and saving it to the table
''' TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS through ADO recordsets. On load it reads the
''' user's permission row, company and branch settings, starts a blank record with Novo, takes the
''' order number from frm_Compras_Ordem_Compra and, when a row already exists for that order, loads
''' it with Localizar. Toolbar buttons send their shortcut key with SendKeys, so buttons and keys
''' both go through the KeyDown dispatcher to Gravar, Relatorio, Alterar, Excluir or Cancelar.
''' Controla_Botoes sets the new (1), edit (3) and view (4) states from the TbPermissoes flags.
''' Several routines treat a disabled btn_Editar as "editing in progress" and offer to save before
''' they continue.
''' </summary>
Public Class frm_Compras_Ordem_Compra_Dados_Internacionais

    ''' <summary>
    ''' Recordset for the row on screen: Localizar opens it on the view, Gravar writes into it, or
    ''' opens an empty query on the table when it is closed, and Novo(2) and FormClosed close it.
    ''' Because it is shared, a save after a load updates the loaded row in place.
    ''' </summary>
    Dim TbPreCalculo As New ADODB.Recordset
    Dim TbPreCalculo_Total As New ADODB.Recordset
    ''' <summary>
    ''' The current user's permission row for this form, filled by Get_Permissao_Usuario in Load.
    ''' Controla_Botoes, Relatorio, Localizar and FormClosing read its X_ flags directly, so it must
    ''' be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    Dim frm_Detalhamento As String

    Dim Cod_Tipo_Empresa As Long
    Dim Cod_Tributacao_Empresa As Long

    ''' <summary>
    ''' Decimal places read from the branch by Carrega_Configuracoes_Filial. Both are set to 2 when
    ''' the branch has no row.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' Screen snapshots built by Carrega_Vetor_Dados_Tela. Controla_Botoes(4) passes the previous
    ''' and current snapshots to Grava_Vetor_Dados_Tela and then makes the current one the baseline.
    ''' Controla_Botoes(1) shrinks both to a single element, which marks "no baseline yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads this form's permission row for the current user straight from
    ''' SEL_PESQUISA_PERMISSOES_USUARIOS. It appends " - SOMENTE LEITURA" to the title when the user
    ''' may not include, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The filter uses Me.Name, so permissions are kept per form as well as per user. For
            ' example, user 5 gets the row with DS_NOMEFORM equal to this form's name and
            ' CD_CODUSUARIO = 5.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' If the query returns no row, reading Fields at EOF raises an ADO error, which ends
            ' up in Trata_Erros and leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Gives the toolbar its icons by position in frm_Principal.img_Menus, so reordering that image
    ''' list changes the icons here. Indexes 60 and 96 must exist in the list or the Catch is
    ''' reached.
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

            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into a state: 1 is a new blank record, 3 is editing a loaded record, 4 is
    ''' viewing after a load or save. Any other value only updates the status text. A user with none
    ''' of the include, delete or alter rights gets locked fields and disabled buttons, whatever
    ''' Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' The read-only check comes before the Select, so no case can re-enable buttons for
            ' such a user.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' For a new record, Salvar and Excluir follow X_INCLUIR. Excluir is
                        ' offered here because Excluir's non-numeric-ID branch asks "Cancelar
                        ' Cadastro?" and lets the user abandon the unsaved entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means the first view state after this one has no
                        ' baseline. That view state records no change log and only stores the new
                        ' snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Disabling Editar here is what Relatorio, Novo(0) and FormClosing read as
                        ' unsaved work pending.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Formata_Campos turns blank value fields into formatted zeros, so the new
                        ' record starts with numbers Gravar can convert.
                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' The edit state needs X_ALTERAR. When that flag is false no branch runs, and
                    ' the buttons and fields keep their view-state settings.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete stays available during editing only for users who also have
                            ' X_EXCLUIR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            Exit Select
                        End If
                    ' The view state locks the fields, allows Novo and Editar according to
                    ' X_INCLUIR and X_ALTERAR, and hides Salvar, Excluir and Cancelar until
                    ' another command changes the state.
                    Case 4
                        Call Habilita_Campo(2, Me)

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

                        Call Formata_Campos()

                        ' Captures the values just loaded from the database as the current
                        ' snapshot.
                        Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())

                        ' A length above 1 means a real earlier snapshot exists. After Novo the
                        ' baseline has length 1, so the first Localizar records nothing. After an
                        ' edit and save, the second Localizar compares the loaded values with the
                        ' saved ones under the record's lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next view state.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current order's international data. An unsaved new record is saved first, and
    ''' printing stops if that save leaves no ID. For a saved record in edit state, a user with
    ''' X_ALTERAR is asked whether to save; answering No prints the last stored data, not the
    ''' screen.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                ' Gravar returns at once when Salvar is disabled, so a user without X_INCLUIR
                ' stops at the following check.
                Call Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then Exit Sub

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' The report filter needs a numeric order number.
            If IsNumeric(ed_Ordem_Compra.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Opens the print configuration form before the report is prepared.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter goes into the shared Ds_Formula_Relatorio. For order 1520 it reads
            ' {SEL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS.CD_ORDEM_COMPRA} = 1520.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS.CD_ORDEM_COMPRA} = " & ed_Ordem_Compra.Text

            Call Centra_Relatorio("rel_Ordem_Compra_Dados_Internacionais.lay", "DADOS INTERNACIONAIS ORDEM COMPRA.", "Dados Internacionais da Ordem de Compra", Nothing, "", 0)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The button-state guard means the shortcut key obeys the same rules as the toolbar button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            ' Focus goes to the first field only when Controla_Botoes actually enabled it.
            If txt_Pais_Origem.Enabled = True Then
                txt_Pais_Origem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar, which reads
    ''' the shared Codigo_Pesquisado. An unsaved one is cleared by Type_Cast and put back into the
    ''' new state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved row after a confirmation that defaults to No, or abandons an unsaved entry
    ''' after its own question. Either way it ends in Novo(2), which also closes TbPreCalculo so the
    ''' next save starts from a fresh AddNew.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' The confirmation text goes through CorrigirMensagemConformeRamoAtividade before
                ' the order number is appended. DefaultButton2 makes No the answer for a plain
                ' Enter.
                If MsgBox(CorrigirMensagemConformeRamoAtividade("Confirma Exclusão dos Dados Internacionais da Ordem de Compra. : ") & ed_Ordem_Compra.Text & "?", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The row is removed by its primary key CD_ID, not by order number.
                Call Deleta_Dados("TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS", "(CD_ID = " & lbl_ID.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Comando 2 skips Novo's save prompt, because there is nothing left to save.
            Call Novo(2)

            If txt_Pais_Origem.Enabled = True Then
                txt_Pais_Origem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into TbPreCalculo. Steps: check the Salvar state, normalise the value
    ''' fields, run pending validation, stop on any ErrorProvider error, then add or update the row.
    ''' A new record gets its ID back through Busca_Identity, and Localizar reloads the record so
    ''' view-only columns and the change log are refreshed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Runs before any CDbl below so the three value fields hold numbers.
            Call Formata_Campos()

            ' Queues a Tab so the field being edited loses focus and its Validating handler runs.
            ' The DoEvents that follows gives that keystroke a chance to be processed before
            ' ErrorProvider is inspected.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any field still flagged in the shared ErrorProvider aborts the save and moves focus
            ' to the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbPreCalculo
                ' When closed (State 0), the recordset is opened on the table with a condition no
                ' row meets (CD_ID = 0). This gives an updatable, empty recordset with the table's
                ' columns. The arguments 2, 2 are adOpenDynamic and adLockPessimistic, and the
                ' connection comes from Load.
                If .State = 0 Then
                    Dim sql As String = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS WHERE (CD_ID = 0)"
                    .Open(sql, , 2, 2)
                    sql = String.Empty
                End If

                ' Only a record without a numeric ID gets a new row and a creator user. An
                ' existing record is updated on the row Localizar left current.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The last-modifying user is written on every save, the creator only on insert.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ORDEM_COMPRA").Value = ed_Ordem_Compra.Text

                ' CDbl reads the Standard-formatted text under the same regional settings that
                ' produced it. For example, "1,234.50" under en-US becomes 1234.5.
                .Fields("VL_CUSTO_FINAL").Value = CDbl(txt_VlCusto_Final.Text)
                .Fields("VL_TAXA_LIQUIDACAO").Value = CDbl(txt_VlTaxa_Liquidacao.Text)
                .Fields("VL_PRE_CALCULO").Value = CDbl(txt_VlPre_Calculo.Text)

                ' Blank or whitespace-only text fields are stored as NULL, not as empty strings.
                ' The same pattern repeats for each text column below.
                If Trim(txt_Pais_Origem.Text) <> "" Then
                    .Fields("DS_PAIS_ORIGEM").Value = txt_Pais_Origem.Text
                Else
                    .Fields("DS_PAIS_ORIGEM").Value = DBNull.Value
                End If

                If Trim(txt_Origem_Mercadoria.Text) <> "" Then
                    .Fields("DS_ORIGEM_MERCADORIA").Value = txt_Origem_Mercadoria.Text
                Else
                    .Fields("DS_ORIGEM_MERCADORIA").Value = DBNull.Value
                End If

                If Trim(txt_Porto_Origem.Text) <> "" Then
                    .Fields("DS_PORTO_ORIGEM").Value = txt_Porto_Origem.Text
                Else
                    .Fields("DS_PORTO_ORIGEM").Value = DBNull.Value
                End If

                If Trim(txt_NrFatura.Text) <> "" Then
                    .Fields("NR_FATURA").Value = txt_NrFatura.Text
                Else
                    .Fields("NR_FATURA").Value = DBNull.Value
                End If

                If Trim(txt_NrDI.Text) <> "" Then
                    .Fields("NR_DI").Value = txt_NrDI.Text
                Else
                    .Fields("NR_DI").Value = DBNull.Value
                End If

                If Trim(txt_NrNota.Text) <> "" Then
                    .Fields("NR_NOTA").Value = txt_NrNota.Text
                Else
                    .Fields("NR_NOTA").Value = DBNull.Value
                End If

                If Trim(txt_Banco.Text) <> "" Then
                    .Fields("DS_BANCO").Value = txt_Banco.Text
                Else
                    .Fields("DS_BANCO").Value = DBNull.Value
                End If

                If Trim(txt_Pro_Forma.Text) <> "" Then
                    .Fields("DS_PRO_FORMA").Value = txt_Pro_Forma.Text
                Else
                    .Fields("DS_PRO_FORMA").Value = DBNull.Value
                End If

                If Trim(txt_Prazo_Negociado.Text) <> "" Then
                    .Fields("DS_PRAZO_NEGOCIADO").Value = txt_Prazo_Negociado.Text
                Else
                    .Fields("DS_PRAZO_NEGOCIADO").Value = DBNull.Value
                End If

                If Trim(txt_Transporte.Text) <> "" Then
                    .Fields("DS_TRANSPORTE").Value = txt_Transporte.Text
                Else
                    .Fields("DS_TRANSPORTE").Value = DBNull.Value
                End If

                ' Date fields are written only when the text parses as a date; anything else,
                ' including blank, becomes NULL.
                If IsDate(txt_DtEmbarque.Text) Then
                    .Fields("DT_EMBARQUE").Value = txt_DtEmbarque.Text
                Else
                    .Fields("DT_EMBARQUE").Value = DBNull.Value
                End If

                If IsDate(txt_DtChegada.Text) Then
                    .Fields("DT_CHEGADA").Value = txt_DtChegada.Text
                Else
                    .Fields("DT_CHEGADA").Value = DBNull.Value
                End If

                If IsDate(txt_DtVencimento_Cambial.Text) Then
                    .Fields("DT_VENCIMENTO_CAMBIAL").Value = txt_DtVencimento_Cambial.Text
                Else
                    .Fields("DT_VENCIMENTO_CAMBIAL").Value = DBNull.Value
                End If

                If IsDate(txt_DtValidade.Text) Then
                    .Fields("DT_VALIDADE").Value = txt_DtValidade.Text
                Else
                    .Fields("DT_VALIDADE").Value = DBNull.Value
                End If

                If IsDate(txt_DtLiquidacao.Text) Then
                    .Fields("DT_LIQUIDACAO").Value = txt_DtLiquidacao.Text
                Else
                    .Fields("DT_LIQUIDACAO").Value = DBNull.Value
                End If

                If IsDate(txt_Data_DI.Text) Then
                    .Fields("DT_DI").Value = txt_Data_DI.Text
                Else
                    .Fields("DT_DI").Value = DBNull.Value
                End If

                ' The update timestamp comes from the database server's clock, not the
                ' workstation's.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Nothing reaches the database until Update.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' A new row learns its generated key by asking for the table's identity after the
                ' insert.
                lbl_ID.Text = Busca_Identity("TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS")
            End If

            Codigo_Pesquisado = lbl_ID.Text

            ' Reloading through the view fills DS_LOGIN, DS_LOGINAT and the date labels, which
            ' Gravar never sets. It also returns the form to the view state, where the change log
            ' is recorded.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            ' On failure, pending field changes are cancelled when the recordset is open (State 1)
            ' and positioned on a row, so a later save does not carry half-written values.
            If TbPreCalculo.State = 1 AndAlso Not TbPreCalculo.BOF AndAlso Not TbPreCalculo.EOF Then TbPreCalculo.CancelUpdate()
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in the shared Codigo_Pesquisado. A value of 0 means nothing
    ''' to load. The form is cleared first, so NULL columns leave their controls blank, not showing
    ''' the previous record.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbPreCalculo
                ' The recordset is reopened on every load, so it always reflects the row just
                ' requested.
                If .State = 1 Then
                    .Close()
                End If

                Call Loading_Principal(True)

                Dim Sql As String

                Sql = "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' Users without the flag to view others' entries see only their own rows. Example:
                ' record 37 for user 5 gives "... WHERE (CD_ID = 37) AND (CD_USUARIO = 5)", which
                ' returns nothing if user 5 did not create it.
                If Not TbPermissoes.Fields("X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS").Value Then
                    Sql += String.Format(" AND (CD_USUARIO = {0})", Codigo_Usuario)
                End If

                .Open(Sql, , 2, 2)

                ' The shared request code is reset right after the query so a later Shown event or
                ' call does not load the same record again.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' RecordCount is available because the cursor is client-side. With no row the form
                ' stays cleared in the view state.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Call Controla_Botoes(4)

                    Exit Sub
                End If

                'CADASTRO
                If IsNumeric(.Fields("CD_ORDEM_COMPRA").Value) Then ed_Ordem_Compra.Text = .Fields("CD_ORDEM_COMPRA").Value

                'ID
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                ' Each column is copied only when it holds a usable value. The checks also skip
                ' NULLs, leaving the values Type_Cast set.
                If IsNumeric(.Fields("VL_CUSTO_FINAL").Value) Then txt_VlCusto_Final.Text = .Fields("VL_CUSTO_FINAL").Value
                If IsNumeric(.Fields("VL_TAXA_LIQUIDACAO").Value) Then txt_VlTaxa_Liquidacao.Text = .Fields("VL_TAXA_LIQUIDACAO").Value
                If IsNumeric(.Fields("VL_PRE_CALCULO").Value) Then txt_VlPre_Calculo.Text = .Fields("VL_PRE_CALCULO").Value

                If IsDBNull(.Fields("DS_PAIS_ORIGEM").Value) = False Then txt_Pais_Origem.Text = .Fields("DS_PAIS_ORIGEM").Value
                If IsDBNull(.Fields("DS_PORTO_ORIGEM").Value) = False Then txt_Porto_Origem.Text = .Fields("DS_PORTO_ORIGEM").Value
                If IsDBNull(.Fields("DS_ORIGEM_MERCADORIA").Value) = False Then txt_Origem_Mercadoria.Text = .Fields("DS_ORIGEM_MERCADORIA").Value

                ' Text columns are guarded by IsDBNull, since any non-NULL string is a valid value
                ' for a text box.
                If IsDBNull(.Fields("DS_ORIGEM_MERCADORIA").Value) = False Then txt_Origem_Mercadoria.Text = .Fields("DS_ORIGEM_MERCADORIA").Value
                If IsDBNull(.Fields("NR_FATURA").Value) = False Then txt_NrFatura.Text = .Fields("NR_FATURA").Value

                If IsDBNull(.Fields("DS_BANCO").Value) = False Then txt_Banco.Text = .Fields("DS_BANCO").Value
                If IsDBNull(.Fields("DS_PRO_FORMA").Value) = False Then txt_Pro_Forma.Text = .Fields("DS_PRO_FORMA").Value
                If IsDBNull(.Fields("DS_PRAZO_NEGOCIADO").Value) = False Then txt_Prazo_Negociado.Text = .Fields("DS_PRAZO_NEGOCIADO").Value
                If IsDBNull(.Fields("DS_TRANSPORTE").Value) = False Then txt_Transporte.Text = .Fields("DS_TRANSPORTE").Value
                If IsDBNull(.Fields("NR_NOTA").Value) = False Then txt_NrNota.Text = .Fields("NR_NOTA").Value
                If IsDBNull(.Fields("NR_DI").Value) = False Then txt_NrDI.Text = .Fields("NR_DI").Value

                ' Date columns use IsDate, so a NULL date keeps the field blank.
                If IsDate(.Fields("DT_EMBARQUE").Value) Then txt_DtEmbarque.Text = .Fields("DT_EMBARQUE").Value
                If IsDate(.Fields("DT_CHEGADA").Value) Then txt_DtChegada.Text = .Fields("DT_CHEGADA").Value
                If IsDate(.Fields("DT_LIQUIDACAO").Value) Then txt_DtLiquidacao.Text = .Fields("DT_LIQUIDACAO").Value
                If IsDate(.Fields("DT_VALIDADE").Value) Then txt_DtValidade.Text = .Fields("DT_VALIDADE").Value
                If IsDate(.Fields("DT_VENCIMENTO_CAMBIAL").Value) Then txt_DtVencimento_Cambial.Text = .Fields("DT_VENCIMENTO_CAMBIAL").Value
                If IsDate(.Fields("DT_DI").Value) Then txt_Data_DI.Text = .Fields("DT_DI").Value

                ''DATAS
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                ' DT_ATUALIZACAO is the server time written by the last Gravar.
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'USUARIO
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT exist only in the view, which is why saves reload
                ' through Localizar.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            Call Loading_Fim(False)

            ' The view state is set after the controls are filled, so the snapshot it takes holds
            ' the loaded values.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is the user's command: it obeys btn_Novo and offers to save
    ''' pending edits first. Comando 2 follows a deletion and closes TbPreCalculo so Gravar reopens
    ''' an empty recordset. Every path ends by clearing the form, formatting the value fields and
    ''' entering the new state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar is read as unsaved work, so the user is asked before the
                ' screen is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbPreCalculo.State = 1 Then
                    TbPreCalculo.Close()
                End If
            End If

            ' Type_Cast clears the controls, and Formata_Campos then shows each value field as
            ' zero in Standard format, for example "0.00".
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the three value fields. Anything non-numeric, including blank, becomes "0", and
    ''' each value is shown in the culture's Standard format: group separators and two decimals. For
    ''' example, 1234.5 becomes "1,234.50" under en-US. Gravar relies on this before its CDbl calls.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_VlTaxa_Liquidacao.Text) = False Then
                txt_VlTaxa_Liquidacao.Text = "0"
            End If

            If IsNumeric(txt_VlCusto_Final.Text) = False Then
                txt_VlCusto_Final.Text = "0"
            End If

            If IsNumeric(txt_VlPre_Calculo.Text) = False Then
                txt_VlPre_Calculo.Text = "0"
            End If

            ' Every call reformats all three fields, which is why each value field's Validating
            ' handler can call this for any of them.
            txt_VlTaxa_Liquidacao.Text = Format(txt_VlTaxa_Liquidacao.Text, "Standard")
            txt_VlCusto_Final.Text = Format(txt_VlCusto_Final.Text, "Standard")
            txt_VlPre_Calculo.Text = Format(txt_VlPre_Calculo.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company's type and tax codes for the global Codigo_Empresa into form fields, using
    ''' a local recordset that is closed afterwards. A missing company row makes the Fields read
    ''' fail into Trata_Erros, and both codes keep their default 0.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim TbEmpresa As New ADODB.Recordset
            Dim Sql As String

            With TbEmpresa
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_TIPO_EMPRESA, CD_TRIBUTACAO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbEmpresa, Sql)
                Sql = String.Empty

                Cod_Tipo_Empresa = .Fields("NR_TIPO_EMPRESA").Value
                Cod_Tributacao_Empresa = .Fields("CD_TRIBUTACAO").Value

                .Close()
            End With

            TbEmpresa = Nothing

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal-place settings, using the branch typed on the parent
    ''' frm_Compras_Ordem_Compra.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbFilial As New ADODB.Recordset
            Dim Sql As String

            With TbFilial
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Val followed by CLng turns the parent's branch text into a number: "3" gives 3,
                ' while a blank field gives 0, which usually matches no branch.
                Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(Val(frm_Compras_Ordem_Compra.txt_Filial.Text)) & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Sql)
                Sql = String.Empty

                ' With no branch row both counts fall back to 2. A non-numeric column leaves that
                ' count at its current value.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                .Close()
            End With

            TbFilial = Nothing

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset still open (State 1) before releasing it, then lets Libera_Form finish
    ''' the form's cleanup.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbPreCalculo.State = 1 Then
                TbPreCalculo.Close()
            End If

            TbPreCalculo = Nothing

            If TbPreCalculo_Total.State = 1 Then
                TbPreCalculo_Total.Close()
            End If

            TbPreCalculo_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher: toolbar buttons reach it through SendKeys, so a button and its
    ''' key share one path. Only unmodified presses act (e.Shift = 0), and the Cd_ key codes are
    ''' shared settings.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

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

                ' Focus moves to the first field before cancelling. When that field is disabled,
                ' as in the view state, focus stays where it is.
                If txt_Pais_Origem.Enabled = True Then
                    txt_Pais_Origem.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Shows information about both the table that is written and the view that is
                ' read.
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS", "SEL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes to the shared Enter_Tab routine.
            Call Enter_Tab(Me, e)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button turns its shortcut code into a SendKeys name through
    ''' Busca_Descricao_Tecla and wraps it in braces (a name such as F5 becomes {F5}). KeyDown then
    ''' handles it.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the case where the caller set frm_Nome to "CHAMOU_CADASTRO". Load's own lookup has
    ''' already reset Codigo_Pesquisado to 0 when it found a row, so this loads only when a positive
    ''' request code is still pending.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be loaded before Novo, because Controla_Botoes reads
    ''' TbPermissoes. TbPreCalculo needs its connection and client cursor before Localizar or Gravar
    ''' opens it.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()

            Call Cria_TxtFoco(Me)

            With TbPreCalculo
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbPreCalculo_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

            ' The order number always comes from the parent order form's code label, which ties
            ' any new record to that order.
            ed_Ordem_Compra.Text = frm_Compras_Ordem_Compra.lbl_Cod.Text

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Internacionais."
            Application.DoEvents()

            ' Finds an existing row for this order. For order 1520 the condition is
            ' "CD_ORDEM_COMPRA = 1520". A numeric CD_ID is loaded; otherwise the blank new record
            ' stays ready for the first save.
            Dim Cd As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_COMPRAS_ORDEM_COMPRA_DADOS_INTERNACIONAIS", "CD_ORDEM_COMPRA = " & frm_Compras_Ordem_Compra.lbl_Cod.Text)
            If IsNumeric(Cd) Then
                Codigo_Pesquisado = Cd
                Call Localizar()
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter rights are asked about unsaved work. Cancel, the default button, keeps
    ''' the form open; Yes saves; No drops validation marks and disposes the form when the MDI
    ''' parent is closing.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Dados_Internacionais_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' The close is blocked while any field is still flagged. For example, answering
                ' Yes with an invalid date makes Gravar stop, the flag stays, and the form stays
                ' open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Attachments are tied to a saved record, so the import form opens only when lbl_ID is
        ' numeric. The shared frm_Chamou tells it which form called it.
        If IsNumeric(lbl_ID.Text) Then
            frm_Chamou = Me.Name

            Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

#Region "CAMPOS CONTROLE DE FOCO"
    ''' <summary>
    ''' Field handlers: GotFocus passes the control and a caption text to ComFocus, and LostFocus
    ''' calls SemFocus. Date fields filter keys through Numeros and check the text with Format_Data
    ''' on Validating.
    ''' </summary>
    Private Sub txt_DtEmbarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmbarque.GotFocus
        Call ComFocus(Me, txt_DtEmbarque, "Data de Embarque.")
    End Sub

    Private Sub txt_DtEmbarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmbarque.LostFocus
        Call SemFocus(Me, txt_DtEmbarque)
    End Sub

    Private Sub txt_DtEmbarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmbarque.KeyPress
        ' The typed character is replaced by the character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted here and saved as NULL by Gravar.
    ''' </summary>
    Private Sub txt_DtEmbarque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmbarque.Validating
        Try
            If Trim(txt_DtEmbarque.Text) = "" Then
                Exit Sub
            End If

            ' A False result from Format_Data sets e.Cancel, which keeps focus in the field until
            ' the date is corrected or erased.
            If Format_Data(txt_DtEmbarque, txt_DtEmbarque.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtChegada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtChegada.GotFocus
        Call ComFocus(Me, txt_DtChegada, "Data de Chegada.")
    End Sub

    Private Sub txt_DtChegada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtChegada.LostFocus
        Call SemFocus(Me, txt_DtChegada)
    End Sub

    Private Sub txt_DtChegada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtChegada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtChegada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtChegada.Validating
        Try
            If Trim(txt_DtChegada.Text) = "" Then
                Exit Sub
            End If

            If Format_Data(txt_DtChegada, txt_DtChegada.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' These handlers' names differ from their control; the Handles clauses attach them to
    ''' txt_VlTaxa_Liquidacao.
    ''' </summary>
    Private Sub txt_VlFrete_Nacional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTaxa_Liquidacao.GotFocus
        Call ComFocus(Me, txt_VlTaxa_Liquidacao, "Valor do Frete Nacional.")
    End Sub

    Private Sub txt_VlFrete_Nacional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTaxa_Liquidacao.KeyPress
        ' NumerosD also receives the active control's current text, so its filtering can depend on
        ' what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Nacional_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTaxa_Liquidacao.LostFocus
        Call SemFocus(Me, txt_VlTaxa_Liquidacao)
    End Sub

    Private Sub txt_VlFrete_Nacional_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTaxa_Liquidacao.Validating
        Try
            ' When the text equals the shared txt_DescCampo value, reformatting is skipped.
            If txt_VlTaxa_Liquidacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlPre_Calculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPre_Calculo.GotFocus
        ' The caption passed to ComFocus is the string shown; the bound column is still
        ' VL_PRE_CALCULO.
        Call ComFocus(Me, txt_VlPre_Calculo, "Percentual do IPI.")
    End Sub

    Private Sub txt_VlPre_Calculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPre_Calculo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPre_Calculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPre_Calculo.LostFocus
        Call SemFocus(Me, txt_VlPre_Calculo)
    End Sub

    Private Sub txt_VlPre_Calculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlPre_Calculo.Validating
        Try
            If txt_VlPre_Calculo.Text = txt_DescCampo Then Exit Sub

            ' Reformats all three value fields, so this field's text is numeric before Gravar
            ' reads it.
            Call Formata_Campos()

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlCusto_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Final.GotFocus
        ' Despite its caption, this field is saved as VL_CUSTO_FINAL.
        Call ComFocus(Me, txt_VlCusto_Final, "Valor das Despesas Bancárias.")
    End Sub

    Private Sub txt_VlCusto_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCusto_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Final.LostFocus
        Call SemFocus(Me, txt_VlCusto_Final)
    End Sub

    Private Sub txt_VlCusto_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Final.Validating
        Try
            If txt_VlCusto_Final.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Pais_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem.GotFocus
        Call ComFocus(Me, txt_Pais_Origem, "País de Origem.")
    End Sub

    Private Sub txt_Pais_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem.LostFocus
        Call SemFocus(Me, txt_Pais_Origem)
    End Sub

    Private Sub txt_Pais_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais_Origem.KeyPress
        ' Free-text fields pass each keystroke to the shared Letras routine, not the numeric
        ' filters.
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Porto_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_Origem.GotFocus
        Call ComFocus(Me, txt_Porto_Origem, "Porto de Origem.")
    End Sub

    Private Sub txt_Porto_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_Origem.LostFocus
        Call SemFocus(Me, txt_Porto_Origem)
    End Sub

    Private Sub txt_Porto_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porto_Origem.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Origem_Mercadoria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Mercadoria.GotFocus
        Call ComFocus(Me, txt_Origem_Mercadoria, "Origem da Mercadoria.")
    End Sub

    Private Sub txt_Origem_Mercadoria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Mercadoria.LostFocus
        Call SemFocus(Me, txt_Origem_Mercadoria)
    End Sub

    Private Sub txt_Origem_Mercadoria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem_Mercadoria.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_NrFatura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.GotFocus
        Call ComFocus(Me, txt_NrFatura, "Número da Fatura.")
    End Sub

    Private Sub txt_NrFatura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.LostFocus
        Call SemFocus(Me, txt_NrFatura)
    End Sub

    Private Sub txt_NrFatura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrFatura.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only for a numeric order number. It sets the shared
        ' frm_Nome, the same global the Shown handler checks, to this form's name.
        If IsNumeric(ed_Ordem_Compra.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_NrNota_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNota.GotFocus
        Call ComFocus(Me, txt_NrNota, "Número da Nota Fiscal.")
    End Sub

    Private Sub txt_NrNota_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrNota.LostFocus
        Call SemFocus(Me, txt_NrNota)
    End Sub

    Private Sub txt_NrNota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrNota.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_NrDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDI.GotFocus
        Call ComFocus(Me, txt_NrDI, "Número do Documento de Importação.")
    End Sub

    Private Sub txt_NrDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDI.LostFocus
        Call SemFocus(Me, txt_NrDI)
    End Sub

    Private Sub txt_NrDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDI.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Data_DI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data_DI.GotFocus
        Call ComFocus(Me, txt_Data_DI, "Data do Documento de Importação.")
    End Sub

    Private Sub txt_Data_DI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data_DI.LostFocus
        Call SemFocus(Me, txt_Data_DI)
    End Sub

    Private Sub txt_Data_DI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Data_DI.KeyPress
        ' Same numeric key filter as the other date fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Data_DI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Data_DI.Validating
        Try
            If Trim(txt_Data_DI.Text) = "" Then
                Exit Sub
            End If

            ' DT_DI is validated like the other dates and stored only when IsDate accepts it at
            ' save time.
            If Format_Data(txt_Data_DI, txt_Data_DI.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtLiquidacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLiquidacao.GotFocus
        Call ComFocus(Me, txt_DtLiquidacao, "Data de Liquidação.")
    End Sub

    Private Sub txt_DtLiquidacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLiquidacao.LostFocus
        Call SemFocus(Me, txt_DtLiquidacao)
    End Sub

    Private Sub txt_DtLiquidacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLiquidacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLiquidacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLiquidacao.Validating
        Try
            If Trim(txt_DtLiquidacao.Text) = "" Then
                Exit Sub
            End If

            ' Format_Data gets both the control and its text.
            If Format_Data(txt_DtLiquidacao, txt_DtLiquidacao.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtValidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade.GotFocus
        Call ComFocus(Me, txt_DtValidade, "Data de Validade.")
    End Sub

    Private Sub txt_DtValidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade.LostFocus
        Call SemFocus(Me, txt_DtValidade)
    End Sub

    Private Sub txt_DtValidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtValidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtValidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtValidade.Validating
        Try
            If Trim(txt_DtValidade.Text) = "" Then
                Exit Sub
            End If

            ' Cancelling validation keeps an invalid validity date from leaving the field.
            If Format_Data(txt_DtValidade, txt_DtValidade.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtVencimento_Cambial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento_Cambial.GotFocus
        Call ComFocus(Me, txt_DtVencimento_Cambial, "Data do Vencimento Cambial.")
    End Sub

    Private Sub txt_DtVencimento_Cambial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento_Cambial.LostFocus
        Call SemFocus(Me, txt_DtVencimento_Cambial)
    End Sub

    Private Sub txt_DtVencimento_Cambial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento_Cambial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtVencimento_Cambial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento_Cambial.Validating
        Try
            If Trim(txt_DtVencimento_Cambial.Text) = "" Then
                Exit Sub
            End If

            ' Cancelling here keeps an invalid exchange due date from reaching Gravar's IsDate
            ' check.
            If Format_Data(txt_DtVencimento_Cambial, txt_DtVencimento_Cambial.Text) = False Then
                e.Cancel = True
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Banco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Banco.GotFocus
        ' Bank data is free text and is stored as DS_BANCO, or NULL when blank.
        Call ComFocus(Me, txt_Banco, "Dados do Banco.")
    End Sub

    Private Sub txt_Banco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Banco.LostFocus
        Call SemFocus(Me, txt_Banco)
    End Sub

    Private Sub txt_Banco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Banco.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Prazo_Negociado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Prazo_Negociado.GotFocus
        Call ComFocus(Me, txt_Prazo_Negociado, "Prazo Negociado.")
    End Sub

    Private Sub txt_Prazo_Negociado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Prazo_Negociado.LostFocus
        Call SemFocus(Me, txt_Prazo_Negociado)
    End Sub

    Private Sub txt_Prazo_Negociado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Prazo_Negociado.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Pro_Forma_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pro_Forma.GotFocus
        ' Pro forma text is stored as DS_PRO_FORMA, or NULL when blank.
        Call ComFocus(Me, txt_Pro_Forma, "Pro Forma.")
    End Sub

    Private Sub txt_Pro_Forma_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pro_Forma.LostFocus
        Call SemFocus(Me, txt_Pro_Forma)
    End Sub

    Private Sub txt_Pro_Forma_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pro_Forma.KeyPress
        Call Letras(e.KeyChar)
    End Sub

    Private Sub txt_Transporte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transporte.GotFocus
        ' Transport data is stored as DS_TRANSPORTE, or NULL when blank.
        Call ComFocus(Me, txt_Transporte, "Dados do Transporte.")
    End Sub

    Private Sub txt_Transporte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transporte.LostFocus
        Call SemFocus(Me, txt_Transporte)
    End Sub

    Private Sub txt_Transporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transporte.KeyPress
        Call Letras(e.KeyChar)
    End Sub
#End Region

End Class
