' A Windows Forms screen that edits the installments of a payable entry (ed_Lancamento) through
' ADODB recordsets on the shared connection cnBanco, plus a few repository and service calls. On
' Shown it loads the user's permissions, binds the two recordsets and reads branch and financial
' settings to decide whether btn_Custos stays enabled. It then either runs Localizar for a code
' handed in by a caller, or loads the header, the totals and the wallet's DDA flag. Toolbar
' buttons send their command's shortcut key, so mouse and keyboard both reach the commands through
' the KeyDown dispatcher. On closing, the form checks the installment total against the parent
' title and may ask to save. On close, it releases the recordsets.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Financeiro.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Funcoes

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum Formato_Campos As Byte
        ''' <summary>
        ''' The only member. Its value 1 is the format argument that the LostFocus handlers pass to
        ''' SemFocus for the currency fields.
        ''' </summary>
        Moeda = 1
    End Enum

    ''' <summary>
    ''' Renumbers every installment of the current entry as 1, 2, 3… in their existing order. For
    ''' example, stored numbers 2, 5 and 9 become 1, 2 and 3. Errors are reported through
    ''' Trata_Erros and are not rethrown.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Try
            Dim Rst_Aux As New ADODB.Recordset
            Dim Sql As String

            With Rst_Aux
                .ActiveConnection = cnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the test
                ' below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The ascending ORDER BY matters. With distinct positive numbers, each row's new
            ' number is no larger than its old one and greater than every number already assigned,
            ' so the WHERE on the old number never matches a row that was already renumbered.
            Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") ORDER BY NR_PARCELA"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aux, Sql)
            Sql = String.Empty
            If Rst_Aux.RecordCount > 0 Then
                Dim Qtd_Parcela As Integer = 1

                Rst_Aux.MoveFirst()
                Do While Rst_Aux.EOF = False
                    ' Each UPDATE is keyed on the old number read from the client-side snapshot.
                    ' The recordset itself is not modified, so MoveNext keeps walking the original
                    ' numbering.
                    cnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET NR_PARCELA = " & Qtd_Parcela & " WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ") AND (NR_PARCELA = " & Rst_Aux.Fields("NR_PARCELA").Value & ")")
                    Qtd_Parcela = Qtd_Parcela + 1
                    Rst_Aux.MoveNext()
                Loop
            End If

            Rst_Aux.Close()
            Rst_Aux = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when settlement rows exist for the entry. By default the check covers only the
    ''' installment in ed_NrParcela; with X_Multiplo it covers any installment of the entry. A
    ''' non-numeric entry code returns False without a query. If an exception is caught, the
    ''' function falls off the end and returns the default False.
    ''' </summary>
    Private Function Get_Baixa(Optional X_Multiplo As Boolean = False) As Boolean
        Dim Retorno As Boolean = False

        Try
            If IsNumeric(ed_Lancamento.Text) = False Then
                Return Retorno
            End If

            Dim Rst_Aux As New ADODB.Recordset
            Dim Sql As String

            st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            With Rst_Aux
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            If X_Multiplo = False Then
                Sql = "SELECT COUNT(*) AS TOTAL" &
                      " FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS" &
                      " WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")" &
                      " AND (NR_PARCELA = " & CLng(ed_NrParcela.Text) & ")"
            Else
                Sql = "SELECT COUNT(*) AS TOTAL" &
                      " FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS" &
                      " WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")"
            End If

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Aux, Sql)
            Sql = String.Empty
            ' COUNT(*) always yields exactly one row, so TOTAL exists even when nothing matches
            ' and is then 0.
            If Rst_Aux.Fields("TOTAL").Value > 0 Then
                Retorno = True
            Else
                Retorno = False
            End If

            Rst_Aux.Close()
            Rst_Aux = Nothing

            st_Status.Text = "Pronto."

            Return Retorno
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function


    ''' <summary>
    ''' Closes each form-level recordset only if its State is 1 (adStateOpen), because Close on a
    ''' closed ADO recordset raises an error. Each reference is then dropped before Libera_Form
    ''' runs.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbTitulos_APagarParcelas.State = 1 Then
                TbTitulos_APagarParcelas.Close()
            End If
            TbTitulos_APagarParcelas = Nothing

            If TbTitulos_APagar_Total.State = 1 Then
                TbTitulos_APagar_Total.Close()
            End If
            TbTitulos_APagar_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The single dispatcher for all form commands; the toolbar buttons reach it through SendKeys.
    ''' Each branch fires only without Shift. Handled stays False, so the key is not suppressed.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)

                ' If both value fields are enabled, the currency field ends up focused because it
                ' is focused last.
                If txt_VlParcela.Enabled = True Then
                    txt_VlParcela.Focus()
                End If

                If txt_VlParcela_Moeda.Enabled = True Then
                    txt_VlParcela_Moeda.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If txt_VlParcela.Enabled = True Then
                    txt_VlParcela.Focus()
                End If

                If txt_VlParcela_Moeda.Enabled = True Then
                    txt_VlParcela_Moeda.Focus()
                End If

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table and view names to Informacao_Tabelas for this screen.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. TbPermissoes must be loaded here because FormClosing reads its X_Alterar
    ''' field. The recordsets need a connection and a client cursor before any code opens them. The
    ''' settings must be read before the button checks that use them.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbTitulos_APagarParcelas
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbTitulos_APagar_Total
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            _contexto = IoC.Kernel.Get(Of BancoContexto)
            Dim Configuracoes As New DataSet
            Configuracoes = Funcoes.Get_Configuracoes_Filial()
            If Configuracoes.Tables().Count > 0 Then
                If Configuracoes.Tables(0).Rows.Count > 0 Then
                    ' The setting arrives as text and is converted implicitly to the numeric
                    ' field. If no settings row exists, the field keeps its previous value.
                    Nr_Regime_Apuracao_Custo = Configuracoes.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            Dim X_DESDOBRAR_CUSTOS_PARCELAS As Boolean = False
            Dim Configuracoes_Financeiras As New DataSet
            Configuracoes_Financeiras = Funcoes.Get_Configuracoes_Financeiras
            If Configuracoes_Financeiras.Tables().Count > 0 Then
                If Configuracoes_Financeiras.Tables(0).Rows.Count > 0 Then
                    ' Text such as "True" or "False" is converted implicitly to Boolean.
                    ' NR_METODO_RECALCULAR_PARCELAS is read from the same settings row.
                    X_DESDOBRAR_CUSTOS_PARCELAS = Configuracoes_Financeiras.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString
                    Nr_Metodo_Recalcular_Parcelas = Configuracoes_Financeiras.Tables(0).Rows(0).Item("NR_METODO_RECALCULAR_PARCELAS").ToString()
                End If
            End If

            ' btn_Custos is disabled for regimes 0, 1 and 2 or when splitting costs across
            ' installments is off. It keeps its designer state only for another regime with the
            ' flag on.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 1 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            If X_DESDOBRAR_CUSTOS_PARCELAS = False Then
                btn_Custos.Enabled = False
            End If

            Call Novo(0)
            Call Alinha_Header()

            Dim Cancela As New System.ComponentModel.CancelEventArgs

            st_Status.Text = "Aguarde... Buscando Carteira."
            Application.DoEvents()

            ' The wallet code comes from the parent title form. When it is numeric, it is copied
            ' here and txtCarteira's Validating handler is run directly with a new
            ' CancelEventArgs, as if the user had left the field.
            codigoCarteira = frm_Financeiro_Titulos_APagar.txt_Carteira.Text

            If IsNumeric(codigoCarteira) Then
                txtCarteira.Text = codigoCarteira
                Me.txtCarteira_Validating(Me, Cancela)

                txt_DescCampo = ""
            End If

            ' When opened from a registration screen with a searched code, Localizar takes over.
            ' The header lock, data loads, DDA lookup and maximizing below are then skipped.
            If frm_Nome = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then
                    Call Localizar()
                    Exit Sub
                End If
            End If

            DesabilitarControles(grb_Cabecalho.Controls)

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()

            ' Reads the wallet's X_GERA_DDA flag into geraDdaCarteira. CLng throws on a
            ' non-numeric wallet code. The Catch then handles it, and the window is not maximized.
            geraDdaCarteira = retornarValorConsulta(Of Boolean)($"SELECT X_GERA_DDA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {CLng(frm_Financeiro_Titulos_APagar.txt_Carteira.Text)}")

            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the INSS and other-entities value fields together, both following the single flag
    ''' passed in.
    ''' </summary>
    Private Sub HabilitarInssEntidades(geraDdaCarteira As Boolean)
        Me.txt_ValorInss.Enabled = geraDdaCarteira
        Me.txt_ValorOutrasEntidades.Enabled = geraDdaCarteira
    End Sub

    ''' <summary>
    ''' The tab order is set to AcrossFirst before Cria_TxtFoco and Configura_Campos run.
    ''' ExibirCampoCaixa then applies the cash-check visibility.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabManagerControl As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim tabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try
            tabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabManagerControl.SetTabOrder(tabScheme)

            Call Cria_TxtFoco(Me)

            Call Configura_Campos(Me)

            ExibirCampoCaixa()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The five cash-check controls share one visibility flag. They are shown for any
    ''' ModoConferenciaCaixa setting of the company and branch except NaoUtiliza.
    ''' </summary>
    Private Sub ExibirCampoCaixa()
        Dim financeiroRepositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim configuracaoFinanceiro = financeiroRepositorio.ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        Dim visivel = configuracaoFinanceiro.ModoConferenciaCaixa <> ModoConferenciaCaixa.NaoUtiliza

        PanelCaixa.Visible = visivel
        LabelCaixa.Visible = visivel

        txtCaixa.Visible = visivel
        lblCaixa.Visible = visivel

        btnCaixa.Visible = visivel
    End Sub

    ''' <summary>
    ''' True only when the title is linked to an entry note, its payment form either verifies
    ''' installments or discounts retentions, and the entry value equals the note's installment sum
    ''' plus its total entry taxes. For example, installments of 900 plus taxes of 100 match an
    ''' entry of 1000. A title with no linked note returns False early. The comparison uses exact
    ''' Double equality.
    ''' </summary>
    Private Function VerificarRetencoesParcelas() As Boolean
        Dim codigoNotaEntrada = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia) _
            .ObterTituloAPagar(CInt(ed_Lancamento.Text)).CodigoEntrada

        If Not codigoNotaEntrada.HasValue Then Return False

        Dim faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
        Dim formaPagamentoFatura = faturamentoRepositorio.ObterFormaPagamento(CInt(ed_FrPagto.Text))
        Dim parcelas = (New BuscarComprasServico(IoC.Kernel.Get(Of BancoContexto))).BuscarParcelasNotaEntrada(codigoNotaEntrada.Value)
        Dim valorParcelas = parcelas.Sum(Function(x) x.ValorParcela)
        Dim totalImpostos = faturamentoRepositorio.RetornarValorTotalImpostosEntrada(codigoNotaEntrada.Value)

        Return (formaPagamentoFatura.VerificarParcelas OrElse formaPagamentoFatura.DescontarRetencaoParcelas) _
            AndAlso CDbl(ed_VlLancamento.Text) = valorParcelas + totalImpostos
    End Function

    Private Sub frm_Financeiro_Titulos_APagar_Parcelas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim response As MsgBoxResult

        Try
            ' With no installments in the grid, closing proceeds with no checks.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Closing is blocked when the parent's foreign-currency value is zero or less, the
            ' retention case does not apply, Verifica_Parcelas accepts the payment form, and the
            ' installment total differs from the title value. Because AndAlso short-circuits,
            ' VerificarRetencoesParcelas and its queries run only when the currency value is zero
            ' or less.
            If CDbl(frm_Financeiro_Titulos_APagar.txt_VlTitulo_Moeda.Text) <= 0 AndAlso Not VerificarRetencoesParcelas() AndAlso Verifica_Parcelas(ed_FrPagto.Text) AndAlso CDbl(ed_VlTotal.Text) <> CDbl(frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text) Then
                MsgBox("Valor da Parcelas não Confere com Total do Título.", vbOKOnly + vbCritical, My.Application.Info.Title)
                st_Status.Text = "Pronto."
                Application.DoEvents()

                e.Cancel = True
                Exit Sub
            End If

            ' The save prompt appears only for users allowed to edit, and only while btn_Editar is
            ' disabled.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    response = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3,
                                      My.Application.Info.Title)
                    Select Case response
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            ' After Gravar, closing continues. However, e.Cancel is reassigned
                            ' from Verifica_ErrorProvider below, so any error icon still showing
                            ' keeps the form open.
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' On No, the form is disposed only when the MDI parent is closing.
                            ' Otherwise the normal close goes on.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Overwrites any earlier e.Cancel on the Yes and No paths. Cancel has already
                ' exited above.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key mapped to its command, so a click goes through the same
    ''' KeyDown branch as pressing the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_VlParcela_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.GotFocus
        Call ComFocus(Me, txt_VlParcela, "Informa a Quantidade.", VbStrConv.None)
    End Sub

    Private Sub txt_VlParcela_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlParcela.KeyPress
        ' NumerosD receives the typed character code and the active control's current text, and
        ' the character it returns replaces the keystroke. This filters the value field's input.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlParcela_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.LostFocus
        Call SemFocus(Me, txt_VlParcela, Formato_Campos.Moeda)
    End Sub

    ''' <summary>
    ''' Skips validation while the text equals txt_DescCampo. Otherwise Formata_Campos runs, and a
    ''' positive value clears the error icon by passing an empty message. The string-to-number
    ''' comparison throws on non-numeric text, and the Catch handles it. A value of zero or less
    ''' leaves the icon unchanged here.
    ''' </summary>
    Private Sub txt_VlParcela_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlParcela.Validating
        Try
            If txt_VlParcela.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
            If txt_VlParcela.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub


    Private Sub txt_ValorInss_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorInss.KeyPress
        ' Applies the same NumerosD keystroke filter to the INSS value.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ValorInss_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorInss.LostFocus
        Call SemFocus(Me, txt_ValorInss, Formato_Campos.Moeda)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the installment value: skip while the text equals txt_DescCampo,
    ''' format, then clear the error icon for a positive amount.
    ''' </summary>
    Private Sub txt_ValorInss_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorInss.Validating
        Try
            If txt_ValorInss.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
            If txt_ValorInss.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ValorInss, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_ValorOutrasEntidades_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorOutrasEntidades.KeyPress
        ' Applies the same NumerosD keystroke filter to the other-entities value.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

End Class
