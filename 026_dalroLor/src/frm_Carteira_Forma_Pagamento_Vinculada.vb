' Windows Forms screen that maintains the payment methods linked to one wallet, whose code and
' name it copies from frm_Carteira, storing them as rows of
' TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA and reading them back through the SEL_ view.
' Toolbar buttons send the configured shortcut keys, and the form's KeyDown handler routes those
' keys to Novo, Gravar, Alterar, Excluir and Cancelar. Controla_Botoes sets which fields and
' buttons are enabled from the user's permission flags and the current mode.
' TbEntidades_Dependentes holds the current row between Localizar and Gravar, while the shared
' Codigo_Pesquisado passes the row ID to Localizar. Item numbers (CD_ITEM) are kept numbered 1..n
' within the wallet by renumbering after each single delete.
Imports System.ComponentModel
Imports System.Globalization
Imports ADODB
Imports dalroLor.Bibliotecas_Mivorio
Imports dalroLor.ConexaoBd
Imports dalroLor.Variaveis


Public Class frm_Carteira_Forma_Pagamento_Vinculada

    ''' <summary>
    ''' Current record. Localizar opens it on the view for one CD_ID, and Gravar opens it on an
    ''' empty selection for inserts or updates the row Localizar left it on. Novo(2) and FormClosed
    ''' close it.
    ''' </summary>
    Private TbEntidades_Dependentes As New Recordset
    ''' <summary>
    ''' Given a connection in Load and closed in FormClosed; no other code in this class reads it.
    ''' </summary>
    Private TbEntidades As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags drive Controla_Botoes and the save prompt in FormClosing.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index of the record opened by double-click; Excluir decrements it after a single
    ''' delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Loaded by Carrega_Configuracoes_Filial. It falls back to 2 when the branch's value is not
    ''' numeric, and stays 0 when no branch row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Copy of the global frm_Nome taken at Load, before other forms change that shared value.
    ''' </summary>
    Private frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots used for change history. Controla_Botoes(4) compares the current snapshot
    ''' against the previous one, and Controla_Botoes(1) resets both to one element so a freshly
    ''' loaded record becomes the baseline and is not logged.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Read from the system defaults in Load. When True, txt_FrPagto_Validating builds its lookup
    ''' query with ValidarFiliaisFormaPagamento instead of the plain active-method query.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Turns a code typed under the current culture into invariant digits for SQL text.
    ''' NumberStyles.Integer allows surrounding spaces and a sign, so " 42 " gives "42" and "-7"
    ''' gives "-7". Empty or non-numeric text, or a thousands separator such as "1.000", throws
    ''' FormatException, which each caller's Catch sends to Trata_Erros, ending that operation.
    ''' </summary>
    Private Function Formata_Codigo(ByVal Valor As String) As String
        Return Long.Parse(Valor, NumberStyles.Integer, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Loads this user's permission row for this form into TbPermissoes. When the user may neither
    ''' insert, delete nor alter, it appends " - SOMENTE LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            'Verificar Permissões do Usuário
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text paint before the query blocks the UI thread; the same pattern
            ' recurs throughout the form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Select_Pesquisa As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Select_Pesquisa)
            Select_Pesquisa = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text &= " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Function

    ''' <summary>
    ''' Button images come by index from the main form's shared ImageList, so these numbers must
    ''' stay in step with that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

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

            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 is a new record, 3 is editing and 4 is browsing a loaded record; any other value
    ''' changes only the status text. A user without insert, delete and alter rights skips the
    ''' Select entirely and gets read-only fields whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            'Controle de Acesso Versão Nova
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'SOMENTE LEITURA PELO MENOS QUE TENHA ACESSO COMPLETO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1                      'Novo
                        ' Delete is enabled for a record that is not yet saved, because Excluir
                        ' treats a non-numeric lbl_ID as "cancel this entry".
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the next Controla_Botoes(4) finds only one
                        ' element in Vetor_Dados_Anterior and records a baseline instead of
                        ' logging a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_FrPagto.Enabled = True Then
                            txt_FrPagto.Focus()
                        End If

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()


                    ' Without X_ALTERAR nothing changes here, so the form stays in its browse
                    ' state.
                    Case 3                      'Alterar(Habilita Botoes)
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


                    ' Reached after Localizar loads a record. Fields lock and Save, Delete and
                    ' Cancel turn off until Editar is pressed again.
                    Case 4                      'Cancelar(Salvar ou Excluir)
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

                        ' Example: the first load after a new entry finds Vetor_Dados_Anterior
                        ' with length 1, so nothing is logged and the snapshot becomes the
                        ' baseline. After an edit, Gravar calls Localizar, which arrives here with
                        ' the pre-edit snapshot as Anterior, so the differences go to history
                        ' before the baseline moves forward.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub Relatorio()


    End Sub

    ''' <summary>
    ''' Gated on the Editar button so the keyboard shortcut obeys the same permission and mode state
    ''' as the toolbar.
    ''' </summary>
    Private Sub Alterar()

        Try
            'Comando Editar
            If btn_Editar.Enabled = True Then
                Controla_Botoes(3)
                If txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If
                st_Status.Text = "Pronto."
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' A saved record (numeric lbl_ID) is reloaded from the database, which discards unsaved edits.
    ''' An unsaved entry is cleared and the form returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only while Delete is enabled. A saved record is deleted after confirmation and the
    ''' remaining items are renumbered; an unsaved entry is only abandoned after confirmation.
    ''' Either way the grid is refreshed and Novo(2) closes the current recordset and starts a blank
    ''' entry.
    ''' </summary>
    Private Sub Excluir()

        Try
            'Comando Excluir
            If btn_Excluir.Enabled = True Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                If IsNumeric(lbl_ID.Text) Then
                    If MsgBox("Confirma Exclusão da Forma de Pagamento Vinculada : " & txt_FrPagto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                    Loading_Inicia()
                    ' Rows are matched by wallet and item number, not CD_ID, so this depends on
                    ' CD_ITEM being unique within the wallet, which Atualiza_Item's renumbering
                    ' keeps.
                    Deleta_Dados("TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", "(CD_CARTEIRA = " & Formata_Codigo(ed_Carteira.Text) & ") AND (CD_ITEM = " & Formata_Codigo(ed_Item.Text) & ")")
                    Linha_Atual -= 1
                    ' Closes the gap the delete left in the item numbers, so the grid's row
                    ' positions match item numbers again.
                    Atualiza_Item()
                Else
                    'Cancelando Cadastro antes de ter Salvo
                    If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If


                Carrega_Totais_Itens()

                Novo(2)

                If txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If

                st_Status.Text = "Pronto."
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando is not read. The flow is: validate, then insert (AddNew plus a new item number) or
    ''' update the loaded row, stamp the audit fields, Update, and reload through Localizar so the
    ''' labels, grid and buttons reflect the stored row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            'Jogando o campo para poder gravar o último Campo da Consulta
            SendKeys.Send("{TAB}") 'preciso tirar o foco do campo para gravar
            Formata_Campos()

            'Validar Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Verifica_ErrorProvider also sees errors set earlier by Validating, such as an
            ' unknown payment code, so those block the save as well.
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Iniciando rotina de gravação dos dados no server
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia()

            'Dados da Carteira Dependentes
            With TbEntidades_Dependentes
                Dim Select_Pesquisa As String = ""
                ' A closed recordset, or an open one holding a previously loaded row while a new
                ' record is being entered, is reopened on CD_ID = 0. That yields an empty set with
                ' the table's columns for AddNew. When the ID is numeric and the recordset is
                ' open, it is still positioned on the row Localizar loaded, so the assignments
                ' below edit that row.
                If .State = 0 Then
                    Select_Pesquisa = "SELECT * FROM DBO.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = 0)"
                    .Open(Select_Pesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Select_Pesquisa = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    Select_Pesquisa = "SELECT * FROM DBO.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = 0)"
                    .Open(Select_Pesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Select_Pesquisa = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The item number is asked of Busca_MaxItem for CD_ITEM scoped to this wallet,
                    ' and is written to ed_Item so the field assignment below stores it.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", "CD_CARTEIRA = " & Formata_Codigo(ed_Carteira.Text))
                End If

                ' The timestamp comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CARTEIRA").Value = ed_Carteira.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text

                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Localizando o Registro depois de Gravar
            If Not IsNumeric(lbl_ID.Text) Then
                ' After Update the new row's CD_ID is readable from the recordset. Localizar then
                ' reloads it through the view, which also supplies the login and description
                ' columns the table lacks.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If

            'Voltando para o último campo pra poder clicar em Novo
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' On failure, any pending AddNew or edit is cancelled when the recordset is open and
            ' on a row, so the next save does not inherit half-assigned fields.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose ID is in the shared Codigo_Pesquisado; 0 means nothing to load. The form
    ''' is reset first, then each control is filled only when the column holds a valid value, so a
    ''' NULL leaves the control cleared.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            'Variáveis existentes no formulário
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia()

            'Carrega Dados Principais
            Dim Select_Pesquisa As String
            With TbEntidades_Dependentes
                If .State = 1 Then
                    .Close()
                End If
                Select_Pesquisa = "SELECT * FROM DBO.SEL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Select_Pesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared after use so a later call cannot reload a stale ID.
                Codigo_Pesquisado = Nothing
                Select_Pesquisa = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

            End With

            ' txt_DescCampo keeps the focused control's text as loaded, so txt_FrPagto_Validating
            ' can skip its lookup while the code is unchanged. Example: focus in txt_FrPagto
            ' showing "5" means leaving it with "5" runs no query.
            If ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If

            'Carregando dados da tela
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()


            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 comes from the key or Load; it needs New enabled and offers to save first. Comando
    ''' 2 comes after deletes and closes the recordset so the next Gravar opens an empty set. All
    ''' commands end by clearing the form and entering new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Editar is off only in new or edit mode (and in read-only mode, which already
                ' exited above because New is off), so the form may hold unsaved input.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 And TbEntidades_Dependentes.State = 1 Then
                TbEntidades_Dependentes.Close()
            End If

            'Variáveis existentes no formulário
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Wallet code and name come from frm_Carteira, which must be showing the wallet being edited.
    ''' Every query here filters on ed_Carteira, and an empty code makes Formata_Codigo throw.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()


        Try
            'carrega os DADOS CABEÇALHO DO FORM PAI
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Carteira.Text = frm_Carteira.lbl_Cod.Text
            lbl_Carteira.Text = frm_Carteira.txt_Carteira.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid and then runs Formata_Campos; called after loads, saves and deletes.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Carrega_Grid_Itens()
            Formata_Campos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Binds every linked row of the wallet, ordered by item, through a fresh DataSet and
    ''' BindingSource, then selects the current item. Because items run 1..n, item k sits at row
    ''' k-1. Example: rows for items 1..3 with ed_Item "2" selects row 1; ed_Item "5" exceeds the
    ''' count and selects the last row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim DsItens As New DataSet
            Dim BsItens = New BindingSource
            Dim Select_Item As String = "SELECT * FROM DBO.SEL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_CARTEIRA = " & Formata_Codigo(ed_Carteira.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia()

            Set_Data_Pesquisa(Select_Item, DsItens, "SEL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA")

            BsItens.DataSource = DsItens
            BsItens.DataMember = DsItens.Tables("SEL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA").TableName
            dgv_Detalhamento.DataSource = BsItens

            If dgv_Detalhamento.RowCount <> 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    ' With Option Strict off, the text is converted to a number for this
                    ' comparison, so "10" is compared as 10, not as a string.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True  'POSICIONANDO O GRID CONFORME ITEM
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True  'POSICIONANDO O GRID CONFORME ITEM
                    End If
                End If
            End If
            Loading_Fim()

            Select_Item = String.Empty

            st_Status.Text = "Pronto."


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the wallet's items 1..n in their current order. Example: items 1, 2 and 4 after
    ''' deleting 3 become 1, 2 and 3. Rows are read in ascending order before any update runs, and
    ''' each new number is never above the old one, while all lower numbers are already taken by
    ''' earlier rows. So no update collides with a row still waiting to be renumbered.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim Tb_Auxiliar_Base As New Recordset
            Dim Select_Base As String
            With Tb_Auxiliar_Base
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Codigo_Carteira As String = Formata_Codigo(ed_Carteira.Text)
                Select_Base = "SELECT * FROM DBO.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_CARTEIRA = " & Codigo_Carteira & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Auxiliar_Base, Select_Base)
                Select_Base = String.Empty

                'Atualiza Prioridade do item
                If .RecordCount > 0 Then
                    Dim Cont_Item As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA SET CD_ITEM = " & Cont_Item & " WHERE (CD_CARTEIRA = " & Codigo_Carteira & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Cont_Item += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            Tb_Auxiliar_Base = Nothing

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Turning off AutoGenerateColumns keeps the designer's columns when the DataSource is
    ''' assigned. This runs in Load before the grid is first bound.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter 'centraliza o campo do header do comando na coluna da descrição
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the active branch's decimal-place setting for unit values, using the global branch and
    ''' company codes.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Tb_Adicional As New Recordset
            Dim Select_Pesquisa As String
            With Tb_Adicional
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Select_Pesquisa = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Adicional, Select_Pesquisa)
                Select_Pesquisa = String.Empty

                ' When no branch row exists, the field keeps its previous value.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            Tb_Adicional = Nothing

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub


