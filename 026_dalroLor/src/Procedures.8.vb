' Prepares a search form, shows it as a modal dialog, and afterwards decides whether to keep or
' dispose it. Before the dialog it wires the grid's event handlers and selection mode and rebuilds
' the toolbar buttons without duplicates. It then reads the user's permission row for the calling
' form, which sets the default ordering, the hide flag and two shared values. Much of its state
' lives in module-level globals (the grid, filter panel, text box, buttons, ordering and caller
' names), which other code reads while the dialog is open. After the dialog closes it re-reads the
' hide flag to choose between disposing the form and keeping it for reuse.
Imports ADODB

Partial Public Module Procedures
    ''' <summary>
    ''' Opens Formulario_Abrir modally as a search for the caller named by Nome_Formulario.
    ''' X_Configurar_Grupo selects group-based column setup, and manterNomeForm keeps the caller's
    ''' name in frm_Chamou during the dialog. Because a form that isn't disposed is reused on the
    ''' next call, every step that adds handlers, buttons or title text first checks for what an
    ''' earlier call already put there.
    ''' </summary>
    Public Sub Centra_Pesquisa(ByVal Formulario_Abrir As Form, Optional ByVal Nome_Formulario As String = "", Optional ByVal X_Configurar_Grupo As Boolean = False, Optional manterNomeForm As Boolean = False)

        Try

            If IsNumeric(Cod_Grupo_Usuario) Then

                ' The caller's False is overridden to True when the user's group is numeric and
                ' the group list holds an entry for this form; nothing here ever turns a True back
                ' to False.
                If Lista_Pesquisa_Configurada_Grupo_Usuario.Where(Function(x) x.Formulario = Formulario_Abrir.Name).Count > 0 Then
                    X_Configurar_Grupo = True
                End If
            End If

            ' Shared values from an earlier search are cleared, so the ordering and caller name
            ' only ever come from this call.
            frm_Chamou = ""
            Ds_OrderBy = ""
            Formulario_Abrir.ShowInTaskbar = False
            Formulario_Abrir.MinimizeBox = False
            Formulario_Abrir.WindowState = FormWindowState.Maximized
            Formulario_Abrir.AutoScroll = True
            ' KeyPreview lets the form see key presses before the focused control does.
            Formulario_Abrir.KeyPreview = True
            Nome_Formulario_MDI = Nome_Formulario

            Dim Ctrl_Nav_Pesq As Object


            Dim X_Existe_Button As Boolean = False
            Dim X_Existe_Button_Filtro As Boolean = False
            Dim X_Existe_Button_Configura_Combo As Boolean = False
            Dim X_Existe_Button_Ocultar As Boolean = False
            Dim X_Existe_Button_Grid_Grupo As Boolean = False

            ' This flag picks one of two column-setup paths for the whole method: the new one
            ' stores the form in Formulario_Pesquisa, the old one adds a column button and saves
            ' and restores column positions.
            Dim novaConfiguracaoColunasGrid = Funcoes.IsUtilizarNovaConfiguracaoColunasGrid(Formulario_Abrir.Name)

            ' Only direct children of the form are scanned here; panels are searched one level
            ' deeper further down, so a grid nested inside another container is not found.
            For Each Ctrl As Object In Formulario_Abrir.Controls

                If Ctrl.Name = "dgv_Pesquisa" Then

                    dgv_Pesquisa = Nothing
                    ' The module-level grid now points at this form's grid, so the shared handlers
                    ' and later checks work on the dialog being opened.
                    dgv_Pesquisa = Ctrl

                    ' Removing each handler before adding it keeps exactly one subscription when a
                    ' reused form comes back; removing a handler that isn't attached does nothing.
                    RemoveHandler dgv_Pesquisa.ColumnHeaderMouseClick, AddressOf dgv_Pesquisa_ColumnHeaderMouseClick
                    RemoveHandler dgv_Pesquisa.CellFormatting, AddressOf dgv_Pesquisa_CellFormatting
                    AddHandler dgv_Pesquisa.ColumnHeaderMouseClick, AddressOf dgv_Pesquisa_ColumnHeaderMouseClick
                    AddHandler dgv_Pesquisa.CellFormatting, AddressOf dgv_Pesquisa_CellFormatting

                    ' The test uses the global frm_Nome, not the form's own name. Its first 8
                    ' characters are compared, so "frm_Rel_Financeiro" takes the report branch, as
                    ' any name starting with "frmRelat" does.
                    Select Case Mid(frm_Nome, 1, 8)
                        Case "frm_Rel_", "frmRelat"
                            Ctrl.MultiSelect = True
                        Case Else

                            Select Case frm_Nome

                                Case "frm_Tabela_Precos_Itens", _
                                     "enviar_Email", _
                                     "frm_Notas_Faturamento_Danfe", _
                                     "frm_Outras_Notas_Danfe", _
                                     "frm_Email", _
                                     "frm_Email_Copia_Oculta", _
                                     "frm_Clientes_Vendedores", _
                                     "frm_Financeiro_Baixa_Titulos", _
                                     "frm_Historico_Clientes", _
                                     "frm_Historico_Fornecedor", _
                                     "frm_Importar_Lancamentos", _
                                     "frm_Importar_Lancamentos_Faturamento", _
                                     "frm_Importar_Lancamentos_Outras", _
                                     "frm_Financeiro_Baixa_Titulos_FrPagto", _
                                     "frm_Financeiro_Baixa_Titulos_Grupos", _
                                     "frm_Notas_Faturamento_Mensagem", _
                                     "frm_Outras_Notas_Mensagem", _
                                     "frm_Financeiro_Baixa_Titulos_Carteira", _
                                     "frm_Materiais_Forma_Pagamento_Autorizada_FrPagto", _
                                     "frm_Entidades_Forma_Pagamento_Autorizada_FrPagto", _
                                     "frm_Consulta_Estoque", _
                                     "frm_Materiais_Manutencao", _
                                     "frm_Financeiro_Cheques_Recebidos_Baixas", _
                                     "frm_Financeiro_Cheques_Emitidos_Baixas", _
                                     "frm_Consulta_Estoque_Simplificado", _
                                     "frm_Entidades_Carteiras_Autorizada_Carteira", _
                                     "frm_Financeiro_Saldos_Conta_Corrente", _
                                     "frm_Tipo_Documentos_CFOP", _
                                     "frm_Materiais_Conferencia_Estoque", _
                                     "frm_Materiais_Conferencia_Estoque_Marca", _
                                     "frm_Ordem_Producao_Impressao_Coletiva", _
                                     "frm_Pedidos_Impressao_Coletiva", _
                                     "frm_Materiais_Atualiza_Estoque_Minimo_Filial", _
                                     "frm_NFe_Gerenciamento_Transportador", _
                                     "frm_Financeiro_Agrupamento_Fatura_FrPagto", _
                                     "frm_Financeiro_Agrupamento_Fatura_Carteira", _
                                     "frm_Entidades_Manutencao", _
                                     "frm_Compras_Cotacao_Multipla", _
                                     "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Tipo_Orcamento", _
                                     "frm_Recalcula_Estoque", _
                                     "frm_Materiais_Manutencao_Estoque_Auditado", _
                                     "frm_Materiais_Manutencao_Estoque_Auditado_Marca", _
                                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal", _
                                     "frm_Busca_Ordem_Servico_Pendentes", _
                                     "frm_Aviso_Estoque_Minimo", _
                                     "frm_Rel_Financeiro", _
                                     "frm_Importar_NFe_NotaFiscal_Entrada_Multi", _
                                     "frm_Financeiro_Acerto_Cooperados", _
                                     "frm_Clientes", _
                                     "frm_Regiao", _
                                     "frm_Documento_Bonificacao", _
                                     "frm_Rel_Contabil", _
                                     "frm_Carteira", _
                                     "frm_Forma_Pagamento", _
                                     "frm_Rel_Materiais_Requisicao", _
                                     "frm_Materiais_Promocao_FrPagto", _
                                     "frm_Materiais_Promocao_Agrupamento_FrPagto", _
                                     "frm_Financeiro_Manutencao_Filial", _
                                     "frm_Financeiro_Manutencao_Entidade", _
                                     "frm_Financeiro_Manutencao_ContaCorrente", _
                                     "frm_Financeiro_Manutencao_Grupos", _
                                     "frm_Financeiro_Manutencao_FrPagto", _
                                     "frm_Financeiro_Manutencao_Carteira", _
                                     "frm_Financeiro_Manutencao_Moeda", _
                                     "frm_Materiais_Etiquetas_Localizacao_Estoque", _
                                     "frm_Materiais_Etiquetas_Produtos", _
                                     "frm_Materiais_Etiquetas_SubGrupo", _
                                     "frm_Materiais_Etiquetas_Marca", _
                                     "frm_Materiais_Etiquetas_NotaFiscal_Entrada", _
                                     "frm_Materiais_Etiquetas_NotaFiscal_Venda", _
                                     "frm_Materiais_Etiquetas_OutrasNotas", _
                                     "frm_Materiais_Etiquetas_Pedidos", _
                                     "frm_Materiais_Etiquetas_TabelaDePrecos", _
                                     "frm_Materiais_Etiquetas_Nome_Promocao", _
                                     "frmAcertoFinanceiroPesquisaTitulosCheques", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesCarteira", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesEntidade", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesFormaPagamento", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesGrupo", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesVendedor", _
                                     "frmAcertoFinanceiroPesquisaTitulosChequesVendedorPrincipal", _
                                     "frm_Tabela_Precos_Manutencao_Tabela_de_Precos", _
                                     "frm_Tabela_Precos_Manutencao_Produtos", _
                                     "frm_Notas_Faturamento_Dinamico_Grupos", _
                                     "frm_Outras_Notas_Dinamico_Grupos", _
                                     "frm_Pedidos_Faturamento_Agrupado", _
                                     "frm_Painel_Gerencial_TipoItem", _
                                     "frmFlexConfiguracoes", _
                                     "frm_Painel_Gerencial", _
                                     "frm_Simulador_Venda", _
                                     "frm_Financeiro_Boletos_Impressao_Coletiva", _
                                     "frm_Financeiro_Boletos_Impressao_Coletiva_Grupos", _
                                     "frm_ControleEntrega", _
                                     "frm_Compras_Sugestao", _
                                     "frm_ControleEntregaMontagemCarga", _
                                     "frm_ControleEntregaConferencia", _
                                     "frmFinanceiroContaCorrenteCarteiraVinculada_Carteira", _
                                     "frm_Volumetria"

                                    ' Only the forms listed here allow selecting several rows;
                                    ' every other form is limited to one.
                                    Ctrl.MultiSelect = True
                                Case Else
                                    Ctrl.MultiSelect = False
                            End Select

                    End Select

                    ' Runs once for each control named dgv_Pesquisa, after its selection mode is
                    ' set.
                    RestaurarGridPesquisa(Formulario_Abrir, Nome_Formulario, Ctrl)

                End If

                Select Case Formulario_Abrir.Name

                    Case "frm_PesqMateriais_Gravar_Itens-"

                        ' A form with exactly this name skips the panel and toolbar scan; it only
                        ' gets a fresh filter button, which is placed on no toolbar.
                        btn_Adiciona_Filtro = New ToolStripButton

                    Case Else

                        ' TypeName gives the exact runtime class name, so a class derived from
                        ' Panel does not match and its children are not scanned.
                        If TypeName(Ctrl) = "Panel" Then


                            If Ctrl.Name = "pnl_Filtros_Pesquisa" Then

                                pnl_Filtros_Pesquisa = Nothing
                                ' The global is only replaced when the form has such a panel;
                                ' otherwise it keeps the value it already had.
                                pnl_Filtros_Pesquisa = Ctrl

                            End If

                            For Each Ctrl_Nav As Object In Ctrl.Controls

                                ' The text box is looked for inside every panel, not just
                                ' pnl_Filtros_Pesquisa.
                                If Ctrl_Nav.Name = "txt_Texto" Then

                                    txt_Texto_Pesquisa = Nothing
                                    txt_Texto_Pesquisa = Ctrl_Nav

                                End If

                                If TypeName(Ctrl_Nav) = "BindingNavigator" Then

                                    ' The navigator is kept so its two permission-dependent
                                    ' buttons can be removed later if no permission row is found.
                                    Ctrl_Nav_Pesq = Ctrl_Nav

                                    If Not novaConfiguracaoColunasGrid Then
                                        ' The column button is built only on the old path, so on
                                        ' the new path btn_Colunas_Grid keeps whatever it held
                                        ' before.
                                        btn_Colunas_Grid = New ToolStripButton
                                        btn_Colunas_Grid.Name = "btn_Configura_Coluna_Grid"
                                        btn_Colunas_Grid.ToolTipText = "Configurar Visualização das Colunas"
                                        btn_Colunas_Grid.Image = frm_Principal.img_Menus.Images(113)
                                    End If

                                    ' New button instances are created on every call; the toolbar
                                    ' is then cleared of older copies by name before these are
                                    ' added.
                                    btn_Configura_Combo_Filtro = New ToolStripButton
                                    btn_Configura_Combo_Filtro.Name = "btn_Configura_Combo_Filtro"
                                    btn_Configura_Combo_Filtro.ToolTipText = "Definir Filtro Atual como Padrão para Pesquisa"
                                    btn_Configura_Combo_Filtro.Image = frm_Principal.img_Menus.Images(150)

                                    btn_Ocultar_Pesquisa = New ToolStripButton
                                    btn_Ocultar_Pesquisa.Name = "btn_Ocultar_Pesquisa"
                                    btn_Ocultar_Pesquisa.ToolTipText = "Ocultar/Manter Dados da Pesquisa ao Fechar Janela"
                                    btn_Ocultar_Pesquisa.Image = frm_Principal.img_Menus.Images(152)

                                    btn_Adiciona_Filtro = New ToolStripButton
                                    btn_Adiciona_Filtro.Name = "btn_Adiciona_Filtro"
                                    btn_Adiciona_Filtro.ToolTipText = "Filtro Múltiplo"
                                    btn_Adiciona_Filtro.CheckOnClick = True
                                    btn_Adiciona_Filtro.Image = frm_Principal.img_Menus.Images(132)

                                    btn_Configura_Coluna_Grid_Grupo = New ToolStripButton
                                    btn_Configura_Coluna_Grid_Grupo.Name = "btn_Configura_Coluna_Grid_Grupo"
                                    btn_Configura_Coluna_Grid_Grupo.ToolTipText = "Habilitar Visualização das Colunas - Por Grupo"
                                    btn_Configura_Coluna_Grid_Grupo.Image = frm_Principal.img_Menus.Images(164)

                                    ' Buttons are matched by Name, the same key RemoveByKey uses
                                    ' below, so a reused form ends up with one copy of each button
                                    ' and not two.
                                    For I_X As Integer = 0 To Ctrl_Nav.Items.Count - 1

                                        If Ctrl_Nav.Items(I_X).Name = "btn_Configura_Coluna_Grid" Then
                                            X_Existe_Button = True
                                        End If

                                        If Ctrl_Nav.Items(I_X).Name = "btn_Adiciona_Filtro" Then
                                            X_Existe_Button_Filtro = True
                                        End If

                                        If Ctrl_Nav.Items(I_X).Name = "btn_Configura_Combo_Filtro" Then
                                            X_Existe_Button_Configura_Combo = True
                                        End If

                                        If Ctrl_Nav.Items(I_X).Name = "btn_Ocultar_Pesquisa" Then
                                            X_Existe_Button_Ocultar = True
                                        End If

                                        If Ctrl_Nav.Items(I_X).Name = "btn_Configura_Coluna_Grid_Grupo" Then
                                            X_Existe_Button_Grid_Grupo = True
                                        End If

                                    Next I_X

                                    ' The old column button is removed only on the old path, since
                                    ' only that path adds it again.
                                    If Not novaConfiguracaoColunasGrid Then
                                        If X_Existe_Button Then
                                            Ctrl_Nav.Items.RemoveByKey("btn_Configura_Coluna_Grid")
                                        End If
                                    End If

                                    If X_Existe_Button_Filtro Then
                                        Ctrl_Nav.Items.RemoveByKey("btn_Adiciona_Filtro")
                                    End If

                                    If X_Existe_Button_Configura_Combo Then
                                        Ctrl_Nav.Items.RemoveByKey("btn_Configura_Combo_Filtro")
                                    End If

                                    If X_Existe_Button_Ocultar Then
                                        Ctrl_Nav.Items.RemoveByKey("btn_Ocultar_Pesquisa")
                                    End If

                                    If X_Existe_Button_Grid_Grupo Then
                                        Ctrl_Nav.Items.RemoveByKey("btn_Configura_Coluna_Grid_Grupo")
                                    End If

                                    ' Column buttons need the global
                                    ' X_Permitir_Configurar_Colunas; the group button also needs a
                                    ' numeric user group, the same test that can force group setup
                                    ' earlier.
                                    If X_Permitir_Configurar_Colunas Then
                                        If Not novaConfiguracaoColunasGrid Then
                                            Ctrl_Nav.Items.Add(btn_Colunas_Grid)
                                        End If
                                        If IsNumeric(Cod_Grupo_Usuario) Then
                                            Ctrl_Nav.Items.Add(btn_Configura_Coluna_Grid_Grupo)
                                        End If

                                    End If
                                    ' The filter button is always added when a navigator is found,
                                    ' whatever the permissions.
                                    Ctrl_Nav.Items.Add(btn_Adiciona_Filtro)

                                    ' Column setup runs inside the loop, once for each navigator
                                    ' found in a panel.
                                    If novaConfiguracaoColunasGrid Then
                                        Formulario_Pesquisa = Formulario_Abrir
                                    Else
                                        Configura_Colunas_Pesquisa(Formulario_Abrir, X_Configurar_Grupo)
                                    End If

                                    ' These flags now record that the buttons are on the toolbar,
                                    ' so the no-permission branch below knows to take them off
                                    ' again. For example, if the caller name is "frm_Clientes" and
                                    ' the query returns no row, both buttons are added here and
                                    ' removed there.
                                    If Trim(Nome_Formulario_MDI) <> "" Then
                                        X_Existe_Button_Configura_Combo = True
                                        Ctrl_Nav.Items.Add(btn_Configura_Combo_Filtro)
                                    End If

                                    If Trim(Nome_Formulario_MDI) <> "" Then
                                        X_Existe_Button_Ocultar = True
                                        Ctrl_Nav.Items.Add(btn_Ocultar_Pesquisa)
                                    End If

                                    Try
                                        ' A grid with zero rows gives the filter button nothing to
                                        ' act on, so it starts disabled; any error in this check
                                        ' is ignored.
                                        If Not IsNothing(dgv_Pesquisa) AndAlso dgv_Pesquisa.RowCount <= 0 Then
                                            btn_Adiciona_Filtro.Enabled = False
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If

                            Next

                        End If

                End Select

            Next

            ' Called with 0 before the dialog and with 1 after it, only on the old column path.
            If Not novaConfiguracaoColunasGrid Then
                Salvar_Localiza_Posicao_Coluna_Grid(Formulario_Abrir, 0)
            End If

            Dim X_MRegistro As New ADODB.Recordset

            Dim vSql As String = ""

            Dim X_Oculta_Pesquisa As Boolean

            X_MRegistro.ActiveConnection = CnBanco
            ' A client-side cursor loads all matching rows, which gives RecordCount an exact value
            ' for the checks below.
            X_MRegistro.CursorLocation = CursorLocationEnum.adUseClientBatch

            ' With per-branch permissions, the row must also match the current branch and company.
            ' Either way, single quotes in the form name are doubled so the name stays inside its
            ' SQL string literal.
            If X_Permissoes_Usuario_por_Filial Then

                vSql = "SELECT dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.DS_CAMPO_ORDENAR, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.X_OCULTA_PESQUISA, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.X_METODO, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CAMPO " & _
                       "FROM dbo.TBL_USUARIOS_PERMISSOES_FILIAIS INNER JOIN dbo.TBL_FORMULARIOS ON dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FORMULARIO = dbo.TBL_FORMULARIOS.CD_FORMULARIO " & _
                       "WHERE (dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_FORMULARIOS.DS_NOMEFORM = '" & Replace(Nome_Formulario, "'", "''") & "' AND dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FILIAL = '" & Codigo_Filial & "' AND dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_EMPRESA = '" & Codigo_Empresa & "')"
            Else
                vSql = "SELECT dbo.TBL_USUARIOS_PERMISSOES.DS_CAMPO_ORDENAR, dbo.TBL_USUARIOS_PERMISSOES.X_OCULTA_PESQUISA, dbo.TBL_USUARIOS_PERMISSOES.X_METODO, dbo.TBL_USUARIOS_PERMISSOES.CD_CAMPO " & _
                       "FROM dbo.TBL_USUARIOS_PERMISSOES INNER JOIN dbo.TBL_FORMULARIOS ON dbo.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO = dbo.TBL_FORMULARIOS.CD_FORMULARIO " & _
                       "WHERE (dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_FORMULARIOS.DS_NOMEFORM = '" & Replace(Nome_Formulario, "'", "''") & "' )"
            End If

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, X_MRegistro, vSql)
            vSql = String.Empty

            ' Only the current row of the result is read, so if more than one row matches, the
            ' rest are ignored.
            If X_MRegistro.RecordCount > 0 Then

                ' The hide flag is kept locally; the field code and method are written to the
                ' globals Codigo_Campo and X_Metodo for use while the dialog is open.
                X_Oculta_Pesquisa = X_MRegistro.Fields("X_OCULTA_PESQUISA").Value
                Codigo_Campo = X_MRegistro.Fields("CD_CAMPO").Value
                X_Metodo = X_MRegistro.Fields("X_METODO").Value

                Try
                    ' An ordering is taken only when the value is neither null nor blank;
                    ' otherwise Ds_OrderBy stays empty from the reset at the start, and any
                    ' conversion error is ignored.
                    If Not IsDBNull(X_MRegistro.Fields("DS_CAMPO_ORDENAR").Value) Then
                        If Trim(X_MRegistro.Fields("DS_CAMPO_ORDENAR").Value) <> "" Then
                            Ds_OrderBy = X_MRegistro.Fields("DS_CAMPO_ORDENAR").Value
                        End If
                    End If
                Catch

                End Try

            Else
                ' The navigator is Nothing when no BindingNavigator was found in a panel, and then
                ' there is nothing to remove.
                If Not Ctrl_Nav_Pesq Is Nothing Then
                    If X_Existe_Button_Configura_Combo Then
                        Ctrl_Nav_Pesq.Items.RemoveByKey("btn_Configura_Combo_Filtro")
                    End If
                    If X_Existe_Button_Ocultar Then
                        Ctrl_Nav_Pesq.Items.RemoveByKey("btn_Ocultar_Pesquisa")
                    End If
                End If
            End If

            Select Case Formulario_Abrir.Name

                ' Only this form registers itself in TBL_FORMULARIOS when it is missing, with
                ' module code "1".
                Case "frm_Receituarios"

                    Dim wFormul As String = ""
                    Dim TX_Cod_Formulario As Long = 0


                    Select Case Formulario_Abrir.Name

                        Case "frm_Receituarios"

                            wFormul = "1"

                    End Select


                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Programa esta Cadastrado."

                    ' DoEvents lets the status bar repaint between the slow database steps.
                    Application.DoEvents()

                    ' The count is by form name, so once the insert below has run, later calls
                    ' skip this whole block.
                    If Busca_Count("TBL_FORMULARIOS", "DS_NOMEFORM = '" & Replace(Formulario_Abrir.Name, "'", "''") & "'") <= 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Novo Programa."

                        Application.DoEvents()

                        CnBanco.Execute("INSERT DBO.TBL_FORMULARIOS (    CD_USUARIO,             CD_USUARIOAT,           CD_MODULO,           DS_FORMULARIO,                   DS_NOMEFORM,                DT_CADASTRO, DT_ATUALIZACAO) VALUES                     (" & _
                                        Codigo_Usuario & ", " & _
                                        Codigo_Usuario & ", " & _
                                        wFormul & ", '" & _
                                        Replace(Formulario_Abrir.Text, "'", "''") & "', '" & _
                                        Replace(Formulario_Abrir.Name, "'", "''") & "', GETDATE(),   GETDATE())")


                        frm_Principal.st_Status.Text = "Aguarde... Gerando Permissão Usuário Master."

                        Application.DoEvents()


                        ' The identity is read right after the insert so that it returns the key
                        ' of the row just created.
                        TX_Cod_Formulario = Busca_Identity("TBL_FORMULARIOS")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Permissões do Programa ao Usuário Master."

                        Application.DoEvents()

                        ' This turns on all rights for user code 0 on the new form, but it only
                        ' changes rows that already exist; it inserts none.
                        CnBanco.Execute("UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_EXCLUIR = 1, X_ALTERAR = 1, X_INCLUIR = 1 WHERE CD_CODUSUARIO = 0 AND CD_FORMULARIO = " & TX_Cod_Formulario)

                    End If

            End Select


            If X_Oculta_Pesquisa Then

                If Not btn_Ocultar_Pesquisa Is Nothing Then
                    ' A stored hide flag shows as a checked button, and only when the button
                    ' exists.
                    btn_Ocultar_Pesquisa.CheckState = CheckState.Checked
                End If

            End If

            'Ajuste Não incluido nome da Filial no topo da tela
            If Formulario_Abrir.Name <> "frm_Empresa_Selecao" Then

                ' The check keeps a reused form from stacking the suffix: a title "Clientes" with
                ' branch 2 becomes "Clientes [Filial: 2]", and the next call finds that text and
                ' leaves the title alone.
                If Formulario_Abrir.Text.IndexOf(" [Filial: " & Codigo_Filial & "]") < 0 Then
                    Formulario_Abrir.Text = Formulario_Abrir.Text & " [Filial: " & Codigo_Filial & "]"
                End If

            End If


            If Trim(Formulario_Abrir.Name) = "frm_PesqEntidades" Then

                ' The first call through this path just records its caller.
                If Trim(Ds_Ultimo_Form_Pesq_Entidades) = "" Then
                    Ds_Ultimo_Form_Pesq_Entidades = Nome_Formulario
                End If

                ' When a different caller opens the shared entity search, its old results are
                ' dropped. Example: last "frm_Clientes", now "frm_Pedidos", so the grid is cleared
                ' and "frm_Pedidos" is stored.
                If Trim(Ds_Ultimo_Form_Pesq_Entidades) <> Trim(Nome_Formulario) Then
                    frm_PesqEntidades.dgv_Pesquisa.DataSource = Nothing
                    Ds_Ultimo_Form_Pesq_Entidades = Nome_Formulario
                End If

            End If

            If manterNomeForm Then
                ' frm_Chamou was cleared at the start and holds the caller name only when the
                ' caller asks for it.
                frm_Chamou = Nome_Formulario_MDI
            End If

            ' Cleared before the dialog so that a True read after it closes can only come from
            ' this dialog.
            SelecionouRegistroPesquisa = False

            AlterarTelasConformeRamoAtividade(Formulario_Abrir)

            ' ShowDialog blocks until the form closes; everything below runs afterward.
            Formulario_Abrir.ShowDialog()

            'Limpando a OrderBy apos fechar pesquisa
            Ds_OrderBy = ""

            X_MRegistro.Close()
            X_MRegistro.Open()

            ' Decides whether the form is disposed. For the listed callers and the generic search
            ' forms the flag is forced to False; for other forms it is re-read from the database.
            Select Case Nome_Formulario

                Case "frm_Materiais_Unidade"

                    X_Oculta_Pesquisa = X_Oculta_Pesquisa

                Case "frm_Regiao", "frm_Financeiro_Moedas", "frm_Carteira", "frm_Atividade_Federal",
                    "frm_Configuracoes_Importar_Folha_Pagamento", "frm_Importar_Folha_Pagamento", "frm_Usuarios", "frm_Tipo_Embalagem",
                    "frm_Status", "frm_PDV_Impressoras_Modelo", "frm_Origem", "frm_Mensagem", "frm_Materiais_Tipos", "frm_Materiais_Modelo",
                    "frm_Materiais_Genero", "frm_Materiais_Formas_Dispositivo_Peso", "frm_Materiais_Formas",
                    "frm_Materiais_Classificacao", "frm_Materiais_Marca",
                    "frm_Formularios_Modulos", "frm_Entidades_Grupos", "frm_Materiais_Classificacao_Item"

                    ' These callers never keep their search, so their form is always disposed
                    ' below.
                    X_Oculta_Pesquisa = False

                Case Else

                    Select Case Formulario_Abrir.Name

                        Case "frm_PesqPadrao", "frm_PesqPadrao_Tres_Colunas"

                            X_Oculta_Pesquisa = False

                        Case Else

                            ' The same permission query as before, now run after the dialog
                            ' closes. The decision therefore uses the flag stored at that moment,
                            ' and if no row is found the value read before the dialog is kept.
                            If X_Permissoes_Usuario_por_Filial Then

                                vSql = "SELECT dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.DS_CAMPO_ORDENAR, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.X_OCULTA_PESQUISA, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.X_METODO, dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CAMPO " & _
                                        "FROM dbo.TBL_USUARIOS_PERMISSOES_FILIAIS INNER JOIN dbo.TBL_FORMULARIOS ON dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FORMULARIO = dbo.TBL_FORMULARIOS.CD_FORMULARIO " & _
                                        "WHERE (dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_FORMULARIOS.DS_NOMEFORM = '" & Replace(Nome_Formulario, "'", "''") & "' AND dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_FILIAL = '" & Codigo_Filial & "' AND dbo.TBL_USUARIOS_PERMISSOES_FILIAIS.CD_EMPRESA = '" & Codigo_Empresa & "')"
                            Else
                                vSql = "SELECT dbo.TBL_USUARIOS_PERMISSOES.DS_CAMPO_ORDENAR, dbo.TBL_USUARIOS_PERMISSOES.X_OCULTA_PESQUISA, dbo.TBL_USUARIOS_PERMISSOES.X_METODO, dbo.TBL_USUARIOS_PERMISSOES.CD_CAMPO " & _
                                         "FROM dbo.TBL_USUARIOS_PERMISSOES INNER JOIN dbo.TBL_FORMULARIOS ON dbo.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO = dbo.TBL_FORMULARIOS.CD_FORMULARIO " & _
                                         "WHERE (dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_FORMULARIOS.DS_NOMEFORM = '" & Replace(Nome_Formulario, "'", "''") & "' )"
                            End If

                            ' The recordset must be closed before it can be opened again with the
                            ' new query.
                            X_MRegistro.Close()

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, X_MRegistro, vSql)
                            vSql = String.Empty

                            If X_MRegistro.RecordCount > 0 Then

                                X_Oculta_Pesquisa = X_MRegistro.Fields("X_OCULTA_PESQUISA").Value

                            End If

                    End Select

            End Select


            ' The recordset is released on both paths before the form is dealt with.
            X_MRegistro.Close()
            X_MRegistro = Nothing

            If Not novaConfiguracaoColunasGrid Then
                Salvar_Localiza_Posicao_Coluna_Grid(Formulario_Abrir, 1)
            End If

            Try
                ' A form whose hide flag is set is not disposed and is reused on the next call,
                ' which is why the handler, button and title steps above check for duplicates
                ' first.
                If X_Oculta_Pesquisa = False Then
                    Formulario_Abrir.Dispose()
                End If

            Catch ex As Exception
            End Try


        Catch ex As Exception
            ' Any error not caught by the inner blocks goes to Trata_Erros with this method's name
            ' added; the inner blocks ignore their own errors silently.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub
End Module
