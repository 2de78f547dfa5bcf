' Holds the filter screen's startup logic and field handlers for printing bank slips (boletos) in
' batches. Load applies permissions and layout, then reads two settings. One decides whether the
' "nosso número" field is locked. The other, validarFiliaisCarteiraPagamento, decides how a
' carteira code is validated. Shown then fills defaults and checks Variaveis.frm_Nome to see which
' form opened this one. From that form's Tag it fills a document range, or from the renegotiation
' temp table it builds the Filtro_Renegociacao OR-filter, before calling Formata_Campos and
' Carrega_Grid. Filial, Entidade and Carteira share one pattern: focus hints, keystroke filtering,
' the search key opening a lookup form, and a Validating lookup that keeps focus while the code is
' unknown.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Boletos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    'Segurança Sql Injection
    '-------------------------------------------------------------------
    '-------------------------------------------------------------------

    Private Sub frm_Financeiro_Boletos_Impressao_Coletiva_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown runs after Load. The nosso-número flag is read again here, but only Load and
        ' btn_Limpar_Click turn it into a disabled field.
        Try

            Carrega_Configuracoes_Formulario(Me)

            ' These two defaults are the same ones btn_Limpar_Click writes back after clearing the
            ' form.
            txt_NrCopias.Text = "1"

            txt_NrNosso_Numero.Text = "0"

            Dim dadosConfig As New DataSet

            dadosConfig = Funcoes.Get_Configuracoes_Financeiras()

            If dadosConfig.Tables.Count > 0 Then

                If dadosConfig.Tables(0).Rows.Count > 0 Then
                    ' The column is converted from its string form, so "True", "False" or numeric
                    ' text all work. A null column becomes an empty string, which CBool cannot
                    ' convert, so the Catch runs and the rest of Shown is skipped. With no table
                    ' or no row the flag keeps its current value.
                    X_Bloquear_Nosso_Numero = CBool(dadosConfig.Tables(0).Rows(0).Item("X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS").ToString())
                End If

            End If

            ' Only the two caller names below get special handling. For any other value only the
            ' final Formata_Campos runs.
            Select Case Variaveis.frm_Nome

                Case "frm_Pedidos_Faturamento_Agrupado"

                    ' The caller's Tag is split on "#": "120#135" gives a range from 120 to 135.
                    ' Text with no "#" gives one element and "1#2#3" gives three, so both leave
                    ' the range unfilled and the grid unloaded.
                    Dim arr() As String = Split(CStr(frm_Pedidos_Faturamento_Agrupado.Tag), "#")
                    If arr.Count = 2 Then 'Se o Vetor tem 2 posições.
                        Me.txt_NrDocumento_Inicial.Text = arr(0)   'Codigo Documento
                        Me.txt_NrDocumento_Final.Text = arr(1)   'Numero Documento
                        ' Fields are formatted before the grid reads them.
                        Formata_Campos()
                        Carrega_Grid()
                    End If

                Case "frm_Financeiro_Renegociacao"

                    Dim TbRenegociacao As New Recordset

                    TbRenegociacao.ActiveConnection = ConexaoBd.CnBanco
                    TbRenegociacao.CursorLocation = CursorLocationEnum.adUseClient

                    ' Only rows flagged X_ATUALIZAR = 1 for the logged-in user are taken from the
                    ' temp table.
                    Dim sql As String = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, NR_PARCELA, CD_CARTEIRA FROM DBO.TMP_FINANCEIRO_RENEGOCIACAO WHERE X_ATUALIZAR = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRenegociacao, sql)
                    sql = String.Empty

                    ' RecordCount gives a real count here because the cursor is client-side.
                    If TbRenegociacao.RecordCount > 0 Then

                        ' One recordset is reused for every carteira check. It is closed before
                        ' each reopen when its State is 1, the open state.
                        Dim TbCarteira As New Recordset

                        TbCarteira.ActiveConnection = ConexaoBd.CnBanco
                        TbCarteira.CursorLocation = CursorLocationEnum.adUseClient

                        Do While Not TbRenegociacao.EOF

                            If TbCarteira.State = 1 Then TbCarteira.Close()
                            ' A row comes back only when the carteira has X_IMPRIME_BOLETO = 1, so
                            ' installments whose carteira does not print boletos never enter the
                            ' filter.
                            sql = "SELECT X_IMPRIME_BOLETO FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = " & TbRenegociacao.Fields("CD_CARTEIRA").Value & ") AND (X_IMPRIME_BOLETO = 1)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCarteira, sql)
                            sql = String.Empty

                            If TbCarteira.RecordCount > 0 Then

                                ' Each qualifying installment adds an OR term to what
                                ' Filtro_Renegociacao already holds. For example, (10,1) then
                                ' (10,2) gives "(CD_LANCAMENTO = 10 AND NR_PARCELA = 1) OR
                                ' (CD_LANCAMENTO = 10 AND NR_PARCELA = 2)".
                                If Filtro_Renegociacao = "" Then
                                    Filtro_Renegociacao = "(CD_LANCAMENTO = " & TbRenegociacao.Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & TbRenegociacao.Fields("NR_PARCELA").Value & ")"
                                Else
                                    Filtro_Renegociacao = Filtro_Renegociacao & " OR (CD_LANCAMENTO = " & TbRenegociacao.Fields("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & TbRenegociacao.Fields("NR_PARCELA").Value & ")"
                                End If

                            End If
                            ' The cursor advances whether or not the carteira qualified, so the
                            ' loop visits every temp row exactly once.
                            TbRenegociacao.MoveNext()
                        Loop

                        ' The grid loads even when no carteira qualified; in that case
                        ' Filtro_Renegociacao has received nothing from this loop.
                        Formata_Campos()
                        Carrega_Grid()

                        TbCarteira.Close() : TbCarteira = Nothing
                        TbCarteira = Nothing

                    End If

                    ' The renegotiation recordset is closed whether or not it returned rows.
                    TbRenegociacao.Close() : TbRenegociacao = Nothing

            End Select

            ' This runs for every caller, so the branches that already formatted the fields do it
            ' twice.
            Formata_Campos()

        Catch ex As System.Exception
            ' The message passed on is the exception text plus the name of this handler.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Boletos_Impressao_Coletiva_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Linha_Atual = 999

            '#####################################################################################  
            'Segurança Sql Injection
            '-------------------------------------------------------------------
            Get_Permissao_Usuario(TbPermissoes, Me)
            '-------------------------------------------------------------------
            '#####################################################################################  
            Dicas_BarraMenu(Me, nav_Bar)

            Alinha_Header()

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Dim dadosConfig As New DataSet

            dadosConfig = Funcoes.Get_Configuracoes_Financeiras()

            If dadosConfig.Tables.Count > 0 Then

                If dadosConfig.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Nosso_Numero = CBool(dadosConfig.Tables(0).Rows(0).Item("X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS").ToString())
                End If

            End If

            ' The fields are only ever disabled here; when the flag is false their state is left
            ' as the designer set it.
            If Me.X_Bloquear_Nosso_Numero Then
                Me.lab_NrNosso_Numero.Enabled = False
                Me.txt_NrNosso_Numero.Enabled = False
            End If

            ' This setting chooses which query txt_Carteira_Validating runs.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Filial"
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' The text passed here is the hint shown while the field has focus.
        ComFocus(Me, txt_Filial, "Código da Filial.")
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each keystroke is replaced by the character code that Funcoes.NumerosP returns for it.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the search key (Variaveis.Cd_Campo_Pesq) does the same as clicking the
            ' search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then 'F2 -> Pesquisa
                btn_Filial_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Validation is skipped when the text equals Variaveis.txt_DescCampo, the case the
            ' inline comment ties to a search-key call.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then 'Se for F2 na chamada do furmuário não faz nada
                Exit Sub
            End If
            ' Non-numeric text, including an empty field, clears the description and the error
            ' icon without querying.
            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status text repaint before the query blocks the UI.
                Application.DoEvents()
                Dim Tb1 As New Recordset

                Tb1.ActiveConnection = ConexaoBd.CnBanco
                Tb1.CursorLocation = CursorLocationEnum.adUseClient

                ' The branch must belong to the current company (Variaveis.Codigo_Empresa) as well
                ' as match the typed code.
                Dim sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, sql)

                sql = String.Empty

                ' Setting e.Cancel keeps focus in the field until a valid code is typed or the
                ' field is made non-numeric.
                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = CStr(Tb1.Fields("DS_FILIAL").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tb1.Close()
                Tb1 = Nothing
                Tb1 = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Variaveis.frm_Nome is set to this form's name before the search opens. Shown reads
            ' the same variable to decide how to prefill.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.")
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then 'F2 -> Pesquisa
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then 'Se for F2 na chamada do formulário não faz nada
                Exit Sub
            End If
            If IsNumeric(txt_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Tb1 As New Recordset

                Tb1.ActiveConnection = ConexaoBd.CnBanco
                Tb1.CursorLocation = CursorLocationEnum.adUseClient

                ' Only active entities (X_ATIVO = 1) are accepted.
                Dim sql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (X_ATIVO = 1) AND CD_ENTIDADE = " & txt_Entidade.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, sql)
                sql = String.Empty

                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = CStr(Tb1.Fields("DS_ENTIDADE").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    ' The entity's observation message is shown only after a successful lookup.
                    ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                End If
                Tb1.Close()
                Tb1 = Nothing
                Tb1 = Nothing
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' After the search form closes, the observation is shown only when a record was
            ' actually selected.
            If Variaveis.SelecionouRegistroPesquisa Then
                ExibirMensagemObservacaoEntidade(Me.txt_Entidade.Text)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Valor Inicial"
    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Try
            ' The Moeda argument is passed only for the two value fields.
            ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", Moeda)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Try
            SemFocus(Me, txt_VlInicial)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives the active control's current text along with the key, so its result
        ' can depend on what is already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Leaving the initial value overwrites the final value with it. Typing 100 makes the
            ' range 100–100 until the final value is changed.
            txt_VlFinal.Text = txt_VlInicial.Text
            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Valor Final"

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Try
            ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", Moeda)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Try
            SemFocus(Me, txt_VlFinal)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Formata_Campos()
            ' Both values are compared after formatting: initial 50 and final 20 shows the error.
            ' Focus may still leave because e.Cancel is not set. Text CDbl cannot convert lands in
            ' the Catch.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões"
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Searching turns the e-mail flag off, then sends the key that Variaveis.Cd_Pesquisar
            ' maps to, so the search runs through whatever handles that key.
            X_Enviar_Boletos_Por_Email = False
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast(Me) runs first, then formatting, then the defaults. The lock is reapplied
            ' last so the field stays disabled when configured.
            Type_Cast(Me)
            Formata_Campos()
            Me.txt_NrCopias.Text = "1"
            Me.txt_NrNosso_Numero.Text = "0"
            Me.txt_Convenio.Text = ""
            Me.lbl_Convenio.Text = ""
            If Me.X_Bloquear_Nosso_Numero Then
                Me.lab_NrNosso_Numero.Enabled = False
                Me.txt_NrNosso_Numero.Enabled = False
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.")
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Carteira filters keystrokes with Funcoes.Numeros, not the NumerosP used by Filial and
        ' Entidade.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then 'F2 -> Pesquisa
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then 'Se for F2 na chamada do furmuário não faz nada
                Exit Sub
            End If
            If IsNumeric(txt_Carteira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim Tb1 As New Recordset

                Tb1.ActiveConnection = ConexaoBd.CnBanco
                Tb1.CursorLocation = CursorLocationEnum.adUseClient

                Dim sql As String

                If validarFiliaisCarteiraPagamento Then
                    ' With branch validation on, the query text comes from ValidarFiliaisCarteira.
                    ' It must return a DS_CARTEIRA column, because the code reads that column
                    ' below. A numeric text outside the Integer range fails in CInt and goes to
                    ' the Catch.
                    sql = CStr(Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    ' Without branch validation, only active carteiras matching the code are
                    ' accepted.
                    sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, sql)

                sql = String.Empty

                ' As in the other lookups, an unknown code shows the error and keeps focus through
                ' e.Cancel.
                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = CStr(Tb1.Fields("DS_CARTEIRA").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tb1.Close()
                Tb1 = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix sets this lookup apart from the plain form name that the
            ' Filial and Entidade buttons store in Variaveis.frm_Nome.
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
