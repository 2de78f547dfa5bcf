' Maintains the rows of TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO, each linking a company, a
' product and an accounting table to the document type passed to the constructor. The constructor
' loads permissions, opens a blank entry through Novo and fills the grid filtered by that document
' type. _codigo is the shared state: 0 means a new entry and a positive value is the row loaded by
' Localizar after a grid double-click, and Gravar, Excluir, Cancelar and VerificarExistenciaItem
' all branch on it. Buttons and shortcut keys lead to the same Novo, Alterar, Excluir, Gravar and
' Cancelar methods, which switch field and button enablement between editing and viewing. The
' three codes are filled either from search forms or by the Validating handler when typed.
Imports ADODB
Imports System.Text
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO

Public Class frmTabelaContabilProduto

#Region "Variaveis"

    ''' <summary>
    ''' Permission recordset filled by Get_Permissao_Usuario in the constructor; FormClosing reads
    ''' its X_Alterar field and LiberarRecursos closes it when it is open.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Key of the row on screen: 0 while entering a new row, otherwise the CD_CODIGO picked in the
    ''' grid. It is the key passed to GravarDadosPorTag and the row excluded from the duplicate
    ''' check.
    ''' </summary>
    Private _codigo As Integer

#End Region

#Region "Metodos"

    ''' <summary>
    ''' codigoDocumento is shown read-only in txtTipoDocumento and goes into the WHERE clause of the
    ''' grid and duplicate queries, so every row listed or checked belongs to that document type.
    ''' </summary>
    Public Sub New(ByVal codigoDocumento As String, ByVal descricaoDocumento As String)

        InitializeComponent()

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.AutoScroll = True
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Maximized

        Try
            '+-------------------------------------+
            '| Monta Configuração Permissão Acesso |
            '+-------------------------------------+
            Get_Permissao_Usuario(_tbPermissoes, Me)

            '+----------------------------------------+
            '| Monta Dicas Para as Opções do BarMenu  |
            '+----------------------------------------+
            Call Dicas_BarraMenu(Me, barMenu)

            '+-----------------------------------------------+
            '| Carrega Configurações do Modulos de Cadastros |
            '+-----------------------------------------------+
            Carrega_Configuracoes_Formulario(Me)

            '+------------------------+
            '| Função para Carrega Icones nos Botões |
            '+------------------------+
            Call CarregarIconeBotoes()

            ' Novo runs before the document type is filled in; it clears only the three editable
            ' fields, so the type fields set just below stay intact.
            Call Novo()

            txtTipoDocumento.Text = codigoDocumento
            lblTipoDocumento.Text = descricaoDocumento

            ' Locked so the document type that filters the grid cannot change while the form is
            ' open.
            txtTipoDocumento.Enabled = False

            ' Needs txtTipoDocumento filled first, since its text is written into the query's
            ' WHERE clause.
            PesquisarDadosGrid()


        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, ControlChars.CrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the screen in insert mode: clears codes and descriptions, enables the fields, allows
    ''' only Salvar, and resets _codigo to 0 so Gravar, Excluir and Cancelar treat the entry as new.
    ''' </summary>
    Private Sub Novo()

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        txtProduto.Clear()
        txtEmpresa.Clear()
        txtTabelaContabil.Clear()

        lblEmpresa.Text = ""
        lblProduto.Text = ""
        lblTabelaContabil.Text = ""

        txtProduto.Enabled = True
        txtEmpresa.Enabled = True
        txtTabelaContabil.Enabled = True

        btnNovo.Enabled = False
        btnEditar.Enabled = False
        btnExcluir.Enabled = False
        btnSalvar.Enabled = True

        ' With 0, the CD_CODIGO <> 0 filter in VerificarExistenciaItem compares against every row
        ' of the document type, and Cancelar clears the form instead of reloading a row.
        _codigo = 0

        LimparErros()

        txtEmpresa.Select()

        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Edit mode for the row loaded by Localizar: re-enables the fields and Salvar, and enables
    ''' Excluir, which is the only state in which Excluir actually deletes.
    ''' </summary>
    Private Sub Alterar()

        txtProduto.Enabled = True
        txtEmpresa.Enabled = True
        txtTabelaContabil.Enabled = True

        btnNovo.Enabled = True
        btnEditar.Enabled = False
        btnExcluir.Enabled = True
        btnSalvar.Enabled = True

        txtEmpresa.Select()

    End Sub

    ''' <summary>
    ''' Deletes only when Excluir is enabled and a row is loaded; otherwise the same button or
    ''' shortcut cancels the entry after confirmation. Example: right after Localizar, btnExcluir is
    ''' disabled, so the shortcut runs the cancel branch until Alterar enables it.
    ''' </summary>
    Private Sub Excluir()

        If btnExcluir.Enabled And _codigo > 0 Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' DefaultButton2 makes No the default, so pressing Enter does not delete.
            If MsgBox(String.Format("Confirma exclusão do item {0}?", _codigo), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' A failed delete is reported and the flow continues, so the grid is refreshed and the
            ' form returns to a new entry either way.
            Try
                Deleta_RegTabela("TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", "CD_CODIGO", CStr(_codigo))
            Catch ex As Exception
                Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
            End Try


            PesquisarDadosGrid()


            _codigo = 0

            Call Novo()

        Else

            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Call Novo()

        End If

    End Sub

    ''' <summary>
    ''' Validates, saves the controls by their tags under key _codigo, refreshes the grid, then
    ''' reloads the saved row or starts a new entry. Returns False when validation or the save
    ''' fails, which FormClosing uses to keep the form open.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Not ValidarDadosInformados() Then
            Return False
        End If

        If Not GravarDadosPorTag(Controls, "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", "CD_CODIGO", CStr(_codigo)) Then
            Return False
        End If

        PesquisarDadosGrid()

        ' An edited row is reloaded by its key and shown in view mode; a new row, with _codigo
        ' still 0, leads back to a blank entry.
        If _codigo > 0 Then
            Me.Localizar(CStr(_codigo))
        Else
            Novo()
        End If

        LimparErros()

        Return True

    End Function

    ''' <summary>
    ''' Grid query joining company, material and accounting table for their descriptions, filtered
    ''' by document type. The inner joins leave out any row whose code has no match in one of the
    ''' three tables. CD_CODIGO is selected because the double-click handler reads it from the grid
    ''' row.
    ''' </summary>
    Private Function RetornarSqlPesquisaGrid() As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_CODIGO, ")
        sql.AppendLine("       TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_EMPRESA, ")
        sql.AppendLine("       TBL_EMPRESAS.DS_EMPRESA, ")
        sql.AppendLine("       TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_PRODUTO, ")
        sql.AppendLine("       TBL_MATERIAIS.DS_MATERIAL AS DS_PRODUTO, ")
        sql.AppendLine("       TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_TABELA_CONTABIL, ")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL ")
        sql.AppendLine("FROM   TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO ")
        sql.AppendLine("       JOIN TBL_EMPRESAS ON TBL_EMPRESAS.CD_EMPRESA = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_EMPRESA ")
        sql.AppendLine("       JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_PRODUTO ")
        sql.AppendLine("       JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_TABELA_CONTABIL ")
        ' The document code is written without quotes, so it is expected to be numeric.
        sql.AppendLine(String.Format("WHERE CD_TIPO_DOCUMENTO = {0}", txtTipoDocumento.Text))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Discards edits: a loaded row is read again from the database, otherwise the form is cleared
    ''' to a blank entry.
    ''' </summary>
    Private Sub Cancelar()

        If _codigo > 0 Then
            Localizar(CStr(_codigo))
        Else
            Novo()
        End If

        LimparErros()

    End Sub

    ''' <summary>
    ''' Loads one row by key into the controls through their tags; on success the screen goes to
    ''' view mode with only Novo and Editar enabled, and if nothing is loaded the form falls back to
    ''' Novo. codigo must convert with CInt.
    ''' </summary>
    Private Sub Localizar(ByVal codigo As String)

        If LocalizarDadosPorTag(Controls, "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", RetornarSqlPesquisaGridCodigo(CInt(codigo))) Then
            txtProduto.Enabled = False
            txtEmpresa.Enabled = False
            txtTabelaContabil.Enabled = False

            btnNovo.Enabled = True
            btnEditar.Enabled = True
            btnExcluir.Enabled = False
            btnSalvar.Enabled = False

            LimparErros()
        Else
            Novo()
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the grid from RetornarSqlPesquisaGrid and applies the user's saved ordering to a
    ''' new BindingSource. Returns True when at least one row is listed; after an exception the
    ''' error is reported and the default False is returned.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim dsItens As DataSet = New DataSet
            Dim bsItens = New BindingSource

            Set_Data_Pesquisa(RetornarSqlPesquisaGrid(), dsItens, "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", 0L)

            bsItens = New BindingSource
            bsItens.DataSource = dsItens
            bsItens.DataMember = "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO"

            Call Ordenar_Dados_Configuracao_Usuario(bsItens)

            dgvDetalhamento.DataSource = bsItens

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

            If bsItens.Count = 0 Then Return False

            Return True
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, ControlChars.NewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Button images are taken by fixed index from the main form's shared image list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        '+---------------+
        '| Botão Cancelar
        '+---------------+
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        '+-------------+
        '| Botão Editar
        '+-------------+
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        '+---------------+
        '| Botão Excluir
        '+---------------+
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        '+-------------------+
        '| Botão Informações
        '+-------------------+
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        '+------------+
        '| Botão Novo
        '+------------+
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        '+-------------+
        '| Botão Salvar
        '+-------------+
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)

    End Sub

    ''' <summary>
    ''' Maps a key to the same actions as the toolbar buttons; any key pressed with Shift is
    ''' ignored, and F5 opens the lookup for the focused text box.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Windows.Forms.Keys, ByVal Shift As Boolean)

        If Shift Then
            Exit Sub
        End If

        Select Case KeyCode
            Case Cd_Cancelar
                Call Cancelar()
            Case Cd_Editar
                Call Alterar()
            Case Cd_Excluir
                Call Excluir()
            Case Cd_InfoTab
                Call Informacao_Tabelas(Me, "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", "")
            Case Cd_Novo
                Call Novo()
            Case Cd_Sair
                Me.Close()
            Case Cd_Salvar
                Call Gravar()
            Case Keys.F5
                ChamarPesquisasSecundariosDigitacao()
        End Select

    End Sub

    ''' <summary>
    ''' Finds the lookup button by name: the focused text box's name with "txt" replaced by "btn",
    ''' searched through nested controls. Example: focus in txtProduto gives btnProduto, whose click
    ''' opens the materials search; a box without a matching button does nothing.
    ''' </summary>
    Private Sub ChamarPesquisasSecundariosDigitacao()

        If TypeOf ActiveControl IsNot TextBox Then
            Exit Sub
        End If

        Dim botoesPesquisa() As Control = Controls.Find(ActiveControl.Name.Replace("txt", "btn"), True)

        If botoesPesquisa.Count > 0 Then
            CType(botoesPesquisa.First, Button).PerformClick()
        End If

        LimparErros()

    End Sub

