' Maintains the authorized carteira rows of TBL_ENTIDADES_CARTEIRA_AUTORIZADAS for one entity. The
' entity is a client or a seller, and its code, name and CNPJ are copied from the frm_Clientes or
' frm_Vendedor form named by the global frm_Nome at load. The grid lists every row of that entity
' from SEL_ENTIDADES_CARTEIRA_AUTORIZADAS ordered by CD_ITEM, and a double-click passes the row's
' CD_ID through the global Codigo_Pesquisado to Localizar, which fills the fields. Toolbar buttons
' only send function keys, so every command goes through the KeyDown handler. A numeric lbl_ID
' marks an existing record and anything else a new one. Controla_Botoes switches the buttons
' between new (1), edit (3) and loaded (4) modes from the TbPermissoes flags, and mode 4 also
' writes a before/after snapshot to the change history.
Imports System.Data
Imports System.Windows.Forms

Public Class frm_Entidades_Carteiras_Autorizada
    ''' <summary>
    ''' Shared by Localizar and Gravar. Localizar opens it on the SEL_ view for one CD_ID. When an
    ''' existing record is saved, Gravar updates that same open row; a new record needs a reopen on
    ''' the base table first.
    ''' </summary>
    Dim TbEntidades_Dependentes As New ADODB.Recordset
    Dim TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row with the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, filled at Load by
    ''' Get_Permissao_Usuario. Controla_Botoes, Relatorio, FormClosing and the multiple delete read
    ''' it directly, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Set to the grid row index on double-click and decremented after a single delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Filled by Carrega_Configuracoes_Filial. It is 2 when the branch row has a non-numeric value,
    ''' and it stays 0 when no branch row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Copy of frm_Nome taken at Load. "frm_Clientes" and "frm_Vendedor" pick the header source.
    ''' "frm_Vendedor" also makes Gravar write X_VENDEDOR = 1; every other value writes 0 and leaves
    ''' the header untouched.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots used for change history. A length of 1 (ReDim to index 0) means no previous
    ''' snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Read once at Load from the system configuration. When true, txt_Carteira_Validating checks
    ''' the code with the ValidarFiliaisCarteira query instead of the plain active-carteira lookup.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    'Inicio de Declarações das Funções usadas no Formulário
    Private Function Codigo_Numerico(ByVal Valor As String) As String
        ' Round-trips the text through Long with the invariant culture, so " 042" becomes "42"
        ' before it is concatenated into SQL. Empty or non-integer text throws, and the caller's
        ' Catch reports it instead of running the query.
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the current user, and appends " -
    ''' SOMENTE LEITURA" to the caption when all three flags are false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the ADO client-side cursor, which makes RecordCount available after the
                ' open.
                .CursorLocation = 3
            End With
            Dim X_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & [Name] & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, [Name], 0, TbPermissoes, X_SQL)
            X_SQL = String.Empty
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then Text = Text & " - SOMENTE LEITURA"

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' The index numbers must match the order of frm_Principal.img_Menus, because each button takes
    ''' its image by position from that shared list.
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
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Modes: 1 for a new record, 3 for editing the loaded one, 4 after a load or save. A user with
    ''' no include, delete or alter flag always gets the read-only layout, whatever the mode. Mode 3
    ''' without X_ALTERAR leaves the buttons unchanged, and any other number changes nothing.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then 'Verifica Previlegio Usuario
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Quando Estiver Incluindo
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to length 1 makes the first mode 4 after a new
                        ' record skip the history write. Gravar then Localizar then mode 4 sees
                        ' Anterior of length 1, only stores the snapshot, and the next
                        ' edit-and-save compares against it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Focus goes to the carteira code only when Habilita_Campo left it
                        ' enabled.
                        If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3  'Quando Estiver Em Alteracao
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4  'Quando Gravou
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Takes the current screen values; the history row for lbl_ID is written
                        ' only when a previous snapshot exists. Afterwards the current snapshot
                        ' becomes the baseline for the next save or reload.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is saved before printing. Without an ID it tries to save and gives up
    ''' if validation kept the ID empty. With an ID, edit permission and the form in new or edit
    ''' mode (Editar disabled), it offers to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter uses the entity code, not the row ID, so the report covers every carteira
            ' of the entity. Entity 15 gives "{SEL_ENTIDADES_CARTEIRA_AUTORIZADAS.CD_ENTIDADE} =
            ' 15".
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CARTEIRA_AUTORIZADAS.CD_ENTIDADE} = " & Codigo_Numerico(ed_Entidade.Text)

            Centra_Relatorio("rel_Entidades_Carteiras_Autorizadas.lay", "DADOS CARTEIRAS AUTORIZADAS.", "Relatório de Carteiras Autorizadas", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' Editar is enabled only in mode 4 with X_ALTERAR, so this guard is also the
            ' permission check for shortcut keys.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' An existing record is reloaded from the database, discarding the typed changes. A
            ' new record is reset and put back into mode 1.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The Excluir button state carries the permission and mode checks, because the
            ' shortcut key reaches this method even when the button is disabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then 'Está em edição
                If MsgBox("Confirma Exclusão da Carteira : " & txt_Carteira.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' The row is deleted by entity and item number, not by CD_ID, so ed_Item must hold
                ' the loaded row's item.
                Call Deleta_Dados("TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", "(CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") AND (CD_ITEM = " & Codigo_Numerico(ed_Item.Text) & ")")
                Linha_Atual -= 1
                ' Renumbers the remaining rows so items stay consecutive from 1: items 1, 2, 3
                ' with 2 deleted become 1, 2.
                Call Atualiza_Item()
            Else
                ' A record that was never saved has nothing to delete, so the command only
                ' confirms abandoning the entry.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Carrega_Totais_Itens()
            ' Mode 2 closes the shared recordset, so the next Gravar opens a fresh one on the base
            ' table.
            Call Novo(2)
            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The Tab moves focus off the current control. DoEvents below lets that keystroke and
            ' any resulting Validating run before the ErrorProvider is checked.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' The carteira code is the only field required here; a non-numeric value adds an error
            ' beside it.
            If IsNumeric(txt_Carteira.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' Any pending error stops the save, including one left by txt_Carteira_Validating for
            ' an unknown carteira.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim X_SQL As String
            With TbEntidades_Dependentes
                ' Open mode 2 with lock 2 is the ADO dynamic cursor with pessimistic locking. The
                ' open uses the connection assigned at Load. A closed recordset is opened on the
                ' base table filtered to CD_ID = 0 as the target for AddNew.
                If .State = 0 Then
                    X_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE (CD_ID = 0)"
                    .Open(X_SQL, , 2, 2)
                    X_SQL = String.Empty
                Else
                    ' A new record reopens on the base table, because the open recordset may still
                    ' be the SEL_ view from Localizar. An existing record keeps the row Localizar
                    ' positioned, so Update below modifies it.
                    If IsNumeric(lbl_ID.Text) = False Then 'Estou Cadastrando
                        .Close()
                        X_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE (CD_ID = 0)"
                        .Open(X_SQL, , 2, 2)
                        X_SQL = String.Empty
                    End If
                End If
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The item number comes from Busca_MaxItem over this entity's rows and is
                    ' written to ed_Item, so it is stored below and used later to select the grid
                    ' row.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", "CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text))
                End If
                ' CD_USUARIO is set only on insert, while CD_USUARIOAT and DT_ATUALIZACAO change
                ' on every save.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If frm_Detalhamento = "frm_Vendedor" Then
                    .Fields("X_VENDEDOR").Value = 1
                Else
                    .Fields("X_VENDEDOR").Value = 0
                End If

                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After Update the new row's CD_ID is read back from the recordset. Both branches
            ' reload through Localizar, which ends in mode 4 and records history.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbEntidades_Dependentes("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If
            Carrega_Totais_Itens()
            ' When the global X_Novo_Registro_Item is true, the New key is sent so another entry
            ' starts right after the save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels the pending AddNew or edit only when the recordset is open and on a row, so
            ' a later save does not carry the failed values.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Needs Codigo_Pesquisado set by the caller, and 0 means there is nothing to load. It clears
    ''' Codigo_Pesquisado after the query so the same ID is not reused by accident. Each field is
    ''' copied only when it is numeric, a date or not null; otherwise the control keeps the value
    ''' the reset left.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim X_SQL As String
            With TbEntidades_Dependentes
                ' State 1 is the open state; the recordset is closed before being reopened on the
                ' view for the requested ID.
                If .State = 1 Then .Close()
                X_SQL = "SELECT * FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(X_SQL, , 2, 2)
                Codigo_Pesquisado = 0
                X_SQL = String.Empty
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                'Pega Nome dos Usuario que Criou e dos Usários que Atualizou
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                End If
            End With
            ' txt_DescCampo keeps the text of the focused control after the load.
            ' txt_Carteira_Validating compares against it to skip a lookup when the code has not
            ' changed.
            If [ActiveControl] IsNot Nothing Then txt_DescCampo = [ActiveControl].Text
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            ' Mode 4 reloads the header and grid, sets the buttons and writes the history
            ' snapshot.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Command 0 is the user's New: it respects the button state and, when a record is being
    ''' entered or edited, offers to save it first. Command 2 comes after a delete and closes the
    ''' shared recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte) 'Novo Registro
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the header straight from the calling form's controls, so that form must still be open
    ''' with its entity loaded. The seller case also relabels the entity caption.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Select Case frm_Detalhamento
                Case "frm_Clientes"
                    ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text
                Case "frm_Vendedor"
                    lab_Entidade.Text = "Vendedor"
                    ed_Entidade.Text = frm_Vendedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Vendedor.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Vendedor.txt_NrCNPJ.Text
            End Select
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the entity's rows to the grid and reselects the current item by position. This works
    ''' because rows are ordered by CD_ITEM and Atualiza_Item keeps items 1..n. Item 3 selects row
    ''' index 2, and item 9 with 5 rows selects the last row (index 4). An empty entity code makes
    ''' Codigo_Numerico throw, so the grid is not loaded.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Dt_Grid As New DataSet
            Dim Bs_Grid As New BindingSource
            Dim X_SQL As String = "SELECT * FROM DBO.SEL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE (CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(X_SQL, Dt_Grid, "SEL_ENTIDADES_CARTEIRA_AUTORIZADAS", 0)
            Bs_Grid.DataSource = Dt_Grid
            Bs_Grid.DataMember = Dt_Grid.Tables("SEL_ENTIDADES_CARTEIRA_AUTORIZADAS").TableName
            dgv_Detalhamento.DataSource = Bs_Grid
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    ' The item text is compared numerically against the row count.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If
            ' Ends the loading indicator started above once the grid is bound.
            Call Loading_Fim(False)
            X_SQL = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the entity's rows in ascending CD_ITEM and rewrites each one to its position. Items 1,
    ''' 3, 4 become 1, 2, 3. With distinct positive items the new number never exceeds the old one
    ''' and later rows hold higher numbers, so an UPDATE never hits a row not yet renumbered. The
    ''' recordset keeps the old values while the UPDATEs run.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim X_Opcao As Integer
            Dim Rst As New ADODB.Recordset
            Dim X_SQL As String
            ' Tb_Itens and Rst refer to the same recordset object.
            Dim Tb_Itens As Adodb.Recordset = Rst
            With Tb_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Dim Cd_Entidade As String = Codigo_Numerico(ed_Entidade.Text)
                X_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_CARTEIRA_AUTORIZADAS WHERE (CD_ENTIDADE = " & Cd_Entidade & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_SQL)
                X_SQL = String.Empty
                If .RecordCount > 0 Then
                    X_Opcao = 1
                    .MoveFirst()
                    While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_CARTEIRA_AUTORIZADAS SET CD_ITEM = " & X_Opcao & " WHERE (CD_ENTIDADE = " & Cd_Entidade & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        X_Opcao += 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst = Nothing
            Tb_Itens = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With AutoGenerateColumns off, binding in Carrega_Grid_Itens fills only the designer's
    ''' columns. One of them must expose CD_ID, which the double-click and multiple delete read.
    ''' Load calls this before the first bind.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the unit-value decimal places for the current company and branch from the global
    ''' Codigo_Empresa and Codigo_Filial.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim X_SQL As String
            Dim Rst As New ADODB.Recordset
            Dim Tb_Empresa As Adodb.Recordset = Rst
            With Tb_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                X_SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_SQL)
                X_SQL = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            Rst = Nothing
            Tb_Empresa = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    'Fim de Declarações das Funções usadas no Formulário
    'Inicio de Declarações de Eventos do Formulário.
    Private Sub frm_Entidades_Carteiras_Autorizada_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only when its State is 1 (open), then released before
            ' Libera_Form.
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the configured shortcut keys, which the toolbar buttons also send.
    ''' Every branch requires Shift not held, and e.Handled = False lets the key continue to the
    ''' focused control.
    ''' </summary>
    Private Sub frm_Entidades_Carteiras_Autorizada_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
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
                ' Focus goes to the carteira code before Cancelar reloads or resets the record.
                If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", "SEL_ENTIDADES_CARTEIRA_AUTORIZADAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Carteiras_Autorizada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from a register with a pending Codigo_Pesquisado, it loads that record and
    ''' returns before the form is maximized.
    ''' </summary>
    Private Sub frm_Entidades_Carteiras_Autorizada_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            WindowState = Windows.Forms.FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Carteiras_Autorizada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions load first because Novo(0) at the end runs Controla_Botoes, which reads
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            ' frm_Detalhamento must be copied before Carrega_Dados_Cabecalho. Later searches
            ' overwrite the global frm_Nome, but the copy keeps the caller.
            frm_Detalhamento = frm_Nome
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)
            ' Both recordsets get the shared connection and a client cursor, so later Open calls
            ' need no connection argument.
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            ' Header alignment and the AutoGenerateColumns setting come before the first grid bind
            ' in Carrega_Totais_Itens.
            Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' The configuration flag is read as a Boolean before any carteira code can be
            ' validated.
            Me.validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Ends with an empty record in mode 1.
            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter permission are asked anything, and only while a record is being
    ''' entered or edited (Editar disabled). Cancel keeps the form open. Yes tries to save. No
    ''' clears the errors and disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Entidades_Carteiras_Autorizada_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox([Text] & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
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
                ' Any validation error still shown, for example after a failed save, keeps the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured key back to the form, so clicks and shortcuts share
    ''' the same KeyDown path and checks.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The clicked row's CD_ID is passed through the global Codigo_Pesquisado; the row index is
    ''' kept in Linha_Atual before loading.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    'Inicio Evento da ToolBar Menu
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is shown only for a saved record, and frm_Nome is set to this form's name before
        ' the log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    'Fim de Declarações de Eventos do Formulário.
    'inicio de Eventos Retorno F9
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key opens the same carteira search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Empty text flags the field and clears the description. Text equal to txt_DescCampo skips the
    ''' lookup. An integer is checked against the database, and any other text is flagged without
    ''' keeping focus.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            ' Unchanged text skips the database round trip, so reloading a record does not
            ' re-validate its carteira.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            Dim Cd_Carteira As Long
            ' "0012" parses to 12 and is queried as "12"; "12a" fails and goes to the else branch.
            If Long.TryParse(txt_Carteira.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Cd_Carteira) Then
                Dim Ds_Cd_Carteira As String = Cd_Carteira.ToString(System.Globalization.CultureInfo.InvariantCulture)
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim X_SQL As String = ""
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    ' Valida se o cliente possui alguma filial na carteira
                    If validarFiliaisCarteiraPagamento Then
                        ' The query built here must return a DS_CARTEIRA column, because the found
                        ' branch below reads it.
                        X_SQL = ValidarFiliaisCarteira(Ds_Cd_Carteira, False, False)
                    Else
                        X_SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Ds_Cd_Carteira & "AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, X_SQL)
                    X_SQL = String.Empty

                    ' No row means the code is unknown, or the filial check rejected it. e.Cancel
                    ' keeps focus in the field until the code is corrected.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        ' An empty message removes the error left by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome is a shared global that this form also reads at Load and Shown; it is
            ' overwritten here before the generic search opens.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    'Fim de declaração das funcoes ao Form
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If TbPermissoes("X_EXCLUIR").Value = False Then Exit Sub
            If MsgBox("Confirma Exclusão de Todas as Carteira Autorizadas?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            For i = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Call Deleta_Dados("TBL_ENTIDADES_CARTEIRA_AUTORIZADAS", "(CD_ID = " & dgv_Detalhamento.Rows(i).Cells.Item("CD_ID").Value & ")")
            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Carteira.Enabled = True Then txt_Carteira.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    'Fim de Declarações de Eventos do Formulário.
End Class
