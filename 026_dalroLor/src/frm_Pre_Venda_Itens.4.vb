' Backs the pre-sale items screen, where products are entered one at a time and priced. Load
' builds the repositories and the lot service, and reads the lot and stock configuration. Shown
' then binds the ADODB recordsets to the shared connection and reads permissions and billing
' flags. After loading the header and totals, it opens either a read-only locate or a new item.
' Keyboard shortcuts dispatch to the record actions. Leaving the product code resolves the lot and
' runs the price through a chain of adjustments that use fields of the parent frm_Pre_Venda.
' Closing checks the wallet minimum and unsaved edits, and FormClosed releases the recordsets.
Imports ADODB
Imports Ninject


Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.ModuloRepositorios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities

Imports Mivorio.Empresarial.Bibliotecas

Imports Mivorio.Empresarial.Entities.Negocios.ConfiguracoesGerenciamentoLotes
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesGerenciamentoLotes

Imports Mivorio.Funcoes
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Utilitarios

Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

#Region "Rotinas"
    ''' <summary>
    ''' Sets header alignment by position: columns 0 and 1 centred, 2 left, 3 to 5 right. The grid
    ''' needs at least six columns, or the index throws and the error goes to Trata_Erros.
    ''' AutoGenerateColumns is turned off so later data binding cannot append columns beyond the
    ''' designed ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With dgv_Detalhamento
                Dim dgvStyle As DataGridViewCellStyle
                dgvStyle = .Columns(0).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                dgvStyle = .Columns(1).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                dgvStyle = .Columns(2).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                dgvStyle = .Columns(3).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                dgvStyle = .Columns(4).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                dgvStyle = .Columns(5).HeaderCell.Style
                dgvStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .AutoGenerateColumns = False
            End With
        Catch Ex As Exception
            ' Every handler in this class reports errors the same way, adding the running method's
            ' name so the message shows which event failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Each recordset is closed only when its state is open, because closing an ADODB recordset
    ''' that is already closed raises an error. The reference is then dropped, and only after that
    ''' is the form released through Libera_Form.
    ''' </summary>
    Private Sub frm_Pre_Venda_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Me.TbPre_VendaItens.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbPre_VendaItens.Close()
            Me.TbPre_VendaItens = Nothing
            If Me.TbPre_Venda_Total.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbPre_Venda_Total.Close()
            Me.TbPre_Venda_Total = Nothing
            If Me.TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then Me.TbPermissoes.Close()
            Me.TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held, and each branch exits, so one key press
    ''' triggers at most one action. Handled is left False so the key is not swallowed.
    ''' </summary>
    Private Sub frm_Pre_Venda_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Dim ls_Cupom As String = ""

            ' Novo 
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                With e
                    .Handled = False
                End With
                Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Exit Sub
            End If
            ' Salvar
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                With e
                    .Handled = False
                End With
                Gravar(0)
                Exit Sub
            End If
            ' Editar
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                With e
                    .Handled = False
                End With
                ' Editing is refused when TBL_PDV holds a numeric NR_CUPOM_FISCAL for this
                ' pre-sale. For example, ed_Pedido "15" queries with "CD_PRE_VENDA = 15". In that
                ' case the record is reloaded rather than opened for change.
                If IsNumeric(ed_Pedido.Text) Then
                    ls_Cupom = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & CLng(ed_Pedido.Text).ToString(), "", "")
                    If IsNumeric(ls_Cupom) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Pré-Venda Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & ls_Cupom, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Pedido.Text) Then
                            ' Localizar works from Codigo_Pesquisado, so the code must be assigned
                            ' before the call.
                            Codigo_Pesquisado = CLng(ed_Pedido.Text)
                            Localizar()
                        End If
                        Exit Sub
                    End If
                End If

                Alterar()
                Exit Sub
            End If
            ' Excluir
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                With e
                    .Handled = False
                End With
                Excluir()
                Exit Sub
            End If
            ' Cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                With e
                    .Handled = False
                End With
                ' Focus is moved to the product field before Cancelar runs, and only if that field
                ' is enabled.
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Cancelar()
                Exit Sub
            End If
            ' Obter Informações da Tabela no Banco
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                With e
                    .Handled = False
                End With
                Informacao_Tabelas(Me, "TBL_PDV_PRE_VENDA_ITENS", "SEL_PDV_PRE_VENDA_ITENS")
                Exit Sub
            End If
            ' Sair 
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                With e
                    .Handled = False
                End With
                Me.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pre_Venda_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab, which receives the form and the
            ' event.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pre_Venda_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Permissions are loaded first because FormClosing later reads X_Alterar from
            ' TbPermissoes.
            Get_Permissao_Usuario(Me.TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client-side cursor before Localizar
            ' or Novo can open them further down.
            Me.TbPre_VendaItens.ActiveConnection = ConexaoBd.CnBanco
            Me.TbPre_VendaItens.CursorLocation = CursorLocationEnum.adUseClient
            Me.TbPre_Venda_Total.ActiveConnection = ConexaoBd.CnBanco
            Me.TbPre_Venda_Total.CursorLocation = CursorLocationEnum.adUseClient

            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()
            ' Reads the customer from the parent frm_Pre_Venda, so that form must already hold the
            ' customer when this one is shown.
            X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(frm_Pre_Venda.txt_Cliente.Text)

            Dim Ds_Cfg_Faturamento As New DataSet
            Ds_Cfg_Faturamento = Get_Configuracoes_Faturamento()
            ' Only the first row of the first table is read. With no table or no row,
            ' X_Valida_Estoque keeps the value it already had. The same rule applies to the
            ' system-default flag below.
            If Ds_Cfg_Faturamento.Tables.Count > 0 Then
                If Ds_Cfg_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Valida_Estoque = CBool(Ds_Cfg_Faturamento.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString())
                End If
            End If

            Dim ds_Cfg_Padrao_Sistema As New DataSet
            ds_Cfg_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            If ds_Cfg_Padrao_Sistema.Tables.Count > 0 Then
                If ds_Cfg_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(ds_Cfg_Padrao_Sistema.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                End If
            End If

            Alinha_Header()

            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            ' A pre-sale that is tied to a fiscal coupon, finalised/billed or merged is opened
            ' through Localizar with Codigo_Pesquisado = 1 instead of starting a new item with
            ' Novo(0).
            If IsLancamentoCupomFiscalVinculado() _
                OrElse IsLancamentoFinalizadoFaturado() _
                OrElse IsLancamentoMesclado() Then
                Codigo_Pesquisado = 1
                Localizar()
            Else
                Novo(0)
            End If

            ' Maximising comes last, after all data has been loaded.
            WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load runs before Shown, so _loteServico and the repositories already exist when product
    ''' validation first uses them. The lot service is scoped to the current company and branch.
    ''' </summary>
    Private Sub frm_Pre_Venda_Itens_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            _faturamentoConfiguracao = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _empresaRepositorio = New Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.EmpresaRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _materialRepositorio = New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _loteServico = New Mivorio.Empresarial.Negocios.Estoque.LoteServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia(), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.PreVenda)

            ' The lot field starts enabled only when the company manages lots.
            ' DefinirCodigoLoteValidacaoProduto later switches it per product.
            txtLote.Enabled = ObterConfiguracaoGerenciamentoLotesEmpresa()

            ' The query is filtered by the current company and branch codes. The two False
            ' arguments are passed to retornarValorConsulta along with the query.
            validarEstoqueOutrasPreVenda = retornarValorConsulta(Of Boolean)($"SELECT X_VALIDA_ESTOQUE_OUTRAS_PREVENDA FROM TBL_CONFIGURACOES_PDV_PRE_VENDA WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pre_Venda_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is checked in two stages: first the wallet minimum, then the unsaved-changes
        ' prompt. Either stage can cancel the close.
        Try
            Dim ls_Carteira As String = ""

            ' The minimum order value is checked only when there are items, and a minimum of 0
            ' (or no wallet, or no minimum set) disables the check. A total below the minimum
            ' blocks closing.
            If dgv_Detalhamento.RowCount > 0 Then
                ' Validar Pre_Venda_itens Para Valor Minimo - Carteira
                If IsNumeric(frm_Pre_Venda.txt_Carteira.Text) Then ls_Carteira = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_PEDIDOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(frm_Pre_Venda.txt_Carteira.Text).ToString(), "", "")
                If IsNumeric(ls_Carteira) AndAlso CDbl(ls_Carteira) > 0 Then
                    ' Example: VL_MINIMO_PEDIDOS 100 with a product total of 80 shows the message
                    ' and keeps the form open. A total of 100 or more passes.
                    If CDbl(ed_TotalVl_Produtos.Text) < CDbl(ls_Carteira) Then
                        MsgBox("Valor Total da Pré-Venda é Inferior ao Mínimo Configurado para a Carteira Atual." & vbNewLine &
                               "Verifique o Total da Pré-Venda!", MsgBoxStyle.Critical, My.Application.Info.Title)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' The unsaved prompt is shown only to users holding X_Alterar, and only while
            ' btn_Editar is disabled.
            If Me.TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & _
                           "Salvar Registro?", _
                           MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, _
                           My.Application.Info.Title)
                        ' Cancel keeps the form open. Yes calls Gravar(0). No clears the main
                        ' ErrorProvider and disposes the form when the MDI parent is closing.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Unless the user chose Cancel, whether the close goes ahead rests on
                ' Verifica_ErrorProvider's result for this form. That result replaces any earlier
                ' value of e.Cancel.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' Shows the hint text for the product field while it has focus. SemFocus below undoes this
        ' on exit.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is passed through Letras before it reaches the field.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key on the product field runs the same path as clicking the product
            ' search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the typed code into a material code and asks the lot service whether that material is
    ''' lot-controlled. If it is, the lot fields are enabled and the suggested lot for this pre-sale
    ''' is filled in and validated. If it is not, the lot fields are disabled and any lot error is
    ''' cleared.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(ByVal sender As Object)
        Dim codigoMaterial As Integer

        codigoMaterial = VerificarCodigoBarras(Me.txt_Produto.Text)

        If (_loteServico.UsaControleLote(codigoMaterial)) Then

            txtLote.Enabled = True
            btnLote.Enabled = True

            ' An empty order number maps to 0. Any other text must parse as an integer, or
            ' Integer.Parse throws.
            Dim codigoPreVenda As Integer = If(String.IsNullOrEmpty(ed_Pedido.Text), 0, Integer.Parse(ed_Pedido.Text))
            Dim codigoLote = _loteServico.ObterIndicacaoCodigoLote(codigoMaterial, codigoPreVenda, Nothing, False)

            ' A suggested lot of 0 or less leaves the lot field blank.
            txtLote.Text = If(codigoLote > 0, codigoLote, "")

            ' txtLote_Validating is called directly with a fresh CancelEventArgs, so any Cancel it
            ' sets is discarded and does not hold focus here.
            txtLote_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Else
            txtLote.Enabled = False
            btnLote.Enabled = False

            Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Looks up the product, fills its description, unit and photo, and then derives the unit price
    ''' through several steps. Each step overwrites txt_VlUnitario, so a later step wins over an
    ''' earlier one.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Dim TbLcto As ADODB.Recordset
        Dim ls_SQL As String
        Try
            ' An empty code shows the error and clears the picture and label. e.Cancel is not set
            ' here, so focus may still leave the field.
            If txt_Produto.Text.Trim.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                pic_Produto.Image = Nothing
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' Lot resolution runs before the txt_DescCampo check, so it repeats even when the
            ' lookup below is skipped.
            DefinirCodigoLoteValidacaoProduto(sender)

            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            lbl_Tabela_Preco.Text = ""
            Cod_Tabela_Preco_Validar = ""

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            Application.DoEvents()

            ' 002 - Montando query com parametros para pesquisa de codigo de identificacao vinculado
            ls_SQL = String.Format("SELECT CD_MATERIAL, IM_FOTO, DS_MATERIAL, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_ABREVIATURA, VL_VENDA, VL_VENDA_DOIS FROM DBO.SEL_MATERIAIS " &
                                   "WHERE (X_SERVICO = 0) AND (X_ATIVO = 1) " &
                                   "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')", Variaveis.Codigo_Filial, Variaveis.Codigo_Filial, Variaveis.Codigo_Filial)

            ' For a scale code the original text is kept here, because txt_Produto.Text is
            ' replaced with CD_MATERIAL once the product is found.
            Dim ls_NrQuantidade As Object = If(IsCodigoBalanca(txt_Produto.Text), txt_Produto.Text, 0)
            Try
                ' The query keeps active non-service materials whose branch list is null or names
                ' the current branch. For branch 3, the lists "3", "1;3", "3;5" and "1;3;5" match
                ' the four patterns.
                TbLcto = ObterProduto(ls_SQL, txt_Produto.Text, False, False)
            Catch ex As ProdutoNaoRetornadoException
                ' When no product is returned, the error is shown and focus stays in the field.
                ' Non-numeric text is cleared so it is not left as a code.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                If Not IsNumeric(txt_Produto.Text) Then txt_Produto.Text = ""
                Exit Sub
            End Try

            ' valida os dados do codigo para inserção no pedido
            If Not IsNothing(TbLcto) Then
                With TbLcto
                    ' The entered code, which may be a barcode or linked identifier, becomes the
                    ' material code from here on.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    ' An unauthorised product stops processing after the recordset is closed. The
                    ' code stays in the field and e.Cancel is not set.
                    If Get_Produto_Autorizado(ed_Fornecedor.Text, txt_Produto.Text, txt_Produto, Me) = False Then
                        TbLcto.Close()
                        TbLcto = Nothing
                        Exit Sub
                    End If

                    If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                        If IsDBNull(.Fields("DS_OBS").Value) = False Then
                            MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If

                    ' Discounts are reset so the special-condition step below starts from zero.
                    txt_VlDesconto.Text = "0,00"
                    txt_PrDesconto.Text = "0,00"

                    ' A product that Get_Entidade_Especifica rejects for this customer is cleared
                    ' from the field and the label.
                    If Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value, frm_Pre_Venda.txt_Cliente.Text) = False Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        TbLcto.Close()
                        TbLcto = Nothing
                        Exit Sub
                    End If
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                    ' Get_Valor_Venda_Carteira(6) returning 2 selects the second sale price. Any
                    ' other value selects VL_VENDA.
                    If Get_Valor_Venda_Carteira(6) = 2 Then
                        txt_VlUnitario.Text = .Fields("VL_VENDA_DOIS").Value
                    Else
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    End If

                    If IsCodigoBalanca(ls_NrQuantidade) Then
                        ' Characters 8 to 10 of the code become the integer part of the total and
                        ' characters 11 to 12 the cents. For "2000001012507" this gives "012,50",
                        ' trimmed to "12,50". With a unit price of 5,00, the quantity becomes 2,5.
                        ed_VlTotal.Text = String.Format("{0},{1}", Mid(ls_NrQuantidade, 8, 3), Mid(ls_NrQuantidade, 11, 2)).TrimStart("0")
                        txt_NrQuantidade.Text = ed_VlTotal.Text / txt_VlUnitario.Text

                        ' After the scale quantity is derived, a unit price or quantity of zero or
                        ' less is reported and processing stops.
                        If ToDouble(txt_VlUnitario.Text, 0) <= 0 OrElse ToDouble(txt_NrQuantidade.Text, 0) <= 0 Then
                            Dim campo As String = If(ToDouble(txt_VlUnitario.Text, 0) <= 0, "Valor Unitário", "Quantidade")
                            lbl_Produto.Text = $"{campo} da Mercadoria/Serviço Inválido!"
                            MsgBox($"{campo.ToUpper} DA MERCADORIA/SERVIÇO INVÁLIDO!", 16, My.Application.Info.Title)
                            TbLcto.Close()
                            TbLcto = Nothing
                            Exit Sub
                        End If
                    End If

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                    ' The branch price table is applied first, then the header price table when
                    ' the parent form has a numeric one. That header table's code is also shown in
                    ' lbl_Tabela_Preco.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, "", frm_Pre_Venda.txt_DtEmissao.Text, "")

                    Get_Tabela_Preco()
                    If IsNumeric(frm_Pre_Venda.txt_Tabela_Preco.Text) Then
                        txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Pre_Venda.txt_Tabela_Preco.Text,
                                                                              frm_Pre_Venda.txt_FrPagto.Text, frm_Pre_Venda.txt_DtEmissao.Text, "", frm_Pre_Venda.txt_Carteira.Text, "")
                        lbl_Tabela_Preco.Text = frm_Pre_Venda.txt_Tabela_Preco.Text
                    End If
                    ' Get_Condicao_Especial receives the product, the supplier, the parent's
                    ' payment form, quantity, price, both discount fields and st_Status.
                    Get_Condicao_Especial(Me.Name, txt_Produto.Text, ed_Fornecedor.Text, frm_Pre_Venda.txt_FrPagto.Text, txt_NrQuantidade.Text, _
                                          txt_VlUnitario.Text, txt_PrDesconto.Text, txt_VlDesconto.Text, st_Status)
                    Formata_Campos()
                    ' When the customer is set to buy at average cost, that cost replaces every
                    ' price computed so far. The promotion step still runs after it.
                    If X_Preco_Venda_Custo_Medio = True Then
                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)
                    End If
                    txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Pre_Venda.txt_FrPagto.Text,
                                                                   frm_Pre_Venda.txt_DtEmissao.Text, txt_VlUnitario,
                                                                   X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Me.Promocao)
                    ' Trata Variacao Tabela de Preco Cliente
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then
                        Dim ls_Variacao As String = "0"
                        ls_Variacao = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                        If CDbl(ls_Variacao) <> 0 Then
                            ' A percentage variation is applied to the final price. Example: 10,00
                            ' with 5 gives 10,50, and with -5 gives 9,50.
                            txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + ((CDbl(txt_VlUnitario.Text) * (CDbl(ls_Variacao) / 100)))
                        End If
                    End If
                    ' The product error is cleared only once the price chain has finished without
                    ' leaving early.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    Formata_Campos()
                    ' Authorisation of the product for the parent form's wallet and payment form
                    ' is checked last.
                    Get_Carteira_Autorizada_Material(txt_Produto, frm_Pre_Venda.txt_Carteira.Text)
                    Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Pre_Venda.txt_FrPagto.Text)
                    If IsDBNull(.Fields("IM_FOTO").Value) = False Then
                        Dim ImageData As Byte() = .Fields("IM_FOTO").Value
                        ' The MemoryStream is not closed here, because Image.FromStream needs the
                        ' stream to stay open for as long as the image is used.
                        Dim msImage As New System.IO.MemoryStream(ImageData)

                        pic_Produto.Image = Image.FromStream(msImage)
                    Else
                        pic_Produto.Image = Nothing
                    End If
                    ' On the success path the recordset is closed here. Each early exit above
                    ' closes it too, except the unit price/quantity check.
                    .Close()
                    TbLcto = Nothing
                End With
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
