' Edits the commission rows of the seller currently open on frm_Vendedor, where each row pairs a
' seller entity, an optional material subgroup and a percentage under a per-seller item number
' CD_ITEM. Load reads the user's permissions, binds the recordsets to the shared connection and
' calls Novo(0); Shown then fills the header from frm_Vendedor and the grid. Toolbar buttons only
' send keystrokes, and the form's KeyDown dispatches each one to Novo, Gravar, Relatorio, Alterar,
' Excluir or Cancelar. Saving writes through TbVendedorItens and then reloads the item with
' Localizar, which consumes the shared Codigo_Pesquisado and ends in Controla_Botoes(4). That call
' fixes the button state and compares screen snapshots to log field changes, so both TbPermissoes
' and the snapshot arrays must be set up before any of these actions run.
Imports ADODB
Imports BD.Firebird
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels.Paginas
Imports Mivorio.Empresarial.Repositorio

Public Class frm_Vendedor_Comissao
    ''' <summary>
    ''' Used both to write an item in Gravar and to read one item in Localizar. Whether it is open
    ''' or closed decides whether Gravar must first open an empty table structure.
    ''' </summary>
    Private TbVendedorItens As Recordset = New Recordset
    Private TbVendedor_Total As Recordset = New Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are
    ''' read by Controla_Botoes, Relatorio and FormClosing, so it must be open before any of those
    ''' run.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Grid row index to reselect after the grid is reloaded. Row-selecting code in
    ''' Carrega_Grid_Itens only acts on values above zero, so 0 or -1 leave the default selection.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots compared in Controla_Botoes(4). Controla_Botoes(1) resets both to
    ''' one-element arrays, and a one-element previous snapshot means there is no baseline to
    ''' compare against yet.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}
    '****************** INICIO DAS FUNÇÕES DE USO GERAL ************************
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Permissions are looked up by this form's Name and the logged user's code, so
            ' renaming the form changes which permission row is found.
            Dim _Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, _Sql)
            _Sql = String.Empty
            ' All three flags false marks the form as read-only in its title. Any single right
            ' leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Carrega Imagens para os Botões ####################################################################################################################
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Indices are positions in the main form's shared image list (index 3 is not used
            ' here), so reordering that list changes these icons.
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

            'Fim Carrega Imagens para os Botões ####################################################################################################################
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button enabling for a mode: 1 for a blank new record, 3 for editing a loaded
    ''' one, 4 for the idle state after load, save, delete or cancel. Other values only update the
    ''' status text. Without any of the three rights, the mode is ignored and everything stays
    ''' locked. Habilita_Campo is called with 1 for editable states and with 2 otherwise.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                ' Não tem Permissão, nada será liberado
            Else
                Select Case Comando

                    Case 1    ' Novo

                        ' A new record opens only with the insert right. Excluir is enabled with
                        ' it because Excluir on a record without an ID just asks whether to drop
                        ' the entry.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots keeps the next mode-4 call from logging the new
                        ' record against whatever record was shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Vendedor.Enabled = True Then txt_Vendedor.Focus()
                        ' The next item number comes from Busca_MaxItem over CD_ITEM, limited to
                        ' the seller code shown on frm_Vendedor. This form therefore depends on
                        ' frm_Vendedor being loaded.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & frm_Vendedor.lbl_Cod.Text)
                        Formata_Campos()
                        ' Refreshes ed_Vendedor from frm_Vendedor, which Gravar and the duplicate
                        ' check read when saving.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3    ' Alterar

                        ' Without the edit right, mode 3 changes nothing and the idle button state
                        ' stays in place.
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

                    ' Idle state: fields locked, New and Edit follow the user's rights, and the
                    ' change log is updated.
                    Case 4    ' Gravar, Excluir e Cancelar
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False    ' Não permite Salvar enquando não faz Nenhuma alteração
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the fields are filled and locked. Changes
                        ' are written keyed by lbl_ID only when the previous snapshot holds more
                        ' than one value. Example: Novo resets the previous snapshot to one
                        ' element; loading a record runs mode 4 with no log and stores the loaded
                        ' values; editing and saving then runs mode 4 again and logs the
                        ' differences from those loaded values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_VENDEDORES_COMISSOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The current state becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Relatorio()
        Try
            ' A record without an ID is saved first. If the save fails validation the ID stays
            ' empty and no report is produced.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' Edit right with Editar disabled means the record is open for editing, so unsaved
                ' changes may exist.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report's selection formula limits it to the current seller's rows. It is set
            ' before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_VENDEDORES_COMISSOES.CD_VENDEDOR} = " & ed_Vendedor.Text

            Centra_Relatorio("rel_Vendedor_Comissao.lay", "DADOS DA COMISSÃO.", "Relatório de Comissão Agrupada")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Alterar()
        Try
            ' Keyboard shortcuts reach this method even when the button is disabled, so the button
            ' state is the permission check.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Vendedor.Enabled = True Then txt_Vendedor.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Cancelar()
        Try

            ' A saved record is reloaded from the database, discarding the on-screen edits. An
            ' unsaved one is cleared and the form returns to new-record mode.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Excluir()
        Try
            ' As in Alterar, the disabled button blocks the shortcut too.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then    ' Excluir
                If MsgBox("Confirma Exclusão do Vendedor : " & lbl_Vendedor.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia()
                ' Rows are identified by seller plus item number.
                Deleta_Dados("TBL_ENTIDADES_VENDEDORES_COMISSOES", "(CD_VENDEDOR = " & Val(ed_Vendedor.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Moves the grid selection to the row above the deleted one. Deleting row 0 gives
                ' -1, which Carrega_Grid_Itens ignores.
                Linha_Atual = Linha_Atual - 1
                ' Closes the gap left in the item numbers. For example, items 1, 2, 3 with 2
                ' deleted become 1 and 2.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Mode 2 closes TbVendedorItens, so the next Gravar opens an empty structure and
            ' inserts instead of updating the deleted row.
            Novo(2)
            If txt_Vendedor.Enabled = True Then txt_Vendedor.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Also guards the shortcut and the calls from Relatorio, Novo and FormClosing. Without
            ' save rights nothing is written.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab, and the DoEvents that follows lets it be processed. The focused
            ' field's leave and validation handlers then run before the checks below.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
            ' Formata_Campos keeps this field numeric. Text that CDbl cannot convert raises an
            ' exception that lands in the Catch block.
            If CDbl(txt_PrComissao.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, "% Comissão deve ser Maior que Zero.")

            ' Errors set here and by the field Validating handlers all live on the shared
            ' ErrorProvider. Any one left blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check applies only to new records. With a subgroup, seller plus entity
            ' plus subgroup must be unique. Without one, any row for that seller and entity blocks
            ' the insert. Example: if a row for seller 5, entity 10, subgroup 3 exists, a new
            ' entity 10 without a subgroup is refused, while entity 10 with subgroup 4 is allowed.
            If Not IsNumeric(lbl_ID.Text) Then
                If IsNumeric(txt_SubGrupo.Text) Then
                    If Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & Val(ed_Vendedor.Text) & " AND CD_ENTIDADE = " & Val(txt_Vendedor.Text) & " AND CD_SUBGRUPO = " & Val(txt_SubGrupo.Text)) > 0 Then
                        MsgBox("Já Existe um Vendedor Configurado com o Código Atual.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                Else
                    If Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & Val(ed_Vendedor.Text) & " AND CD_ENTIDADE = " & Val(txt_Vendedor.Text)) > 0 Then
                        MsgBox("Já Existe um Vendedor Configurado com o Código Atual.", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia()

            Dim _Sql As String = String.Empty

            With TbVendedorItens
                ' State 0 is closed. The WHERE CD_VENDEDOR = 0 query gives the table's columns
                ' with no rows so AddNew can insert. The Open omits the connection and relies on
                ' the one set in Load.
                If .State = 0 Then
                    _Sql = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE (CD_VENDEDOR = 0)"    ' Monta Estrutura da Tabela de Início
                    .Open(_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    _Sql = String.Empty
                End If

                ' For a saved record, the recordset is still positioned on the row Localizar
                ' loaded, so the assignments below update that row. The creating user is set only
                ' on insert, while the updating user is set every time.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_VENDEDOR").Value = ed_Vendedor.Text
                .Fields("CD_ENTIDADE").Value = txt_Vendedor.Text
                ' An empty or non-numeric subgroup is stored as NULL.
                If IsNumeric(txt_SubGrupo.Text) Then
                    .Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                Else
                    .Fields("CD_SUBGRUPO").Value = DBNull.Value
                End If

                .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)

                ' The update time is taken from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            'registro da gravação
            ' verifica se foi um novo registro ou uma atualização
            If Not IsNumeric(lbl_ID.Text) Then
                ' After an insert, the new ID comes from Busca_Identity. Both branches then reload
                ' the item by its CD_ITEM, which refills the fields and grid and runs
                ' Controla_Botoes(4).
                lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_VENDEDORES_COMISSOES")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Grid_Itens()

            ' When the global X_Novo_Registro_Item flag is set, a New keystroke is queued so a
            ' blank item follows each save.
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is open. A pending edit is discarded only when there is a current row to
            ' cancel.
            If TbVendedorItens.State = 1 AndAlso Not TbVendedorItens.BOF AndAlso Not TbVendedorItens.EOF Then TbVendedorItens.CancelUpdate()
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Localizar()

        Try
            ' Works from the shared Codigo_Pesquisado, which callers set just before calling. It
            ' is cleared after use, so a call with nothing pending does nothing.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia()

            Dim _Sql As String = String.Empty
            With TbVendedorItens
                ' The same recordset object is reused, so any earlier query must be closed before
                ' reopening.
                If .State = 1 Then .Close()


                ' The item is found by the seller on frm_Vendedor plus the item number. The view
                ' also supplies description and login columns the table lacks.
                _Sql = "SELECT * FROM DBO.SEL_ENTIDADES_VENDEDORES_COMISSOES WHERE (CD_VENDEDOR = " & Val(frm_Vendedor.lbl_Cod.Text) & ") AND (CD_ITEM = " & Val(Codigo_Pesquisado) & ")"
                .Open(_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                Codigo_Pesquisado = Nothing
                _Sql = String.Empty

                ' When nothing matches, only the idle button state is applied.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                End If


                ' Each value is copied only when the column holds a number or date, so a NULL
                ' column leaves the control as it was.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Vendedor.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                If IsNumeric(.Fields("PR_COMISSAO").Value) Then txt_PrComissao.Text = .Fields("PR_COMISSAO").Value


                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

            End With

            ' Header and grid are refreshed before mode 4, so the snapshot taken there holds the
            ' loaded record.
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            ' Comando 0 is a user request: it needs the New button enabled and offers to save
            ' while a record is being edited or created.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Comando 2 comes from Excluir. Closing the recordset makes the next save start from
            ' an empty structure.
            If Comando = 2 Then    'verifica se ainda persiste a conexão com o BD
                If TbVendedorItens.State = 1 Then TbVendedorItens.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ' Every header value is copied from the open frm_Vendedor form.
            ed_Vendedor.Text = frm_Vendedor.lbl_Cod.Text
            lbl_Solicitante.Text = frm_Vendedor.txt_Entidade.Text
            ' Uses that seller's registration date as dd/MM/yyyy, or the server date when the
            ' label does not hold a date.
            If IsDate(frm_Vendedor.lbl_DtCadastro.Text) = True Then
                ed_DtEmissao.Text = Format(CDate(frm_Vendedor.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            ed_Usuario.Text = frm_Vendedor.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            ' Non-numeric text, including empty, becomes 0 so CDbl in Gravar and the format step
            ' below receive a number.
            If IsNumeric(txt_PrComissao.Text) = False Then txt_PrComissao.Text = 0

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Carrega_Grid_Itens()
        Try
            ' A new DataSet and BindingSource are built on every call, replacing the grid's
            ' previous source.
            Dim Tabela_Itens As New DataSet
            Dim Origem_Dados_Itens As New BindingSource
            Dim _Sql As String = "SELECT * FROM DBO.SEL_ENTIDADES_VENDEDORES_COMISSOES WHERE (CD_VENDEDOR = " & Val(ed_Vendedor.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            ' Rows come from the view for the seller in ed_Vendedor, ordered by item number, so
            ' ed_Vendedor must be filled before this runs.
            Set_Data_Pesquisa(_Sql, Tabela_Itens, "SEL_ENTIDADES_VENDEDORES_COMISSOES")

            Origem_Dados_Itens.DataSource = Tabela_Itens
            Origem_Dados_Itens.DataMember = Tabela_Itens.Tables("SEL_ENTIDADES_VENDEDORES_COMISSOES").TableName
            dgv_Detalhamento.DataSource = Origem_Dados_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected first, because binding leaves the first row selected, and
                ' then the remembered row is selected.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Loading_Fim(False)
            _Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the seller's items to 1..n in ascending order. Each target number is either the
    ''' row's own number or one already vacated. Example: items 1, 3, 4 become 1, 2, 3 through 3→2
    ''' and 4→3. The client-side cursor keeps the original values while the updates run directly on
    ''' the connection.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb_Atualiza As New Recordset
            Dim _Sql As String
            With Tb_Atualiza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                _Sql = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE (CD_VENDEDOR = " & Val(ed_Vendedor.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Atualiza, _Sql)
                _Sql = String.Empty
                If .RecordCount > 0 Then
                    Dim Seq As Integer = 1
                    .MoveFirst()
                    While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES SET CD_ITEM = " & Seq & " WHERE (CD_VENDEDOR = " & Val(ed_Vendedor.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Seq = Seq + 1
                        .MoveNext()
                    End While
                End If

                .Close()
            End With

            Tb_Atualiza = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Columns are addressed by position and called before the first binding, so these are
            ' the grid's designer columns. Turning off auto generation stops later bindings from
            ' adding a column for every view field.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    '******************* FIM DAS FUNÇÕES DE USO GERAL ****************************************

    Private Sub frm_Vendedor_Comissao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is open. Each recordset is closed only if open, and then released.
            If TbVendedorItens.State = 1 Then TbVendedorItens.Close()
            TbVendedorItens = Nothing

            If TbVendedor_Total.State = 1 Then TbVendedor_Total.Close()
            TbVendedor_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Vendedor_Comissao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Every action arrives here as a key, including those sent by the toolbar buttons.
            ' Shifted variants are ignored, and Handled stays False so the key still reaches the
            ' focused control.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                If txt_Vendedor.Enabled = True Then txt_Vendedor.Focus()
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Vendedor.Enabled = True Then txt_Vendedor.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_VENDEDORES_COMISSOES", "SEL_ENTIDADES_VENDEDORES_COMISSOES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Vendedor_Comissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Vendedor_Comissao_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When opened from another form's link with a code to find, the item is loaded
                    ' directly. Localizar loads the header and grid itself, so only the column
                    ' setup and maximizing are done here and the steps below are skipped.
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        Me.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
            End Select

            ' Normal opening: the header is filled before the grid because the grid query filters
            ' by ed_Vendedor.
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    Private Sub frm_Vendedor_Comissao_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Permissions are loaded first because Novo(0) ends in Controla_Botoes, which reads
            ' them.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The connection and client-side cursor are set once here. Later Open calls omit the
            ' connection and depend on it.
            With TbVendedorItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbVendedor_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub frm_Vendedor_Comissao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The save prompt is shown only to users with the edit right. Editar disabled means a
            ' record is being edited or created.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then    'Estado de ALTERAÇÃO
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI form is closing, the form is disposed directly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Any error left on the ErrorProvider, for example from a save that failed
                ' validation, keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Like the other toolbar handlers below, this sends the key mapped to the action, so
            ' mouse and keyboard both go through the form's KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The item number is passed through Codigo_Pesquisado. The row index is kept so the
            ' same row is reselected after Localizar reloads the grid.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    '***************** INICIO DAS CLASSES DE SELEÇÃO EM CAMPOS DE DIGITAÇÃO ********************

    '******************************* Campo Vendedor *******************************
    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))    ' Somente Numeros
    End Sub


    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' An empty code sets the required-field error and clears the name label.
            If txt_Vendedor.Text = String.Empty Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
                lbl_Vendedor.Text = String.Empty
                Exit Sub
            End If

            ' Text equal to Txt_DescCampo is left unvalidated.
            If (txt_Vendedor.Text = Txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Vendedor As New Recordset
                Dim _Sql As String
                With Tb_Vendedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code must be an entity flagged X_VENDEDOR = 1 and meet the extra
                    ' condition from Get_Filtro_Entidade_Filial.
                    _Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Val(txt_Vendedor.Text) & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Vendedor, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.")
                        ' Cancelling keeps focus in the field until a valid seller is entered.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        ' An empty message clears this field's error on the shared ErrorProvider.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, String.Empty)
                    End If
                    .Close()
                End With
                Tb_Vendedor = Nothing
            Else
                lbl_Vendedor.Text = String.Empty
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try

            ' Stores this form's name in frm_Nome before opening the seller search form.
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    '******************************* Campo Percentual de Comissão *******************************
    Private Sub txt_PrComissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus
        ComFocus(Me, txt_PrComissao, "Informa o Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus
        SemFocus(Me, txt_PrComissao, 1)
    End Sub

    Private Sub txt_PrComissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' Unlike the integer fields, the current text is passed along with the typed character.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrComissao.KeyDown
        ' Enter formats the percentage and offers to save straight away. Gravar still checks that
        ' the save button is enabled.
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_PrComissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If txt_PrComissao.Text = Txt_DescCampo Then Exit Sub
            ' Only clears the error for a positive value. A zero percentage is reported by Gravar,
            ' not here, and non-numeric text raises an exception handled below.
            If CDbl(txt_PrComissao.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, String.Empty)
            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    '******************************* Campo SubGrupo *******************************
    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))    ' Somente Numeros
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The search key opens the same subgroup search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)    'SubGrupo
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub


    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If (txt_SubGrupo.Text = Txt_DescCampo) Then Exit Sub

            ' The subgroup is optional: non-numeric text, including empty, clears the label and
            ' any error. A number must exist in TBL_MATERIAIS_SUBGRUPO.
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_SubGrupo As New Recordset
                Dim _Sql As String
                With Tb_SubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    _Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(txt_SubGrupo.Text)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_SubGrupo, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.")
                        ' A missing code keeps focus in the field until it is corrected or
                        ' cleared.
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, String.Empty)
                    End If
                    .Close()
                End With

                Tb_SubGrupo = Nothing
            Else
                lbl_SubGrupo.Text = String.Empty
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, String.Empty)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try

            ' Stores this form's name in frm_Nome before opening the subgroup search form.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine &
                "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub


    '***************** FIM DAS CLASSES DE SELEÇÃO EM CAMPOS DE DIGITAÇÃO ********************

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        ' The same "CHAMOU_CADASTRO" flag this form's Shown handler checks is set here, along with
        ' the code to open, before frm_Vendedor is shown modally.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Vendedor.Text) Then Codigo_Pesquisado = txt_Vendedor.Text
        CentraMDIFilho_Modal(frm_Vendedor)
        ' After the modal form closes, validation runs again to refresh the seller name. The
        ' Cancel flag it sets is not read here.
        If IsNumeric(txt_Vendedor.Text) Then
            Dim be As New System.ComponentModel.CancelEventArgs
            txt_Vendedor_Validating(Me, be)
            txt_Vendedor.Focus()
        End If
    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' Same pattern as the seller link, for the subgroup registration form.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_SubGrupo.Text) Then Codigo_Pesquisado = txt_SubGrupo.Text
        CentraMDIFilho_Modal(frm_Materiais_SubGrupo)
        If IsNumeric(txt_SubGrupo.Text) Then
            Dim be As New System.ComponentModel.CancelEventArgs
            txt_SubGrupo_Validating(Me, be)
            txt_SubGrupo.Focus()
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is opened only for a saved record, one with a numeric ID.
        If IsNumeric(lbl_ID.Text) Then   ' Tem que existir o Cabeçalho
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
End Class
