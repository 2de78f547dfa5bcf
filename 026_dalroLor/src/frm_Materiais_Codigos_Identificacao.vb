' Maintains the identification codes that belong to one material, whose number, name and dates are
' copied from the open frm_Materiais form. Load reads the user's permissions and the system
' settings, then calls Novo(0) to put the form into new-item mode. Shown fills the header and the
' grid, or jumps straight to a record through Localizar. Every toolbar button sends its shortcut
' key through SendKeys, so all actions pass through the form's KeyDown handler. Saving goes
' through the shared items recordset and always ends in Localizar, which reloads the record and
' returns the toolbar to view mode through Controla_Botoes(4).
Imports ADODB
Imports System.ComponentModel

''' <summary>
''' Throughout the form, a numeric lbl_ID means the screen shows a saved row of
''' TBL_MATERIAIS_CODIGOS_IDENTIFICACAO. A non-numeric lbl_ID means a new, unsaved item. Gravar,
''' Excluir, Cancelar and Relatorio all branch on this.
''' </summary>
Public Class frm_Materiais_Codigos_Identificacao
    ''' <summary>
    ''' Holds the single record read by Localizar and is also the recordset Gravar writes through.
    ''' It is opened with cursor and lock type 2, 2, which in ADO are a dynamic cursor with
    ''' pessimistic locking. Load gives it the shared connection and a client-side cursor.
    ''' </summary>
    Private frm_Materiais_Codigos_Identificacao_Itens As New ADODB.Recordset
    ''' <summary>
    ''' Load only gives this recordset a connection, and FormClosed only closes and releases it.
    ''' Nothing in this form opens it with a query.
    ''' </summary>
    Private frm_Materiais_Codigos_Identificacao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this user and form, filled in Load by Get_Permissao_Usuario.
    ''' Controla_Botoes, Relatorio and FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' flags, so it must be loaded before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index saved by the double-click handler and lowered by one after a deletion.
    ''' Carrega_Grid_Itens reselects this row, but only when the index is above 0.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Read from the system settings in Load. When True, Gravar rejects a new code that already
    ''' exists as some material's bar code.
    ''' </summary>
    Private X_Permitir_Codigo_Barra_Igual As Boolean
    ''' <summary>
    ''' Read from the system settings in Load. When True, Gravar rejects a new code that already
    ''' exists in the detail table or in the material header.
    ''' </summary>
    Private X_Permitir_Codigo_Identificacao_Igual As Boolean

    ''' <summary>
    ''' Snapshots of the screen's field values used to log changes. A one-element array means there
    ''' is no snapshot yet, and in that case Controla_Botoes(4) skips logging.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the current user into TbPermissoes. If
    ''' the user may neither include, delete nor alter, it marks the window title as read-only. Load
    ''' uses Get_Permissao_Usuario rather than this function.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' The connection and client cursor must be set before Abrir_RecordSet opens the
                ' query.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            'Abre o Recordset para Verificação
            Abrir_RecordSet("Get_Permissao_User_OLD", Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            ' Read-only applies only when all three permissions are False; any single one of them
            ' is enough to avoid the suffix.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each toolbar icon by a fixed index from the main form's image list. The indexes must
    ''' stay in step with the order of images in that list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Cria bao Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            'Buscas as Imagens para os botões na ImageList do Form Principal
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 is a new item, 3 is editing, and 4 is viewing a loaded
    ''' record. Any other value changes nothing but the status text. A user with none of the three
    ''' permissions always gets locked fields and disabled New, Save, Edit and Delete, whatever mode
    ''' is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            ' Without include permission a new item cannot be typed or saved:
                            ' fields are locked with mode 2 and Save and Delete are turned off.
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means that a record created in this session is
                        ' not logged as an alteration the first time it is shown. Its first
                        ' Controla_Botoes(4) sees a one-element previous array and skips the log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()

                        ' Fills the item number from Busca_MaxItem over CD_ITEM for the current
                        ' material. CLng raises an error if frm_Materiais has no numeric code, and
                        ' the Catch below reports it.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", "CD_MATERIAL = " & CLng(frm_Materiais.txt_Codigo.Text).ToString())

                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission, Case 3 leaves every field and button as it was, so
                    ' the form stays in view mode.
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

                        End If

                    ' View mode: fields are locked, New and Edit follow the permissions, and Save,
                    ' Delete and Cancel are off.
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

                        ' The order here matters. The current screen is compared with the previous
                        ' snapshot before the previous one is replaced. For example, a record is
                        ' loaded (previous is empty, so nothing is logged, and previous becomes
                        ' A). It is then edited and saved, and Localizar calls this again: current
                        ' becomes B, A has more than one element, so the A-to-B differences are
                        ' logged and previous becomes B.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing. An unsaved item is saved first, and the
    ''' report is abandoned if it still has no ID. An item being edited by a user with alter
    ''' permission triggers a save prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(Me.lbl_ID.Text) Then

                Call Gravar(0)

                ' Gravar can stop on validation or a duplicate code; lbl_ID then stays non-numeric
                ' and no report is built.
                If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula limits the report to the current material. CLng raises an error
            ' if ed_Material is empty.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_CODIGOS_IDENTIFICACAO.CD_MATERIAL} = " & CLng(Me.ed_Material.Text).ToString()

            Centra_Relatorio("rel_Materiais_Codigo_Identificacao.lay", "CÓDIGOS DE IDENTIFICAÇÃO.", "Relatório de Códigos de Identificação", New Opcoes_Relatorio(True, True), "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The Edit button's state doubles as the guard here, so the shortcut key does nothing
            ' whenever the button is disabled.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database, which discards the unsaved edits. An
            ' unsaved item is cleared and a new one is started.
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' A saved item is deleted by CD_ID after confirmation, and the remaining items are renumbered.
    ''' An unsaved item only asks whether to cancel. Both paths then reload the grid and start a new
    ''' item with Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then

                ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
                ' item.
                If MsgBox("Confirma Exclusão do Item : " & Me.txt_Produto_Generico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)
                Deleta_Dados("TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", "(CD_ID = " & lbl_ID.Text & ")")

                ' Moves the remembered grid selection to the row above. For example, deleting the
                ' row at index 3 selects index 2 after reload. From index 0 the value becomes -1,
                ' and Carrega_Grid_Itens then selects nothing.
                Linha_Atual -= 1

                ' Renumbering has to finish before Carrega_Grid_Itens below, so the grid shows the
                ' new item numbers.
                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Carrega_Grid_Itens()
            Call Novo(2)

            If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, checks duplicates for new items, writes the row, and then reloads it through
    ''' Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a TAB so focus leaves the code field. The DoEvents below lets its Validating
            ' handler set or clear the error mark before Verifica_ErrorProvider is read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Trim makes a code made only of spaces count as empty here, even though the
            ' Validating handler accepts it.
            If Trim(Me.txt_Produto_Generico.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Código de Identificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any error mark left on the form blocks the save and moves focus to the first marked
            ' control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Produto_Cod_Identificacao As String
            Dim Produto_Cod_Barra As String

            ' Duplicate checks apply only to new items, so editing a saved item's code skips them.
            If Not IsNumeric(lbl_ID.Text) Then

                If X_Permitir_Codigo_Identificacao_Igual Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Cód. Identif. Duplicado."
                    Application.DoEvents()

                    ' A numeric result is the number of the material that already uses the code.
                    ' For example, entering a code that material 15 already holds returns "15",
                    ' and the message names that material. Apostrophes are doubled so the code is
                    ' matched literally. The filter does not exclude the current material, so a
                    ' repeat within the same material is also refused.
                    Produto_Cod_Identificacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", "(CD_IDENTIFICACAO = '" & Replace(txt_Produto_Generico.Text, "'", "''") & "')", "", "")

                    If IsNumeric(Produto_Cod_Identificacao) Then
                        MsgBox("Já Existe Produto com Código de Identificação Informado!" + vbNewLine + "Produto: " + Produto_Cod_Identificacao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Cód. Identif. Duplicado - Cabeçalho."
                    Application.DoEvents()

                    ' The same code is also searched in the material header table, and the current
                    ' material's own header is included in that search.
                    Produto_Cod_Identificacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS", "(CD_IDENTIFICACAO = '" & Replace(txt_Produto_Generico.Text, "'", "''") & "')", "", "")

                    If IsNumeric(Produto_Cod_Identificacao) Then
                        MsgBox("Já Existe Produto com Código de Identificação Informado!" + vbNewLine + "Produto: " + Produto_Cod_Identificacao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                End If

                If X_Permitir_Codigo_Barra_Igual Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Cód. Barras Igual Cód. Identificação"
                    Application.DoEvents()

                    ' The same text is compared with every material's bar code column.
                    Produto_Cod_Barra = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS", "(CD_CODBARRA = '" & Replace(txt_Produto_Generico.Text, "'", "''") & "')", "", "")

                    If IsNumeric(Produto_Cod_Barra) Then
                        MsgBox("Existe Produto com Código de Barra Igual ao Código de Identificação Informado!" + vbNewLine + "Produto: " + Produto_Cod_Barra, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim SQL As String = ""

            With frm_Materiais_Codigos_Identificacao_Itens
                ' When the recordset is closed (at first use or after Novo(2)), it is opened on
                ' the filter CD_MATERIAL = 0 just so it has the table's columns for AddNew. When
                ' it is already open, it holds the row Localizar loaded, and the assignments below
                ' update that row.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_MATERIAL = 0)"
                    .Open(SQL, , 2, 2)
                    SQL = String.Empty
                End If

                ' Only new rows get AddNew and the creating user. An existing row keeps its
                ' creator and only its update user changes.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_MATERIAL").Value = ed_Material.Text       'Ok
                .Fields("CD_ITEM").Value = ed_Item.Text               'Ok

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario        'Ok

                .Fields("CD_IDENTIFICACAO").Value = txt_Produto_Generico.Text

                ' The update time comes from the database server through Busca_DataHora_Servidor,
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's ID is read back with Busca_Identity. Both branches then reload through
            ' Localizar, which brings the view's login names and dates, refreshes the grid, and
            ' runs the change logging in Controla_Botoes(4).
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_CODIGOS_IDENTIFICACAO")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            ' When the global X_Novo_Registro_Item is set, the New shortcut is sent right away, so
            ' the user can enter another item without pressing New.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."


        Catch Ex As Exception
            ' On failure, any pending AddNew or field edits are cancelled, so the recordset is not
            ' left holding half-written values for the next save.
            If frm_Materiais_Codigos_Identificacao_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_Codigos_Identificacao_Itens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in the global Codigo_Pesquisado; a value of 0 means nothing
    ''' to load. Codigo_Pesquisado is reset to 0 right after the query, so a later call cannot
    ''' reload a stale ID.
    ''' </summary>
    Private Sub Localizar()
        Try

            'Inicializa Rotina.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With frm_Materiais_Codigos_Identificacao_Itens
                ' State 1 is adStateOpen. ADO refuses to Open a recordset that is already open, so
                ' it is closed first.
                If .State = 1 Then .Close()
                Dim SQL As String
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL, , 2, 2)
                Codigo_Pesquisado = 0

                'zera a variavel SQL
                SQL = String.Empty

                ' When no row matches, view mode is set and the loading indicator is ended here.
                ' The normal path ends it inside Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it has the expected type. A NULL leaves the
                ' control as the preceding Type_Cast call left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value                                        'OK

                If IsDBNull(.Fields("CD_IDENTIFICACAO").Value) = False Then txt_Produto_Generico.Text = .Fields("CD_IDENTIFICACAO").Value    'OK
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value                             'OK

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value                   'OK

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value        'OK
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value          'OK

            End With

            ' The header and grid are refreshed before Controla_Botoes(4), so the snapshot taken
            ' there includes every field filled above.
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request or the Load call: it respects the New button and offers
            ' a save when an edit is in progress, which shows as a disabled Edit button.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Comando 2 comes from Excluir. Closing the recordset makes the next Gravar open the
            ' empty structure query instead of writing over the deleted row's position.
            If Comando = 2 Then
                If frm_Materiais_Codigos_Identificacao_Itens.State = 1 Then frm_Materiais_Codigos_Identificacao_Itens.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the material's number, name and user from frm_Materiais, which must be open with a
    ''' material loaded.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            'Preenche o Cabeçalho
            Me.ed_Material.Text = frm_Materiais.txt_Codigo.Text
            Me.lbl_Material.Text = frm_Materiais.txt_Material.Text

            ' The emission date is the material's registration date as dd/MM/yyyy. When that label
            ' does not hold a date, it falls back to the server date from
            ' Busca_DataHora_Servidor(1).
            If IsDate(frm_Materiais.lbl_DtCadastro.Text) Then
                Me.ed_DtEmissao.Text = Format(CDate(frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                Me.ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            Me.ed_Usuario.Text = frm_Materiais.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            'Declaração de Variaveis.
            Dim Ds As New DataSet
            Dim Dv As New BindingSource
            ' Lists every code of the current material in item order. CLng raises an error if
            ' ed_Material is empty, so Carrega_Dados_Cabecalho must run first, as Shown and
            ' Localizar do.
            Dim Where As String = "SELECT * FROM DBO.SEL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_MATERIAL = " & CLng(ed_Material.Text).ToString() & ") ORDER BY CD_ITEM"

            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            'Executa a pesquisa para retorno dos dados.
            Set_Data_Pesquisa(Where, Ds, "SEL_MATERIAIS_CODIGOS_IDENTIFICACAO", 0)

            'Retorna os dados da consulta na variavel Ds.
            Dv.DataSource = Ds
            ' The BindingSource points at the table by the same name passed to Set_Data_Pesquisa,
            ' so the two names must match.
            Dv.DataMember = Ds.Tables("SEL_MATERIAIS_CODIGOS_IDENTIFICACAO").TableName
            Me.dgv_Detalhamento.DataSource = Dv

            'Faz a Verificaçao do Campo no dataGrid.
            If Me.dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)


            'Zera Variaveis.
            Where = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the material's CD_ITEM values to 1, 2, 3 and so on, in their current order, after
    ''' a deletion. For example, items 1, 2, 3 with item 2 deleted leave 1 and 3. The loop sets 1 to
    ''' 1 and then 3 to 2.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim SQL As String

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' CLng raises an error for an empty or non-numeric material, and the Catch reports
                ' it before any UPDATE runs.
                Dim Cd_Material As String = CLng(ed_Material.Text).ToString()

                SQL = "SELECT * FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_MATERIAL = " & Cd_Material & ") ORDER BY CD_ITEM"

                'Abre o Recordset para Verificação
                Abrir_RecordSet("Atualiza_Item", Me.Name, 0, Rst, SQL)

                SQL = String.Empty

                Dim Contador As Integer
                Contador = 1

                ' The client-side recordset is a copy read before the loop. The UPDATEs sent
                ' through the connection do not change the old CD_ITEM values the loop reads.
                If .RecordCount > 0 Then
                    .MoveFirst()

                    Do While Not .EOF
                        ' Each UPDATE finds its row by the old item number within the material.
                        ' Because the items are read in ascending order and the counter starts at
                        ' 1, each new number is never larger than the old one.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO SET CD_ITEM = " & Contador.ToString() & " WHERE (CD_MATERIAL = " & Cd_Material & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value).ToString() & ")")
                        Contador += 1
                        .MoveNext()
                    Loop
                End If

                .Close()

                Rst = Nothing
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try

            ' Aligns the headers of the first three grid columns, so the grid must already have at
            ' least three columns when this runs. Turning off AutoGenerateColumns keeps those
            ' columns when Carrega_Grid_Itens binds the data.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Codigos_Identificacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if it is open, then released, before Libera_Form is
            ' called.
            If frm_Materiais_Codigos_Identificacao_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_Codigos_Identificacao_Itens.Close()
            frm_Materiais_Codigos_Identificacao_Itens = Nothing

            If frm_Materiais_Codigos_Identificacao_Total.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_Codigos_Identificacao_Total.Close()
            frm_Materiais_Codigos_Identificacao_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for this form's actions, keyed on the global Cd_* key codes. Toolbar
    ''' clicks arrive here too through SendKeys, so the button-state guards inside each action apply
    ''' to both paths. e.Shift = 0 matches only when Shift is not held.
    ''' </summary>
    Private Sub frm_Materiais_Codigos_Identificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Focus moves to the code field before Novo, so a Validating handler on the previously
            ' focused control runs first.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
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
                If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", "SEL_MATERIAIS_CODIGOS_IDENTIFICACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Codigos_Identificacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Codigos_Identificacao_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' When the calling form set frm_Nome to CHAMOU_CADASTRO and left an ID in
            ' Codigo_Pesquisado, that record is loaded directly. Localizar fills the header and
            ' grid itself, and the rest of this handler is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            ' Headers are aligned before the first bind. The header is loaded before the grid
            ' because the grid's query reads ed_Material.
            Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Codigos_Identificacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'Carrega Permissões ao Usuário / Form Chamado.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            ' Permissions are loaded first because Novo(0) at the end of Load calls
            ' Controla_Botoes, which reads TbPermissoes.
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Imagens para Menus do Formulário.
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            'Armazena configuração da cor do controle Active.
            Call Cria_TxtFoco(Me)

            'Abre as Tabelas que foram Utilizadas no Form
            With Me.frm_Materiais_Codigos_Identificacao_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Me.frm_Materiais_Codigos_Identificacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Dt As New DataSet

            ' Only the first row of the first table is read. If the settings are missing, both
            ' duplicate flags keep their default of False.
            Dt = Get_Configuracoes_Padrao_Sistema()

            If Dt.Tables.Count > 0 Then
                If Dt.Tables(0).Rows.Count > 0 Then
                    ' The column's text, such as True or False, is turned into a Boolean by Visual
                    ' Basic's implicit conversion.
                    Me.X_Permitir_Codigo_Identificacao_Igual = Dt.Tables(0).Rows(0)("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO").ToString()
                    Me.X_Permitir_Codigo_Barra_Igual = Dt.Tables(0).Rows(0)("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_CODBARRA_DETALHAMENTO").ToString()
                End If
            End If

            'Limpa Controles + Grids Existentes no Formulário.
            Call Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Codigos_Identificacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Valida permissões de alterar.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Caso o campo de Calculo estiver Habilitado, verifica se existe alterações a serem salvas.
                If btn_Editar.Enabled = False Then

                    ' This runs only for users with alter permission whose Edit button is
                    ' disabled, meaning an edit or new item is open. Cancel keeps the form open,
                    ' Yes saves, and No discards the changes.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here after the
                            ' user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If

                ' The close is refused while any error mark remains. This also covers a Yes answer
                ' where Gravar stopped on validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its own shortcut key, named by Busca_Descricao_Tecla, so the click
    ''' is handled by the form's KeyDown exactly like the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The row's CD_ID becomes the ID Localizar loads, and the row index is remembered so
            ' the same row is reselected after the grid reloads.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Generico_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto_Generico.GotFocus
        ComFocus(Me, txt_Produto_Generico, "Código de Identificação.", 1)
    End Sub

    Private Sub txt_Produto_Generico_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto_Generico.LostFocus
        SemFocus(Me, txt_Produto_Generico, 1)
    End Sub

    Private Sub txt_Produto_Generico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto_Generico.KeyDown
        ' Enter in the code field asks for confirmation before saving. No is the default button,
        ' so a second Enter declines.
        If e.KeyCode = Keys.Enter AndAlso MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar(0)
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for saved items. frm_Nome, the same global Shown checks for
        ' CHAMOU_CADASTRO, is set to this form's name before the log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Produto_Generico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto_Generico.Validating
        Try

            ' Text equal to the global txt_DescCampo leaves the error mark unchanged. Empty text
            ' sets the mark, and any other text clears it by passing an empty message. Without
            ' Trim, text made only of spaces passes here but is caught by Gravar.
            If txt_Produto_Generico.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Me.txt_Produto_Generico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Código de Identificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
