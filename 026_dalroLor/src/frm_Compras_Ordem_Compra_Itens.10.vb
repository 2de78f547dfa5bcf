' Runs the purchase-order items form from opening to closing. Load sets the tab order, grid
' columns and the CSV import button. Shown then checks permissions, binds the ADO recordsets to
' the shared connection and copies purchasing, system, user and supplier settings into form-level
' flags before resetting the form with Novo and loading header and totals. Get_Impostos fills the
' tax fields from the supplier/product tax grid, going by the X_Usa_Grade_Tributaria flag that
' Shown sets. Closing may prompt to save or open the cost breakdown, and FormClosed releases the
' recordsets; every handler reports its errors through Procedures.Trata_Erros.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills CME and tax fields for the product in txt_Produto. When X_Buscou_CME is True the
    ''' caller already has a CME, so txt_CME is left alone. Each path with no grid table, no grid
    ''' row, or grid use turned off falls back to Validar_Reducao on the current reduction text.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        Try
            ' A blank or non-numeric product code ends here before any lookup, so no field
            ' changes.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            ' The grid is looked up by supplier code, product code and the state data held in
            ' Ds_UF_Entidade.
            Ds_Grade_Tributaria = Funcoes.Get_Grade_Tributaria(Me, "", ed_Fornecedor.Text, txt_Produto.Text, Ds_UF_Entidade, True, 0, 0)

            If Ds_Grade_Tributaria.Tables.Count > 0 Then
                If Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                    If X_Buscou_CME = False Then
                        ' A non-numeric CD_CME_ENTRADA (for example empty text) leaves both the
                        ' CME code and its label unchanged.
                        If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString) Then
                            txt_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("CD_CME_ENTRADA").ToString
                            lbl_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("DS_CME_ENTRADA").ToString
                        End If
                    End If
                    ' X_Usa_Grade_Tributaria comes from the supplier's X_UTILIZA_GRADE_TRIBUTARIA
                    ' read in Shown. When it is off, only the reduction is validated, and the ST
                    ' margin and ICMS rates keep their values.
                    If X_Usa_Grade_Tributaria = True Then
                        ' A positive grid reduction such as 12.5 is copied as is. A value of 0
                        ' falls back to Validar_Reducao. Blank text makes CDbl throw into the
                        ' Catch, which leaves the margin and rate fields unset.
                        If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                            txt_PrReducao.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                        Else
                            txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                        End If
                        txt_PrMargem_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                        txt_AliquotaICMS.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("AL_ICMS").ToString
                        txt_AliquotaICMS_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString
                    Else
                        txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                    End If
                Else
                    txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                End If
            Else
                txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each ADO recordset is closed only when State = 1 (open), because closing a closed recordset
    ''' raises an error. It is then released, and Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbOrdemCompraItens.State = 1 Then TbOrdemCompraItens.Close()
            TbOrdemCompraItens = Nothing

            If TbOrdemCompra_Total.State = 1 Then TbOrdemCompra_Total.Close()
            TbOrdemCompra_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Ordem_Compra_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each action key comes from Variaveis, so the bindings are configurable. Every branch
            ' fires only when Shift is not held and leaves Handled False.
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                ' The product field gets focus before Cancelar runs, not after.
                e.Handled = False
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and the select view name used by this form.
                Call Procedures.Informacao_Tabelas(Me, "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "SEL_COMPRAS_ORDEM_COMPRA_ITENS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Ordem_Compra_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles every key press on the form.
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order here matters. TbPermissoes is loaded first because FormClosing reads its X_Alterar
    ''' field. The recordsets are bound and all settings flags filled before Novo and the header and
    ''' totals loads run.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me)

            TbOrdemCompraItens.ActiveConnection = ConexaoBd.CnBanco
            ' CursorLocation 3 is ADO's client-side cursor (adUseClient).
            TbOrdemCompraItens.CursorLocation = 3

            TbOrdemCompra_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrdemCompra_Total.CursorLocation = 3

            Dim Ds_Configuracoes_Compras As New DataSet
            Ds_Configuracoes_Compras = Funcoes.Get_Configuracoes_Compras()

            ' Each settings DataSet is read only when it has a table with at least one row.
            ' Otherwise the flags keep their previous values.
            If Ds_Configuracoes_Compras.Tables.Count > 0 Then
                If Ds_Configuracoes_Compras.Tables(0).Rows.Count > 0 Then
                    X_Permite_Alterar_OC_Autorizada = Ds_Configuracoes_Compras.Tables(0).Rows(0)("X_ALTERA_ORDEM_COMPRA_AUTORIZADA").ToString
                    X_Gravar_Item_Pesquisa = Ds_Configuracoes_Compras.Tables(0).Rows(0)("X_GRAVAR_ITENS_PESQUISA").ToString
                    X_Obrigatorio_Centro_Custo = Ds_Configuracoes_Compras.Tables(0).Rows(0)("X_OBRIGATORIO_INFORMAR_CENTRO_CUSTO_ITEM_ORDEM_COMPRA").ToString
                    X_Detalhar_Abrir_Custos_Automaticamente_Itens_Ordem_Compra = Ds_Configuracoes_Compras.Tables(0).Rows(0)("X_DETALHAR_ABRIR_CUSTOS_AUTOMATICAMENTE_ITENS_ORDEM_COMPRA").ToString
                    X_Sugerir_Valor_Compra_Fornecedor = Ds_Configuracoes_Compras.Tables(0).Rows(0)("X_SUGERIR_VALOR_COMPRA_FORNECEDOR").ToString
                End If
            End If
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()
            Call Get_Aliquota_Impostos()

            Dim Ds_Configuracoes_Sistema As New DataSet
            Ds_Configuracoes_Sistema = Funcoes.Get_Configuracoes_Padrao_Sistema()


            If Ds_Configuracoes_Sistema.Tables.Count > 0 Then
                If Ds_Configuracoes_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracoes_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Dim Ds_Configuracoes_Usuarios As New DataSet
            Ds_Configuracoes_Usuarios = Funcoes.Get_Configuracoes_Usuario()


            If Ds_Configuracoes_Usuarios.Tables.Count > 0 Then
                If Ds_Configuracoes_Usuarios.Tables(0).Rows.Count > 0 Then
                    X_Permite_Alterar_OC_Autorizada_Usuario = Ds_Configuracoes_Usuarios.Tables(0).Rows(0)("X_PERMITIR_ALTERAR_ORDEM_COMPRA_AUTORIZADA").ToString
                End If
            End If


            st_Status.Text = "Aguarde... Verificando Controle Quantidade"
            Application.DoEvents()
            ' Any row for the current user in the purchasing permissions table turns on quantity
            ' checking. Nothing here ever sets the flag back to False.
            If Funcoes.Busca_Count("TBL_USUARIOS_PERMISSOES_COMPRAS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario) > 0 Then
                X_Verificar_Permissao_Quantidade = True
            End If

            Call Novo(0)
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Dim Ds_Entidades As New DataSet
            ' Supplier settings are read after Carrega_Dados_Cabecalho, using whatever
            ' ed_Fornecedor then holds.
            Ds_Entidades = Funcoes.Get_Configuracoes_Entidades(Me.ed_Fornecedor.Text)
            If Ds_Entidades.Tables.Count > 0 Then
                If Ds_Entidades.Tables(0).Rows.Count > 0 Then
                    X_Usa_Grade_Tributaria = Ds_Entidades.Tables(0).Rows(0)("X_UTILIZA_GRADE_TRIBUTARIA").ToString
                End If
            End If
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

            ' When the form is opened from a registration screen with a searched code above 0,
            ' Localizar runs and the method exits. That skips the status check and the history-tab
            ' setting below, so tab_Detalhes keeps its designer visibility.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            ' When the parent form's status text is 2, the searched code is forced to 1 before
            ' Localizar.
            If frm_Compras_Ordem_Compra.ed_Status.Text = 2 Then
                Variaveis.Codigo_Pesquisado = 1
                Localizar()
            End If

            st_Status.Text = "Aguarde... Verificando se Exibe Histórico Movimentação."
            Application.DoEvents()

            ' Val turns a non-numeric supplier code on the parent form into 0. CBool of the
            ' fetched X_EXIBIR_MOVIMENTACAO_ORDEM_COMPRA then decides whether the history tab
            ' shows.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIBIR_MOVIMENTACAO_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(frm_Compras_Ordem_Compra.txt_Fornecedor.Text), "", "")) Then
                tab_Detalhes.Visible = True
            Else
                tab_Detalhes.Visible = False
            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load handles setup that does not need the database settings read in Shown: tab order, grid
    ''' columns, focus helpers, field configuration and the purchasing configuration service.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim tabDesejada As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim tabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            tabDesejada = Nothing
            tabDesejada = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabOrder.SetTabOrder(tabDesejada)

            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Detalhamento, False)

            Call Procedures.Cria_TxtFoco(Me)
            Call Procedures.Configura_Campos(Me)

            ' The service is built from the BancoContexto resolved by the IoC kernel, plus the
            ' current user, branch and company codes.
            _compraConfiguracaoServico = New CompraConfiguracaoServico(IoC.Kernel.Get(Of BancoContexto)(), Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            ' The null-conditional gives Nothing when no configuration is found, and that never
            ' shows the button. The button is only ever shown here, never hidden.
            _importarItensArquivo = _compraConfiguracaoServico.BuscarConfiguracaoCompras()?.ImportarItensArquivoCsv

            If _importarItensArquivo Then
                btn_ImportarItens.Visible = True
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Ordem_Compra_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt and cost checks run only for users with the X_Alterar permission.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button is taken to mean an edit is in progress and not yet
                ' saved.
                If Me.btn_Editar.Enabled = False Then
                    Dim msg As String
                    msg = Me.Text & " não salvo." & Chr(13) & "Salvar Registro?"
                    ' The styles add AbortRetryIgnore (2) and OkCancel (1) to give 3, which is the
                    ' Yes/No/Cancel button set. Question adds the icon and DefaultButton3 makes
                    ' Cancel the default, so the three cases below are the reachable answers.
                    Select Case MsgBox(msg, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error-provider and
                            ' cost-breakdown checks.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Overwrites e.Cancel after Yes or No, so the form stays open while the error
                ' provider still flags fields.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                ' The cost breakdown opens only when this company and branch detail costs
                ' automatically and TBL_CUSTOS_DESDOBRADOS has no rows for this order with origin
                ' 19 or 20. An empty order number becomes 0 through Val.
                If Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_DETALHAR_CUSTOS_AUTOMATICAMENTE_ORDEM_COMPRA FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}", False, False) AndAlso
                   Funcoes.retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_LANCAMENTO) FROM TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = {Val(ed_Ordem_Compra.Text)} AND CD_ORIGEM IN (19, 20)", 0, False) = 0 Then
                    ' The caller name and Tag 19 are set before the breakdown form is centred and
                    ' shown.
                    Variaveis.frm_Chamou = "frm_Compras_Ordem_Compra"
                    Me.Tag = 19
                    Procedures.Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                    frm_Principal.ErrorProvider.Clear()
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' Shows the field's hint while it has focus; SemFocus below reverts on leave.
        Call Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is passed through Funcoes.Letras before it reaches the text box.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The configurable search key opens the same product search as the product button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