#Region "Botões Menu e ToolStrip"

    ''' <summary>
    ''' State 1 is adStateOpen, so only open recordsets are closed before the references are
    ''' released and Libera_Form runs.
    ''' </summary>
    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            'Fechando tabelas usadas
            With TbEntidades_Dependentes
                If .State = 1 Then .Close()
            End With
            TbEntidades_Dependentes = Nothing

            With TbEntidades
                If .State = 1 Then .Close()
            End With
            TbEntidades = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try


    End Sub

    ''' <summary>
    ''' Central command dispatcher. The Cd_* key codes are shared settings, and each command fires
    ''' only without Shift. Toolbar buttons reach this handler by sending the same keys.
    ''' </summary>
    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            'Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                ' The header is refilled after Novo so the wallet fields are populated for the new
                ' entry.
                Carrega_Dados_Cabecalho()

                'Finaliza a Rotina
                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                Exit Sub
            End If

            'Gravar
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

                'Finaliza a Rotina
                Exit Sub
            End If

            'Imprimir
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

                'Finaliza a Rotina
                Exit Sub
            End If

            'Editar
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

                'Finaliza a Rotina
                Exit Sub
            End If

            'Excluir
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

                'Finaliza a Rotina
                Exit Sub
            End If

            'Cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                Cancelar()

                'Finaliza a Rotina
                Exit Sub
            End If

            ' Opens the table-information view for both the base table and the view this form
            ' reads.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", "SEL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA")

                'Finaliza 
                Exit Sub
            End If

            'Sair
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()

                'Finaliza a Rotina
                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try
            ' Enter_Tab handles Enter keystrokes for the whole form, which is how fields advance.
            Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' When opened from another screen with a record ID, that record is loaded and the window is
    ''' not maximized. In all other cases it is maximized.
    ''' </summary>
    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters. Permissions load first because Novo(0) calls Controla_Botoes, which reads
    ''' TbPermissoes. Both recordsets get their connection before Novo or Gravar open them. The
    ''' header is filled before the grid, whose query needs ed_Carteira.
    ''' </summary>
    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            'Descobrir Permissões AQUI
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = frm_Nome

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Filial()

            'Criando Objeto Foco com opção de Cores(BackColor,ForeColor);
            Cria_TxtFoco(Me)

            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Inicializando Tabela principal Form
            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)

            ' Read once per form instance; the lookup in txt_FrPagto_Validating uses this value
            ' for the rest of the session.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA")

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Only users with alter rights are prompted, and only when Editar is off, meaning an entry or
    ''' edit may be unsaved. Cancel keeps the form open. Yes saves and keeps it open if any error
    ''' remains. No clears the errors, so the final check lets it close, and disposes the form when
    ''' the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Carteira_Forma_Pagamento_Vinculada_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            'Verifica se o Usuario Tem acessso de Alteração
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub


    'Botões Menu e tollstrip
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        ' Every toolbar button sends its configured shortcut instead of calling the routine
        ' directly, so buttons and keys share the checks in the KeyDown handler.
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens the clicked row by its CD_ID and remembers its index in Linha_Atual.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History is only available for a saved record. frm_Nome tells the log search form which
        ' screen asked.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If

    End Sub

