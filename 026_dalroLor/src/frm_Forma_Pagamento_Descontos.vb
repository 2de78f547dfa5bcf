' Maintains the discount ranges of one payment method: each row holds an initial value, a final
' value and a suggested discount percentage in TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS, keyed by
' the payment method code plus a per-method item number. The payment method is copied from
' frm_Forma_Pagamento into the header, the grid lists that method's rows from the SEL_ view, and
' double-clicking a row loads it through Localizar. Toolbar buttons only send the configured
' shortcut keys, and the form's KeyDown handler routes those keys to Novo, Gravar, Alterar,
' Excluir and Cancelar, which then call Controla_Botoes to set fields and buttons from the
' permission flags in TbPermissoes. State shared across these methods: Codigo_Pesquisado names the
' record Localizar must load, a numeric lbl_ID marks a saved record, and TbEntidades_Dependentes
' is the recordset that Localizar opens and Gravar writes through.
Imports dalroLor.Funcoes
Imports dalroLor.Procedures

Public Class frm_Forma_Pagamento_Descontos

    ''' <summary>
    ''' Recordset on the current detail row. Localizar opens it on one row of the view, and Gravar
    ''' either writes to that same row or reopens it as an empty template for a new row. Novo(2) and
    ''' FormClosed close it.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario during Load. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive Controla_Botoes, FormClosing and the Enter
    ''' handler of the percentage field, so it must hold a row before any of those run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the last double-clicked item; Excluir decrements it after a single delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values of the current branch, set by Carrega_Configuracoes_Filial.
    ''' Formata_Campos formats with "Standard" and does not read this value.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' Copy of the global frm_Nome as it was when this form loaded, kept before other code changes
    ''' frm_Nome.
    ''' </summary>
    Private frm_Detalhamento As String = ""

    ''' <summary>
    ''' Screen snapshots used for change logging. A single-element array means no baseline exists
    ''' yet, and Controla_Botoes(4) then skips logging and only stores the new baseline.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form and the logged user and adds a read-only suffix to
    ''' the caption when include, delete and alter are all false. Load calls Get_Permissao_Usuario,
    ''' not this method.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' If the view returns no row, reading Fields on the empty ADO recordset raises an
            ' error, and the catch block reports it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False _
            And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try

            ' Every button image comes from the main form's shared image list by fixed index. An
            ' index missing from frm_Principal.img_Menus throws, and the catch reports it.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(00)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(01)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(02)

            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(04)

            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(05)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(06)

            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(07)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(08)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(09)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            Me.btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state for a mode: 1 starts a new record, 3 starts editing a loaded
    ''' record, and 4 shows a loaded record read-only and logs changes. Any other value only updates
    ''' the status text. When none of the three permission flags is set, the form is locked whatever
    ''' mode is passed.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False _
            And TbPermissoes.Fields("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 1 where the user may type and with 2 where the
                ' fields must be locked.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1  'Inicio de Edição

                        ' A new record depends only on the include flag. Without it the fields
                        ' stay locked even though the screen is in new-record mode.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the first Localizar after
                        ' this new record is saved only takes a baseline and writes no change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        If txt_VlInicial.Enabled Then
                            txt_VlInicial.Focus()
                        End If

                        ' Blank amounts become 0 here and are shown in Standard format, so Gravar
                        ' never parses empty text.
                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter flag nothing changes here, and the buttons keep the state
                    ' set by the previous call.
                    Case 3 'Editou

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

                    Case 4 'Cancelar Cadastro

                        ' Mode 4 is reached from Localizar, so it runs after every load, save and
                        ' cancel of an existing record.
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

                        ' Example: the user loads a row (the baseline is stored), edits it and
                        ' saves. Gravar calls Localizar, which calls this branch. The snapshot is
                        ' taken again, the baseline now has more than one element, and
                        ' Grava_Vetor_Dados_Tela records the differences against lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()

    End Sub
    Private Sub Alterar()
        Try
            ' The edit shortcut reaches this method even while the button is disabled, so this
            ' check enforces the button state for keyboard use as well.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' Controla_Botoes(3) enables the fields only if the user has the alter flag.
            Controla_Botoes(3)

            If txt_VlInicial.Enabled Then
                txt_VlInicial.Focus()
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database, which throws away unsaved edits. An
            ' unsaved entry is cleared and returned to new-record mode.
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado and resets it to 0, so it has to be set just
                ' before each call.
                Codigo_Pesquisado = lbl_ID.Text   'Mantem a posição do registro atual.
                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' Applies the button's enabled state to the delete shortcut too.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric ID means a saved row is on screen. Otherwise the screen holds an unsaved
            ' entry, and deleting it only abandons that entry after confirmation.
            If IsNumeric(lbl_ID.Text) Then 'Existe Registro no Grid

                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.Question +
                                                                                MsgBoxStyle.YesNo +
                                                                                MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                                                                                MsgBoxResult.No Then
                    Exit Sub
                End If

                'Loading
                Call Loading_Inicia(False)

                ' The delete targets the row by payment method and item number rather than CD_ID.
                ' Val followed by CLng turns non-numeric text into 0.
                Call Deleta_Dados("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "(CD_FORMA_PAGAMENTO = " & CLng(Val(ed_Forma_Pagamento.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                Linha_Atual -= 1

                ' Renumbers the remaining items to 1..n. For example, deleting item 2 of 1, 2, 3
                ' leaves 1 and 3, and these become 1 and 2. Carrega_Grid_Itens relies on this when
                ' it maps an item number to a grid row.
                Call Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question +
                                                MsgBoxStyle.YesNo +
                                                MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                                                MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' Reloading the grid also ends the loading indicator started above, because
            ' Carrega_Grid_Itens calls Loading_Fim.
            Call Carrega_Totais_Itens()

            ' Novo(2) closes the detail recordset so the next save starts from a fresh template.
            Call Novo(2)

            If txt_VlInicial.Enabled Then
                txt_VlInicial.Focus()
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Applies the save button's enabled state to the save shortcut and the Enter key.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Tabbing out of the current field raises its focus and validation handlers.
            ' Formata_Campos below then normalises all three amounts directly.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'Loading
            Call Loading_Inicia(False)

            Dim Sql As String = ""

            With TbEntidades_Dependentes

                ' State 0 means closed. A closed recordset, or an open one when the screen holds a
                ' new entry, is opened on CD_ID = 0 as an empty template for AddNew. For a saved
                ' record, the recordset that Localizar left open is kept so Update writes to that
                ' row.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS WHERE (CD_ID = 0)"
                    ' In ADO, cursor type 2 and lock type 2 are adOpenDynamic and
                    ' adLockPessimistic. The connection and client-side cursor location were set
                    ' on this recordset during Load.
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty
                Else
                    If Not IsNumeric(lbl_ID.Text) Then
                        .Close()
                        Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS WHERE (CD_ID = 0)"
                        .Open(Sql, , 2, 2)
                        Sql = String.Empty
                    End If
                End If

                If Not IsNumeric(lbl_ID.Text) Then 'Novo Cadastro
                    ' CD_USUARIO is written only when a row is created, while CD_USUARIOAT below
                    ' is written on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' The item number is computed only among the rows of this payment method and
                    ' goes onto the screen before CD_ITEM is written from ed_Item.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & CLng(Val(ed_Forma_Pagamento.Text)))

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_FORMA_PAGAMENTO").Value = ed_Forma_Pagamento.Text

                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' CDbl parses the text in the current culture, and the result is turned back into
                ' text with the comma replaced by a dot. In a comma-decimal culture, "1.234,50"
                ' becomes 1234.5, which is "1234,5" as text and "1234.5" after the replace.
                .Fields("VL_INICIAL").Value = Replace(CDbl(txt_VlInicial.Text), ",", ".")
                .Fields("VL_FINAL").Value = Replace(CDbl(txt_VlFinal.Text), ",", ".")
                .Fields("PR_DESCONTO_SUGERIDO").Value = Replace(CDbl(txt_PercentualDescontoSugerido.Text), ",", ".")

                'EXECUTA GRAVAÇÃO DOS DADOS
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row takes its ID from the saved recordset's CD_ID. Both branches then reload
            ' through Localizar, which refreshes the labels, the grid, the buttons and the change
            ' log.
            If Not IsNumeric(lbl_ID.Text) Then

                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value

                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If

            ' When the global flag is set, the new-record key is sent so entry can continue
            ' straight into a blank record.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A failed save cancels the pending edit only when the recordset is open and
            ' positioned on a row. CancelUpdate would itself fail otherwise.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Localizar()
        Try
            Dim Sql As String
            With TbEntidades_Dependentes

                ' 0 means no record was requested, and the screen is left as it is.
                If Codigo_Pesquisado = 0 Then
                    Exit Sub
                End If

                ' Type_Cast(Me) runs first, as in Novo and Cancelar, before the loaded values are
                ' written to the controls.
                Call Type_Cast(Me)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()

                'Loading
                Call Loading_Inicia(False)

                ' State 1 means open. ADO will not open a recordset that is already open, so the
                ' previous row is closed first.
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Sql, , 2, 2) 'Dynamic, Pessimistic
                ' The request is reset so a later call does not reload the same ID by accident.
                Codigo_Pesquisado = 0 : Sql = String.Empty

                ' The IsNumeric and IsDate checks leave a label unchanged when its column is null.
                ' If the ID has no row, reading Fields fails and the catch reports it.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                ' The amounts are read without a null check, so a null value raises in CDbl and
                ' the catch reports it. Formata_Campos below applies the display format.
                txt_VlInicial.Text = CDbl(.Fields("VL_INICIAL").Value)
                txt_VlFinal.Text = CDbl(.Fields("VL_FINAL").Value)

                txt_PercentualDescontoSugerido.Text = CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value)

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' The global txt_DescCampo receives the text of whichever control currently has focus.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The order matters. The header fills ed_Forma_Pagamento before the grid query uses
            ' it, the grid selects the row of the loaded item, and Controla_Botoes(4) takes the
            ' change-log snapshot only after every field has been filled.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 is a user request for a new record and is also the call Load makes. Mode 2 follows a
    ''' delete and closes the detail recordset, so Gravar opens a new template instead of writing to
    ''' a row that was just removed.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Somente Inclui
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' A disabled edit button means the screen is already in new or edit mode
                ' (Controla_Botoes 1 and 3 disable it), so the user is offered a save before the
                ' fields are reset.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) =
                                                                                           MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then
                    TbEntidades_Dependentes.Close()
                End If
            End If

            ' These steps run for every mode, so the screen always ends in new-record state even
            ' after an unsaved prompt is declined.
            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Reads the default instance of frm_Forma_Pagamento. That form must be loaded with a
            ' payment method selected, because ed_Forma_Pagamento filters every query, save and
            ' delete in this form.
            ed_Forma_Pagamento.Text = frm_Forma_Pagamento.lbl_Cod.Text
            lab_Entidade.Text = frm_Forma_Pagamento.txt_FrPagto.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Totais_Itens()
        Try
            ' The grid is reloaded first, then the edit fields are formatted.
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text, including empty, becomes 0 before formatting. "Standard" adds
            ' group separators and two decimals, so 1234.5 shows as 1,234.50 under en-US and as
            ' 1.234,50 under pt-BR.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            If Not IsNumeric(txt_PercentualDescontoSugerido.Text) Then txt_PercentualDescontoSugerido.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            txt_PercentualDescontoSugerido.Text = Format(txt_PercentualDescontoSugerido.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DtSrc As New DataSet
            Dim Sql As String

            Dim BS As New BindingSource

            ' Lists every row of the current payment method in item order. Val and CLng turn a
            ' blank header into 0.
            Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS WHERE (CD_FORMA_PAGAMENTO = " & CLng(Val(ed_Forma_Pagamento.Text)) & ")" _
                & " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            'Loading
            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills DtSrc under the table name that the BindingSource uses just
            ' below.
            Call Set_Data_Pesquisa(Sql, DtSrc, "SEL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", 0)

            BS.DataSource = DtSrc
            BS.DataMember = DtSrc.Tables("SEL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS").TableName

            dgv_Detalhamento.DataSource = BS
            ' The row at position item minus one is selected, which depends on items being
            ' numbered 1..n in order. Item 3 selects row index 2, and an item number beyond the
            ' row count selects the last row.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    If CDbl(ed_Item.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CDbl(ed_Item.Text) - 1).Selected = True
                    End If
                End If
            End If

            'Finalização
            Call Loading_Fim(False)

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the current payment method's items to 1..n in their existing order. Example with
    ''' items 1, 3, 4: row 1 stays 1, row 3 becomes 2, row 4 becomes 3. Each UPDATE finds its row by
    ''' old number, and because numbers only shrink, no row still holds the number being assigned
    ''' when the update runs.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbRateio As New ADODB.Recordset
            Dim SQL As String

            With TbRateio
                .ActiveConnection = ConexaoBd.CnBanco
                ' With a client-side cursor the rows are a local copy, so the UPDATEs issued
                ' during the loop do not change the rows being iterated, and RecordCount is
                ' available.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS WHERE (CD_FORMA_PAGAMENTO = " & CLng(Val(ed_Forma_Pagamento.Text)) & ") ORDER BY CD_ITEM"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbRateio, SQL)

            SQL = String.Empty

            Dim Conta As Integer = 0

            If TbRateio.RecordCount > 0 Then

                Conta = 1

                TbRateio.MoveFirst()

                While Not TbRateio.EOF

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS SET CD_ITEM = " & Conta & " WHERE (CD_FORMA_PAGAMENTO = " & CLng(Val(ed_Forma_Pagamento.Text)) & ") AND (CD_ITEM = " & TbRateio.Fields("CD_ITEM").Value & ")")

                    Conta = Conta + 1

                    TbRateio.MoveNext()

                End While

            End If

            ' The local recordset is closed here. This line is skipped if an error occurred
            ' earlier in the method.
            TbRateio.Close()
            TbRateio = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try

            ' The columns are looked up by field name and must exist when Load calls this, which
            ' is before the grid is bound.
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("VL_INICIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("VL_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.Columns("PR_DESCONTO_SUGERIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Turning off auto-generation stops binding from adding a column for every other field
            ' of the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbConfiguracoes As New ADODB.Recordset
            Dim Sql As String

            With TbConfiguracoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The branch and company codes come from the logged-in session globals.
            Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbConfiguracoes, Sql)

            Sql = String.Empty

            ' With no matching row, the value keeps its previous value, which is 0 when the form
            ' has just loaded.
            If TbConfiguracoes.RecordCount > 0 Then

                If IsNumeric(TbConfiguracoes.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = CInt(TbConfiguracoes.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)
                Else
                    ' A null or non-numeric setting falls back to 2 decimal places.
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

            End If

            TbConfiguracoes.Close()
            TbConfiguracoes = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 means open. Each recordset is closed only if open, then released, before the
            ' shared helper frees the form.
            If TbEntidades_Dependentes.State = 1 Then
                TbEntidades_Dependentes.Close()
            End If
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each branch reacts only to the unshifted key. The toolbar buttons send these same
            ' keys, so mouse and keyboard take one path, and the enabled-button checks inside each
            ' method apply to both.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_VlInicial.Enabled Then
                    txt_VlInicial.Focus()
                End If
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
                ' Focus moves to the first amount field before Cancelar reloads or clears the
                ' screen.
                e.Handled = False
                If txt_VlInicial.Enabled Then
                    txt_VlInicial.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table and the view so the information form can describe each of
                ' them.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "SEL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles the Enter key for the whole form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another form opened this one with a positive ID to show, the record is loaded
            ' and the method returns before the window is maximised.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
                Case Else
            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Permissions are loaded first because Controla_Botoes, called later through Novo,
            ' reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            ' Connection and cursor location are set once here. Localizar and Gravar only call
            ' Open on these recordsets and rely on these settings.
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            ' The header must be filled before the grid, whose query filters on
            ' ed_Forma_Pagamento.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Ends in new-record mode, with fields enabled according to the include flag.
            Call Novo(0) 'Somente inicia os dados e controla os botões

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Forma_Pagamento_Descontos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes prompt appears only for users with the alter flag, and only
            ' while the edit button is disabled, which marks new or edit mode.
            If TbPermissoes.Fields("X_Alterar").Value = True Then 'Se pode alterar faz a verificação se não gravado.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question +
                                                                          MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing and the user declines to save,
                                ' the form is disposed directly.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' This runs after the Yes and No answers, so the error marks checked by
                ' Verifica_ErrorProvider can still keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its configured shortcut key, and the form's KeyDown handler does
            ' the actual work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' This form's KeyDown handler has no branch for Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The ID comes from the CD_ID column of the current row. Localizar loads it and resets
            ' Codigo_Pesquisado.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is shown only for a saved record. frm_Nome is set to this form's name
        ' before the search form opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ' ComFocus is given the field's caption text and mode 1; SemFocus undoes it when focus
        ' leaves.
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial.", 1)
    End Sub
    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub
    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD takes the typed character code and the field's current text and returns the
        ' character to use, which replaces the key that was pressed.
        e.KeyChar = Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        ' Leaving any amount field reformats all three, so each one shows 0 or the Standard
        ' format.
        Call Formata_Campos()
    End Sub
    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final.", 1)
    End Sub
    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)
    End Sub
    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_PercentualDescontoSugerido_GotFocus(sender As Object, e As EventArgs) Handles txt_PercentualDescontoSugerido.GotFocus
        Call ComFocus(Me, txt_PercentualDescontoSugerido, "% de Desconto Sugerido.", 1)
    End Sub
    Private Sub txt_PercentualDescontoSugerido_LostFocus(sender As Object, e As EventArgs) Handles txt_PercentualDescontoSugerido.LostFocus
        Call SemFocus(Me, txt_PercentualDescontoSugerido, 1)
    End Sub
    Private Sub txt_PercentualDescontoSugerido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PercentualDescontoSugerido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(System.Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PercentualDescontoSugerido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PercentualDescontoSugerido.Validating
        Call Formata_Campos()
    End Sub
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try

            ' Every loaded grid row is deleted, one Deleta_Dados call per CD_ID. The grid is not
            ' rebound until the loop ends, so the row indexes stay valid throughout.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If MsgBox("Confirma Exclusão de Todos os Itens do Detalhamento?", MsgBoxStyle.Question +
                                                                              MsgBoxStyle.YesNo +
                                                                              MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                                                                              MsgBoxResult.No Then
                Exit Sub
            End If

            For Conta As Integer = 0 To dgv_Detalhamento.RowCount - 1

                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                Call Deleta_Dados("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "(CD_ID = " & dgv_Detalhamento.Rows(Conta).Cells("CD_ID").Value & ")")

            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the now-empty grid and ends the loading indicator. Novo(2) then closes the
            ' recordset, which pointed at a row that was just deleted.
            Call Carrega_Totais_Itens()

            Call Novo(2)
            If txt_VlInicial.Enabled Then
                txt_VlInicial.Focus()
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PercentualDescontoSugerido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PercentualDescontoSugerido.KeyDown
        ' Enter in the last field acts as a save. SuppressKeyPress keeps KeyPress from firing, so
        ' the form's Enter_Tab handler does not also move focus.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.SuppressKeyPress = True

            ' A new entry is saved directly. A saved record asks first, and only when the user has
            ' the alter flag and the screen is in edit mode.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo +
                                                  MsgBoxStyle.Question +
                                                  MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                                                                            MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
