' Maintains the agricultural data attached to a sales order (guide type, state, guide series and
' number) in one ADODB recordset, and keeps a grid of agricultural defensive entries for the same
' order number. The calling order form is named in Variaveis.frm_Chamou, which decides where the
' header fields and the order status are read from. Localizar reloads the record. Gravar writes it
' and then calls Localizar again, and Controla_Botoes switches between new, edit and browse modes
' from the user's permission flags. Defensive rows are written straight to the database as soon as
' they are entered. Their ids are tracked until the main record is saved, so Cancelar, FormClosing
' and Excluir can delete rows that were never confirmed.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Public Class frm_Pedidos_Dados_Agropecuarios

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Enum enumHabilita As Byte
        Habilita = 1
        Desabilita = 2
    End Enum
    ''' <summary>
    ''' Recordset for the current order's agricultural row. Localizar and Gravar open it, Novo(2)
    ''' and FormClosed close it, and its State (0 closed, 1 open) decides whether Gravar must reopen
    ''' it before adding.
    ''' </summary>
    Private TabelaDadosAgropecuarios As New Recordset
    ''' <summary>
    ''' Permission row filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags gate every mode change and the save prompt on closing.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Changed only by Excluir, which decrements it after deleting a record.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen values captured after each browse-mode switch. Together with Vetor_Dados_Anterior it
    ''' feeds the change log, and a one-element array means nothing has been captured yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Ids of defensive rows inserted since the last successful Gravar. Gravar clears the list.
    ''' ApagarDefensivosPendentes deletes these ids when the user discards changes.
    ''' </summary>
    Private _defensivosInseridos As New List(Of Integer)
    ''' <summary>
    ''' Id of the grid row being edited. Zero makes SalvarDefensivo insert a new row, and any other
    ''' value makes it update that id.
    ''' </summary>
    Private _idDefensivoEdicao As Integer = 0
    ''' <summary>
    ''' Used only to run the raw SQL built by SalvarDefensivo.
    ''' </summary>
    Private _repositorio As RepositorioBaseEmpresarial
    ''' <summary>
    ''' Queried by CarregaGridDefensivos. It is created at the end of Load, so the grid can only be
    ''' loaded after Load completes, as Shown does.
    ''' </summary>
    Private _contexto As BancoContexto
    ''' <summary>
    ''' Assigns fixed positions of the main form's shared image list to the toolbar buttons. Index
    ''' 96 is the change-history icon, and an index outside the list is caught and reported.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field editability and toolbar state for a mode. 1 is new, 3 is edit and 4 is browse
    ''' after save, cancel or search; other values change nothing past the permission check. When
    ''' the user has none of the three permissions, the form is locked read-only whatever mode is
    ''' asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' Lets pending UI messages run before the controls are toggled.
            Call Application.DoEvents()
            'VERIFICA SE O USUÁRIO LOGADO TEM PERMISSÃO DE INCLUIR OU ALTERAR O CADASTRO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(enumHabilita.Desabilita, Me)
                btn_Novo.Enabled = False : btn_Salvar.Enabled = False
                btn_Editar.Enabled = False : btn_Excluir.Enabled = False
                Exit Sub
            End If

            Select Case Comando
                ' New mode clears both snapshot arrays to one element, so the first browse switch
                ' after it captures data without logging a change.
                Case 1 'CONTROLA OS BOTÕES PARA "NOVO"
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(enumHabilita.Habilita, Me)
                        btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(enumHabilita.Desabilita, Me)
                        btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                    End If

                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False : btn_Editar.Enabled = False : btn_Cancelar.Enabled = True
                    ' Refills the order number, customer, issue date and user from the calling
                    ' form, because the cleared fields must still point to the parent order.
                    Call Carrega_Dados_Cabecalho()
                    Call frm_Principal.ErrorProvider.Clear()

                Case 3 'CONTROLA OS BOTÕES PARA "ALTERAR" REGISTRO
                    ' Without X_ALTERAR nothing is changed here, so the form stays in whatever
                    ' state it was in.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(enumHabilita.Habilita, Me)
                        btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True
                    End If

                Case 4 'TRABALHA DEPOIS DE SALVAR, CANCELAR E LOCALIZAR
                    ' Browse mode locks the fields and enables only New and Edit, each by its own
                    ' permission.
                    Call Habilita_Campo(enumHabilita.Desabilita, Me)
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False : btn_Cancelar.Enabled = False
                    Call frm_Principal.ErrorProvider.Clear()

                    '|=========================================================================================================================================================================|
                    '| POPULA UM VETOR COM TODOS OS DADOS INFORMADOS                                                                                                                           |
                    '| ALTERAÇÃO    [ ADICIONADO A LÓGICA PARA BUSCAR TODOS OS DADOS TELA E PASSAR PARA OS RESPECTIVOS VETORES                ]                                                 |
                    '| MOTIVO       [ BUSCAR AS INFORMAÇÕES QUE DEVEM SER REGISTRADOS NO LOG DE ALTERAÇÕES                                   ]                                                 |
                    '|-------------------------------------------------------------------------------------------------------------------------------------------------------------------------|
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' A change is logged only when a previous snapshot exists. For example, after
                    ' Novo the array has length 1, so the first save only captures data; the next
                    ' save compares the new capture with it and records the difference against the
                    ' order number.
                    If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", txtLancamento.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    ' The current capture becomes the baseline for the next comparison.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode unless the calling order's status is 4 (faturado) or 5 (cancelado). Mid
    ''' takes up to the first three characters of the status text for the comparison.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Mid(GetStatusPedido, 1, 3) = "4" Then
                MsgBox("Não é Possível Alterar um Pedido Faturado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Mid(GetStatusPedido, 1, 3) = "5" Then
                MsgBox("Não é Possível Alterar um Pedido Cancelado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Requires the Edit button to be enabled, which Controla_Botoes grants only in browse
            ' mode with X_ALTERAR.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When the order number is numeric, discards unsaved edits by reloading from the database,
    ''' after first resolving any defensive rows inserted since the last save. Otherwise it resets
    ''' the form to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txtLancamento.Text) Then
                If _defensivosInseridos.Count > 0 Then
                    ' Cancel keeps the form as it is. Yes saves, and Gravar ends by reloading
                    ' through Localizar, so nothing more is needed. No deletes the pending rows
                    ' and then falls through to the reload.
                    Select Case MsgBox("Existem defensivos agrícolas não salvos." & vbCr & "Salvar Registro?",
                                       vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            Exit Sub
                        Case MsgBoxResult.No
                            ApagarDefensivosPendentes()
                            CarregaGridDefensivos()
                    End Select
                End If
                ' Localizar exits while Codigo_Pesquisado is zero, so a non-zero value must be set
                ' first.
                Variaveis.Codigo_Pesquisado = txtLancamento.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the order's agricultural row and all of its defensive rows when a record id is
    ''' loaded. For an unsaved entry it deletes the defensive rows already written for the order,
    ''' then resets the form.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            Call Application.DoEvents()
            ' A numeric lblID means the row exists in the database, because Localizar or Gravar
            ' filled it.
            If IsNumeric(lblID.Text) Then
                If MsgBox("Confirma Exclusão da Informação Agropecuária ?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "CD_ID = " & lblID.Text)
                ' Defensive rows are removed by order number rather than by the pending list, so
                ' rows saved earlier go too.
                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_PEDIDO = " & txtLancamento.Text)
                Linha_Atual -= 1

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_PEDIDO = " & txtLancamento.Text)
            End If
            CarregaGridDefensivos()
            ' Novo(2) closes the recordset, so the next Gravar reopens an empty one and adds a
            ' fresh row.
            Call Novo(2)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the fields and writes the agricultural row for the current order, inserting it
    ''' when lblID is not numeric and updating the open record otherwise. It then clears the pending
    ''' defensive list and reloads.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current field so its Validating handler runs before the
            ' ErrorProvider check.
            Call SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Call Application.DoEvents()

            ' Any control still carrying an ErrorProvider message stops the save and receives
            ' focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Call Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Sql As String

            ' A closed recordset, or one left open while lblID has no id, is reopened with
            ' CD_PEDIDO = 0 to get an empty, updatable set that AddNew can extend.
            If TabelaDadosAgropecuarios.State = 0 Then
                Sql = "SELECT * FROM DBO.TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS WHERE (CD_PEDIDO = 0)"
                TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            ElseIf Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.Close()
                Sql = "SELECT * FROM DBO.TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS WHERE (CD_PEDIDO = 0)"
                TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            End If

            ' For a new row, lblID receives the value Funcoes.Busca_MaxItem returns for CD_ID
            ' within the calling form's order. The user and registration date are set only here,
            ' so updates keep the original author.
            If Not IsNumeric(lblID.Text) Then
                TabelaDadosAgropecuarios.AddNew()
                Select Case Variaveis.frm_Chamou
                    Case "frm_Pedidos"
                        lblID.Text = Funcoes.Busca_MaxItem("CD_ID", "TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text)
                    Case "frm_Pedidos_Balcao"
                        lblID.Text = Funcoes.Busca_MaxItem("CD_ID", "TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "CD_PEDIDO = " & frm_Pedidos_Balcao.lbl_Cod.Text)
                    Case "frm_Pedidos_Rapido"
                        lblID.Text = Funcoes.Busca_MaxItem("CD_ID", "TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "CD_PEDIDO = " & frm_Pedidos_Rapido.lbl_Cod.Text)
                End Select
                TabelaDadosAgropecuarios.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value = Now.Date
            End If

            ' These audit fields and the order link are written on every save, whether the row is
            ' new or existing.
            TabelaDadosAgropecuarios.Fields("CD_PEDIDO").Value = txtLancamento.Text
            TabelaDadosAgropecuarios.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
            TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

            '---> TIPO DA GUIA
            If cmbTipoGuia.SelectedIndex > 0 Then TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = cmbTipoGuia.SelectedIndex Else TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value = Nothing

            '---> ESTADO - DS_UF
            If cmbUF.Text <> "" Then TabelaDadosAgropecuarios.Fields("DS_UF").Value = cmbUF.Text Else TabelaDadosAgropecuarios.Fields("DS_UF").Value = Nothing

            '---> SÉRIE DA GUIA
            If txtSerieGuia.Text <> "" Then TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = txtSerieGuia.Text Else TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value = Nothing

            '---> NÚMERO DA GUIA
            If txtNumeroGuia.Text <> "" Then TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = txtNumeroGuia.Text Else TabelaDadosAgropecuarios.Fields("NR_GUIA").Value = Nothing

            TabelaDadosAgropecuarios.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Everything inserted so far is now confirmed, so later discards must not delete it.
            _defensivosInseridos.Clear()
            Variaveis.Codigo_Pesquisado = txtLancamento.Text
            Call Localizar()

        Catch Ex As Exception
            ' Cancels the pending edit only when the recordset is open and positioned on a record,
            ' because CancelUpdate needs a current row.
            If TabelaDadosAgropecuarios.State = 1 AndAlso Not TabelaDadosAgropecuarios.BOF AndAlso Not TabelaDadosAgropecuarios.EOF Then TabelaDadosAgropecuarios.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the agricultural row for the order number in txtLancamento. Codigo_Pesquisado only
    ''' acts as a go-ahead flag: the query uses the text box, and the flag is reset to zero after
    ''' every search.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Call Application.DoEvents()
            Call Loading_Inicia(False)

            ' Closes any earlier result so the same recordset object can be reopened with the new
            ' filter.
            If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            Dim Sql As String = "SELECT * FROM DBO.TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS WHERE (CD_PEDIDO = " & txtLancamento.Text & ")"

            TabelaDadosAgropecuarios.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Variaveis.Codigo_Pesquisado = 0 : Sql = String.Empty

            ' With no row for this order, the form switches to browse mode and keeps whatever the
            ' fields already hold.
            If TabelaDadosAgropecuarios.RecordCount <= 0 Then
                Call Controla_Botoes(4)
                Call Loading_Fim(False)
                Exit Sub
            End If

            '|---> ID
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_ID").Value) Then lblID.Text = TabelaDadosAgropecuarios.Fields("CD_ID").Value

            If IsDate(TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TabelaDadosAgropecuarios.Fields("DT_CADASTRO").Value
            If IsDate(TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TabelaDadosAgropecuarios.Fields("DT_ATUALIZACAO").Value

            '---> NÚMERO RECEITUÁRIO
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value) Then txtReceituario.Text = TabelaDadosAgropecuarios.Fields("NR_RECEITUARIO").Value

            '---> RESPONSÁVEL TÉCNICO
            If IsNumeric(TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value) Then txtResponsavelTecnico.Text = TabelaDadosAgropecuarios.Fields("CD_RESPONSAVEL_TECNICO").Value

            '---> TIPO DA GUIA
            If IsNumeric(TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value) Then cmbTipoGuia.SelectedIndex = TabelaDadosAgropecuarios.Fields("NR_TIPO_GUIA").Value

            '---> UF
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("DS_UF").Value) Then cmbUF.Text = TabelaDadosAgropecuarios.Fields("DS_UF").Value

            '---> SÉRIE DA GUIA
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value) Then txtSerieGuia.Text = TabelaDadosAgropecuarios.Fields("DS_SERIE_GUIA").Value

            '---> NÚMERO DA GUIA
            If Not IsDBNull(TabelaDadosAgropecuarios.Fields("NR_GUIA").Value) Then txtNumeroGuia.Text = TabelaDadosAgropecuarios.Fields("NR_GUIA").Value

            Call Application.DoEvents()
            ' Switching to browse mode also captures the loaded values as the change-log baseline.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form to a blank entry for the calling order. Comando 0 is the keyboard or toolbar
    ''' path, and 2 is the path after a delete, which also closes the recordset. The order status
    ''' blocks both paths, as in Alterar.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If Mid(GetStatusPedido, 1, 3) = "4" Then
                MsgBox("Não é Possível Alterar um Pedido Faturado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Mid(GetStatusPedido, 1, 3) = "5" Then
                MsgBox("Não é Possível Alterar um Pedido Cancelado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Application.DoEvents()
            If Comando = 0 Then
                ' Keyboard path: New must be enabled. If Edit is disabled the form is in new or
                ' edit mode, so the user is first offered a save.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            ' Clears the form's controls before new mode refills the header from the calling
            ' order.
            Call Type_Cast(Me)
            Call Controla_Botoes(1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the order number, customer code and name, issue date and user from whichever order
    ''' form opened this one. With any other caller the fields are left unchanged.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            Call Application.DoEvents()
            Select Case Variaveis.frm_Chamou

                Case "frm_Pedidos"
                    txtLancamento.Text = frm_Pedidos.lbl_Cod.Text
                    txtEntidade.Text = frm_Pedidos.txt_Cliente.Text
                    lblEntidade.Text = frm_Pedidos.lbl_Cliente.Text
                    txtEmissao.Text = frm_Pedidos.txt_DtEmissao.Text
                    txtUsuario.Text = frm_Pedidos.lbl_Usuario.Text

                Case "frm_Pedidos_Balcao"
                    txtLancamento.Text = frm_Pedidos_Balcao.lbl_Cod.Text
                    txtEntidade.Text = frm_Pedidos_Balcao.txt_Cliente.Text
                    lblEntidade.Text = frm_Pedidos_Balcao.lbl_Cliente.Text
                    txtEmissao.Text = frm_Pedidos_Balcao.txt_DtEmissao.Text
                    txtUsuario.Text = frm_Pedidos_Balcao.lbl_Usuario.Text

                Case "frm_Pedidos_Rapido"
                    txtLancamento.Text = frm_Pedidos_Rapido.lbl_Cod.Text
                    txtEntidade.Text = frm_Pedidos_Rapido.txt_Cliente.Text
                    lblEntidade.Text = frm_Pedidos_Rapido.lbl_Cliente.Text
                    txtEmissao.Text = frm_Pedidos_Rapido.txt_DtEmissao.Text
                    txtUsuario.Text = frm_Pedidos_Rapido.lbl_Usuario.Text

            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets that are still open, drops the references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Agropecuarios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TabelaDadosAgropecuarios.State = 1 Then TabelaDadosAgropecuarios.Close()
            TabelaDadosAgropecuarios = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the configured shortcut keys, ignoring them when Shift is held. The
    ''' toolbar buttons send these same keys, so every action runs from here.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Agropecuarios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False : Call Novo(0)

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False : Call Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                ' The print key is accepted but runs no action.
                e.Handled = False

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False : Call Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False : Call Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False : Call Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                ' Shows table information for the agricultural table.
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_PEDIDOS_INFORMACOES_AGROPECUARIAS", "")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False : Call Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Dados_Agropecuarios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from a register screen with a code already chosen, only that record is loaded.
    ''' Otherwise the header comes from the calling order, the row is loaded, and edit mode is
    ''' tried. Then the defensive grid and its button captions are set up.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Dados_Agropecuarios_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            ' Any non-zero value gets past the guard in Localizar, which searches by
            ' txtLancamento.
            Variaveis.Codigo_Pesquisado = 1
            Call Localizar()
            ' Enters edit mode straight away; the status checks in Alterar still block orders with
            ' status 4 or 5.
            Call Alterar()
            CarregaGridDefensivos()

            ' Makes the button columns show fixed captions instead of cell values.
            CType(dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            CType(dvgDefensivos.Columns("btnEditarDefensivo"), DataGridViewButtonColumn).Text = "Editar"

            CType(dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).UseColumnTextForButtonValue = True
            CType(dvgDefensivos.Columns("btnExcluirDefensivo"), DataGridViewButtonColumn).Text = "Excluir"
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the permissions before Novo runs, because Controla_Botoes reads them. It binds the
    ''' main recordset to the shared connection with a client cursor, which makes RecordCount usable
    ''' in Localizar.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Dados_Agropecuarios_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            TabelaDadosAgropecuarios.ActiveConnection = ConexaoBd.CnBanco
            TabelaDadosAgropecuarios.CursorLocation = CursorLocationEnum.adUseClient

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)
            Call Novo(0)

            _repositorio = New RepositorioBaseEmpresarial()
            ' The data context is resolved through the Ninject kernel.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Asks to save only when the user may edit and the form is in new or edit mode (Edit
    ''' disabled). In every other case only the ErrorProvider check at the end applies.
    ''' </summary>
    Private Sub frm_Pedidos_Dados_Dados_Agropecuarios_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3,
                                       My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' No discards the defensive rows inserted since the last save and
                            ' clears the errors, so the final validation check does not block the
                            ' close.
                            ApagarDefensivosPendentes()
                            Call frm_Principal.ErrorProvider.Clear()
                            ' During an MDI shutdown the form is disposed right away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' The close is still blocked while any field carries an ErrorProvider message,
                ' including after a save that stopped on validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured shortcut key, so the click and the keyboard run the
    ''' same path in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-log search only for a saved record. frm_Nome names this form as the origin
    ''' so the search can filter its entries.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lblID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' frm_Nome and frm_Chamou are set to this form before the entity search opens, with the
    ''' "frm_Responsavel_Tecnico" marker passed to Centra_Pesquisa.
    ''' </summary>
    Private Sub btnResponsavelTecnico_Click(sender As Object, e As EventArgs) Handles btnResponsavelTecnico.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Variaveis.frm_Chamou = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Responsavel_Tecnico", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtResponsavelTecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtResponsavelTecnico.KeyPress
        ' Each typed character is replaced with the character returned by Numeros for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtResponsavelTecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txtResponsavelTecnico.KeyDown
        Try
            ' The search key opens the entity lookup. Enter adds or updates the defensive row, but
            ' only when validation of all child controls passes.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btnResponsavelTecnico_Click(sender, e)
            ElseIf e.KeyCode = Keys.Enter AndAlso Me.ValidateChildren Then
                SalvarDefensivo()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the typed code in TBL_ENTIDADES and shows its description. An unknown code sets an
    ''' error and cancels the focus change. An empty box clears the error and the label, and a value
    ''' equal to Variaveis.txt_DescCampo is left untouched.
    ''' </summary>
    Private Sub txtResponsavelTecnico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtResponsavelTecnico.Validating
        Try
            If Trim(txtResponsavelTecnico.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
                lblResponsavelTecnico.Text = ""
            ElseIf txtResponsavelTecnico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txtResponsavelTecnico.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                    Call Application.DoEvents()
                    Dim TbOperacao As New ADODB.Recordset
                    Dim Sql As String = ""

                    With TbOperacao
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txtResponsavelTecnico.Text
                        ' A client-side cursor is used here as well, so RecordCount gives the
                        ' number of matching rows.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, TbOperacao, Sql)

                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lblResponsavelTecnico.Text = .Fields("DS_ENTIDADE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With
                    TbOperacao = Nothing
                Else
                    lblResponsavelTecnico.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same character filter as the technician code box.
    ''' </summary>
    Private Sub txtNumeroGuia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroGuia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Writes one defensive row for the current order at once, inserting it or updating the row
    ''' chosen with the grid's Edit button. A receituário and a technician code are required and
    ''' must be numeric, and at most 20 rows are allowed per order. The fields are cleared and the
    ''' grid reloaded afterwards.
    ''' </summary>
    Private Sub SalvarDefensivo()
        Try
            If String.IsNullOrEmpty(txtReceituario.Text.Trim) Then
                MsgBox("Informe o Número do Receituário!",
                       vbExclamation,
                       My.Application.Info.Title)
                txtReceituario.Focus()
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtResponsavelTecnico.Text.Trim) Then
                MsgBox("Informe o Responsável Técnico.",
                       vbExclamation,
                       My.Application.Info.Title)
                txtResponsavelTecnico.Focus()
                Exit Sub
            End If

            ' The 20-row limit applies only to inserts; editing an existing row is allowed even
            ' when the grid is full.
            If _idDefensivoEdicao = 0 AndAlso dvgDefensivos.Rows.Count >= 20 Then
                MsgBox("Limite Máximo de 20 Defensivos Agrícolas por Pedido Atingido.",
                       vbExclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsNumeric(txtReceituario.Text) Then
                MsgBox("O Número do Receituário deve Conter Apenas Dígitos!",
                   vbExclamation,
                   My.Application.Info.Title)
                txtReceituario.Focus()
                Exit Sub
            End If

            If Not IsNumeric(txtResponsavelTecnico.Text) Then
                MsgBox("O Código do Responsável Técnico deve Conter Apenas Dígitos!",
                   vbExclamation,
                   My.Application.Info.Title)
                txtResponsavelTecnico.Focus()
                Exit Sub
            End If

            Dim insertData As New Dictionary(Of String, Object)

            Dim comando As New StringBuilder()

            If _idDefensivoEdicao <> 0 Then
                comando.AppendLine("UPDATE TBL_DEFENSIVOS_AGRICOLAS")
                ' The receituário is quoted as text, while the technician code and the edited id
                ' are written as numbers.
                comando.AppendLine($"SET NR_RECEITUARIO = '{txtReceituario.Text}',")
                comando.AppendLine($"    CD_RESPONSAVEL_TECNICO = {txtResponsavelTecnico.Text},")
                comando.AppendLine("    DT_ATUALIZACAO = GETDATE()")
                comando.AppendLine($"WHERE CD_ID = {_idDefensivoEdicao}")
            Else
                ' Values are stored as ready-made SQL fragments, and the column and value lists
                ' are joined from the same dictionary so they line up. For example, order 123,
                ' receituário 456, technician 789 and user 7 give INSERT INTO
                ' TBL_DEFENSIVOS_AGRICOLAS
                ' (CD_LANCAMENTO_PEDIDO,NR_RECEITUARIO,CD_RESPONSAVEL_TECNICO,DT_CADASTRO,CD_USUARIO,CD_USUARIOAT)
                ' VALUES (123,'456',789,GETDATE(),7,7).
                insertData.Add("CD_LANCAMENTO_PEDIDO", txtLancamento.Text)
                insertData.Add("NR_RECEITUARIO", $"'{txtReceituario.Text}'")
                insertData.Add("CD_RESPONSAVEL_TECNICO", txtResponsavelTecnico.Text)
                insertData.Add("DT_CADASTRO", "GETDATE()")
                insertData.Add("CD_USUARIO", Variaveis.Codigo_Usuario)
                insertData.Add("CD_USUARIOAT", Variaveis.Codigo_Usuario)
                comando.AppendLine($"INSERT INTO TBL_DEFENSIVOS_AGRICOLAS ({String.Join(",", insertData.Keys)})")
                comando.AppendLine($"VALUES ({String.Join(",", insertData.Values)})")
            End If
            _repositorio.ExecutarComando(comando.ToString())

            If _idDefensivoEdicao = 0 Then
                ' The new row's id is taken as the value Funcoes.Busca_MaxItem returns for the
                ' order, minus one. For example, a return of 15 records id 14 as pending, and a
                ' result of zero or less records nothing.
                Dim idDefensivo As Integer = Funcoes.Busca_MaxItem("CD_ID",
                                             "TBL_DEFENSIVOS_AGRICOLAS",
                                             $"CD_LANCAMENTO_PEDIDO = {txtLancamento.Text}") - 1

                If idDefensivo > 0 Then _defensivosInseridos.Add(idDefensivo)
            End If

            ' Going back to insert mode means the next Enter adds a new row unless Edit is clicked
            ' again.
            _idDefensivoEdicao = 0

            txtReceituario.Clear()
            txtResponsavelTecnico.Clear()
            lblResponsavelTecnico.Text = ""

            CarregaGridDefensivos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                         Me.Name,
                         Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the data context with every defensive row whose order code matches
    ''' txtLancamento, filling the id, receituário, technician and registration date columns. Focus
    ''' is then returned to the receituário box for the next entry.
    ''' </summary>
    Private Sub CarregaGridDefensivos()
        Try
            dvgDefensivos.Rows.Clear()

            Dim listaDefensivos = _contexto.BuscarTodosRegistros(Of DefensivoAgricola)(Function(x) x.CodigoLancamentoPedido = txtLancamento.Text).ToList()

            For Each defensivo In listaDefensivos
                ' Null entries in the result are skipped.
                If defensivo IsNot Nothing Then
                    Dim idx = dvgDefensivos.Rows.Add()
                    dvgDefensivos.Rows(idx).Cells("CD_ID").Value = defensivo.Codigo
                    dvgDefensivos.Rows(idx).Cells("NR_RECEITUARIO").Value = defensivo.NumeroReceituario
                    dvgDefensivos.Rows(idx).Cells("CD_RESPONSAVEL").Value = defensivo.CodigoResponsavelTecnico
                    dvgDefensivos.Rows(idx).Cells("DT_CADASTRO").Value = defensivo.DataCadastro
                End If
            Next
            txtReceituario.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every pending id in one statement. For example, ids 14 and 15 give the filter CD_ID
    ''' IN (14,15). It does nothing when the list is empty, so no IN () filter is ever built.
    ''' </summary>
    Private Sub ApagarDefensivosPendentes()
        Try
            If _defensivosInseridos.Count = 0 Then Exit Sub

            Dim defensivosParaRemover As String = String.Join(",", _defensivosInseridos)

            Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS",
                              $"CD_ID IN ({defensivosParaRemover})")

            ' Clearing the list keeps a second discard from deleting the same ids again.
            _defensivosInseridos.Clear()
            CarregaGridDefensivos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the two button columns of the grid. Delete removes the row from the database after
    ''' confirmation. Edit loads the row into the input boxes and records its id, so the next
    ''' SalvarDefensivo updates it instead of inserting.
    ''' </summary>
    Private Sub dvgDefensivos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dvgDefensivos.CellClick
        Try
            ' Header clicks have a row index below zero and are ignored.
            If e.RowIndex < 0 Then Exit Sub
            Dim idDefensivo As Integer = dvgDefensivos.Rows(e.RowIndex).Cells("CD_ID").Value
            If e.ColumnIndex = dvgDefensivos.Columns("btnExcluirDefensivo").Index Then
                If MsgBox("Confirma exclusão do defensivo agrícola?",
                      vbQuestion + vbYesNo + vbDefaultButton2,
                      My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS",
                              $"CD_ID = {idDefensivo}")

                ' Clears edit mode when the row being edited is the one deleted, so a later save
                ' cannot update a row that no longer exists.
                If _idDefensivoEdicao = idDefensivo Then _idDefensivoEdicao = 0

                ' A deleted pending row must leave the list, because ApagarDefensivosPendentes
                ' would otherwise target it again.
                If _defensivosInseridos.Contains(idDefensivo) Then _defensivosInseridos.Remove(idDefensivo)

                CarregaGridDefensivos()
            ElseIf e.ColumnIndex = dvgDefensivos.Columns("btnEditarDefensivo").Index Then
                _idDefensivoEdicao = idDefensivo
                dvgDefensivos.Rows(e.RowIndex).Selected = True
                txtReceituario.Text = dvgDefensivos.Rows(e.RowIndex).Cells("NR_RECEITUARIO").Value.ToString
                txtResponsavelTecnico.Text = dvgDefensivos.Rows(e.RowIndex).Cells("CD_RESPONSAVEL").Value.ToString
                txtReceituario.Focus()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                         Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the status text of the order form named in frm_Chamou, read from ed_Status on the
    ''' quick-order form and txt_Status on the other two. Any other caller gives an empty string,
    ''' which matches neither blocked status.
    ''' </summary>
    Private Function GetStatusPedido() As String
        Select Case Variaveis.frm_Chamou
            Case "frm_Pedidos"
                Return frm_Pedidos.txt_Status.Text()
            Case "frm_Pedidos_Balcao"
                Return frm_Pedidos_Balcao.txt_Status.Text
            Case "frm_Pedidos_Rapido"
                Return frm_Pedidos_Rapido.ed_Status.Text()
            Case Else
                Return ""
        End Select
    End Function
End Class