#Region "Campos da Tela"

    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' ComFocus receives the hint text shown while this field has focus; SemFocus below undoes
        ' the focus styling.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.")
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The configured search key opens the same payment-method lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each typed character passes through Numeros and comes back as a character code, which is
        ' how this field limits what can be typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty input is flagged and the description cleared, but focus may still leave. An unchanged
    ''' code skips the lookup. A numeric code is looked up: if not found it is flagged and focus is
    ''' held (e.Cancel), and if found the description is shown and the error cleared. Non-numeric
    ''' input is flagged without holding focus.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim TbAuxiliar As New Recordset
                With TbAuxiliar
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Select_Pesquisa As String

                    ' Both query forms must return a DS_FORMA_PAGAMENTO column, which is read
                    ' below when a row is found.
                    If validarFiliaisCarteiraPagamento Then
                        Select_Pesquisa = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        Select_Pesquisa = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Formata_Codigo(txt_FrPagto.Text) & " AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbAuxiliar, Select_Pesquisa)
                    Select_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbAuxiliar = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click

        Try
            ' The "_FrPagto" suffix on frm_Nome tells the shared search form which field requested
            ' it.
            frm_Nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento")

            ' If the search leaves the description as SELEÇÃO MULTIPLA, the grid is reloaded and
            ' the form reset through Cancelar instead of keeping a single code in the field.
            If lbl_FrPagto.Text = "SELEÇÃO MULTIPLA" Then
                Carrega_Grid_Itens()
                Cancelar()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Multiplo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Multiplo.Click

        Try
            ' Deletes every row currently in the grid (the whole wallet as last loaded) by CD_ID.
            ' No renumbering follows, since no items remain. Novo(2) then closes the recordset and
            ' starts a blank entry.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If MsgBox("Confirma Exclusão de Todas as Formas de Pagamento Autorizadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            For Linha_Grid As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Deleta_Dados("TBL_FINANCEIRO_CARTEIRA_FORMAS_PAGAMENTO_VINCULADA", "(CD_ID = " & dgv_Detalhamento.Rows(Linha_Grid).Cells("CD_ID").Value & ")")

            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            Carrega_Totais_Itens()
            Novo(2)

            If txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try

    End Sub

#End Region

End Class
