' Maintains the dependents of one parent entity, a supplier or client whose code, name and CNPJ
' are copied from the form that opened this one. A grid lists all of that entity's dependents, and
' a detail panel shows one of them. Toolbar buttons only send the key bound to their action, so
' every command runs through the KeyDown handler into Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar or Relatorio. Controla_Botoes switches between a blank-record mode, an edit mode and a
' view mode, and the other methods read a disabled Edit button as meaning that a record is open
' for editing and not yet saved. Localizar and Excluir rely on the shared Codigo_Pesquisado and
' Linha_Atual being set first, and Load must fill TbPermissoes before anything calls
' Controla_Botoes.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Variaveis = dalroLor.Variaveis

''' <summary>
''' Holds three ADO recordsets on the shared connection CnBanco: the current dependent row, a count
''' query that is reused, and the user's permission row for this form.
''' </summary>
Public Class frm_Entidades_Dependentes

    ''' <summary>
    ''' Localizar leaves this open on the loaded row so that Gravar can update that row in place;
    ''' for inserts, Gravar reopens it empty.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset              'Tabela de Entidades_Dependentes
    ''' <summary>
    ''' Despite its name, this holds only the dependent-count query, which Carrega_Totais_Itens
    ''' builds once and then re-runs with Requery.
    ''' </summary>
    Private TbEntidades As New ADODB.Recordset                          'Tabela de Entidades
    ''' <summary>
    ''' A single row of the flags X_INCLUIR, X_ALTERAR and X_EXCLUIR, read by Controla_Botoes,
    ''' Relatorio and FormClosing; it must be filled before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset                         'Tabela de Permissões

    ''' <summary>
    ''' Grid row index to reselect after the grid reloads; a double-click sets it and a deletion
    ''' lowers it by one.
    ''' </summary>
    Private Linha_Atual As Integer
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' Screen snapshots for the change log: Controla_Botoes(1) resets both to a single element, and
    ''' mode 4 logs differences only once the previous snapshot holds more than one element.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the current user, and marks the caption
    ''' read-only when include, delete and alter are all False; no return value is ever assigned, so
    ''' it yields the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = " & "'" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty

                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list, so reordering
    ''' that list changes every icon here.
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

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 prepares a blank record, 3 opens the loaded record for editing,
    ''' and 4 returns to viewing after a save or cancel; any other value only resets the status
    ''' text. A user with none of the three permissions gets the read-only setup whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1      'NOVO / INCLUIR
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both arrays to one element tells mode 4 that no baseline
                        ' exists yet, so the first reload after an insert stores a baseline
                        ' instead of logging a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Nome.Enabled = True Then
                            txt_Nome.Focus()
                        End If
                        ' The CD_ENTIDADE filter scopes the item number to the current entity, so
                        ' each entity numbers its dependents on its own.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_DEPENDENTES", "CD_ENTIDADE = " & Val(ed_Entidade.Text))
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'EDITAR
                        ' Without alter permission, mode 3 changes nothing: Edit stays enabled and
                        ' the form stays in view mode.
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
                    ' Delete stays off in view mode even with delete permission; only modes 1 and
                    ' 3 can enable it.
                    Case 4 'APOS O SALVAR OU CANCELAR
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

                        ' Trace: Novo leaves the previous snapshot at one element, so the first
                        ' Localizar after saving skips logging and stores the loaded screen. After
                        ' an edit, the next save's Localizar compares that stored screen with the
                        ' new one and writes the differences under the record's lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_DEPENDENTES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report for every dependent of the entity, not just the current one.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first; if the save stops, lbl_ID stays non-numeric and no
            ' report is opened.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The record-selection formula filters the report by the parent entity code, taken
            ' directly from the header field.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_DEPENDENTES.CD_ENTIDADE} = " & Me.ed_Entidade.Text
            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", New Opcoes_Relatorio(True, True), "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Edit-button check matters because the shortcut key reaches this method even when the
    ''' button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Nome.Enabled = True Then
                txt_Nome.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database by its item number, which discards the
    ''' edits; a record never saved is reset to a fresh blank one.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then 'Existe Registro
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else 'Não Existe Registro
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires the Delete button to be enabled, which Controla_Botoes allows only on a new record
    ''' or in edit mode with delete permission.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A saved record is deleted by its entity and item pair; an unsaved one only needs
            ' confirmation before the screen is discarded.
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Dependente : " & txt_Nome.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_ENTIDADES_DEPENDENTES", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Moves the grid selection up one row to follow the deleted row; deleting row 0
                ' leaves -1, which Carrega_Grid_Itens ignores.
                Linha_Atual -= 1
                ' Renumbering closes the gap left by the deleted item, so the numbers stay
                ' consecutive from 1.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()
            ' Comando 2 closes the dependent recordset, so the next save opens an empty one and
            ' inserts.
            Call Novo(2)
            If txt_Nome.Enabled = True Then
                txt_Nome.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Save-button guard also makes calls from Relatorio, Novo and FormClosing return at once
    ''' when nothing is being edited.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Sql As String

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Tab moves focus off the current field so that its Validating handler runs and can
            ' set an error before the checks below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Nome.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "Nome do Dependente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Checked after the name test, so the name error just set is included; a True result
            ' aborts the save and moves focus to the field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Dependentes
                ' State 0 means closed: the filter CD_ENTIDADE = 0 opens the table with no rows,
                ' which gives a writable shell with the column layout that AddNew needs.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                ElseIf IsNumeric(lbl_ID.Text) = False Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' CD_USUARIO records who created the row and is written only on insert;
                ' CD_USUARIOAT below is overwritten on every save.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_NOME").Value = txt_Nome.Text

                ' Blank optional fields are stored as NULL rather than as empty text; a date that
                ' IsDate rejects is also stored as NULL.
                If Trim(txt_NrCPF.Text) <> "" Then
                    .Fields("NR_CPF").Value = txt_NrCPF.Text
                Else
                    .Fields("NR_CPF").Value = DBNull.Value
                End If

                If IsDate(txt_DtNascimento.Text) = True Then
                    .Fields("DT_NASCIMENTO").Value = txt_DtNascimento.Text
                Else
                    .Fields("DT_NASCIMENTO").Value = DBNull.Value
                End If

                If Trim(txt_Parentesco.Text) <> "" Then
                    .Fields("DS_PARENTESCO").Value = txt_Parentesco.Text
                Else
                    .Fields("DS_PARENTESCO").Value = DBNull.Value
                End If

                .Fields("DS_SEXO").Value = cmb_Sexo.Text

                ' The update timestamp comes from the database server's clock, not the
                ' workstation's.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only a new row needs its generated CD_ID copied into lbl_ID; both branches then
            ' reload the saved item, so the screen shows the stored values in view mode.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Call Carrega_Totais_Itens()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Discards the pending edit only when the recordset is open and positioned on a row,
            ' so a failed save does not leave an uncommitted change for the next Update.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one dependent into the detail panel and returns the form to view mode; the dependent
    ''' is identified by the header's entity and the item number in Codigo_Pesquisado.
    ''' </summary>
    Private Sub Localizar()

        Dim Sql As String

        Try
            ' Zero means no item is pending, so the screen is left as it is.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs on the form before the fields are filled, as it does before a blank
            ' record in Cancelar and Novo.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbEntidades_Dependentes
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                ' The recordset stays open on this row afterwards, which is what lets Gravar
                ' update it in place.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after use, so a later call without a fresh code exits at the zero
                ' check.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Each field is copied only when it is non-null or of the expected kind;
                ' Parentesco is the only one cleared explicitly when null.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                If Not IsDBNull(.Fields("DS_NOME").Value) Then txt_Nome.Text = .Fields("DS_NOME").Value

                If Not IsDBNull(.Fields("NR_CPF").Value) Then txt_NrCPF.Text = .Fields("NR_CPF").Value

                If IsDate(.Fields("DT_NASCIMENTO").Value) Then txt_DtNascimento.Text = .Fields("DT_NASCIMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_PARENTESCO").Value) Then
                    txt_Parentesco.Text = .Fields("DS_PARENTESCO").Value
                Else
                    txt_Parentesco.Text = String.Empty
                End If

                If Not IsDBNull(.Fields("DS_SEXO").Value) Then cmb_Sexo.Text = Trim(.Fields("DS_SEXO").Value)

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' txt_DescCampo keeps the active control's text as its unchanged value; the CPF
            ' validator compares against it to skip re-checking a number that was not touched.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The header, totals and grid are refreshed before mode 4, so the change-log snapshot
            ' in Controla_Botoes reads the fully loaded screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it honours the New button and offers to save pending edits.
    ''' Comando 2 comes from Excluir and also closes the dependent recordset; any other value just
    ''' resets.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If Save is still enabled after Gravar, the save did not finish, so no
                        ' blank record is started and the edits stay on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing forces Gravar to open an empty recordset and insert, instead of updating
                ' the last loaded row.
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou names the form that opened this one; any other value leaves the header fields
    ''' untouched.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Select Case frm_Chamou
                Case "frm_Fornecedor"
                    ed_Entidade.Text = frm_Fornecedor.lbl_Cod.Text
                    lbl_Fornecedor.Text = frm_Fornecedor.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Fornecedor.txt_NrCNPJ.Text
                Case "frm_Clientes"
                    ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    lbl_Fornecedor.Text = frm_Clientes.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text
            End Select

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the dependent count, then reloads the grid.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Dim Sql As String

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' An empty Source means the count query has never been opened. The entity code is
            ' fixed into the SQL at that first open, and later calls re-run that same query
            ' through Requery.
            If TbEntidades.Source = "" Then
                With TbEntidades  'Total de Quantidade
                    If .State = 1 Then .Close()
                    Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEntidades, Sql)
                    Sql = String.Empty
                End With
            End If

            With TbEntidades  'Total de Quantidade
                ' Requery picks up inserts and deletions made since the last call; for example, 3
                ' dependents become 2 right after Excluir.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each call rebuilds the grid from the view with a fresh DataSet, ordered by item number so
    ''' that row index follows item order.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Dts As DataSet = New DataSet               'DataSet
            Dim Bds_Source As BindingSource = New BindingSource     'BindingSource
            Dim Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, Dts, "SEL_ENTIDADES_DEPENDENTES", 0)

            Bds_Source.DataSource = Dts                                                  'Define o DataSource
            Bds_Source.DataMember = Dts.Tables("SEL_ENTIDADES_DEPENDENTES").TableName    'Define o DataMember

            dgv_Detalhamento.DataSource = Bds_Source
            ' Reselects the remembered row after rebinding; index 0 keeps the default first-row
            ' selection. For example, with three rows and Linha_Atual at 2, deleting that row
            ' lowers it to 1, and the second row is selected in the two-row grid.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            Call Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entity's dependents 1, 2, 3 and so on, in their current item order. For
    ''' example, items 1, 3 and 4 left after deleting 2 become 1, 2 and 3: item 3 is set to 2, then
    ''' item 4 to 3, and neither new number is still in use when it is assigned.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim TbItem As New ADODB.Recordset

            With TbItem
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT * FROM DBO.TBL_ENTIDADES_DEPENDENTES WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItem, Sql)
                Sql = String.Empty

                ' The loop walks a client-side copy, so the UPDATEs sent through the connection do
                ' not disturb the iteration; each UPDATE finds its row by the old CD_ITEM.
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_DEPENDENTES SET CD_ITEM = " & Item & " WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Item += 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            'Libera Tabela da Memória
            TbItem = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Must run in Load before the grid is first bound; turning off AutoGenerateColumns keeps only
    ''' the designer's columns once the DataSet is attached.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset that is still open and drops the references before the shared
    ''' Libera_Form cleanup.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each action key is handled only without Shift. The toolbar buttons reach these same branches
    ''' by sending the key, so the guards inside each action cover both routes.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Nome.Enabled = True Then
                    txt_Nome.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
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

            ' Focus moves to the name field before Cancelar reloads or clears the screen.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Nome.Enabled = True Then
                    txt_Nome.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_DEPENDENTES", "SEL_ENTIDADES_DEPENDENTES")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When a caller sets frm_Nome to CHAMOU_CADASTRO with a positive Codigo_Pesquisado, the form
    ''' opens directly on that item without maximizing; every other case opens maximized on the
    ''' blank record prepared by Load.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado <= 0 Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Call Localizar()
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Controla_Botoes reads them, both
    ''' recordsets need the connection before anything opens them, and the header must hold the
    ''' entity code before the totals and grid query by it.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)         'PERMISSÕES DE ACESSO
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()             'CARREGA IMAGENS

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'CRIAÇÃO DOS OBJETOS RECORDSET
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Comando 0 applies the New-button guard and the save prompt before the blank record
            ' is prepared.
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for users with alter permission. With Edit disabled, the record counts as unsaved
    ''' and the user chooses Yes, No or Cancel, with Cancel as the default.
    ''' </summary>
    Private Sub frm_Entidades_Dependentes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, answering No disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' e.Cancel takes the result of Verifica_ErrorProvider, the same check that stops
                ' Gravar. Answering No cleared the errors above, so that path goes on closing.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name and opens the materials search through Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key bound to the action so that the KeyDown handler runs it; the other toolbar
    ''' buttons below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Records this form in frm_Chamou before sending the search key; Carrega_Dados_Cabecalho has
    ''' no case for this name.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtNascimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtNascimento.GotFocus
        Call ComFocus(Me, txt_DtNascimento, "Data de Nascimento.", 0)
    End Sub
    Private Sub txt_DtNascimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtNascimento.KeyPress
        ' Numeros maps the code of each typed character, and the date field receives the filtered
        ' result.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtNascimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtNascimento.LostFocus
        Call SemFocus(Me, txt_DtNascimento, 1)
    End Sub
    ''' <summary>
    ''' An empty date passes. A date that Format_Data rejects cancels validation and keeps focus in
    ''' the field, while an accepted date clears its error.
    ''' </summary>
    Private Sub txt_DtNascimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtNascimento.Validating
        Try
            If Trim(txt_DtNascimento.Text) = "" Then
            ElseIf Format_Data(txt_DtNascimento, txt_DtNascimento.Text) = False Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtNascimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCPF_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCPF.GotFocus
        Call ComFocus(Me, txt_NrCPF, "Número do CPF do Dependente.", 0)
    End Sub
    Private Sub txt_NrCPF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCPF.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrCPF_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCPF.LostFocus
        Call SemFocus(Me, txt_NrCPF, 1)
    End Sub
    ''' <summary>
    ''' Accepts an 11-digit CPF or a 14-digit CNPJ once punctuation is stripped. Errors go to the
    ''' ErrorProvider without cancelling, so focus can leave while the error icon remains.
    ''' </summary>
    Private Sub txt_NrCPF_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCPF.Validating
        Try
            ' A blank number is flagged as required here, even though Gravar stores a blank number
            ' as NULL.
            If Trim(txt_NrCPF.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_NrCPF.Text = txt_DescCampo Then 'VERIFICA SE MANDOU VALIDAR O CAMPO MESMO QUE ELE NÃO FOSSE ALTERADO
            Else
                ' Dots, slashes and dashes are removed so that masked and bare input both reach
                ' the length check; for example, 123.456.789-01 becomes 12345678901.
                txt_NrCPF.Text = Replace(txt_NrCPF.Text, ".", "")
                txt_NrCPF.Text = Replace(txt_NrCPF.Text, "/", "")
                txt_NrCPF.Text = Replace(txt_NrCPF.Text, "-", "")
                If Len(txt_NrCPF.Text) <> 14 And Len(txt_NrCPF.Text) <> 11 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                Else

                    If Len(txt_NrCPF.Text) = 11 Then
                        If CPF_Valido(txt_NrCPF.Text) = True Then
                            ' Re-masks a valid CPF in 3.3.3-2 digit groups: 12345678901 becomes
                            ' 123.456.789-01.
                            txt_NrCPF.Text = Mid(txt_NrCPF.Text, 1, 3) & "." & Mid(txt_NrCPF.Text, 4, 3) & "." & Mid(txt_NrCPF.Text, 7, 3) & "-" & Mid(txt_NrCPF.Text, 10, 2)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "O Número " & txt_NrCPF.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                        End If
                    ElseIf Len(txt_NrCPF.Text) = 14 Then
                        If UtilitarioTexto.CnpjValido(txt_NrCPF.Text) Then
                            ' Re-masks a valid CNPJ in 2.3.3/4-2 digit groups: 12345678901234
                            ' becomes 12.345.678/9012-34.
                            txt_NrCPF.Text = Mid(txt_NrCPF.Text, 1, 2) & "." & Mid(txt_NrCPF.Text, 3, 3) & "." & Mid(txt_NrCPF.Text, 6, 3) & "/" & Mid(txt_NrCPF.Text, 9, 4) & "-" & Mid(txt_NrCPF.Text, 13, 2)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCPF, "O Número " & txt_NrCPF.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome.GotFocus
        Call ComFocus(Me, txt_Nome, "Nome do Dependente.", 0)
    End Sub
    ''' <summary>
    ''' Letras filters each key typed in the name field; the CPF field uses the same filter.
    ''' </summary>
    Private Sub txt_Nome_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Nome_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome.LostFocus
        Call SemFocus(Me, txt_Nome, 1)
    End Sub
    ''' <summary>
    ''' Loads the double-clicked row's item and remembers its index, so the grid selection can be
    ''' restored after reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row, so reading its cells would fail.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only a saved record can have history; frm_Nome is set to this form's name before the log
    ''' search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Parentesco_GotFocus(sender As Object, e As EventArgs) Handles txt_Parentesco.GotFocus
        Call ComFocus(Me, txt_Parentesco, "Parentesco do Dependente.", 0)
    End Sub
    Private Sub txt_Parentesco_LostFocus(sender As Object, e As EventArgs) Handles txt_Parentesco.LostFocus
        Call SemFocus(Me, txt_Parentesco, 1)
    End Sub

End Class
