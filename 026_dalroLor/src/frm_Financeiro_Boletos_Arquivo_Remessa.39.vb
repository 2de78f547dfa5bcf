' Drives the screen that builds a bank-slip remittance file from the titles listed in dgv_Titulos.
' Field handlers check the value range and the document-number range, and they resolve the
' agreement (convênio) and the portfolio (carteira) entered by the user, showing problems through
' frm_Principal.ErrorProvider. Convênio validation stores the resolved code in Cd_Convenio and
' txt_DescCampo and sets cmb_Bancos. The generate button then depends on both of these. It writes
' the grid's X_BAIXAR ticks back to the temporary table and reloads the grid. It rejects
' duplicated Nosso Número values, reads the convênio's NR_CNAB, and uses the bank index and that
' layout number to choose a bank-specific generator.
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports System.Linq
Imports Mivorio.Empresarial.BD.Tabelas.Finaceiro
Imports System.Linq.Expressions
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.BD.Tabelas.Contas
Imports Mivorio.Empresarial.Entities.Exportacoes
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares the range numerically only after Formata_Campos has run. For example, an initial
    ''' value of 100 with a final value of 50 puts the error on the final box. Equal values, such as
    ''' 100 and 100, pass and clear the errors on both boxes. e.Cancel is never set, so focus can
    ''' still leave the box while the error shows.
    ''' </summary>
    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try

            Formata_Campos()

            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Each typed character goes through NumerosP as its character code, and the key is
        ' replaced by whatever code comes back, so the helper decides which keys reach the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Try

            Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Try

            Call SemFocus(Me, txt_NrDocumento_Final, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Call Carrega_Configuracoes_Formulario(Me)

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs)
        Try

            ' Simulates the key press mapped to Cd_Pesquisar, so the search runs through the same
            ' keyboard-shortcut path as pressing the key. The generate routine also calls this
            ' handler at its end to search again.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Exits through the key mapped to Cd_Sair instead of closing the form directly, so the
            ' button and the shortcut share one path.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Limpar_Click(sender As Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try

            ' Type_Cast runs over the whole form before Formata_Campos, so field formatting is
            ' reapplied to whatever Type_Cast leaves behind.
            Call Type_Cast(Me)

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try

            ' Any change to the initial document number overwrites the final number, so the range
            ' covers a single document by default. The user must edit the final box afterwards to
            ' widen it. Errors on both boxes are cleared without comparing the two numbers.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Convenio_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio.GotFocus
        Call ComFocus(Me, txt_Convenio, "Código do Convênio.", 0)
    End Sub
    Private Sub txt_Convenio_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, txt_Convenio, 1)
    End Sub
    Private Sub txt_Convenio_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the convênio lookup exactly as the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Convenio_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Convenio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        ' Filters through Numeros rather than the NumerosP helper used by the document-number
        ' boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Convenio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
        Try

            ' Both the stored code and the typed text are converted with ToLongNew, so the
            ' comparison is numeric. If the two match, the handler exits before clearing the
            ' grids, which keeps loaded titles when focus passes through an unchanged box.
            Dim convenioCodigoAtual = Cd_Convenio.ToLongNew()
            Dim convenioCodigoNovo = txt_Convenio.Text.ToLongNew()
            Dim convenioEncontrado As Convenio

            If convenioCodigoAtual = convenioCodigoNovo Then
                Exit Sub
            End If

            ' A query runs only for a positive code, so zero or a negative typed value goes
            ' straight to the not-found path with convenioEncontrado left as Nothing.
            convenioEncontrado = If(convenioCodigoNovo > 0, RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Convenio)($"CD_CONVENIO = {convenioCodigoNovo}"), Nothing)

            ' The grids are emptied whenever the code changes, because titles loaded for the
            ' previous convênio no longer match.
            Call Limpar_Grids()

            ' Cd_Convenio becomes the found code or an empty string. txt_DescCampo receives the
            ' same value, and carteira validation later compares against it. The text box is
            ' rewritten with the converted number, so it shows the value ToLongNew produced rather
            ' than the raw input.
            Cd_Convenio = If(convenioEncontrado IsNot Nothing, convenioEncontrado.Codigo, "")
            txt_DescCampo = Cd_Convenio
            txt_Convenio.Text = CStr(convenioCodigoNovo)

            ' With no match, the null-conditional gives Nothing and Trim turns it into an empty
            ' label.
            lbl_Convenio.Text = Trim(convenioEncontrado?.Descricao)
            ' NumeroTipoBoleto is used directly as the combo index, so it must match the case
            ' numbers in btn_Gerar_Arquivo_Click. A missing convênio falls back to index 0.
            cmb_Bancos.SelectedIndex = If(convenioEncontrado?.NumeroTipoBoleto, 0)

            ' The error depends on Cd_Convenio, not the typed text, so a positive but unregistered
            ' code shows "Convênio não cadastrado!". e.Cancel is left unset, so the user can still
            ' move on.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, If(Cd_Convenio.ToLongNew > 0, "", "Convênio não cadastrado!"), ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            TratarException(ex, System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    Private Sub btn_Convenio_Click(sender As Object, e As System.EventArgs) Handles btn_Convenio.Click
        Try
            'Chama tela de pesquisa
            frm_Nome = Me.Name
            ' frm_Nome holds this form's plain name while the convênio lookup screen is open. The
            ' grids are cleared after the lookup returns, because the convênio may have changed.
            Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

            Call Limpar_Grids()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Skips the lookup when the box still holds the value stored in txt_DescCampo, which
            ' convênio validation sets to the resolved convênio code.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text, including an empty box, clears the description and any error
            ' without a query and without cancelling.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst_Validando As New ADODB.Recordset
                Rst_Validando.ActiveConnection = CnBanco
                ' A client-side ADO cursor is used so that RecordCount below returns the real row
                ' count.
                Rst_Validando.CursorLocation = CursorLocationEnum.adUseClient
                Dim QyTabela As String
                ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira builds the
                ' query. Otherwise the inline query accepts only carteiras with X_ATIVO = 1, so an
                ' inactive code is reported as not found.
                If validarFiliaisCarteiraPagamento Then
                    QyTabela = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    QyTabela = "SELECT DS_CARTEIRA " & _
                                 "FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                                "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " " & _
                                  "AND (X_ATIVO = 1)"
                End If
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Validando, QyTabela)

                QyTabela = ""

                ' A missing carteira is the only case among these handlers that sets e.Cancel, so
                ' focus stays in the box until a valid code or non-numeric text is entered.
                If Rst_Validando.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The description comes from the first returned row.
                    lbl_Carteira.Text = Rst_Validando.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Validando.Close()
                Rst_Validando = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try

            ' The "_Carteira" suffix gives this lookup a different frm_Nome from the convênio
            ' lookup, which uses the plain form name.
            frm_Nome = Me.Name & "_Carteira"

            'Chama tela de pesquisa
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Gerar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Arquivo.Click
        Try
            ' An empty grid ends the routine with no message.
            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            ' Runs only when the grid holds an uncommitted edit or the dataset has pending
            ' changes. EndEdit first commits the cell being edited so its tick is included.
            If dgv_Titulos.IsCurrentCellDirty Or Ds_Titulos.HasChanges Then
                dgv_Titulos.EndEdit()

                Dim Cb_Grid As New OleDbCommandBuilder(Dt_Adapter)

                Dim DsChanges As DataTable
                DsChanges = Ds_Titulos.Tables(0).GetChanges
                Dim QySql As String = ""
                Dim Contador_Grid As Integer

                ' Every grid row is written back, not only changed rows. Each X_BAIXAR value is
                ' stored as 0 or 1, keyed by CD_LANCAMENTO plus NR_PARCELA.
                For Contador_Grid = 0 To dgv_Titulos.RowCount - 1
                    QySql = "UPDATE DBO.TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                              String.Format("SET X_BAIXAR = {0} ", Convert.ToInt32(dgv_Titulos.Rows(Contador_Grid).Cells("X_BAIXAR").Value)) & _
                             String.Format("WHERE CD_LANCAMENTO = {0} AND ", dgv_Titulos.Rows(Contador_Grid).Cells("CD_LANCAMENTO").Value) & _
                                   String.Format("      NR_PARCELA = {0} ", dgv_Titulos.Rows(Contador_Grid).Cells("NR_PARCELA").Value)

                    CnBanco.Execute(QySql)
                Next
            End If

            ' Reloading after the updates makes Ds_Titulos reflect what was just saved to the
            ' temporary table.
            Carrega_Grid()

            ' IsGerarArquivo can stop generation here, before totals, the duplicate check or the
            ' confirmation.
            If Not IsGerarArquivo() Then
                Exit Sub
            End If

            'Somando o Valor a Gerar
            lbl_VlGerar.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").Compute("SUM(VL_SALDO)", "X_BAIXAR = 1"))

            'Quantidade de Documentos a Gerar
            lbl_NrDocumentos.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").Compute("COUNT(CD_LANCAMENTO)", "X_BAIXAR = 1"))

            'Conferência para Títulos Duplicados
            Atualizar_Menu_Status("Aguarde... Verificando se Existem Títulos Duplicados.")

            Dim Rst_Validar As New ADODB.Recordset
            With Rst_Validar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The query groups this user's temporary rows by convênio, Nosso Número and
                ' NR_BYTE_NOSSO_NUMERO, ignoring Nosso Número values of zero or less. It covers
                ' every row for the user, ticked or not. For example, two rows with Nosso Número
                ' 123 under the same convênio and byte produce the line "Nosso Número: 123 -
                ' Quantidade: 2".
                Dim QySql As String = "SELECT CD_CONVENIO, NR_NOSSO_NUMERO, COUNT(NR_NOSSO_NUMERO) AS NR_TOTAL " & _
                                       String.Format("FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA WHERE (NR_NOSSO_NUMERO > 0) And (CD_USUARIO = {0}) ", Variaveis.Codigo_Usuario) & _
                                      "GROUP BY CD_CONVENIO, NR_NOSSO_NUMERO, NR_BYTE_NOSSO_NUMERO HAVING COUNT(NR_NOSSO_NUMERO) > 1"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Validar, QySql)
                ' Any duplicate group lists all offenders and aborts before the confirmation
                ' prompt, so no file is generated.
                If .RecordCount > 0 Then
                    Dim Str_Res As String = ""

                    Do While Not .EOF
                        Str_Res = Str_Res & "Nosso Número: " & _
                                  .Fields("NR_NOSSO_NUMERO").Value & _
                                  "  -  Quantidade: " & _
                                  .Fields("NR_TOTAL").Value & vbCrLf
                        .MoveNext()
                    Loop

                    MsgBox("EXISTEM TÍTULOS COM NOSSO NÚMERO DUPLICADO!" & vbCrLf & _
                     "VERIFIQUE OS LANÇAMENTOS ABAIXO SELECIONADOS:" & vbCrLf & vbCrLf & Str_Res, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    .Close()
                    Rst_Validar = Nothing
                    Exit Sub
                End If
                .Close()
                Rst_Validar = Nothing
            End With

            ' The second button is the default, so pressing Enter does not pick the first button.
            If Not MsgBoxYesNo("Confirma Geração do Arquivo Remessa?", MsgBoxStyle.DefaultButton2) Then
                Exit Sub
            End If

            Call Loading_Inicia(False)


            Atualizar_Menu_Status("Aguarde... Pesquisando CNAB do Convênio.")

            Dim QyTabela As String
            ' QyTabela is reused to hold the convênio's NR_CNAB value, which several banks below
            ' use to choose a layout-specific routine.
            QyTabela = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CNAB", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

            Atualizar_Menu_Status("Aguarde... Verificando Dados.")

            'Rotinas de Geração do Arquivo Referenciando o Banco Selecionado
            Select Case cmb_Bancos.SelectedIndex
                Case 0 'Banco do Brasil
                    ' An NR_CNAB value of 2 selects the BB 240 routine, and any other value
                    ' selects the default BB routine.
                    If QyTabela = CStr(2) Then
                        Call Gera_Arquivo_BB_240()
                    Else
                        Call Gera_Arquivo_BB()
                    End If
                Case 1 'Bradesco
                    Call Gera_Arquivo_Bradesco()
                Case 2 'Caixa
                    Call Gera_Arquivo_Caixa()
                Case 3 'Hsbc
                    Call Gera_Arquivo_HSBC()
                Case 4 'Itau
                    Call Gera_Arquivo_Itau()
                Case 5 'Santander
                    'Se o Layout de 240
                    If QyTabela = 2 Then
                        ' Loads the BoletoConvenio by code through _contexto. First throws if no
                        ' record exists, and the catch then handles the failure.
                        Dim convenioBoleto = _contexto.BuscarTodosRegistros(Of BoletoConvenio)(Function(x) x.Codigo = CDbl(txt_Convenio.Text)).First()
                        Dim numeroLayoutSantander = convenioBoleto.NumeroVersaoLayout

                        ' A layout version of "040" uses the service class, followed by an
                        ' explicit Atualiza_Titulos_Gerados call. Any other version goes to
                        ' GerarArquivoSantander240.
                        If numeroLayoutSantander = "040" Then
                            Dim geracaoRemessaSantanderServico =
                                New Mivorio.Empresarial.Negocios.Exportacoes.Remessas.Santander.GeracaoRemessaSantanderServico(_contexto,
                                    CType(Variaveis.Codigo_Empresa, Integer),
                                    CType(txt_Convenio.Text, Integer))
                            geracaoRemessaSantanderServico.RemessaSantander()
                            Call Atualiza_Titulos_Gerados()
                        Else
                            GerarArquivoSantander240()
                        End If
                    Else
                        Call Gera_Arquivo_Santander()
                    End If
                Case 6 'Sicredi
                    ' NR_CNAB values 2 and 3 both lead to the same 240 routine for Sicredi, and
                    ' any other value uses the default routine.
                    If QyTabela = 2 Then
                        GerarArquivoSicredi240()
                    ElseIf QyTabela = 3 Then
                        GerarArquivoSicredi240()
                    Else
                        Call Gera_Arquivo_Sicredi()
                    End If

                Case 7 'Unibanco
                    Call Gera_Arquivo_Unibanco()
                Case 8 'Banrisul
                    If QyTabela = CStr(2) Then
                        Call Gera_Arquivo_Banrisul_240()
                    Else
                        Call Gera_Arquivo_Banrisul()
                    End If
                Case 9 'Sicoob Correspondente
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Banco do Convênio."
                    Application.DoEvents()
                    Dim Str_Banco As String
                    ' For Sicoob, the correspondent bank number is read from
                    ' SEL_FINANCEIRO_BOLETOS_CONVENIOS and selects the generator. "001", "237" and
                    ' "399" have dedicated routines.
                    Str_Banco = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_BANCO_CORRESPONDENTE", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")
                    Select Case Str_Banco
                        Case "001"
                            Call Gera_Arquivo_Sicoob_Correspondente_BB_240()
                        Case "237"
                            Call Gera_Arquivo_Sicoob_Correspondente_Bradesco()
                        Case "399"
                            Call Gera_Arquivo_Sicoob_Correspondente_HSBC()
                        Case Else
                            ' Without a known correspondent, NR_CNAB is read again and a value of
                            ' 2 chooses the Sicoob 240 routine.
                            If Busca_Campo_Tabela("btn_Gerar_Arquivo", Me.Name, "NR_CNAB", "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                  $"CD_CONVENIO = {txt_Convenio.Text}", "", "") = 2 Then
                                GerarArquivoSicoob240()
                            Else
                                Call Gera_Arquivo_Sicoob()
                            End If
                    End Select
                Case 10 'Real
                    Call Gera_Arquivo_Real()
                Case 11 'Caixa SIGCB
                    Call Gera_Arquivo_Caixa_240()
                Case 12 'Mercantil
                    Call Gera_Arquivo_Mercantil()
                Case 13 'Safra
                    Call Gera_Arquivo_Safra()
                Case 14 'CitiBank
                    Call Gera_Arquivo_CitiBank()
                Case 15 'AutBank
                    Call Gera_Arquivo_AutBank()
                Case 16 'Daycoval
                    ' Daycoval uses the Bradesco-correspondent routine only when the correspondent
                    ' bank number is "237".
                    If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_BANCO_CORRESPONDENTE", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "") = "237" Then
                        Call Gera_Arquivo_Daycoval_Correspondente_Bradesco()
                    Else
                        Call Gera_Arquivo_Daycoval()
                    End If
                Case 17 'Viacred
                    Call Gera_Arquivo_Viacred()
                Case 18 'Sofisa
                    Call Gera_Arquivo_Sofisa()
                Case 19 'Sul-Invest
                    Call Gera_Arquivo_Sul_Invest()
                Case 20
                    Call Gera_Arquivo_Cecred()
                Case 21
                    Call Gera_Arquivo_SulCredi_Correspondente_Bradesco()
                Case 22
                    Call Gera_Arquivo_BancoDoNordeste()
                Case 23
                    Call Gera_Arquivo_BluCredi_Sicoob_Correspondente_Bradesco()
                Case 24
                    Call GeraArquivoBRB()
                Case 25
                    Call GerarArquivoUnicred()
                Case 26
                    Call GerarArquivoUnicredBrasil()
                Case 27
                    Call GerarArquivoUniprime()
                Case 28
                    Call GerarArquivoJPMorgan()
                Case 29
                    Call GerarArquivoInter400()
                Case 30
                    Call GerarArquivoCresol240()
            End Select

            ' Loading_Fim closes the loading state opened by Loading_Inicia after the generator
            ' returns. The search is then triggered again through the Pesquisar shortcut.
            Call dgv_Titulos.Refresh()

            Call Loading_Fim(False)

            Call btn_Pesquisar_Click(sender, New System.EventArgs)

        Catch ex As Exception
            TratarException(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name, Name)
        End Try
    End Sub

End Class
