' Maintains ship records in TBL_PRATICAGEM_NAVIO through a Windows form. The form has three modes:
' adding, editing and viewing a loaded record. ControlarBotoes switches between them, weighing the
' user's permission flags in _tbPermissoes. Fields are bound to columns through control tags, so
' FuncoesPraticagem loads, clears and saves them in bulk. Lookups for flag (bandeira), ship type
' and price table go through a modal search form that reports back through the shared
' Codigo_Pesquisado and SelecionouRegistroPesquisa values. Each time a record is shown, a snapshot
' of the screen is taken and passed with the previous snapshot to Grava_Vetor_Dados_Tela.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Public Class frmPraticagemNavio

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Permission row read at load; its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields drive which
    ''' buttons and fields ControlarBotoes enables. It is closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Declared as Object so it can hold both the numeric 0 set by Novo and the code text set after
    ''' a load or save. It is compared with txtCodigo.Text to avoid reloading the record already
    ''' shown.
    ''' </summary>
    Dim codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshots used by the LOCALIZAR_REGISTRO branch of ControlarBotoes. Both start as
    ''' one-element arrays, which that branch treats as "no earlier snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Mode codes passed to ControlarBotoes to select which branch of its Select Case runs.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
    Private Const LOCALIZAR_REGISTRO_PESQUISAR As Integer = 4

    Private Sub frmPraticagemNavio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tab order is set across the form first, before any field is filled or focused.
        Dim tabOrder As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            tabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be loaded before Novo(False), because ControlarBotoes reads the
            ' _tbPermissoes fields and would fail on a Nothing recordset.
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Call CarregarIconeBotoes()
            ' False skips the save prompt and the btnNovo check, so the form opens directly in add
            ' mode.
            Call Novo(False)
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frmPraticagemNavio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Passes the Shift state so that shortcuts are ignored while Shift is held.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemNavio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Lets the Enter key move between fields through the shared Enter_Tab helper.
        Call Enter_Tab(Me, e)

    End Sub

    Private Sub frmPraticagemNavio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        LiberarRecursos()

    End Sub

    ''' <summary>
    ''' Asks about unsaved work only for users with X_Alterar. A disabled btnEditar means the form
    ''' is in add or edit mode. The form is disposed explicitly only when the MDI parent is closing;
    ''' for any other reason the normal close continues unless e.Cancel is set.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            ' A failed save cancels the close, so the user can fix the fields the
                            ' validation marked.
                            If Gravar() = True Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Discarding the changes clears the shared error marks, so they do not
                            ' linger on the main form.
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
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click

        Call Novo(True)

    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click

        Call Gravar()

    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click

        Call Alterar()

    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click

        Call Excluir()

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click

        Call Cancelar()

    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click

        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_NAVIO", "")

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub
    Private Sub btnBandeira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBandeira.Click
        ' The bandeira search runs modally. A chosen row comes back through
        ' SelecionouRegistroPesquisa and Codigo_Pesquisado, and the flag is reset here so a later
        ' lookup does not reuse it.
        frmPraticagemBandeiras.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_BANDEIRA", lblBandeira, txtBandeira, "DS_PRATICAGEM_BANDEIRA", "CD_PRATICAGEM_BANDEIRA", "", True, False) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtBandeira, "", ErrorIconAlignment.MiddleLeft)
                ' The bandeira's X_TIPO_BANDEIRA is copied into the disabled combo by position. A
                ' result of "0" selects index 0 and any other result selects 1. The price table
                ' filters later use that index as the flag value.
                cmbTipoBandeira.SelectedIndex = If(Funcoes.retornarValorConsulta(Of String)(String.Format("select X_TIPO_BANDEIRA from TBL_PRATICAGEM_BANDEIRA where CD_PRATICAGEM_BANDEIRA = {0}", txtBandeira.Text), "0", False) = "0", 0, 1)

            End If
        End If
    End Sub

    Private Sub btnTipoNavio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTipoNavio.Click
        frmPraticagemTipoNavio.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_TIPO_NAVIO", lblTipoNavio, txtTipoNavio, "DS_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", "", True, False)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub cmbNavioMarinha_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNavioMarinha.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Enter on this combo saves directly. Gravar returns at once when btnSalvar is
            ' disabled, so this does nothing while a record is only being viewed.
            Gravar()

        End If
    End Sub

    Private Sub TirarFocoBotaoPesquisa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTipoNavio.MouseClick, btnBandeira.MouseClick
        ' Sends Tab after a mouse click on a lookup button, so focus leaves the button and moves
        ' on to the next control.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnTabelaPreco_Click(sender As System.Object, e As System.EventArgs) Handles btnTabelaPreco.Click
        ' A price table can only be chosen once GRT, ship type and bandeira are filled, because
        ' all three feed the filter below. Otherwise the field is marked with an error instead.
        If txtGRT.Text <> "" And IsNumeric(txtTipoNavio.Text) And IsNumeric(txtBandeira.Text) Then
            Dim pp As New ParametrosPesquisa
            pp.tituloFormulario = "Pesquisa de tabelas de preço"
            pp.AdicionarColunaGrid("Código", "CD_TABELA_PRECO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("Nome", "DS_TABELA_PRECO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("GRT Inicio", "VL_GRT_INICIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("GRT Final", "VL_GRT_FINAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("Tipo Navio", "DS_PRATICAGEM_TIPO_NAVIO", False, 120, True, True, DataGridViewContentAlignment.NotSet)

            pp.tabelaPesquisa = "TBL_TABELA_PRECOS"
            pp.sqlPesquisa = "SELECT DISTINCT TBL_TABELA_PRECOS.CD_TABELA_PRECO, DS_TABELA_PRECO, VL_GRT_FINAL, VL_GRT_INICIAL,DS_PRATICAGEM_TIPO_NAVIO
                                       FROM TBL_TABELA_PRECOS  
                                       JOIN TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS on TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_TABELA_PRECO  
                                       JOIN TBL_PRATICAGEM_TIPO_NAVIO on TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_TIPO_NAVIO"


            ' Keeps only tables whose GRT range contains the ship's GRT. For example, a GRT of
            ' 12500 matches a table from 10000 to 15000, since 15000 >= 12500 and 10000 <= 12500.
            ' The bandeira combo index is used as the X_TIPO_BANDEIRA value.
            pp.filtroSqlPesquisa = String.Format("X_TIPO_BANDEIRA = {0} and TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = {1} and  VL_GRT_FINAL >= {2} and  VL_GRT_INICIAL <= {3}", cmbTipoBandeira.SelectedIndex, txtTipoNavio.Text, FormatDecimalValue(txtGRT.Text), FormatDecimalValue(txtGRT.Text))
            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(pp, 0)
            frmPesquisa.ShowDialog()
            frmPesquisa.Dispose()
            If SelecionouRegistroPesquisa Then
                SelecionouRegistroPesquisa = False
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_TABELA_PRECOS", lblTabelaPreco, txtTabelaPreco, "DS_TABELA_PRECO", "CD_TABELA_PRECO", "", True, False)
            End If
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "É necessário informar o grt,tipo do navio e bandeira para então informa a tabela de preço", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(txtCodigo.Text) Then

            ' Sets the shared frm_Nome and Codigo_Pesquisado to this table and record before
            ' opening the change-log search. It only runs when a numeric code is shown.
            frm_Nome = "TBL_PRATICAGEM_NAVIO"
            Codigo_Pesquisado = txtCodigo.Text

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub lbkTipoNavio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbkTipoNavio.Click
        Call CentraMDIFilho_Modal(frmPraticagemTipoNavio)
    End Sub

    Private Sub txtNomeNavio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNomeNavio.Validating, txtIRIN.Validating

        ' The same handler serves the name and IRIN boxes, reading .Text late-bound from sender. A
        ' non-empty value calls Provider_Erro with an empty message for that box.
        If Not sender.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, sender, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

    End Sub

    Private Sub lbkDescricaoBandeira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbkDescricaoBandeira.Click
        Call CentraMDIFilho_Modal(frmPraticagemBandeiras)
    End Sub
    Private Sub CamposNumericosFlutuantes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDWT.Validating, txtBowThurster.Validating, txtSternThurster.Validating, txtLOA.Validating, txtGRT.Validating, txtBreadth.Validating
        FuncoesPraticagem.ValidarCampoNumericoFlutuante(DirectCast(sender, TextBox))
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' A typed code is loaded only when it differs from the record already shown. Leaving the
        ' field without changing it therefore does not reload or discard anything.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then Localizar(txtCodigo.Text)
    End Sub

    Private Sub txtBandeira_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBandeira.Validating
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtBandeira.Text, "TBL_PRATICAGEM_BANDEIRA", lblBandeira, txtBandeira, "DS_PRATICAGEM_BANDEIRA", "CD_PRATICAGEM_BANDEIRA", "", True, False) = True Then
            ' Here the flag is read as Boolean: False selects combo index 0 and True selects 1.
            ' Val turns a non-numeric code into 0 inside the query.
            cmbTipoBandeira.SelectedIndex = If(Funcoes.retornarValorConsulta(Of Boolean)(String.Format("select X_TIPO_BANDEIRA from TBL_PRATICAGEM_BANDEIRA where CD_PRATICAGEM_BANDEIRA = {0}", Val(txtBandeira.Text)), False, False) = False, 0, 1)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtBandeira, "", ErrorIconAlignment.MiddleLeft)

        End If
    End Sub

    Private Sub txtTipoNavio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTipoNavio.Validating
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtTipoNavio.Text, "TBL_PRATICAGEM_TIPO_NAVIO", lblTipoNavio, txtTipoNavio, "DS_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", "", True, False) = True Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "", ErrorIconAlignment.MiddleLeft)

        End If
    End Sub
    Private Sub txtTabelaPreco_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTabelaPreco.Validating
        ' Checks the typed price table against the same rules as the search in
        ' btnTabelaPreco_Click, plus the table code itself. Val maps empty type or table codes to
        ' 0.
        Dim SQL As String = String.Format("Select DISTINCT CD_TABELA_PRECO
                       From TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS
                       Where X_TIPO_BANDEIRA = {0} And CD_PRATICAGEM_TIPO_NAVIO = {1} And VL_GRT_FINAL >= {2} And VL_GRT_INICIAL <= {3} And CD_TABELA_PRECO = {4}", cmbTipoBandeira.SelectedIndex, Val(txtTipoNavio.Text), FormatDecimalValue(txtGRT.Text), FormatDecimalValue(txtGRT.Text), Val(txtTabelaPreco.Text))

        ' The typed text must equal the code returned by the query. A table that falls outside the
        ' GRT range, flag or ship type gives a different result, so the field is marked and
        ' emptied.
        If txtTabelaPreco.Text = Funcoes.retornarValorConsulta(Of String)(SQL, "0", False) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtTabelaPreco.Text, "TBL_TABELA_PRECOS", lblTabelaPreco, txtTabelaPreco, "DS_TABELA_PRECO", "CD_TABELA_PRECO", "", True, False)

        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "Tabela de preço não condiz com os requisitos ou não existe", ErrorIconAlignment.MiddleLeft)

            txtTabelaPreco.Text = ""
        End If


    End Sub
    Private Sub CamposNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMMSI.KeyPress, txtBandeira.KeyPress, txtTabelaPreco.KeyPress, txtTipoNavio.KeyPress, txtCodigo.KeyPress
        ' Numeros receives the key's character code and returns the code written back into
        ' KeyChar. That is how digits-only entry is enforced for these code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub CamposNumericoFlutuantes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDWT.KeyPress, txtBowThurster.KeyPress, txtSternThurster.KeyPress, txtLOA.KeyPress, txtGRT.KeyPress, txtBreadth.KeyPress
        ' NumerosD also gets the active control's current text, so its decision can depend on what
        ' was already typed, not only on the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), (Me.ActiveControl.Text)))
    End Sub

    Private Sub lbkTabelaPreco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbkTabelaPreco.Click
        Call CentraMDIFilho_Modal(frm_Tabela_Precos)
    End Sub
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown

        If e.KeyCode = Keys.Escape Then

            ' Escape on the menu bar runs the closing logic by hand, with MdiFormClosing as the
            ' reason. With that reason, the Yes and No answers dispose the form. The args object
            ' is then dropped, so a Cancel answer just leaves the form open.
            Dim freg As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, freg)

        End If

    End Sub

#Region "Funções do Sistema"
    Private Sub CarregarIconeBotoes()

        ' Images are taken by position from the main form's shared image list, so reordering that
        ' list changes the icons here.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
        btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

    End Sub
    Private Sub Localizar(ByVal codigoNavio As String)
        ' The inner joins mean a ship whose bandeira or ship type has no matching row is treated
        ' as not found. The left join lets a ship without a price table still load, with a null
        ' DS_TABELA_PRECO.
        Dim SQL As String = String.Format("select TBL_PRATICAGEM_NAVIO.*,  DS_PRATICAGEM_BANDEIRA, X_TIPO_BANDEIRA, DS_PRATICAGEM_TIPO_NAVIO, DS_TABELA_PRECO
                        from TBL_PRATICAGEM_NAVIO
                        inner join TBL_PRATICAGEM_BANDEIRA on TBL_PRATICAGEM_BANDEIRA.CD_PRATICAGEM_BANDEIRA = TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_BANDEIRA
                        inner join TBL_PRATICAGEM_TIPO_NAVIO ON TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_TIPO_NAVIO
                        left join TBL_TABELA_PRECOS on TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_PRATICAGEM_NAVIO.CD_TABELA_PRECO
                        where CD_PRATICAGEM_NAVIO = {0}", Val(codigoNavio))

        ' On success the form enters view mode, which also records the change snapshot. The status
        ' strip then shows who created or changed the row, and codigoAtual is set so the same code
        ' is not reloaded.
        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_NAVIO", SQL) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)


            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_PRATICAGEM_NAVIO", stb_Usuarios, String.Format(" CD_PRATICAGEM_NAVIO = {0}", Val(codigoNavio)))
            codigoAtual = txtCodigo.Text
        Else
            ' When no record matches, the code is cleared and a new record is started. If a code
            ' then appears that differs from codigoAtual, that record is reloaded and opened for
            ' editing.
            txtCodigo.Text = ""
            If Novo(True) Then
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(ALTERAR_REGISTRO)
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The Cd_* values are shared shortcut keys. F5 is handled locally to open the search for
    ''' whichever lookup field has focus.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        If Shift = False Then


            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()

                Case Cd_Editar
                    Call Alterar()

                Case Cd_Excluir
                    Call Excluir()

                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_NAVIO", "")

                Case Cd_Novo
                    Call Novo(True)

                Case Cd_Pesquisar
                    Call Pesquisar()

                Case Cd_Sair
                    Me.Close()

                Case Cd_Salvar
                    Call Gravar()
                Case Keys.F5
                    Call ChamarPesquisasSecundariosDigitacao()


            End Select
        End If

    End Sub
    Private Function Gravar() As Boolean
        ' Exit Function returns the default False, so callers see a disabled Save as an unsaved
        ' record.
        If btnSalvar.Enabled = False Then Exit Function
        If ValidarDadosInformados() = False Then Return False
        If FuncoesPraticagem.GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_NAVIO", "CD_PRATICAGEM_NAVIO", txtCodigo.Text) Then
            codigoAtual = txtCodigo.Text

            ' After saving, the record is read back by key so the fields show the stored values.
            ' View mode then runs, which compares the new screen snapshot with the previous one.
            FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_NAVIO", "CD_PRATICAGEM_NAVIO", txtCodigo.Text)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Alterar()

        ' Acting only when btnEditar is enabled keeps the shortcut key from entering edit mode
        ' when the button would not allow it.
        If btnEditar.Enabled = True Then
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtNomeNavio.Focus()
        End If

    End Sub
    Private Sub Excluir()

        ' Deletion needs an enabled delete button and a numeric code. Otherwise this becomes a
        ' "cancel registration" prompt that clears the form, which is how Excluir works while
        ' adding a new record.
        If btnExcluir.Enabled = True And IsNumeric(txtCodigo.Text) Then


            ' DoEvents lets the status text repaint before the modal confirmation box blocks the
            ' form.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()


            ' Any answer other than No goes ahead, and DefaultButton2 makes No the default choice.
            If MsgBox("Confirma Exclusão do navio de código " & txtCodigo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then


                Call Loading_Inicia(False)
                Try
                    Call Deleta_RegTabela("TBL_PRATICAGEM_NAVIO", "CD_PRATICAGEM_NAVIO", txtCodigo.Text)
                Catch ex As Exception
                    Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try

                ' Runs even when the delete raised an error. The error is reported by Trata_Erros
                ' and the form still resets to a blank new record.
                Call Novo(False)
            End If
        Else

            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Novo(False)

            End If
        End If

    End Sub
    'Procedimento usado para validar todos os campos
    Private Function ValidarDadosInformados() As Boolean

        ' Each check only marks its field, so all problems are flagged in one pass before the
        ' single message below.
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(txtNomeNavio.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtNomeNavio, "É necessário informar o nome do navio.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtTipoNavio.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "É necessário informar o tipo do navio.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtBandeira.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtBandeira, "É necessário informar a bandeira do navio.", ErrorIconAlignment.MiddleLeft)
        End If

        If String.IsNullOrEmpty(txtIRIN.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtIRIN, "É obrigatório informar o IRIN", ErrorIconAlignment.MiddleLeft)
        End If

        ' "0,00" counts as empty, since it is the zero value of the decimal GRT field.
        If txtGRT.Text = "0,00" Or txtGRT.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtGRT, "É obrigatório informar o GRT", ErrorIconAlignment.MiddleLeft)
        End If
        If txtTabelaPreco.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "É obrigatório informar a tabela de preço", ErrorIconAlignment.MiddleLeft)
        End If


        frm_Principal.st_Status.Text = "Pronto."

        ' The outcome comes from Verifica_ErrorProvider over the shared ErrorProvider. Marks set
        ' earlier by field validators, such as a rejected price table, therefore also block
        ' saving.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        ' The true branch is taken for user actions (button, shortcut, failed lookup). The false
        ' branch, used at load and after deletion, skips the permission check and the save prompt.
        If validarRegistro Then
            'Novo da Barra de Menu
            If btnNovo.Enabled = False Then Return False

            ' A disabled Editar with an enabled Salvar means unsaved add or edit work. The prompt
            ' only appears when a ship name was typed. Answering Yes returns the save result
            ' without clearing the form, and answering No falls through and clears it.
            If btnEditar.Enabled = False And btnSalvar.Enabled = True Then
                If txtNomeNavio.Text <> "" Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        If ValidarDadosInformados() Then
                            Return Gravar()
                        Else
                            Return False
                        End If
                    End If

                End If
            End If


        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)


        ' Resetting to 0 makes any code typed into txtCodigo differ from codigoAtual, so
        ' txtCodigo_Validating will load it.
        codigoAtual = 0


        frm_Principal.st_Status.Text = "Pronto."
        Return True

    End Function
    Private Sub Cancelar()
        ' A numeric code means an existing record, so it is reloaded from the database and unsaved
        ' edits are discarded. Otherwise the form is simply cleared for a new record.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub
    Private Sub Pesquisar()

        Dim pSalvou As Boolean = True

        ' Offers to save when a code label is shown and the form is in add or edit mode. Declining
        ' keeps pSalvou True, while a failed save stops the search from opening.
        If lblCodigo.Text <> "" And btnEditar.Enabled = False Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                pSalvou = Gravar()
            End If
        End If

        If pSalvou Then

            ' If the search closes without a choice, Codigo_Pesquisado stays 0 and the displayed
            ' record is kept.
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
            ' Focus returns to the menu bar whether or not a ship was chosen.
            bar_Menu.Focus()


        End If

    End Sub

    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user without any of the three permissions gets read-only fields and no action
            ' buttons, whatever Comando was requested.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Call Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando

                    Case ADICIONAR_REGISTRO
                        ' Fields become editable (1) only with include permission and stay
                        ' read-only (2) without it. Then all tag-bound fields are reset to their
                        ' initial values.
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        FuncoesPraticagem.InicializaCamposPorTag(Me.Controls)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' Delete needs both include and exclude here, because in add mode it acts
                        ' as the "cancel registration" path in Excluir.
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        frm_Principal.ErrorProvider.Clear()
                        ' The flag type combo stays disabled in add and edit modes, since it is
                        ' filled from the chosen bandeira.
                        cmbTipoBandeira.Enabled = False
                        txtNomeNavio.Focus()
                    Case ALTERAR_REGISTRO
                        ' Without X_ALTERAR this branch changes nothing, so the form stays in its
                        ' previous mode.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            cmbTipoBandeira.Enabled = False
                            FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                            txtNomeNavio.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the shown values. The first load after the form
                        ' opens finds a one-element previous array and only stores the snapshot.
                        ' Later loads, such as the reload after a save, pass both snapshots to
                        ' Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_NAVIO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                    Case Else

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported through Trata_Erros. In that case the status strip keeps the
            ' "Aguarde" text, because the "Pronto." line is skipped.
            Call Trata_Erros(String.Format("{0}" & vbCrLf & "Natureza do Evento: {1}", ex.Message, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub


    Private Sub LiberarRecursos()
        ' A State of 1 is ADO's open state, so the recordset is closed only when it is open.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Opens the lookup for the focused field by clicking its button, so F5 and the mouse share one
    ''' code path.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If txtBandeira.Focused Then
            btnBandeira.PerformClick()
        ElseIf txtTipoNavio.Focused Then
            btnTipoNavio.PerformClick()
        ElseIf txtTabelaPreco.Focused Then
            btnTabelaPreco.PerformClick()
        End If
    End Sub

    Public Function ChamarFormularioPesquisa()
        ' Clearing the shared code before showing the search lets callers tell a cancelled search
        ' (0) from a chosen ship.
        Codigo_Pesquisado = 0
        Dim ret As Object

        Dim pp As New ParametrosPesquisa
        pp.tituloFormulario = "Pesquisa de Navios"
        pp.AdicionarColunaGrid("Código", "CD_PRATICAGEM_NAVIO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pp.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_NAVIO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        pp.AdicionarColunaGrid("Bandeira", "DS_PRATICAGEM_BANDEIRA", True, 200, False, True, DataGridViewContentAlignment.NotSet)
        pp.AdicionarColunaGrid("Tipo de Navio", "DS_PRATICAGEM_TIPO_NAVIO", False, 200, False, True, DataGridViewContentAlignment.NotSet)
        pp.AdicionarColunaGrid("Navio da Marinha", "DS_PRATICAGEM_NAVIO_MARINHA", False, 200, False, False, DataGridViewContentAlignment.NotSet)

        pp.tabelaPesquisa = "TBL_PRATICAGEM_NAVIO"
        ' Left joins keep ships whose bandeira or ship type is missing in the list. X_MARINHA 0 or
        ' 1 is shown as Não or Sim, and any other value shows as null.
        pp.sqlPesquisa = "SELECT CD_PRATICAGEM_NAVIO, DS_PRATICAGEM_NAVIO, DS_PRATICAGEM_BANDEIRA, DS_PRATICAGEM_TIPO_NAVIO, Case X_MARINHA when 0 then 'Não' when 1 then 'Sim' end as  DS_PRATICAGEM_NAVIO_MARINHA
                                  FROM TBL_PRATICAGEM_NAVIO
                                  LEFT JOIN TBL_PRATICAGEM_TIPO_NAVIO ON TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO
                                  LEFT JOIN TBL_PRATICAGEM_BANDEIRA ON TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_BANDEIRA = TBL_PRATICAGEM_BANDEIRA.CD_PRATICAGEM_BANDEIRA"

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(pp, 0)
        frmPesquisa.ShowDialog()
        frmPesquisa.Dispose()
        Return ret
    End Function


#End Region

End Class