#End Region

#Region "Validação Campos"

    ''' <summary>
    ''' Marks each of the three codes that is not numeric (an empty field counts as not numeric) and
    ''' clears the mark on the others. It then refuses to save if any error remains or if the
    ''' product already has a row for this document type; on a refusal the status keeps the
    ''' validating message.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsNumeric(txtEmpresa.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtEmpresa, "É necessário informar a empresa.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtEmpresa, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtProduto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "É necessário informar o produto.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtTabelaContabil.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "É necessário informar a tabela contábil.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        ' Runs only after the fields pass the numeric check, since the codes go unquoted into the
        ' duplicate query.
        If VerificarExistenciaItem() Then
            MsgBox("Já existe lançamento para o produto informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        frm_Principal.st_Status.Text = "Pronto."

        Return True

    End Function

    ''' <summary>
    ''' Looks for a row with the same document type and product but another CD_CODIGO. Example:
    ''' editing row 7 with product 15 matches only other rows with product 15, not row 7; a new
    ''' entry has _codigo 0, so any existing row with product 15 counts. Returns True when
    ''' BuscarPorQuery returns something other than Nothing.
    ''' </summary>
    Private Function VerificarExistenciaItem() As Boolean

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT * ")
        sql.AppendLine("FROM TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO ")
        sql.AppendLine(String.Format("WHERE CD_TIPO_DOCUMENTO = {0} AND CD_PRODUTO = {1} ", txtTipoDocumento.Text, txtProduto.Text))
        sql.AppendLine(String.Format("AND CD_CODIGO <> {0} ", _codigo))

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(sql.ToString()) IsNot Nothing

    End Function

    ''' <summary>
    ''' Called by the Validating handler for the three code fields; an empty field fails IsNumeric
    ''' and is marked "Valor Inválido".
    ''' </summary>
    Private Function ValidarCampoNumericoFlutuante(ByRef campoValidar As TextBox) As Boolean
        If Not IsNumeric(campoValidar.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "Valor Inválido", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "", ErrorIconAlignment.MiddleLeft)
        Return True
    End Function

#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Same joins as the grid query, filtered by the row key and without CD_CODIGO, for
    ''' LocalizarDadosPorTag to fill the controls.
    ''' </summary>
    Private Function RetornarSqlPesquisaGridCodigo(ByVal codigo As Integer) As String

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_EMPRESA, ")
        sql.AppendLine("       TBL_EMPRESAS.DS_EMPRESA, ")
        sql.AppendLine("       TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_PRODUTO, ")
        sql.AppendLine("       TBL_MATERIAIS.DS_MATERIAL AS DS_PRODUTO, ")
        sql.AppendLine("       TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_TABELA_CONTABIL, ")
        sql.AppendLine("       TBL_CONTABIL_TABELA_CONTABIL.DS_TABELA_CONTABIL ")
        sql.AppendLine("FROM   TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO ")
        sql.AppendLine("       JOIN TBL_EMPRESAS ON TBL_EMPRESAS.CD_EMPRESA = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_EMPRESA ")
        sql.AppendLine("       JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_PRODUTO ")
        sql.AppendLine("       JOIN TBL_CONTABIL_TABELA_CONTABIL ON TBL_CONTABIL_TABELA_CONTABIL.CD_TABELA_CONTABIL = TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO.CD_TABELA_CONTABIL ")
        sql.AppendLine(String.Format("WHERE  CD_CODIGO = {0}", codigo))

        Return sql.ToString

    End Function
    ''' <summary>
    ''' Called from FormClosed; State 1 is the ADO open state, so the recordset is closed only when
    ''' open before it is released.
    ''' </summary>
    Private Sub LiberarRecursos()

        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If

        _tbPermissoes = Nothing
        Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Clears the error marks on the three code fields; used after Novo, Localizar, Cancelar,
    ''' Gravar and F5 lookups.
    ''' </summary>
    Private Sub LimparErros()

        Provider_Erro(frm_Principal.ErrorProvider, txtEmpresa, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtProduto, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)

    End Sub

#End Region

#Region "Eventos"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Call Novo()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_TIPO_DOCUMENTO_TABELA_CONTABIL_PRODUTO", "")
    End Sub

    Private Sub frmTabelaContabilProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmTabelaContabilProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' The save prompt appears only when the user has X_Alterar permission and Editar is disabled,
    ''' as in a new entry or while editing. Cancel keeps the form open, Yes closes only if Gravar
    ''' succeeds, and the form is disposed explicitly when the MDI parent is closing.
    ''' </summary>
    Private Sub frmTabelaContabilProduto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Me._tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmTabelaContabilProduto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form before opening the company search; when the search sets
    ''' SelecionouRegistroPesquisa, the flag is reset and Codigo_Pesquisado fills txtEmpresa and
    ''' lblEmpresa.
    ''' </summary>
    Private Sub btnEmpresa_Click(sender As Object, e As System.EventArgs) Handles btnEmpresa.Click

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEmpresa, "frm_PesqEmpresa", False, False)

        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", True, False)

        End If

    End Sub

    Private Sub btnProduto_Click(sender As Object, e As System.EventArgs) Handles btnProduto.Click

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_PesqMateriais", False, False)

        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            ' The extra filter X_SERVICO = 0 limits the lookup to materials that are not services,
            ' as in the Validating handler.
            BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False)

        End If

    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As System.EventArgs) Handles btnTabelaContabil.Click

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_PesqTabela_Contabil", False, False)

        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False

            BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)

        End If

    End Sub

    ''' <summary>
    ''' _codigo is set before Localizar so later Gravar, Excluir and Cancelar refer to the row
    ''' picked in the grid.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then

            _codigo = CInt(dgvDetalhamento.CurrentRow.Cells("CD_CODIGO").Value)

            Localizar(CStr(_codigo))

        End If

    End Sub

    ''' <summary>
    ''' Each key press is replaced by the character Numeros returns for its code; the same rule
    ''' applies to all three code fields.
    ''' </summary>
    Private Sub txtEmpresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmpresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProduto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Enter or Tab in the last field saves at once, so entry can finish from the keyboard.
    ''' </summary>
    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
            Gravar()
        End If
    End Sub

    ''' <summary>
    ''' Shared Validating handler for the three code fields: marks a non-numeric value, and for a
    ''' numeric code looks up the description in the matching table and fills its label. e.Cancel is
    ''' never set, so focus can leave a field that holds an invalid value.
    ''' </summary>
    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As CancelEventArgs) Handles txtEmpresa.Validating, txtProduto.Validating, txtTabelaContabil.Validating
        Dim campo As TextBox = DirectCast(sender, TextBox)

        If Not ValidarCampoNumericoFlutuante(campo) Then
            Return
        End If

        If String.IsNullOrEmpty(campo.Text) Then
            Return
        End If

        ' The field is matched by name to choose its table, label and description and key columns.
        If campo.Name = txtEmpresa.Name Then
            BuscaNomePesquisaSecundaria(campo.Text, "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", True, False)
        End If

        If campo.Name = txtProduto.Name Then
            BuscaNomePesquisaSecundaria(campo.Text, "TBL_MATERIAIS", lblProduto, txtProduto, "DS_MATERIAL", "CD_MATERIAL", "X_SERVICO = 0", True, False)
        End If

        If campo.Name = txtTabelaContabil.Name Then
            BuscaNomePesquisaSecundaria(campo.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
        End If

    End Sub

#End Region

End Class
