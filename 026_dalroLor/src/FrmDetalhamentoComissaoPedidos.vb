' Lets the user add, edit and delete the salesperson commission rows attached to one service item
' of one fiscal note, stored in TBL_PEDIDOS_SERVICOS_COMISSOES under the note code, the item code
' and a running item number. The constructor receives the note and item. Load fills the header and
' grid, reads the user's permissions into _tbPermissoes and puts the form in add mode.
' ControlarBotoes decides which buttons and fields are usable for commands 1 (add), 2 (edit) and 3
' (viewing a located row), and it records the mode in _evento, which Gravar reads. A grid
' double-click stores the row key in _codigoAtual; Cancelar and Excluir depend on that key, and
' every permission check needs Load to have run first.
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Mapper.Enumeradores

Public Class FrmDetalhamentoComissaoPedidos
    ''' <summary>
    ''' Created at the end of Load; ValidarDadosInformados asks it whether any error-provider
    ''' message is still set on the form.
    ''' </summary>
    Private _validacaoProviderError As ValidacaoProviderError
    ''' <summary>
    ''' The constructor replaces these defaults. The header, the grid query and the key filters are
    ''' all built from this note and the item below.
    ''' </summary>
    Private _notaFiscal As NotaFiscal = New NotaFiscal()
    Private _notaServico As NotaFiscalServicoItem = New NotaFiscalServicoItem()
    ''' <summary>
    ''' Holds the CD_PEDIDO_COMISSAO of the row last double-clicked, as text. Cancelar and Excluir
    ''' use IsNumeric on it to tell whether a row is selected. LimparCampos does not reset it.
    ''' </summary>
    Private _codigoAtual As String

    ''' <summary>
    ''' These values match the command numbers given to ControlarBotoes, which stores the same value
    ''' in _evento: 1 means adding, 2 editing and 3 viewing.
    ''' </summary>
    Private Const AdicionarRegistro As Byte = 1
    Private Const AlterarRegistro As Byte = 2
    Private Const LocalizarRegistro As Byte = 3
    Private _evento As Byte

    ''' <summary>
    ''' 27 is the value of Keys.Escape, so Escape closes the form through ExecutarAcaoTeclaAtalho.
    ''' </summary>
    Private codigoSair As Integer = 27

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields
    ''' are read as booleans, so any call that reads them before Load fails and goes to Trata_Erros.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

    Public Sub New(notaFiscal As NotaFiscal, notaServico As NotaFiscalServicoItem)
        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        _notaFiscal = notaFiscal
        _notaServico = notaServico
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' The icons are picked by position in the main form's image list, so these indexes must follow
    ''' that list's order.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        btnSair.Image = frm_Principal.img_Menus.Images.Item(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
    End Sub

    ''' <summary>
    ''' Copies the note and item codes into the header controls and looks up the client and material
    ''' descriptions by code. The codes are written straight into the SQL text.
    ''' </summary>
    Private Sub CarregarCabecalho()
        txtLancamento.Text = _notaFiscal.Codigo
        txtCliente.Text = _notaFiscal.CodigoEntidade
        lblCliente.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ENTIDADE FROM {NameOf(TBL_ENTIDADES)} WHERE CD_ENTIDADE = {_notaFiscal.CodigoEntidade}")
        txtDtEmissao.Text = _notaFiscal.DataEmissao.Value
        txtUsuario.Text = _notaFiscal.CodigoUsuario

        ' lblNrItemVenda is read back later as the item key by BuscarItemGravacao and by the
        ' Gravar filters.
        lblNrItemVenda.Text = _notaServico.CodigoItem
        txtProduto.Text = _notaServico.CodigoServico
        lblProduto.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_MATERIAL FROM {NameOf(TBL_MATERIAIS)} WHERE CD_MATERIAL = {_notaServico.CodigoServico}")
    End Sub

    ''' <summary>
    ''' Shortcuts work only when Shift is not held. Keys are compared with the codes in Variaveis
    ''' and with codigoSair. Select Case runs only the first case that matches.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        Try
            If Shift = False Then
                Select Case KeyCode
                    Case Variaveis.Cd_Cancelar
                        Cancelar()
                    Case Variaveis.Cd_Editar
                        Alterar()
                    Case Variaveis.Cd_Excluir
                        Excluir()
                    Case Variaveis.Cd_InfoTab
                        Informacao_Tabelas(Me, NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), "")
                    Case Variaveis.Cd_Novo
                        Novo(True)
                    Case codigoSair
                        Me.Close()
                    Case Variaveis.Cd_Salvar
                        Gravar()
                End Select
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The new item number is the highest CD_ITEM already stored for this note and item, plus one.
    ''' For example, with items 1, 2 and 3 saved, txtItem gets 4. Gravar then uses it in its key
    ''' filter.
    ''' </summary>
    Private Sub BuscarItemGravacao()
        txtItem.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT MAX(CD_ITEM) FROM {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)} WHERE CD_PEDIDO = {txtLancamento.Text} AND CD_ITEM_PEDIDO = {lblNrItemVenda.Text}") + 1
    End Sub

    ''' <summary>
    ''' In add mode with include permission, the item number is worked out before validation, so
    ''' txtItem is filled even when the save is then refused. The record is written only when Save
    ''' is enabled and both fields pass validation.
    ''' </summary>
    Private Function Gravar() As Boolean
        If (_evento = AdicionarRegistro) And (_tbPermissoes.Fields("X_INCLUIR").Value) Then
            BuscarItemGravacao()
        End If

        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then
            Return False
        End If

        ' Writes the tagged controls into the table, locating the row by item number, note and
        ' item. CD_PEDIDO_COMISSAO is passed by name to the helper. On success the form reloads
        ' the row, returns to add mode (which clears the fields) and refreshes the grid. On
        ' failure it refreshes the grid and switches to view mode.
        If GravarDadosPorTagFiltro(Me.Controls, NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), $"CD_ITEM = {txtItem.Text} AND CD_PEDIDO ={txtLancamento.Text} AND CD_ITEM_PEDIDO ={lblNrItemVenda.Text}", "CD_PEDIDO_COMISSAO") Then
            LocalizarDadosPorTag(Me.Controls, NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), $"CD_ITEM = {txtItem.Text} AND CD_ITEM_PEDIDO ={lblNrItemVenda.Text} AND CD_PEDIDO", txtLancamento.Text)
            ControlarBotoes(1)
            CarregarGrid()
            Return True
        Else
            CarregarGrid()
            ControlarBotoes(3)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Columns are not generated, so only the designer's columns appear. Their data comes from the
    ''' aliases, which match PedidoComissao properties; the double-click handler reads the "Codigo"
    ''' cell. The INNER JOIN drops rows whose vendor has no TBL_ENTIDADES record. The filter uses
    ''' the note and item fields, not the text boxes.
    ''' </summary>
    Private Sub CarregarGrid()
        dgvDetalhamento.AutoGenerateColumns = False
        Dim sql As New StringBuilder
        sql.AppendLine($"SELECT {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_ITEM As CodigoItem,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_VENDEDOR As CodigoVendedor,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_PEDIDO_COMISSAO As Codigo,")
        sql.AppendLine($"    {NameOf(TBL_ENTIDADES)}.DS_ENTIDADE As DescricaoVendedor,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.PR_COMISSAO As Comissao")
        sql.AppendLine($"FROM {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}")
        sql.AppendLine($"INNER JOIN {NameOf(TBL_ENTIDADES)} ")
        sql.AppendLine($" ON {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_VENDEDOR = {NameOf(TBL_ENTIDADES)}.CD_ENTIDADE")
        sql.AppendLine($"WHERE CD_PEDIDO = {_notaFiscal.Codigo} AND CD_ITEM_PEDIDO = {_notaServico.CodigoItem}  ")
        Me.dgvDetalhamento.DataSource = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of PedidoComissao)(sql.ToString())
    End Sub

    ''' <summary>
    ''' Both checks always run, so each field's icon is set or cleared on every call. The final
    ''' decision comes from ValidarProvider over the whole form. For example, a commission of "abc"
    ''' sets the message, so the call shows the alert, focuses the first field in error and returns
    ''' False.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        If Not IsNumeric(txtPrComissao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtPrComissao, "É necessário informar o percentual de comissão.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtPrComissao, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtVendedor.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtVendedor, "É obrigatório informar o vendedor", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtVendedor, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not _validacaoProviderError.ValidarProvider Then
            MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the query that loads one commission row by its CD_PEDIDO_COMISSAO.
    ''' LocalizarDadosPorTag maps the selected columns onto the form's tagged controls.
    ''' </summary>
    Private Function RetornaPesquisaLocalizar(codigoIdentificacao As Integer) As String
        Dim sql As New StringBuilder
        sql.AppendLine($"SELECT {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_ITEM,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.CD_VENDEDOR,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.PR_COMISSAO,")
        sql.AppendLine($"    {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}.DS_OBSERVACAO")
        sql.AppendLine($"FROM {NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES)}")
        sql.AppendLine($"WHERE CD_PEDIDO_COMISSAO = {codigoIdentificacao}")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' When the row is found, the vendor name is looked up only if the loaded vendor code is an
    ''' integer; otherwise the label is cleared. When the row is not found and txtItem is not empty,
    ''' the fields are cleared and the lookup is retried with _codigoAtual. In every case the form
    ''' ends in view mode with the grid refreshed.
    ''' </summary>
    Private Sub Localizar(codigoIdentificacao As Integer)
        Dim encontrado As Boolean = LocalizarDadosPorTag(Me.Controls, NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), RetornaPesquisaLocalizar(codigoIdentificacao))

        Dim codigoVendedor As Integer
        If encontrado AndAlso Integer.TryParse(txtVendedor.Text, codigoVendedor) Then
            lblVendedor.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ENTIDADE  FROM {NameOf(TBL_ENTIDADES)} WHERE CD_ENTIDADE = {codigoVendedor}")
        ElseIf encontrado Then
            lblVendedor.Text = ""
        ElseIf txtItem.Text <> "" Then
            LimparCampos()
            Localizar(_codigoAtual)
        End If

        ControlarBotoes(LocalizarRegistro)
        CarregarGrid()
    End Sub

    ''' <summary>
    ''' Builds SQL for the Pedido/PedidoComissao pair with GeradorSql.GerarSqlOrdenacaoItens, given
    ''' only the note code, and runs it right after a deletion.
    ''' </summary>
    Private Sub AtualizarItensExlcluidos()
        Dim pedidoOrdenacao As New Pedido()
        pedidoOrdenacao.Codigo = txtLancamento.Text

        Dim sqlOrdenacao = New Mivorio.Mapper.GeradorSql(TipoBanco.SqlServer).GerarSqlOrdenacaoItens(Of Pedido, PedidoComissao)(pedidoOrdenacao)
        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sqlOrdenacao)
    End Sub

    ''' <summary>
    ''' Deletes only when Delete is enabled and a row key is held, after a Yes/No prompt that
    ''' defaults to No. Answering No leaves the form as it is. Otherwise, whether a row was deleted
    ''' or not, the form returns to add mode, clears the fields and reloads the grid.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btnExcluir.Enabled And IsNumeric(_codigoAtual) Then
                If MsgBox("Confirma Exclusão  do Item " & txtItem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Deleta_RegTabela(NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES.CD_PEDIDO_COMISSAO), _codigoAtual)

                AtualizarItensExlcluidos()
            End If

            ControlarBotoes(1)
            LimparCampos()
            CarregarGrid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A user with none of the three permissions gets the four action buttons disabled, and the
    ''' method returns without changing _evento or the fields.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            If (Not _tbPermissoes.Fields("X_INCLUIR").Value) AndAlso (Not _tbPermissoes.Fields("X_EXCLUIR").Value) AndAlso (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
                Exit Sub
            End If

            Select Case Comando
                ' Add mode: Delete needs both include and delete permission, and Save needs
                ' include permission. It also clears the fields and error icons and puts the
                ' cursor in the vendor box.
                Case 1
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                    txtItem.Enabled = False

                    HabilitaCampos(True)

                    LimparCampos()
                    _evento = AdicionarRegistro
                    frm_Principal.ErrorProvider.Clear()
                    txtVendedor.Enabled = True
                    txtVendedor.Focus()
                    txtPrComissao.Text = "0"
                    ' The "Standard" format gives two decimals with a thousands separator in the
                    ' current culture, so "0" becomes 0 with two decimals, such as "0.00" or
                    ' "0,00".
                    txtPrComissao.Text = Format(txtPrComissao.Text, "Standard")

                ' Edit mode is entered only with alter permission. The later assignments override
                ' the earlier True values, so in the end Delete needs include and delete
                ' permission, and Save needs include permission.
                Case 2
                    If _tbPermissoes.Fields("X_ALTERAR").Value Then
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = True
                        btnSalvar.Enabled = True

                        HabilitaCampos(True)

                        btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        txtVendedor.Focus()
                        _evento = AlterarRegistro
                    End If

                ' View mode locks the editable fields. Edit follows alter permission and New
                ' follows include permission.
                Case 3
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                    btnSalvar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    dgvDetalhamento.Enabled = True

                    HabilitaCampos(False)

                    _evento = LocalizarRegistro
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' txtVendedor is not part of this group. Add mode enables it and a grid double-click disables
    ''' it.
    ''' </summary>
    Private Sub HabilitaCampos(habilita As Boolean)
        If habilita Then
            txtOBS.Enabled = True
            txtPrComissao.Enabled = True
            btnVendedor.Enabled = True
        Else
            txtOBS.Enabled = False
            txtPrComissao.Enabled = False
            btnVendedor.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Edit is enabled, so the edit permission check in ControlarBotoes also governs
    ''' the shortcut.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btnEditar.Enabled Then
                ControlarBotoes(2)
                txtVendedor.Focus()
                _evento = AlterarRegistro
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the detail fields. The header and _codigoAtual are left unchanged.
    ''' </summary>
    Private Sub LimparCampos()
        txtVendedor.Text = ""
        txtOBS.Text = ""
        txtPrComissao.Text = ""
        txtItem.Text = ""

        lblVendedor.Text = ""

    End Sub

    ''' <summary>
    ''' With validarRegistro set, the method stops when New is disabled. If an unsaved entry is in
    ''' progress (Edit disabled, Save enabled, vendor filled), it offers to save. Yes returns
    ''' Gravar's result without resetting the form; No goes on to the reset below.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        Try
            If validarRegistro Then
                If Not btnNovo.Enabled Then
                    Return False
                End If

                If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso txtVendedor.Text <> "" Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        If ValidarDadosInformados() Then
                            Return Gravar()
                        Else
                            Return False
                        End If
                    End If
                End If
            End If

            _evento = AdicionarRegistro

            ControlarBotoes(1)
            LimparCampos()

            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reloads the selected row when a key is held; otherwise it returns to a blank add mode.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(_codigoAtual) Then
            Localizar(_codigoAtual)
        Else
            ControlarBotoes(1)
        End If
    End Sub

    ''' <summary>
    ''' A ";" in the code means several codes were picked, so only a marker is shown. A code that is
    ''' not an integer clears the name and flags the field. The error is cleared only when
    ''' BuscaNomePesquisaSecundaria returns True.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")
        If campoCodigo.Text.Contains(";") Then
            'Irei fazer uma Busca por vários Registros
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        Dim codigo As Integer
        If Not Integer.TryParse(campoCodigo.Text, codigo) Then
            campoNome.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "Código inválido.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Funcoes.Numeros receives the typed character code, and the code it returns replaces the
    ''' typed character.
    ''' </summary>
    Private Sub PermiteSomenteNumeros(sender As Object, e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Funcoes.NumerosD also receives the focused control's current text when it chooses the
    ''' replacement character.
    ''' </summary>
    Private Sub PermiteSomenteNumerosDecimais(sender As Object, e As KeyPressEventArgs) Handles txtPrComissao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome and Codigo_Pesquisado before opening the dialog. The choice comes
    ''' back through codigos_Pesquisados, which btnVendedor_Click reads. Only entities with
    ''' X_VENDEDOR = 1 are listed. A form shown with ShowDialog is not disposed when it closes, so
    ''' Dispose is called here.
    ''' </summary>
    Private Sub ChamarTelaPesquisaVendedores()
        frm_Nome = Name
        Codigo_Pesquisado = 0

        Dim parametros = New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Vendedores"
        parametros.AdicionarColunaGrid("Codigo Vendedor", NameOf(TBL_ENTIDADES.CD_ENTIDADE), False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Vendedor", NameOf(TBL_ENTIDADES.DS_ENTIDADE), False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = NameOf(TBL_ENTIDADES)
        parametros.sqlPesquisa = $"SELECT CD_ENTIDADE,DS_ENTIDADE FROM {NameOf(TBL_ENTIDADES)} WHERE X_VENDEDOR = 1 "

        Dim frmPesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()
        frmPesquisa.Dispose()
    End Sub

    ''' <summary>
    ''' Get_Permissao_Usuario must run before ControlarBotoes, which reads _tbPermissoes. KeyPreview
    ''' lets the form's KeyDown see shortcut keys before the focused control does.
    ''' </summary>
    Private Sub FrmDetalhamentoComissaoPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarIconeBotoes()

        CarregarCabecalho()

        CarregarGrid()

        Get_Permissao_Usuario(_tbPermissoes, Me)
        ControlarBotoes(1)

        Me.KeyPreview = True
        _validacaoProviderError = New ValidacaoProviderError(Me, frm_Principal.ErrorProvider)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            Gravar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "Codigo" alias, which is CD_PEDIDO_COMISSAO. With an empty grid, CurrentRow is
    ''' Nothing and the exception goes to Trata_Erros. The vendor box is locked afterward, so a
    ''' loaded row's vendor cannot be retyped.
    ''' </summary>
    Private Sub dgvDetalhamento_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvDetalhamento.MouseDoubleClick
        Try
            Dim codigoAtual = dgvDetalhamento.CurrentRow.Cells("Codigo").Value
            _codigoAtual = codigoAtual
            Localizar(codigoAtual)

            txtVendedor.Enabled = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Try
            Informacao_Tabelas(Me, NameOf(TBL_PEDIDOS_SERVICOS_COMISSOES), "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub FrmDetalhamentoComissaoPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty vendor only clears the name. Any other text is looked up among entities flagged as
    ''' vendors.
    ''' </summary>
    Private Sub txtVendedor_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtVendedor.Validating
        Try
            If txtVendedor.Text = "" Then
                lblVendedor.Text = ""
                Exit Sub
            End If
            BuscarNome(txtVendedor, lblVendedor, NameOf(TBL_ENTIDADES), NameOf(TBL_ENTIDADES.DS_ENTIDADE), $"{NameOf(TBL_ENTIDADES.X_VENDEDOR)} = 1 AND {NameOf(TBL_ENTIDADES.CD_ENTIDADE)}", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A String compared with Nothing in VB is treated as an empty string, so this exits when the
    ''' search returned no code.
    ''' </summary>
    Private Sub btnVendedor_Click(sender As Object, e As EventArgs) Handles btnVendedor.Click
        Try
            ChamarTelaPesquisaVendedores()

            If Not codigos_Pesquisados <> Nothing Then
                Exit Sub
            End If
            txtVendedor.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtVendedor, lblVendedor, NameOf(TBL_ENTIDADES), NameOf(TBL_ENTIDADES.DS_ENTIDADE), $"{NameOf(TBL_ENTIDADES.X_VENDEDOR)} = 1 AND {NameOf(TBL_ENTIDADES.CD_ENTIDADE)}", "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves the focus forward in tab order, wrapping around from the last control.
    ''' </summary>
    Private Sub txtVendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVendedor.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
        End If
    End Sub

    Private Sub txtPrComissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPrComissao.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the notes box saves the record. Edit mode is kept if it is active; any other mode
    ''' is forced to add.
    ''' </summary>
    Private Sub txtOBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If _evento <> AlterarRegistro Then _evento = AdicionarRegistro
            Gravar()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Only a numeric value is reformatted and has its error cleared. Other text stays as typed
    ''' until Gravar's validation flags it.
    ''' </summary>
    Private Sub txtPrComissao_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtPrComissao.Validating
        Try
            If IsNumeric(txtPrComissao.Text) Then
                txtPrComissao.Text = Format(txtPrComissao.Text, "Standard")
                Provider_Erro(frm_Principal.ErrorProvider, txtPrComissao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
End Class
