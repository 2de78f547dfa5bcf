' Code-behind for the screen that edits the item lines of an inbound invoice; it opens from the
' invoice header form `frm_NotaFiscal_Entrada` and reads that form's fields. Load sets the tab
' order and the integration flag. Shown then binds the shared ADODB recordsets to `CnBanco`, reads
' purchase, branch, system and entity settings, starts a blank item with `Novo(0)` and may call
' `Localizar` for an existing invoice. Keyboard shortcuts send the user to the CRUD routines.
' Validating a product fills the line from the materials view and then runs the unit, tax, lot,
' warehouse and expense-account lookups. Closing may prompt for a save, may open cost breakdown,
' and finally releases the recordsets.
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices
Imports ADODB
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports nMivorio.ServicosBancarios
Imports System.Linq
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Entities.Contantes
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits Form

    ''' <summary>
    ''' Closes each of the three recordsets only if it is open (ADODB state 1 is adStateOpen), then
    ''' drops the reference. It then scans the grid and stops at the first row whose retained-tax
    ''' flag is True. After `Libera_Form`, the shared `frm_Nome` becomes "GERAR_RETIDOS" only when
    ''' such a row was found; otherwise it keeps its previous value.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_FormClosed(sender As Object,
                                                        e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbNFEntradaItens.State = 1 Then TbNFEntradaItens.Close()
            TbNFEntradaItens = Nothing

            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Dim existeHistoricoPadrao As Boolean = False

            ' The loop stops at the first flagged row, so one such row is enough to set the flag.
            For i As Long = 0 To dgv_Detalhamento.RowCount - 1 Step 1
                If dgv_Detalhamento.Rows(i).Cells("X_GERAR_IMPOSTOS_RETIDOS").Value = True Then
                    existeHistoricoPadrao = True
                    Exit For
                End If
            Next

            Libera_Form(Me)

            If existeHistoricoPadrao = True Then
                frm_Nome = "GERAR_RETIDOS"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps function-style keys to the form actions. Each branch fires only when Shift is not held
    ''' (`e.Shift` is False, compared as 0). Setting `e.Handled` to False leaves the key available
    ''' to other handlers.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_KeyDown(sender As Object,
                                                     e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                ' After a new record, focus moves to the product code only if that field was left
                ' enabled.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved before `Cancelar` runs, while the product field may still be
                ' enabled.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table and view names that back this screen to the shared
                ' table-information routine.
                Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                   "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key typed on the form goes through `Enter_Tab`, together with its event args.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_KeyPress(sender As Object,
                                                      e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load, once the form is visible. The permission recordset is loaded first, because
    ''' `FormClosing` later reads its `X_Alterar` field.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The recordsets get the shared connection and a client-side cursor before `Novo` or
            ' `Localizar` use them. A client cursor makes `RecordCount` reliable.
            TbNFEntradaItens.ActiveConnection = CnBanco
            TbNFEntradaItens.CursorLocation = CursorLocationEnum.adUseClient

            TbNFEntrada_Total.ActiveConnection = CnBanco
            TbNFEntrada_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' Exact, case-sensitive match against the header form's species text; any other
            ' spelling leaves `EspecieNFSe` False.
            EspecieNFSe = frm_NotaFiscal_Entrada.txt_Especie.Text.Equals("NFSE")


            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Usuario()

            Novo(0)

            ' The expense account and history fields start disabled. While both stay disabled,
            ' `Verifica_Conta_Contabil_Despesas` skips its query.
            btn_Conta_Contabil.Enabled = False
            txt_Conta_Contabil.Enabled = False
            txt_Historico.Enabled = False
            btn_Historico.Enabled = False

            Dim X_Configuracao_Desdobrar_Custos As Boolean = False
            Dim Dt_ConfiguracoesCompras = New DataSet
            Dt_ConfiguracoesCompras = Get_Configuracoes_Compras()

            If Dt_ConfiguracoesCompras.Tables.Count > 0 Then
                If Dt_ConfiguracoesCompras.Tables.Item(0).Rows.Count > 0 Then

                    ' Settings come from the first row of the first table. Each value is converted
                    ' from its text form, so the column must hold text that `CBool` or `CInt`
                    ' accepts.
                    X_Configuracao_Desdobrar_Custos = CBool(Dt_ConfiguracoesCompras.Tables(0).Rows(0).Item _
                                                            ("X_DESDOBRAR_CUSTO_ITEM_NF_ENTRADA").ToString())

                    Nr_Ordem_Itens = CInt(Dt_ConfiguracoesCompras.Tables(0).Rows(0).Item _
                                          ("NR_ORDENACAO_ITEM_NF_COMPRA").ToString())

                    X_Detalhar_Desdobramento_Custos_Itens_Nota_Compra = CBool(Dt_ConfiguracoesCompras.Tables _
                                                                              (0) _
                                                                              .Rows(0) _
                                                                              .Item _
                                                                              ("X_DETALHAR_DESDOBRAMENTO_CUSTOS_ITENS_NOTA_COMPRA").ToString)
                End If
            End If

            Dim X_Regime_Custos As Long = 0
            Dim Dt_ConfiguracoesFilial As DataSet = New DataSet
            Dt_ConfiguracoesFilial = Get_Configuracoes_Filial()

            If Dt_ConfiguracoesFilial.Tables.Count > 0 Then
                If Dt_ConfiguracoesFilial.Tables.Item(0).Rows.Count > 0 Then
                    X_Regime_Custos = CLng(Dt_ConfiguracoesFilial.Tables(0).Rows(0).Item _
                                           ("NR_REGIME_APURACAO_CUSTOS").ToString)
                End If
            End If

            ' The cost button is disabled when cost splitting is off, or when it is on and the
            ' branch regime is 0 or 2. For example, setting True with regime 1 leaves the button
            ' as the designer left it.
            If X_Configuracao_Desdobrar_Custos = False Then
                btn_Custos.Enabled = False
            Else
                If X_Regime_Custos = 0 Or X_Regime_Custos = 2 Then
                    btn_Custos.Enabled = False
                End If
            End If

            ' When opened from a cadastre screen with a searched code, the record is located and
            ' Shown returns early. That skips the header and totals load, maximizing, the default,
            ' entity and status checks, and the import-button visibility.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            WindowState = FormWindowState.Maximized

            Dim DtConfiguracao_Padrao = New DataSet

            DtConfiguracao_Padrao = Get_Configuracoes_Padrao_Sistema()

            If DtConfiguracao_Padrao.Tables.Count > 0 Then
                If DtConfiguracao_Padrao.Tables.Item(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(DtConfiguracao_Padrao.Tables(0).Rows(0).Item(
                        "X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                End If
            End If

            Dim DtConfiguracao_Entidades = New DataSet

            ' Entity settings are looked up by the supplier text on this form.
            ' `X_Usa_Grade_Tributaria` changes only when a row comes back.
            DtConfiguracao_Entidades = Get_Configuracoes_Entidades(ed_Fornecedor.Text)

            If DtConfiguracao_Entidades.Tables.Count > 0 Then
                If DtConfiguracao_Entidades.Tables.Item(0).Rows.Count > 0 Then
                    X_Usa_Grade_Tributaria = CBool(DtConfiguracao_Entidades.Tables(0).Rows(0).Item _
                                                  ("X_UTILIZA_GRADE_TRIBUTARIA").ToString())
                End If
            End If

            ' Header status 2 or 99 forces `Codigo_Pesquisado` to 1 and loads the existing items
            ' through `Localizar`. The status text must be numeric for `CDbl`.
            If CDbl(frm_NotaFiscal_Entrada.ed_Status.Text) = 2 Or CDbl(frm_NotaFiscal_Entrada.ed_Status.Text) = 99 Then

                Codigo_Pesquisado = 1

                Localizar()

            End If

            ' The layout import button is shown only for user code 0.
            If Variaveis.Codigo_Usuario = 0 Then
                btn_Importar_leiaute_Contagem_Estoque.Visible = True
            Else
                btn_Importar_leiaute_Contagem_Estoque.Visible = False
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown. It applies an across-first tab order and reads the integration flag,
    ''' which also controls whether the tax-suspension detail button is visible. `_entidadeServico`
    ''' is built over a `BancoContexto` resolved from the Ninject kernel. The tab manager is created
    ''' outside the Try, so its constructor errors are not handled here.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim IntializeTabOrderManager As New TabOrderManager(Me)
        Try

            Dim SetTab As TabOrderManager.TabScheme = TabOrderManager.TabScheme.AcrossFirst

            IntializeTabOrderManager.SetTabOrder(SetTab)

            _UtilizaTalroLix = VerificarIntegracaoTalroLix()
            btnDetalhamentoSuspensaoImpostos.Visible = _UtilizaTalroLix
            _entidadeServico =
                New BuscaEntidadeServico(IoC.Kernel.Get(Of BancoContexto))

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for users whose permission row allows changes; for other users the close goes
    ''' ahead untouched. A disabled edit button counts as an unsaved record. In that case
    ''' Yes/No/Cancel is asked, with Cancel as the default button.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Text + " não salvo." + vbCr + "Salvar Registro?",
                                       MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3,
                                       My.Application.Info.Title)

                        ' Cancel keeps the form open and skips the error check and the cost
                        ' breakdown.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        ' No discards the pending errors, and disposes the form when the MDI
                        ' parent is the one closing.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                End If

                ' The close is also cancelled while any error-provider message remains on this
                ' form, including one left by a failed save after Yes. Cost breakdown opens only
                ' when nothing blocks the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                If Not e.Cancel Then AbrirDesdobramentoDeCustos(e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the automatic cost-detail setting for the current company and branch. When it is on
    ''' and the entry has no breakdown rows with origin 40 or 41, it opens the cost breakdown screen
    ''' for this entry. Once such rows exist, later closes skip it.
    ''' </summary>
    Private Sub AbrirDesdobramentoDeCustos(e As System.Windows.Forms.FormClosingEventArgs)
        Dim configuracoesRepositorio = RepositorioBaseEmpresarial.ObterInstancia
        Dim configuracao =
                configuracoesRepositorio.BuscarPorQuery(Of Boolean)(
                    String.Format(
                        "SELECT X_DETALHAR_CUSTOS_AUTOMATICAMENTE FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}",
                        Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))


        If configuracao Then
            If retornarValorConsulta(Of Integer)(
                    String.Format(
                        "SELECT COUNT(CD_LANCAMENTO) FROM TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = {0} AND CD_ORIGEM IN (40, 41)",
                        ed_Entrada.Text), 0, False) = 0 Then
                ' Tag 40 and the caller name are set before the breakdown form opens. The value 40
                ' matches one of the origins counted above.
                Tag = 40
                Variaveis.frm_Chamou = "frm_NotaFiscal_Entrada"
                Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                frm_Principal.ErrorProvider.Clear()

                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus enter and leave go through the shared `ComFocus` and `SemFocus` helpers, with the
    ''' field's hint text.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the first character that `Letras` returns for it.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    ''' <summary>
    ''' Checks the typed product and fills the line from it. Empty input only flags the field and
    ''' does not cancel validation. Text equal to `txt_DescCampo` is not queried again.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs)
        Try

            If txt_Produto.Text.Trim.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim X_SQLQuery As String
            Dim produto As ADODB.Recordset
            Dim ControleFilial As Boolean = True

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            Application.DoEvents()

            ' Active materials are kept when their branch list is null, equal to the branch, or a
            ' semicolon list holding it at the end, start or middle. For branch 3 these are "3",
            ' "1;3", "3;5" and "1;3;5". Service invoices add the service-only filter.
            X_SQLQuery =
                String.Format(
                    "SELECT " +
                    "CD_MATERIAL, DS_MATERIAL, CD_NCM, CD_CONTA_CONTABIL_DESPESA, CD_HISTORICO_DESPESA, " +
                    "DS_HISTORICO_DESPESA, DS_ABREVIATURA, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_CUSTO_REPOSICAO, CD_UNIDADE, X_CONTROLE_ESTOQUE_LOTE " +
                    "FROM DBO.SEL_MATERIAIS " +
                    "WHERE (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{1};%') {3}",
                    Variaveis.Codigo_Filial, Variaveis.Codigo_Filial, Variaveis.Codigo_Filial,
                    IIf(notaFiscalServico, "AND X_SERVICO = 1", ""))

            Try

                ' An unknown product cancels validation so focus stays. Non-numeric search text is
                ' cleared. `produto` stays Nothing, so the fill below is skipped.
                produto = ObterProduto(X_SQLQuery, txt_Produto.Text, ControleFilial, notaFiscalServico)

            Catch ex As ProdutoNaoRetornadoException
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                If IsNumeric(txt_Produto.Text) = False Then
                    txt_Produto.Text = ""
                End If
            End Try

            If IsNothing(produto) = False Then

                With produto
                    Try

                    ' The material's lot flag can only enable the lot field here;
                    ' `DefinirCodigoLoteValidacaoProduto` below sets its final state.
                    If CBool(.Fields("X_CONTROLE_ESTOQUE_LOTE").Value) = True Then
                        txt_Lote.Enabled = True
                    End If

                    ' Discounts reset to zero in comma-decimal format whenever a product is
                    ' accepted.
                    txt_VlDesconto.Text = "0,00"
                    txt_PrDesconto.Text = "0,00"
                    lbl_Produto.Text = CStr(.Fields("DS_MATERIAL").Value)
                    ' The field is overwritten with the material code, so every lookup below uses
                    ' that code.
                    txt_Produto.Text = CStr(.Fields("CD_MATERIAL").Value)
                    txt_PrMargem_ST.Text = CStr(.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value)
                    lbl_Unidade.Text = CStr(.Fields("DS_ABREVIATURA").Value)
                    lbl_UnidadeQuantidadeReal.Text = CStr(.Fields("DS_ABREVIATURA").Value)

                    If Not IsDBNull(.Fields("CD_NCM").Value) Then
                        lbl_NCM.Text = "NCM Produto: " & CStr(.Fields("CD_NCM").Value)
                    Else
                        lbl_NCM.Text = ""
                    End If

                    ' Replacement cost fills the unit price only while it is zero, so a price
                    ' typed earlier is kept.
                    If CDbl(txt_VlUnitario.Text) = 0 Then
                        txt_VlUnitario.Text = CStr(.Fields("VL_CUSTO_REPOSICAO").Value)
                    End If

                    Conversao_Unidade_Fornecedor()


                    Verifica_Conta_Contabil_Despesas()

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    ' Incluido para pegar indicador de unidade inteira
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    If Not String.IsNullOrEmpty(txt_Unidade_Conversao.Text) Then
                        X_Unidade_Inteira =
                            _materialRepositorio.ObterMaterialUnidade(CInt(txt_Unidade_Conversao.Text)).Inteira
                    End If

                    Get_Impostos(False)

                    Get_Natureza_Estoque_Fornecedor(txt_Produto.Text, frm_NotaFiscal_Entrada.txt_Fornecedor.Text,
                                                    txt_CME, lbl_CME)

                    Formata_Campos()
                    DefinirCodigoLoteValidacaoProduto(sender, e)

                    ' A default warehouse above zero fills the code and its description. Zero or
                    ' less clears both fields.
                    Dim codigoAlmoxarifado = ObterCodigoAlmoxarifadoPadrao()
                    If codigoAlmoxarifado > 0 Then
                        txt_Almoxarifado.Text = CStr(codigoAlmoxarifado)
                        lbl_Almoxarifado.Text = _
                            RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)( _
                                String.Format( _
                                    "SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {0}", _
                                    codigoAlmoxarifado))
                    Else
                        txt_Almoxarifado.Text = ""
                        lbl_Almoxarifado.Text = ""
                    End If

                    ' A default warehouse the current user is not allowed to use is cleared again.
                    If (Not String.IsNullOrEmpty(txt_Almoxarifado.Text)) Then
                        Dim usuarioServico As New Usuarios.UsuarioServico(Variaveis.Codigo_Usuario)
                        If Not usuarioServico.ValidarPermissaoAlmoxarifado(CInt(txt_Almoxarifado.Text)) Then
                            lbl_Almoxarifado.Text = ""
                            txt_Almoxarifado.Text = ""
                        End If
                    End If

                    Finally
                    ' The recordset is closed even when a step above throws. The outer Catch then
                    ' reports the error.
                    .Close()
                    End Try

                End With
                produto = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Invalid number text parses to 0. The default lot is read for the product, company and
    ''' branch. For lot-controlled products the lot fields are enabled and filled with that lot, or
    ''' blank when it is 0. Lot validation then runs with the same `e`, so a bad lot can cancel
    ''' product validation. Otherwise the lot fields are disabled and their error is cleared.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object, e As CancelEventArgs)
        Dim codigoProduto As Integer
        Integer.TryParse(txt_Produto.Text, codigoProduto)
        Dim codigoNota As Integer
        Integer.TryParse(ed_Entrada.Text, codigoNota)
        Dim codigoCme As Integer
        Integer.TryParse(txt_CME.Text, codigoCme)
        Dim codigoLote = _materialRepositorio.OterCodigoLotePadraoMaterial(codigoProduto, Codigo_Empresa, Codigo_Filial)
        If _loteServico.UsaControleLote(codigoProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True
            txt_Lote.Text = If(codigoLote > 0, CStr(codigoLote), "")
            txt_Lote_Validating(sender, e)
        Else
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Sets `frm_Nome` to this form's name and opens the service or material search, based on
    ''' whether this is a service invoice. Once `Centra_Pesquisa` returns, it reruns the whole-unit,
    ''' tax, stock-nature and expense lookups for the current code. Unlike validation, it does not
    ''' reload the description, price, lot or warehouse.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try

            frm_Nome = Name
            If notaFiscalServico Then
                Centra_Pesquisa(frm_PesqServicos, "frm_PesqServicos", False, False)
            Else
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            End If

            ' Incluido para pegar indicador de unidade inteira
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            If Not String.IsNullOrEmpty(txt_Unidade_Conversao.Text) Then
                X_Unidade_Inteira = _materialRepositorio.ObterMaterialUnidade(CInt(txt_Unidade_Conversao.Text)).Inteira
            End If

            Get_Impostos(False)

            Get_Natureza_Estoque_Fornecedor(txt_Produto.Text, frm_NotaFiscal_Entrada.txt_Fornecedor.Text, txt_CME,
                                            lbl_CME)
            Verifica_Conta_Contabil_Despesas()

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric codes exit early because the code goes unquoted into the query. It queries only
    ''' when the history or account field is enabled. A match by material code or barcode fills
    ''' those fields from the first row. Each field changes only when the source value is numeric or
    ''' not null, so earlier entries otherwise stay.
    ''' </summary>
    Private Sub Verifica_Conta_Contabil_Despesas()
        Try

            If IsNumeric(txt_Produto.Text) = False Then Exit Sub

            If txt_Historico.Enabled = True Or txt_Conta_Contabil.Enabled = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas de Despesa."
                Application.DoEvents()

                Dim X_RecordSet As ADODB.Recordset = New ADODB.RecordsetClass
                Dim X_SQLQuery As String

                With X_RecordSet
                    .ActiveConnection = CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_SQLQuery =
                        "SELECT " +
                        "CD_CONTA_CONTABIL_DESPESA, CD_HISTORICO_DESPESA, DS_HISTORICO_DESPESA " +
                        "FROM DBO.SEL_MATERIAIS " +
                        "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND " +
                        "(X_ATIVO = 1)"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_RecordSet, X_SQLQuery)
                    Try

                    X_SQLQuery = String.Empty

                    If .RecordCount > 0 Then

                        If txt_Historico.Enabled = True Then

                            ' Histórico Despesas
                            If IsNumeric(.Fields("CD_HISTORICO_DESPESA").Value) Then
                                txt_Historico.Text = CStr(.Fields("CD_HISTORICO_DESPESA").Value)
                            End If
                            If Not IsDBNull(.Fields("DS_HISTORICO_DESPESA").Value) Then
                                lbl_Historico.Text = CStr(.Fields("DS_HISTORICO_DESPESA").Value)
                            End If

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                        End If


                        If txt_Conta_Contabil.Enabled = True Then

                            ' Contas Contábeis Despesas
                            If IsNumeric(.Fields("CD_CONTA_CONTABIL_DESPESA").Value) Then

                                txt_Conta_Contabil.Text = CStr(.Fields("CD_CONTA_CONTABIL_DESPESA").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Despesa."
                                Application.DoEvents()

                                ' The account description is read from the chart of accounts for
                                ' this account and the current company.
                                lbl_Conta_Contabil.Text = CStr(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                                                                  Me.Name,
                                                                                  "DS_CONTA",
                                                                                  "TBL_CONTABIL_PLANO_CONTAS",
                                                                                  ("CD_CONTA = " & txt_Conta_Contabil.Text _
                                                                                   & " AND CD_EMPRESA = " &
                                                                                   Codigo_Empresa),
                                                                                  "",
                                                                                  ""))

                                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "",
                                              ErrorIconAlignment.MiddleLeft)
                            End If

                        End If

                    End If


                    Finally
                    ' The recordset is closed even if a lookup above throws.
                    .Close()
                    End Try

                End With
                X_RecordSet = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

End Class
