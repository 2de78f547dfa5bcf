' Drives a panel for setting a new status on the titles ticked in dgv_Titulos, plus lookup and
' validation handlers for the form's other fields. ControlarExibicaoGrupoAtualizarSituacaoTitulos
' opens or closes the panel and the X_BAIXAR tick column together. The status code typed in
' txtSituacao feeds three lookups keyed by that code and Variaveis.Codigo_Empresa. The link
' between methods is frm_Principal.ErrorProvider: Provider_Erro sets text on it, an empty string
' clears it, and ValidarDadosInformadosSituacaoTitulos fails while any text remains on the date or
' status box. Account and cost-center codes are checked against the database as each box loses
' focus.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.PesquisarSituacaoTitulos
Imports Mivorio.Empresarial.Design.ViewModels.BaixarTitulo
Imports Mivorio.Empresarial.BD.Lancamentos.Baixar
Imports Mivorio.Empresarial.BD.Lancamentos.Visualizar
Imports System.Linq
Imports Mivorio.Empresarial.BD.Boleto
Imports dalroLor.Dapper.Conexao.SqlServer.Repositorio
Imports dalroLor.Dapper.Utilitarios.Conversores
Imports Mivorio.Empresarial.Entities.PagarMe
Imports System.ComponentModel
Imports nMivorio.ServicosBancarios.Apis.PagarMe
Imports nMivorio.ServicosBancarios.Apis.Core.Utilitarios
Imports Mivorio.Empresarial.Entities.Exportacoes.Retorno
Imports dalroLor.Dapper.Conexao.SqlServer
Imports Mivorio.Empresarial.Negocios.PagarMe

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Showing and hiding are kept symmetric so that reopening the panel starts with no ticked
    ''' rows, empty fields and no leftover error icons, which the validation would otherwise still
    ''' see.
    ''' </summary>
    Private Sub ControlarExibicaoGrupoAtualizarSituacaoTitulos(ExibirGrupoSituacao As Boolean)

        If ExibirGrupoSituacao Then
            ' The default update date comes from the server clock, not the local machine.
            txtDataAtualizacaoSituacao.Text = Funcoes.Busca_DataHora_Servidor(1)
            ' EditMode belongs to the whole grid, reached through the column, so this lets the
            ' user tick X_BAIXAR by keystroke or F2 while the panel is open.
            dgv_Titulos.Columns("X_BAIXAR").DataGridView.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

            grbAtualizarSituacaoTitulos.Visible = True
            dgv_Titulos.Columns("X_BAIXAR").Visible = True
        Else
            grbAtualizarSituacaoTitulos.Visible = False
            dgv_Titulos.Columns("X_BAIXAR").Visible = False

            txtDataAtualizacaoSituacao.Text = ""
            txtSituacao.Text = ""
            lblSituacao.Text = ""
            ' Switching back to programmatic editing stops the user from changing the hidden tick
            ' column.
            dgv_Titulos.Columns("X_BAIXAR").DataGridView.EditMode = DataGridViewEditMode.EditProgrammatically

            ' Every row is reset to 0, so CBool in the validation reads False for all rows until
            ' the user ticks them again.
            For Each Linha As DataGridViewRow In dgv_Titulos.Rows
                Linha.Cells("X_BAIXAR").Value = 0
            Next

            ' An empty message removes the icon; the validation reads this same error text back,
            ' so a stale message here would block the next update.
            Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)
        End If


    End Sub

    ''' <summary>
    ''' Val turns non-numeric text into 0, so text such as "abc" queries status code 0 instead of
    ''' failing. An empty result is treated as an unknown code by
    ''' RemoverErrosGrupoAtualizarSituacaoTitulos.
    ''' </summary>
    Private Function ObterDescricaoSituacaoTitulo() As String

        Return Funcoes.retornarValorConsulta(Of String)($"SELECT DS_SITUACAO_TITULO FROM dbo.TBL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {Val(txtSituacao.Text)} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}", "", False)

    End Function

    ''' <summary>
    ''' Same key as ObterDescricaoSituacaoTitulo, but it reads the type description from the SEL_
    ''' view instead of the table.
    ''' </summary>
    Private Function ObterDescricaoTipoSituacaoTitulo() As String

        Return Funcoes.retornarValorConsulta(Of String)($"SELECT DS_TIPO_SITUACAO FROM SEL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {Val(txtSituacao.Text)} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}", "", False)

    End Function

    ''' <summary>
    ''' Returns the stored NR_TIPO_SITUACAO as the enum; Nothing passed for a value type becomes
    ''' that enum's zero value.
    ''' </summary>
    Private Function ObterTipoSituacaoTitulo() As TipoSituacaoTitulo

        Return Funcoes.retornarValorConsulta(Of TipoSituacaoTitulo)($"SELECT NR_TIPO_SITUACAO FROM TBL_FINANCEIRO_SITUACAO_TITULO WHERE CD_SITUACAO_TITULO = {Val(txtSituacao.Text)} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}", Nothing, False)

    End Function

    ''' <summary>
    ''' The suffix makes frm_Nome differ from the plain Me.Name that the account and cost-center
    ''' searches set.
    ''' </summary>
    Private Sub PesquisarSituacaoTitulo()

        Variaveis.frm_Nome = Me.Name & "SituacaoTitulo"
        Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frmPesquisaSituacaoTitulos", False, False)

    End Sub

    ''' <summary>
    ''' The two checks only set icons; the decision reads the provider's text afterwards. Any error
    ''' already on either box, from this or an earlier call, returns False. It also needs at least
    ''' one ticked row, and every ticked row must have a CD_LANCAMENTO other than 0. With three rows
    ''' ticked and one whose CD_LANCAMENTO yields 0, the second message is shown and False is
    ''' returned.
    ''' </summary>
    Private Function ValidarDadosInformadosSituacaoTitulos() As Boolean

        If Not IsDate(txtDataAtualizacaoSituacao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "Data de Atualização da Situação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txtSituacao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)


        If Not String.IsNullOrEmpty(frm_Principal.ErrorProvider.GetError(txtDataAtualizacaoSituacao)) OrElse Not String.IsNullOrEmpty(frm_Principal.ErrorProvider.GetError(txtSituacao)) Then
            Return False
        End If

        ' DataGridViewRowCollection is non-generic, hence the cast. The query is lazy, so each
        ' Count below re-reads the tick cells. CBool of a Nothing cell value gives False, so an
        ' untouched row counts as not ticked.
        Dim linhasSelecionadas = dgv_Titulos.Rows.Cast(Of Object).Select(Function(Linha) DirectCast(Linha, DataGridViewRow)) _
                                                                  .Where(Function(Linha) CBool(Linha.Cells("X_BAIXAR").Value)) _
                                                                  .Select(Function(Linha) Linha)

        If linhasSelecionadas.Count = 0 Then
            MsgBox("Nenhum Título Selecionado!", vbExclamation, My.Application.Info.Title)
            Return False
        Else
            If linhasSelecionadas.Where(Function(Linha) Funcoes.IntegerValue(Linha.Cells("CD_LANCAMENTO"), 0) = 0).Select(Function(Linha) Linha).Count > 0 Then
                MsgBox("Um ou mais títulos selecionados não foram encontrados!", vbExclamation, My.Application.Info.Title)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Repairs the panel instead of reporting errors. An invalid date is replaced by the server
    ''' date. A status code is kept only if the lookup finds a description; otherwise the code and
    ''' its label are blanked. Then the status error is cleared.
    ''' </summary>
    Private Sub RemoverErrosGrupoAtualizarSituacaoTitulos()

        If Not IsDate(txtDataAtualizacaoSituacao.Text) Then
            txtDataAtualizacaoSituacao.Text = Funcoes.Busca_DataHora_Servidor(1)
            Provider_Erro(frm_Principal.ErrorProvider, txtDataAtualizacaoSituacao, "", ErrorIconAlignment.MiddleLeft)
        End If

        If IsNumeric(txtSituacao.Text) Then
            lblSituacao.Text = ObterDescricaoSituacaoTitulo()

            If String.IsNullOrEmpty(lblSituacao.Text) Then txtSituacao.Text = ""
        Else
            txtSituacao.Text = ""
            lblSituacao.Text = ""

        End If

        Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' Each keystroke's character code goes through Numeros and is replaced by what it returns, so
    ''' Numeros alone decides what the box accepts.
    ''' </summary>
    Private Sub txtDataInicialPagarme_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataInicialPagarme.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataFinalPagarme_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataFinalPagarme.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checked only when utilizaPagarme is set. Non-empty text must pass Format_Data, or e.Cancel
    ''' keeps focus in the box. Empty text gets an error icon but no cancel, so focus can still
    ''' leave.
    ''' </summary>
    Private Sub txtDataInicialPagarme_Validating(sender As Object, e As CancelEventArgs) Handles txtDataInicialPagarme.Validating

        If utilizaPagarme Then
            If Not String.IsNullOrEmpty(txtDataInicialPagarme.Text.Trim) Then
                If Format_Data(txtDataInicialPagarme, txtDataInicialPagarme.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDataInicialPagarme,
                  "Data Inicial é Obrigatória.",
                  ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the initial-date check for the final date: a bad format cancels, an empty box only
    ''' gets an icon.
    ''' </summary>
    Private Sub txtDataFinalPagarme_Validating(sender As Object, e As CancelEventArgs) Handles txtDataFinalPagarme.Validating

        If utilizaPagarme Then
            If Not String.IsNullOrEmpty(txtDataFinalPagarme.Text.Trim) Then
                If Format_Data(txtDataFinalPagarme, txtDataFinalPagarme.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDataFinalPagarme,
                    "Data Final é Obrigatória.",
                    ErrorIconAlignment.MiddleLeft)
            End If
        End If

    End Sub


    ''' <summary>
    ''' The configured search key, Cd_Campo_Pesq, opens the same search as the button; failures are
    ''' reported through Trata_Erros with this handler's name.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the account search opens.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the account search, with "frm_Centro_Custos" passed as the second argument.
    ''' </summary>
    Private Sub btn_Centro_Custo_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Centro_Custo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only numeric text is looked up. No matching row sets an error and cancels, keeping focus. A
    ''' match fills lbl_Conta_Gerencial and clears the error. Non-numeric or empty text just blanks
    ''' the label, leaves any existing error as it is, and does not cancel.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                ' DoEvents lets the status message paint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Consulta As New ADODB.Recordset
                Dim X_SQL As String
                With rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count,
                    ' which the zero-row test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only text that passed IsNumeric is placed into the statement. X_ATIVO = 1
                    ' limits the match to active accounts of the current company, so an inactive
                    ' code is reported as not found.
                    X_SQL = "SELECT DS_CONTA_GERENCIAL " &
                            "FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL " &
                            "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text &
                                " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rst_Consulta, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst_Consulta = Nothing
                End With
            Else
                lbl_Conta_Gerencial.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the account check, but against SEL_CUSTOS_CENTRO_CUSTOS and lbl_Centro_Custo:
    ''' no row cancels, a match fills the label, and non-numeric text blanks it.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Consulta As New ADODB.Recordset
                Dim X_SQL As String
                With rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client-side cursor, as in the account check, so the RecordCount test below
                    ' sees the real count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X_SQL = "SELECT DS_CENTRO_CUSTO " &
                            "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
                            "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text &
                                " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rst_Consulta, X_SQL)
                    X_SQL = String.Empty

                    ' A code that is unknown, inactive or from another company gives zero rows and
                    ' keeps focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst_Consulta = Nothing
                End With
            Else
                lbl_Centro_Custo.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
