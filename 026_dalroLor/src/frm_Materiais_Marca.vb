' Maintains one brand record of TBL_MATERIAIS_MARCA at a time: create, load, edit, save, delete
' and print. Most toolbar buttons only send their configured shortcut key through SendKeys, so the
' work runs in the KeyDown handler. Localizar reads the brand from the SEL_MATERIAIS_MARCA view
' into the controls and leaves TbMarca open on that row. Gravar writes the controls back through
' that same recordset, either appending a row or updating the loaded one, and then reloads it.
' Controla_Botoes switches between the new, editing and viewing states according to the user's
' flags in TbPermissoes, which Load fills first. When the form is opened from another form, a
' successful save copies the code and name back to that form and then closes.
Imports System.ComponentModel
Public Class frm_Materiais_Marca

    ''' <summary>
    ''' Stays open between Localizar and Gravar so that a save can update the loaded row in place.
    ''' Load sets its connection and client cursor. It is closed by Novo(2), by Localizar before it
    ''' reopens the recordset, and when the form closes.
    ''' </summary>
    Dim TbMarca As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form, with the flags X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR. Controla_Botoes, Relatorio, KeyDown and FormClosing read its fields directly,
    ''' so it must be filled in Load before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the name of the calling form when this one was opened in detail mode; Shown sets it.
    ''' When it is not empty, Gravar copies the saved code and name into that form and closes this
    ''' one.
    ''' </summary>
    Dim frm_Detalhamento As String = ""

    ''' <summary>
    ''' Snapshots of the screen values used for the change history. In viewing state Controla_Botoes
    ''' takes a new snapshot, and passes both snapshots to Grava_Vetor_Dados_Tela only when the
    ''' earlier one has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual As String() = New String(0) {}
    ''' <summary>
    ''' A one-element array means there is no baseline yet; both arrays are reset to that size for
    ''' every new record.
    ''' </summary>
    Dim Vetor_Dados_Anterior As String() = New String(0) {}

    ''' <summary>
    ''' Reads this user's permission row for the form into TbPermissoes through Abrir_RecordSet,
    ''' matched by the form's Name and the global Codigo_Usuario. When the include, delete and alter
    ''' flags are all off, it appends a read-only tag to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' DoEvents lets the status bar repaint before the query blocks the UI thread; the same
            ' pattern recurs throughout the form.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim SQL_Geral As String = "" _
                    & "SELECT * " _
                    & "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                    & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                    & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_Geral)
                SQL_Geral = String.Empty

                ' VB's And evaluates all three fields; the caption changes only when the user can
                ' neither add, delete nor alter.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With


        Catch EX As System.Exception

            ' Each method catches its own exceptions and passes the message plus the method name
            ' to Trata_Erros instead of rethrowing, so a failing step leaves the form in whatever
            ' state it had reached.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function
    ''' <summary>
    ''' Assigns toolbar icons by fixed positions in the main form's shared image list. An index
    ''' outside that list throws, which Trata_Erros reports, and the buttons after it are left
    ''' without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets the form's state from Comando: 1 prepares a blank new record, 3 unlocks the loaded
    ''' record for editing, and 4 locks it for viewing after a load or save. Any other value changes
    ''' nothing except the status text. Elsewhere, Editar being disabled is read as meaning the form
    ''' is in the new or editing state.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user who lacks all three flags gets the read-only layout whatever Comando is, and
            ' Novo, Salvar, Editar and Excluir stay disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    ' New-record state. The fields and Salvar follow the include permission, and
                    ' Excluir is enabled as well so that the draft can be abandoned through
                    ' Excluir.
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
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Index 1 is the default for new brands; Gravar stores the selected index
                        ' directly in X_ATIVO.
                        cmb_Ativo.SelectedIndex = 1

                        ' The discount limits are editable only when the global
                        ' X_Validar_Desconto_Marca is on. Gravar saves whatever values the two
                        ' boxes show in either case.
                        If X_Validar_Desconto_Marca = False Then
                            lab_VlDesconto_APrazo.Enabled = False
                            txt_VlDesconto_APrazo.Enabled = False

                            lab_VlDesconto_AVista.Enabled = False
                            txt_VlDesconto_AVista.Enabled = False
                        Else
                            lab_VlDesconto_APrazo.Enabled = True
                            txt_VlDesconto_APrazo.Enabled = True

                            lab_VlDesconto_AVista.Enabled = True
                            txt_VlDesconto_AVista.Enabled = True
                        End If

                        ' Proposes the next code for display. Gravar checks it again at save time
                        ' and fetches a new one if that code is taken by then.
                        txt_Codigo.Text = Busca_MaxItem("CD_MARCA", "TBL_MATERIAIS_MARCA", "")

                        frm_Principal.ErrorProvider.Clear()
                        ' Turns the discount boxes into formatted numbers, with 0 for anything
                        ' non-numeric.
                        Formata_Campos()

                    ' Editing state is entered only with the alter permission; without it nothing
                    ' changes and the form stays in viewing state. Excluir additionally needs the
                    ' delete flag.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            If X_Validar_Desconto_Marca = False Then
                                lab_VlDesconto_APrazo.Enabled = False
                                txt_VlDesconto_APrazo.Enabled = False

                                lab_VlDesconto_AVista.Enabled = False
                                txt_VlDesconto_AVista.Enabled = False
                            Else
                                lab_VlDesconto_APrazo.Enabled = True
                                txt_VlDesconto_APrazo.Enabled = True

                                lab_VlDesconto_AVista.Enabled = True
                                txt_VlDesconto_AVista.Enabled = True
                            End If
                        End If

                    ' Viewing state after a load or save: the fields are locked, Novo and Editar
                    ' follow their permissions, and a change-log snapshot is taken.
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

                        ' Example: after brand 5 is loaded, Anterior holds its on-screen values.
                        ' Editing and saving reloads brand 5 through Localizar, which reaches this
                        ' point and passes the new and old arrays with code 5 to
                        ' Grava_Vetor_Dados_Tela. The new snapshot then becomes the baseline for
                        ' the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_MARCA", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Prints only the current brand. An unsaved new record is saved first, and a record being
    ''' edited is saved if the user agrees. The filter is placed in the global Ds_Formula_Relatorio
    ''' before Centra_Relatorio runs with the layout file.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(txt_Codigo.Text) = False Then
                Call Gravar(0)
                ' Gravar returns at once without touching the code when Salvar is disabled; the
                ' code then stays non-numeric and printing stops here.
                If IsNumeric(txt_Codigo.Text) = False Then Exit Sub
            Else
                ' With alter permission, a disabled Editar means the new or editing state, so
                ' there may be unsaved changes to offer for saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Example: code 12 gives {SEL_MATERIAIS_MARCA.CD_MARCA} = 12, so the report lists only
            ' that brand.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_MARCA.CD_MARCA} = " & txt_Codigo.Text

            Centra_Relatorio("rel_Materiais_Marca.lay", _
                             "RELAÇÃO DE MARCAS CADASTRADAS.", _
                             "Relatório de Marcas Cadastradas", _
                              Nothing, _
                              "", _
                              0)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Normalises both discount boxes. Anything non-numeric, including an empty box, becomes 0, and
    ''' both are then rewritten with the Standard numeric format of the current culture. Gravar
    ''' converts these texts with CDbl after calling this. For example, with a comma decimal
    ''' culture, 7,5 becomes 7,50 and abc becomes 0,00.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_VlDesconto_AVista.Text) = False Then
                txt_VlDesconto_AVista.Text = 0
            End If

            If IsNumeric(txt_VlDesconto_APrazo.Text) = False Then
                txt_VlDesconto_APrazo.Text = 0
            End If

            txt_VlDesconto_APrazo.Text = Format(txt_VlDesconto_APrazo.Text, "Standard")
            txt_VlDesconto_AVista.Text = Format(txt_VlDesconto_AVista.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Runs only while Editar is enabled, which Controla_Botoes allows only in viewing state with
    ''' the alter permission. KeyDown routes both the toolbar button and the shortcut here.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Discards on-screen changes by reloading the record when the code is numeric; otherwise it
    ''' resets the controls and returns to the new-record state. During a new record the code box
    ''' already holds the proposed code, so this takes the reload path. Localizar then finds no row
    ''' and proposes the next code again.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(txt_Codigo.Text) = True Then
                ' Codigo_Pesquisado is the global input of Localizar, which resets it to 0 once
                ' its query is open.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the displayed brand after confirmation, with No as the default button. For a draft
    ''' without a numeric code, it asks instead whether to abandon the draft. Either way the form
    ''' returns to a blank record through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) = True Then

                If MsgBox("Confirma Exclusão da Marca : " & txt_Marca.Text & "?", MsgBoxStyle.Question + _
                                                                                  MsgBoxStyle.YesNo + _
                                                                                  MsgBoxStyle.DefaultButton2, _
                                                                                  My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_MATERIAIS_MARCA", "(CD_MARCA = " & txt_Codigo.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + _
                                                MsgBoxStyle.YesNo + _
                                                MsgBoxStyle.DefaultButton2, _
                                                My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Novo(2) skips the save prompt and the check on Novo, closes TbMarca so that the next
            ' save starts from an empty recordset, and clears the form.
            Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Validates the form, inserts or updates the brand through TbMarca, then reloads it with
    ''' Localizar so the form ends in viewing state with the stored values. The order is: commit the
    ''' focused edit, normalise the discounts, ensure a numeric code, require a name, and stop while
    ''' any error icon remains.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB is queued and then processed by the DoEvents below, so the focused control's
            ' Validating handler runs before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            System.Windows.Forms.Application.DoEvents()

            Formata_Campos()

            If IsNumeric(txt_Codigo.Text) = False Then
                ' A draft that has lost its proposed code gets the next free code here.
                txt_Codigo.Text = Busca_MaxItem("CD_MARCA", "TBL_MATERIAIS_MARCA", "")
            End If

            ' Sets the icon directly rather than relying on txt_Marca_Validating, which skips its
            ' check when the text equals txt_DescCampo.
            If Trim(txt_Marca.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any error icon on this form's controls blocks the save, whether this method set it
            ' or a Validating handler did, and focus moves to the flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            ' State 0 is adStateClosed, as after Novo(2). The recordset is opened on a query
            ' filtered to CD_MARCA = 0 only to get a column layout for AddNew. No connection is
            ' passed here, so this relies on the ActiveConnection set in Load.
            If TbMarca.State = 0 Then
                Dim sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_MARCA WHERE (CD_MARCA = 0)"
                TbMarca.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                sql = String.Empty
            End If

            ' When the code already exists, no AddNew happens and the assignments below go to the
            ' current row of TbMarca, so that recordset must already hold this brand as loaded by
            ' Localizar. A code already taken by a brand other than the one in TbMarca is replaced
            ' by the next free code first.
            Dim Marca_Carregada As Boolean = False
            ' Example: brand 8 is loaded and the box still shows 8, so the existing row is
            ' updated. A draft whose proposed code 9 has meanwhile been saved elsewhere is not
            ' loaded while 9 exists, so a fresh code is fetched.
            If Not (TbMarca.BOF Or TbMarca.EOF) Then Marca_Carregada = (CStr(TbMarca.Fields("CD_MARCA").Value) = txt_Codigo.Text)
            If Marca_Carregada = False AndAlso Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_MARCA", "CD_MARCA", 0) = True Then
                txt_Codigo.Text = Busca_MaxItem("CD_MARCA", "TBL_MATERIAIS_MARCA", "")
            End If
            ' Only a code absent from the table triggers AddNew. CD_USUARIO is written only then,
            ' while CD_USUARIOAT is written on every save.
            If Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_MARCA", "CD_MARCA", 0) = False Then
                TbMarca.AddNew()
                TbMarca.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If

            TbMarca.Fields("CD_MARCA").Value = txt_Codigo.Text
            TbMarca.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbMarca.Fields("DS_MARCA").Value = txt_Marca.Text
            TbMarca.Fields("DS_OBS").Value = txt_OBS.Text
            ' Blank e-commerce texts are stored as NULL rather than empty strings; Localizar turns
            ' NULL back into an empty box.
            TbMarca.Fields("CD_MARCA_ECOMMERCE").Value = If(txtCodigoEcommerce.Text.Trim() <> "", txtCodigoEcommerce.Text, DBNull.Value)
            TbMarca.Fields("DS_URL_IMAGEM").Value = If(txtURLImagem.Text.Trim() <> "", txtURLImagem.Text, DBNull.Value)
            TbMarca.Fields("DS_URL_ECOMMERCE").Value = If(txtCaminhoEcommerce.Text.Trim() <> "", txtCaminhoEcommerce.Text, DBNull.Value)
            TbMarca.Fields("DS_DESCRICAO_ECOMMERCE").Value = If(txtDescricaoEcommerce.Text.Trim() <> "", txtDescricaoEcommerce.Text, DBNull.Value)
            ' Combo boxes are stored as their SelectedIndex, so the order of their items defines
            ' the stored values. Localizar sets SelectedIndex from the same columns.
            TbMarca.Fields("X_INTEGRAR_ECOMMERCE").Value = cbxIntegrarEcommerce.SelectedIndex
            ' CDbl uses the current culture, the same one whose Standard format Formata_Campos
            ' applied above.
            TbMarca.Fields("PR_MAXIMO_DESCONTO_AVISTA").Value = CDbl(txt_VlDesconto_AVista.Text)
            TbMarca.Fields("PR_MAXIMO_DESCONTO_APRAZO").Value = CDbl(txt_VlDesconto_APrazo.Text)

            TbMarca.Fields("X_EXIBIR_OBSERVACAO_RENASEM").Value = cmb_Exibir_Renasem.SelectedIndex
            TbMarca.Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex

            TbMarca.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' Commits either the new row or the edits to the loaded one. If it throws, the Catch
            ' below cancels the pending changes.
            TbMarca.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Detail mode: the calling form recorded in Shown receives the saved code and name,
            ' then this form reloads and closes. A caller not listed here gets nothing copied, but
            ' this form still closes.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Ordem_Servico"
                        frm_Ordem_Servico.txt_Marca.Text = txt_Codigo.Text
                        frm_Ordem_Servico.lbl_Marca.Text = txt_Marca.Text
                    Case "frm_Ordem_Servico_Simplificado"
                        frm_Ordem_Servico_Simplificado.txt_Marca.Text = txt_Codigo.Text
                        frm_Ordem_Servico_Simplificado.lbl_Marca.Text = txt_Marca.Text
                    Case "frm_Ordem_Servico_Produtos"
                        frm_Ordem_Servico_Produtos.txt_Marca.Text = txt_Codigo.Text
                        frm_Ordem_Servico_Produtos.lbl_Marca.Text = txt_Marca.Text
                    Case "frm_Materiais"
                        frm_Materiais.txt_Marca.Text = txt_Codigo.Text
                        frm_Materiais.lbl_Marca.Text = txt_Marca.Text
                End Select
                Codigo_Pesquisado = txt_Codigo.Text
                txt_DescCampo = ""
                Call Localizar()
                Me.Close()
            Else
                ' The reload shows view-only data such as the login names and dates, and
                ' Controla_Botoes(4) takes the change-log snapshot.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch EX As System.Exception
            ' A pending edit can be cancelled only on an open recordset that is positioned on a
            ' row. This keeps a failed Update from leaving TbMarca in edit mode for the next save.
            If TbMarca.State = 1 AndAlso Not TbMarca.BOF AndAlso Not TbMarca.EOF Then TbMarca.CancelUpdate()
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads brand Codigo_Pesquisado from the SEL_MATERIAIS_MARCA view into the controls and keeps
    ''' TbMarca open on it for Gravar. A value of 0 means there is nothing to load, and the method
    ''' returns at once.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            With TbMarca

                If .State = 1 Then .Close()
                Dim sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_MARCA " _
                                                  & "WHERE (CD_MARCA = " & Codigo_Pesquisado & ")"
                ' Gravar later writes to this same recordset while the brand stays loaded, so its
                ' updates go through the view's columns.
                .Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                sql = String.Empty

                ' When no row is found, the controls stay as Type_Cast left them, the code box
                ' gets the next free code, and the button state is unchanged.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    txt_Codigo.Text = Busca_MaxItem("CD_MARCA", "TBL_MATERIAIS_MARCA", "")
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_MARCA").Value) Then txt_Codigo.Text = .Fields("CD_MARCA").Value

                If IsNumeric(.Fields("PR_MAXIMO_DESCONTO_AVISTA").Value) Then txt_VlDesconto_AVista.Text = .Fields("PR_MAXIMO_DESCONTO_AVISTA").Value
                If IsNumeric(.Fields("PR_MAXIMO_DESCONTO_APRAZO").Value) Then txt_VlDesconto_APrazo.Text = .Fields("PR_MAXIMO_DESCONTO_APRAZO").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then txt_Marca.Text = .Fields("DS_MARCA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                cmb_Exibir_Renasem.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_OBSERVACAO_RENASEM").Value)
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                ' A NULL integration flag is shown as the first item.
                cbxIntegrarEcommerce.SelectedIndex = If(IsDBNull(.Fields("X_INTEGRAR_ECOMMERCE").Value), 0, Convert.ToInt32(.Fields("X_INTEGRAR_ECOMMERCE").Value))
                ' NULL text columns become empty boxes, the counterpart of Gravar storing blanks
                ' as NULL.
                txtCaminhoEcommerce.Text = If(IsDBNull(.Fields("DS_URL_ECOMMERCE").Value), "", .Fields("DS_URL_ECOMMERCE").Value)
                txtCodigoEcommerce.Text = If(IsDBNull(.Fields("CD_MARCA_ECOMMERCE").Value), "", .Fields("CD_MARCA_ECOMMERCE").Value)
                txtURLImagem.Text = If(IsDBNull(.Fields("DS_URL_IMAGEM").Value), "", .Fields("DS_URL_IMAGEM").Value)
                txtDescricaoEcommerce.Text = If(IsDBNull(.Fields("DS_DESCRICAO_ECOMMERCE").Value), "", .Fields("DS_DESCRICAO_ECOMMERCE").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                ' The login names come only from the view; Gravar writes user codes, not names.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Outside detail mode, the focused control's text is stored in txt_DescCampo. The
            ' Validating handlers skip their work when the text still equals it, so leaving
            ' txt_Codigo unedited does not trigger another lookup.
            If frm_Chamou <> "CHAMOU_CADASTRO" And _
               frm_Nome <> "CHAMOU_CADASTRO" Then

                If Not ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If

            End If
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Starts a blank record. Comando 0, used from Load and the shortcut, needs Novo enabled, and
    ''' in the new or editing state it offers to save first. Comando 2 skips those checks and closes
    ''' TbMarca. In both cases the controls are then reset and Controla_Botoes(1) proposes a code.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful save ends in Controla_Botoes(4), which disables Salvar. If
                        ' Salvar is still enabled, the save did not complete and no new record is
                        ' started.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                With TbMarca
                    ' Closing the recordset makes the next Gravar open a fresh, empty one for
                    ' AddNew.
                    If .State = 1 Then .Close()
                End With
            End If

            Call Type_Cast(Me)
            Formata_Campos()
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Releases both recordsets, then passes the form to Libera_Form. Checking for State 1
    ''' (adStateOpen) avoids calling Close on a recordset that was never opened.
    ''' </summary>
    Private Sub frm_Materiais_Marca_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            If TbMarca.State = 1 Then
                TbMarca.Close()
            End If
            TbMarca = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' With alter permission and the form in the new or editing state, the user gets Yes/No/Cancel,
    ''' and Cancel, the default, keeps the form open. The close is then still cancelled while any
    ''' error icon remains, so a save that fails validation keeps the form open. Users without alter
    ''' permission close without any prompt.
    ''' </summary>
    Private Sub frm_Materiais_Marca_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then ' Se a Permissão para Alterar Registro
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + _
                                                                                            MsgBoxStyle.YesNoCancel + _
                                                                                            MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Call Me.Dispose()
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Dispatches the configurable Cd_* shortcut keys, which the toolbar buttons also trigger
    ''' through SendKeys. Each key acts only without Shift, and the first matching key ends the
    ''' handler.
    ''' </summary>
    Private Sub frm_Materiais_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Novo(0) may decline to start a record; focus still moves to the code box when that
            ' box is enabled.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            ' Before searching, a brand being edited is offered for saving, with No as the
            ' default, which clears the error icons. Any remaining icon aborts the search.
            ' Localizar then loads whatever code Codigo_Pesquisado holds, and does nothing if it
            ' is 0.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_MARCA", "CD_MARCA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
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
                frm_Nome = Me.Name & "_Marca"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_MARCA", "SEL_MATERIAIS_MARCA")
                Exit Sub
            End If

            ' Close raises FormClosing, which may prompt to save or cancel the close.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo(0) reaches Controla_Botoes, and
    ''' TbMarca gets its connection and client cursor here because Gravar and Localizar open it
    ''' without a connection argument.
    ''' </summary>
    Private Sub frm_Materiais_Marca_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbMarca.ActiveConnection = ConexaoBd.CnBanco
            TbMarca.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Call Novo(0)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Marca_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus

        Try

            Call ComFocus(Me, Me.txt_Marca, "Nome da Marca.", 0)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Shared by the name box and three e-commerce boxes; each typed character is replaced by what
    ''' Letras returns.
    ''' </summary>
    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress, txtURLImagem.KeyPress, txtCaminhoEcommerce.KeyPress, txtDescricaoEcommerce.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    ''' <summary>
    ''' Gravar refuses to save while the icon set here is present, so an empty name blocks saving
    ''' until one is typed.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating

        Try

            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Marca.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Each toolbar button sends the key that Busca_Descricao_Tecla names for its Cd_* code, so
    ''' KeyDown handles the click exactly like the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' frm_Chamou is set to this form's name before the search key is sent; Localizar compares it
    ''' with the detail-mode marker.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Marca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Marca.TextChanged

    End Sub
    ''' <summary>
    ''' Detail mode is detected from the global frm_Nome set by the caller. The caller's name in
    ''' frm_Chamou is kept in frm_Detalhamento, and if a code was supplied, that brand is loaded.
    ''' Because this runs in Shown, Novo(0) from Load has already prepared a blank record.
    ''' </summary>
    Private Sub frm_Materiais_Marca_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Marca_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus

        Try

            Call SemFocus(Me, Me.txt_Marca, 1)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        Try

            Call ComFocus(Me, Me.txt_OBS, "Observações Gerais.", 0)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        Try

            Call SemFocus(Me, Me.txt_OBS, 1)

        Catch EX As System.Exception

            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, Me.txt_Codigo, "Código da Marca.", 0)

    End Sub
    ''' <summary>
    ''' Shared by the code and e-commerce code boxes; Numeros takes and returns a character code,
    ''' and the typed key is replaced by its result.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress,
        txtCodigoEcommerce.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, Me.txt_Codigo, 1)
        Catch EX As System.Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the box with the code of an existing brand loads that brand; an unknown or
    ''' non-numeric code leaves the form as it is. The lookup uses its own recordset, so TbMarca is
    ''' untouched until Localizar reopens it. For example, entering 15 when brand 15 exists sets
    ''' Codigo_Pesquisado to 15 and reloads.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then
                Dim TbMarcaPesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With TbMarcaPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim SQL_Geral As String = "SELECT CD_MARCA FROM DBO.TBL_MATERIAIS_MARCA " _
                                                    & "WHERE (CD_MARCA = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMarcaPesquisa, SQL_Geral)
                    SQL_Geral = String.Empty
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_MARCA").Value
                        Call Localizar()
                    End If
                    .Close()
                End With
                TbMarcaPesquisa = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub

        Catch EX As System.Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change log viewer opens only for a record with a numeric code.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If


    End Sub

    Private Sub txt_VlDesconto_APrazo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_APrazo.GotFocus
        Call ComFocus(Me, Me.txt_VlDesconto_APrazo, "Valor Máximo Desconto a Prazo.", 0)
    End Sub

    Private Sub txt_VlDesconto_APrazo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_APrazo.KeyPress
        ' NumerosD receives the focused box's current text along with the typed character code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_APrazo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_APrazo.LostFocus
        Call SemFocus(Me, txt_VlDesconto_APrazo, 1)
    End Sub

    ''' <summary>
    ''' Re-normalises both discount boxes whenever either one is left with changed text.
    ''' </summary>
    Private Sub txt_VlDesconto_APrazo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto_APrazo.Validating
        Try
            If txt_VlDesconto_APrazo.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch EX As System.Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_AVista_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_AVista.GotFocus
        Call ComFocus(Me, Me.txt_VlDesconto_AVista, "Valor Máximo Desconto a Vista.", 0)
    End Sub

    Private Sub txt_VlDesconto_AVista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_AVista.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_AVista_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_AVista.LostFocus
        Call SemFocus(Me, txt_VlDesconto_AVista, 1)
    End Sub

    Private Sub txt_VlDesconto_AVista_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto_AVista.Validating
        Try
            If txt_VlDesconto_AVista.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch EX As System.Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lets other forms pick brands. It opens the standard search dialog over TBL_MATERIAIS_MARCA
    ''' with code and name columns, 160 and 400 wide, with multi-selection on, and returns the
    ''' dialog's codigoSelecionados. Codigo_Pesquisado is reset to 0 and frm_Nome is set to this
    ''' form's name first.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As String
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Dim parametros = New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Marcas"
        parametros.AdicionarColunaGrid("Código", "CD_MARCA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_MARCA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_EMPRESAS"
        parametros.sqlPesquisa = "SELECT CD_MARCA,DS_MARCA FROM TBL_MATERIAIS_MARCA"
        parametros.habilitaMultSelecao = True

        ' Using disposes the dialog when the block ends, so the selection is read inside it after
        ' ShowDialog returns.
        Using form = New frmPesquisaPadraoPraticagem(parametros, 0)
            form.ShowDialog()

            Return form.codigoSelecionados
        End Using
    End Function
End Class
