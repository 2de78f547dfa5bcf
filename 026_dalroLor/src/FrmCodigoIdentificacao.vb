' Maintains the identification codes recorded per filial for one service, given as a Material to
' the constructor, in TBL_IDENTIFICACAO_FILIAL. The service's code is copied into txtServico, and
' every query that reads, checks or lists rows filters on CD_SERVICO through that text. The
' toolbar buttons, shortcut keys, grid double-click and field keys all drive one cycle: Novo
' starts a blank entry, Gravar saves it, Localizar loads a row, and Alterar, Excluir and Cancelar
' change or leave it. ControlarBotoes switches the form between its add, edit and view modes, and
' _codigoAtual holds the key of the row on screen between calls.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Estoque.Servicos.CodigosIdentificacao
Imports Mivorio.Empresarial.Entities.Materiais

Public Class FrmCodigoIdentificacao
    Private Const AdicionarRegistro As Byte = 1
    Private Const AlterarRegistro As Byte = 2
    Private Const LocalizarRegistro As Byte = 3
    ''' <summary>
    ''' Matched against the pressed key in ExecutarAcaoTeclaAtalho to close the form; 27 is the
    ''' value of Keys.Escape.
    ''' </summary>
    Private codigoSair As Integer = 27
    ''' <summary>
    ''' CD_ID of the row on screen, or 0 while the entry has not been saved. It is Object because
    ''' the grid cell value is stored here as it comes, and it is compared with numbers and text
    ''' through late binding.
    ''' </summary>
    Private _codigoAtual As Object = 0
    Private evento As Byte
    ''' <summary>
    ''' Supplies the header code and description, and through txtServico the CD_SERVICO filter used
    ''' by every query.
    ''' </summary>
    Private _servico As Material

    Private Sub CarregarIconeBotoes()
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.barMenu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btnSair.Image = frm_Principal.img_Menus.Images(9)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    Public Sub New(servico As Material)
        Me.InitializeComponent()
        _servico = servico
    End Sub

    Private Sub frmCodigoIdentificacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim TBO As nMivorio.TabOrder.TabOrderManager
            TBO = New nMivorio.TabOrder.TabOrderManager(Me)
            TBO.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Dicas_BarraMenu(Me, Me.barMenu)
            Call Carrega_Configuracoes_Formulario(Me)
            Me.CarregarIconeBotoes()

            ' The header must be filled before the grid loads, because CarregarGrid builds its
            ' WHERE clause from txtServico.Text.
            Call CarregarDadosCabecalho()

            Call CarregarGrid()

            Dim ordemTabulacao As New Mivorio.FormBase.TabOrder(Me)

            evento = AdicionarRegistro

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub CarregarDadosCabecalho()
        txtServico.Text = _servico.Codigo
        lblServico.Text = _servico.Descricao
    End Sub

    ''' <summary>
    ''' Lists every identification row of the current service. The CD_ID column is aliased as
    ''' Codigo, the name the double-click handler reads to open a row.
    ''' </summary>
    Private Sub CarregarGrid()
        Dim query As New StringBuilder
        query.AppendLine("SELECT CD_IDENTIFICACAO As Identificacao,")
        query.AppendLine("    CD_FILIAL As CodigoFilial,")
        query.AppendLine("    DS_FILIAL As Filial,")
        query.AppendLine("    CD_ID As Codigo")
        query.AppendLine("FROM TBL_IDENTIFICACAO_FILIAL ")
        query.AppendLine(String.Format("WHERE CD_SERVICO = {0}", txtServico.Text))

        dgvDetalhamento.DataSource = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of IdentificacaoFilial)(query.ToString)
    End Sub

    ''' <summary>
    ''' Opens the shared search screen over TBL_EMPRESAS_FILIAIS with multiple selection allowed. It
    ''' shares its state through globals: frm_Nome and Codigo_Pesquisado are set before the dialog,
    ''' and btnFilial_Click reads codigos_Pesquisados after it closes.
    ''' </summary>
    Private Sub ChamarTelaPesquisaFilial()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Filias"
        parametros.AdicionarColunaGrid("Codigo Filial", "CD_FILIAL", False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Filial", "DS_FILIAL", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_EMPRESAS_FILIAIS"
        parametros.sqlPesquisa = "SELECT CD_FILIAL,DS_FILIAL FROM TBL_EMPRESAS_FILIAIS "
        parametros.habilitaMultSelecao = True
        Dim tela As New frmPesquisaPadraoPraticagem(parametros, 0)
        tela.ShowDialog()
        tela.Dispose()
    End Sub

    Private Sub btnFilial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        Try
            Call ChamarTelaPesquisaFilial()
            ' Nothing returned from the search leaves the filial field and label as they were.
            If codigos_Pesquisados = Nothing Then Exit Sub
            txtFilial.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                Call BuscarNome(txtFilial, lblFilial, "TBL_EMPRESAS_FILIAIS", "DS_FILIAL", "CD_FILIAL", "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Fills the label with the name found for the typed code. A value holding ";" comes from a
    ''' multiple selection and gets a fixed caption with no lookup. When the lookup succeeds, an
    ''' empty message is passed to Provider_Erro for the code field.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional ByVal filtroAdicional As String = "")
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Return
        End If

        If BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub


    Private Sub PermiteSomenteNumeros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoIdentificacao.KeyPress, txtFilial.KeyPress
        ' Each typed character is swapped for the character whose code Numeros returns for it, so
        ' both fields hold only what Numeros allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFilial_Validating(sender As Object, e As CancelEventArgs) Handles txtFilial.Validating
        Try
            ' An empty field clears the label and skips the lookup.
            If txtFilial.Text = "" Then lblFilial.Text = "" : Exit Sub
            Call BuscarNome(txtFilial, lblFilial, "TBL_EMPRESAS_FILIAIS", "DS_FILIAL", "CD_FILIAL", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counts rows that already pair this service, identification code and filial. Returning 0 when
    ''' either field is empty or has a non-digit lets Gravar go on to ValidarDadosInformados, which
    ''' reports the missing value, and keeps non-numeric text out of the query. Example: service 5,
    ''' code 12, filial 3 gives "WHERE CD_SERVICO = 5 AND CD_IDENTIFICACAO = 12 AND CD_FILIAL = 3";
    ''' a count of 1 makes Gravar refuse.
    ''' </summary>
    Private Function ValidarFilialCodigoIdentificacaoAGravar() As Integer
        If txtCodigoIdentificacao.Text = "" OrElse Not txtCodigoIdentificacao.Text.All(Function(c) Char.IsDigit(c)) Then Return 0
        If txtFilial.Text = "" OrElse Not txtFilial.Text.All(Function(c) Char.IsDigit(c)) Then Return 0

        Dim query As New StringBuilder
        query.AppendLine("SELECT COUNT(CD_ID) ")
        query.AppendLine("FROM TBL_IDENTIFICACAO_FILIAL ")
        query.AppendLine(String.Format("WHERE CD_SERVICO = {0} ", txtServico.Text))
        query.AppendLine(String.Format("   AND CD_IDENTIFICACAO = {0} AND CD_FILIAL = {1}", txtCodigoIdentificacao.Text, txtFilial.Text))

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(query.ToString)
    End Function

    ''' <summary>
    ''' Next free key, the largest CD_ID plus one across the whole table, not only this service.
    ''' Example: keys 1, 4 and 7 give 8.
    ''' </summary>
    Private Function idMaximo() As Integer
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)("SELECT MAX(CD_ID + 1) FROM TBL_IDENTIFICACAO_FILIAL")
    End Function

    ''' <summary>
    ''' Returns True only when the row is written. Leaving through Exit Function returns the Boolean
    ''' default, False, so a disabled Save button blocks both the toolbar and the shortcut paths.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled Then Exit Function

        ' The duplicate check runs before field validation, so a repeated pair is reported even
        ' when both fields are otherwise valid.
        If ValidarFilialCodigoIdentificacaoAGravar() > 0 Then
            MsgBox("Filial Já Cadastrada Para Este Código de Identificação!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        If Not ValidarDadosInformados() Then Return False

        ' A zero key means the entry has not been saved yet, so a new key comes from idMaximo. Any
        ' other value is the key of the row opened from the grid or saved last, and that row is
        ' saved under it.
        Dim chave = If(_codigoAtual = 0, idMaximo(), _codigoAtual)
        If GravarDadosPorTag(Me.Controls, "TBL_IDENTIFICACAO_FILIAL", "CD_ID", chave) Then
            _codigoAtual = chave

            ' View mode disables Save, so another Enter or shortcut does not write the row again
            ' until Editar or Novo re-enables it.
            Call ControlarBotoes(LocalizarRegistro)
            CarregarGrid()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Both fields are checked before deciding, so one pass can mark both of them. The decision is
    ''' made over the whole form and the shared ErrorProvider, and focus moves to the marked
    ''' control.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        If Not IsNumeric(txtFilial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtFilial, "É necessário informar a Filial.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txtCodigoIdentificacao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtCodigoIdentificacao, "É necessário informar o Código de Identificação.", ErrorIconAlignment.MiddleLeft)

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            Call Gravar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by CD_SERVICO as well as CD_ID, so a key that belongs to another service loads
    ''' nothing.
    ''' </summary>
    Private Function RetornaPesquisaLocalizar(codigoIdentificacao As Integer) As String
        Dim query As New StringBuilder
        query.AppendLine("SELECT CD_IDENTIFICACAO, CD_FILIAL,")
        query.AppendLine("    DT_CADASTRO As DT_CADASTRO,DT_ATUALIZACAO As DT_ATUALIZACAO,")
        query.AppendLine("    DS_FILIAL,CD_USUARIO As CD_USUARIO ,CD_USUARIOAT  As CD_USUARIOAT")
        query.AppendLine("FROM TBL_IDENTIFICACAO_FILIAL")
        query.AppendLine(String.Format("WHERE CD_ID = {0} AND CD_SERVICO = {1}", codigoIdentificacao, txtServico.Text))

        Return query.ToString
    End Function

    ''' <summary>
    ''' Loads the row into the tagged controls. On success the form goes into view mode. When
    ''' nothing is found, the identification field is cleared and focused if it is enabled.
    ''' </summary>
    Private Sub Localizar(codigoIdentificacao As Integer)
        If LocalizarDadosPorTag(Me.Controls, "TBL_IDENTIFICACAO_FILIAL", RetornaPesquisaLocalizar(codigoIdentificacao)) Then
            Call ControlarBotoes(LocalizarRegistro)
            ' rotina para configurar os status dos botões
        Else
            If txtCodigoIdentificacao.Enabled Then txtCodigoIdentificacao.Focus()
            txtCodigoIdentificacao.Text = ""
            If txtCodigoIdentificacao.Text <> "" AndAlso Not (_codigoAtual = txtCodigoIdentificacao.Text) Then
                Call Localizar(_codigoAtual)
                Call ControlarBotoes(AlterarRegistro)
            End If
        End If
        ' Runs whether or not the row was found: the status bar gets the audit data for the key,
        ' and the grid is reloaded.
        LocalizarDadosSobreCadastro("TBL_IDENTIFICACAO_FILIAL", stbUsuarios, " CD_ID = " & codigoIdentificacao)
        CarregarGrid()
    End Sub

    ''' <summary>
    ''' Sets the form's mode. Add resets the tagged fields and allows only Save and Cancel. Edit
    ''' also allows Delete. View locks the fields, clears validation marks and enables New and
    ''' Editar only while the form itself is enabled.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try

            Select Case Comando
                Case AdicionarRegistro
                    Call Habilita_Campo(1, Me)
                    Call InicializaCamposPorTag(Me.Controls)
                    Me.btnCancelar.Enabled = True
                    Me.btnEditar.Enabled = False
                    Me.txtCodigoIdentificacao.Enabled = True
                    Me.btnExcluir.Enabled = False
                    Me.btnNovo.Enabled = False
                    Me.btnSalvar.Enabled = True
                    Me.txtServico.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    Me.txtFilial.Focus()

                Case AlterarRegistro
                    Call Habilita_Campo(1, Me)
                    Me.btnCancelar.Enabled = True
                    Me.btnEditar.Enabled = False
                    Me.btnExcluir.Enabled = True
                    Me.btnSalvar.Enabled = True
                    Me.txtFilial.Focus()
                    Me.txtServico.Enabled = False

                Case LocalizarRegistro
                    Call Habilita_Campo(2, Me)
                    Me.btnCancelar.Enabled = False
                    Me.btnEditar.Enabled = Me.Enabled
                    Me.btnExcluir.Enabled = False
                    Me.btnNovo.Enabled = Me.Enabled
                    Me.btnSalvar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    dgvDetalhamento.Enabled = True
            End Select
            ' Restored after every mode, so the header and the grid filter keep the service code
            ' whichever branch ran.
            txtServico.Text = _servico.Codigo

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With validarRegistro False, as Excluir calls it, no prompts are shown and the form goes
    ''' straight to a blank entry. With True, an unsaved entry in add mode (Editar off, Salvar on)
    ''' with a code typed asks to be saved first. Answering No discards it, and a failed validation
    ''' or save keeps it on screen.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False

            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled = True Then
                If txtCodigoIdentificacao.Text <> "" Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        If ValidarDadosInformados() Then
                            ' A failed save keeps the input on screen; after a save the blank
                            ' record is started below.
                            If Not Gravar() Then Return False
                        Else
                            Return False
                        End If
                    End If
                End If
            End If
        End If

        evento = AdicionarRegistro
        Call ControlarBotoes(AdicionarRegistro)
        ' Zeroing the key makes the next Gravar take a new one from idMaximo instead of
        ' overwriting the last row.
        _codigoAtual = 0
        Return True
    End Function

    ''' <summary>
    ''' With Delete enabled and a numeric code, it asks for confirmation, with No as the default
    ''' button, and then deletes by _codigoAtual, the loaded row's key, not by the typed code.
    ''' Otherwise it offers to discard the entry. Either path that is not declined ends on a blank
    ''' entry and a fresh grid.
    ''' </summary>
    Private Sub Excluir()
        If btnExcluir.Enabled And IsNumeric(txtCodigoIdentificacao.Text) Then
            If MsgBox($"Confirma Exclusão do Código de Identificação {txtCodigoIdentificacao.Text}?",
                      MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Call Loading_Inicia(False)

            Deleta_RegTabela("TBL_IDENTIFICACAO_FILIAL", "CD_ID", _codigoAtual)

        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        End If
        Novo(False)
        CarregarGrid()
    End Sub

    ''' <summary>
    ''' A saved row is reloaded from the database, which drops unsaved edits. An unsaved one is
    ''' reset to a blank entry.
    ''' </summary>
    Private Sub Cancelar()
        If _codigoAtual <> 0 Then
            ' The stored row key is converted to Integer implicitly for Localizar.
            Call Localizar(_codigoAtual)
        Else
            Call ControlarBotoes(AdicionarRegistro)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless Editar is enabled, which only view mode sets.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled = False Then Exit Sub
        Call ControlarBotoes(AlterarRegistro)
        Me.txtCodigoIdentificacao.Focus()
        evento = AlterarRegistro
    End Sub
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Try
            Call Novo(True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Try
            Call Alterar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            Call Excluir()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            Call Cancelar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Try
            Call Informacao_Tabelas(Me, "TBL_IDENTIFICACAO_FILIAL", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Try
            Call Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        Try
            ' Any shortcut pressed with Shift held is ignored.
            If Shift = True Then Exit Sub
            ' Cases are tried in order and the first match wins; the Cd_ key codes are defined
            ' outside this form.
            Select Case KeyCode
                Case Cd_Cancelar : Cancelar()
                Case Cd_Editar : Call Alterar()
                Case Cd_Excluir : Call Excluir()
                Case Cd_InfoTab : Call Informacao_Tabelas(Me, "TBL_IDENTIFICACAO_FILIAL", "")
                Case Cd_Novo : Novo(True)
                Case codigoSair : Call Me.Close()
                Case Cd_Salvar : Gravar()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frmCodigoIdentificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub dgvDetalhamento_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvDetalhamento.MouseDoubleClick
        Try
            ' Reads the CD_ID column aliased as Codigo in CarregarGrid. With no current row,
            ' CurrentRow is Nothing and the handler's Catch reports the error.
            Dim codPesquisado = dgvDetalhamento.CurrentRow.Cells("Codigo").Value
            ' Stored before loading so that a later Save, Delete or Cancel acts on this row.
            _codigoAtual = codPesquisado
            Call Localizar(codPesquisado)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigoIdentificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoIdentificacao.KeyDown
        Try
            ' Enter or Tab in the identification field saves at once, through the same checks as
            ' the Save button.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
                Gravar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFilial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilial.KeyDown
        ' Enter moves forward to the next tab-stop control, searching nested containers, without
        ' wrapping to the first one. F5 opens the filial search.
        If e.KeyCode = Keys.Enter Then SelectNextControl(ActiveControl, True, True, True, False)
        If e.KeyCode = Keys.F5 Then btnFilial_Click(btnFilial, EventArgs.Empty)
    End Sub
End Class
