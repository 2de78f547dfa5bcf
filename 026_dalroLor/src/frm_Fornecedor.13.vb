' Event handlers for the supplier form's general-data, contacts and configuration tabs. Lookup
' fields (type, classification, mobile operator) share one pattern. KeyDown on the search key
' opens the shared search form through the field's button handler, KeyPress filters typed
' characters, and Validating queries the code table through ADODB to fill the description label or
' cancel the focus change. Before child forms open, the handlers pass context through shared
' variables: frm_Nome, frm_Chamou and Codigo_Pesquisado. The CEP search button is enabled from the
' city fields and the address, and is checked again on click.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios.Faturamento.Enums
Imports nMivorio.Utils

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

#Region "Aba Dados Gerais"
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq reuses the button's click handler, so keyboard and
    ''' mouse open the same search; the KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Tipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' Replaces the typed character with the one Numeros returns for its character code, so
        ' filtering happens before the character reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo.Validating
        Try
            ' A box whose text equals txt_DescCampo is not looked up, and its label and error icon
            ' are left as they are.
            If txt_Tipo.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, including an empty box, skips the query; the Else branch clears
            ' the label and the error message instead.
            If IsNumeric(txt_Tipo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Fornecedor."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim RV As Recordset = New RecordsetClass
                Dim SQL As String
                With RV
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below depends on; a server-side forward-only cursor can report -1
                    ' there.
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
                    ' The typed code is appended directly as a number, so the IsNumeric check
                    ' above is what keeps non-numeric text out of this statement.
                    SQL = "SELECT DS_TIPO " &
                          "FROM DBO.TBL_ENTIDADES_TIPO " &
                          "WHERE CD_TIPO = " & txt_Tipo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RV, SQL)
                    SQL = String.Empty
                    ' No matching row flags the box and sets e.Cancel, so focus stays in the field
                    ' until a known code or a non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description comes from the first returned row; for a found code the
                        ' error text is then set to empty.
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and the reference dropped on both the found and
                    ' not-found paths.
                    .Close()
                    RV = Nothing
                End With
            Else
                lbl_Tipo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set before the shared frm_PesqPadrao opens, and each lookup on this form uses
    ''' its own suffix (_Tipos, _Classificacao, _Operadora_Celular), together with the search key
    ''' passed as the second argument.
    ''' </summary>
    Private Sub btn_Tipo_Click(sender As Object, e As EventArgs) Handles btn_Tipo.Click
        Try
            frm_Nome = Me.Name & "_Tipos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fires on every change of the expense-supplier combo and decides whether the
    ''' accounting-account group can be edited.
    ''' </summary>
    Private Sub cmb_Fornecedor_Despesas_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Fornecedor_Despesas.SelectedValueChanged
        ' Index 0 disables the group and empties every account and history code with its label, so
        ' no stale codes remain in disabled boxes; any other index, including -1 with nothing
        ' selected, enables the group.
        If cmb_Fornecedor_Despesas.SelectedIndex = 0 Then
            gcConfigucaoContaContabil.Enabled = False
            txt_ContaCtb_Depesas.Text = String.Empty
            lbl_ContaCtb_Depesas.Text = String.Empty
            txtContaContabilJuros.Text = String.Empty
            lblContaContabilJuros.Text = String.Empty
            txtContaContabilMulta.Text = String.Empty
            lblContaContabilMulta.Text = String.Empty
            txtContaContabilDesconto.Text = String.Empty
            lblContaContabilDesconto.Text = String.Empty
            txtContabilHistoricoJuros.Text = String.Empty
            lblContabilHistoricoJuros.Text = String.Empty
            txtContabilHistoricoMulta.Text = String.Empty
            lblContabilHistoricoMulta.Text = String.Empty
            txtContabilHistoricoDesconto.Text = String.Empty
            lblContabilHistoricoDesconto.Text = String.Empty
            ' Each box is called again with an empty message, the form the lookups use when a code
            ' is accepted, so icons left from earlier validations of the now-empty fields go away.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCtb_Depesas, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilJuros, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilMulta, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContaContabilDesconto, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContabilHistoricoJuros, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContabilHistoricoMulta, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtContabilHistoricoDesconto, "", ErrorIconAlignment.MiddleLeft)
        Else
            gcConfigucaoContaContabil.Enabled = True
        End If
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Classificacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as the type field, against the classification table; a missing code cancels
    ''' validation and a found one fills lbl_Classificacao.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()
                Dim RV As Recordset = New RecordsetClass
                Dim SQL As String
                With RV
                    .ActiveConnection = CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_CLASSIFICACAO " &
                          "FROM DBO.TBL_ENTIDADES_CLASSIFICACAO " &
                          "WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RV, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RV = Nothing
                End With
            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared search with the classification key; frm_Nome carries the _Classificacao
    ''' suffix for this field.
    ''' </summary>
    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            frm_Nome = Me.Name & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Comentarios_GotFocus(sender As Object, e As EventArgs) Handles txt_Comentarios.GotFocus
        Call ComFocus(Me, txt_Comentarios, "Comentário sobre o Fornecedor.", 0)
    End Sub

    Private Sub txt_Comentarios_LostFocus(sender As Object, e As EventArgs) Handles txt_Comentarios.LostFocus
        Call SemFocus(Me, txt_Comentarios, 1)
    End Sub

    Private Sub txt_NrSequencial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSequencial.GotFocus
        Call ComFocus(Me, txt_NrSequencial, "Sequencial da Entidade.", 0)
    End Sub

    Private Sub txt_NrSequencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrSequencial.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrSequencial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSequencial.LostFocus
        Call SemFocus(Me, txt_NrSequencial, 1)
    End Sub

    Private Sub txt_NrMelhor_Dia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.GotFocus
        Call ComFocus(Me, txt_NrMelhor_Dia, "Melhor dia para Vencimento das Duplicatas.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMelhor_Dia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.LostFocus
        Call SemFocus(Me, txt_NrMelhor_Dia, 1)
    End Sub

    Private Sub btn_Imprimir_Cadastro_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Cadastro_Fornecedor.Click
        Call Relatorio()
    End Sub

    ''' <summary>
    ''' Picks the report from the length of the CNPJ box text: exactly 14 characters runs
    ''' Relatorio_PF, and any other length, including an empty box, runs Relatorio_PJ.
    ''' </summary>
    Private Sub btn_Imprimir_Ficha_Cadastral_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Ficha_Cadastral.Click
        If Len(txt_NrCNPJ.Text) = 14 Then
            Call Relatorio_PF()
        Else
            Call Relatorio_PJ()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when lbl_Cod holds a number, and otherwise does nothing; frm_Chamou is set to this
    ''' form's name before the detail form opens.
    ''' </summary>
    Private Sub btn_Contas_Bancarias_DDA_Click(sender As Object, e As EventArgs) Handles btn_Contas_Bancarias_DDA.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Analise_Credito, 0)
        End If
    End Sub

    ''' <summary>
    ''' Both import buttons share ChamarFormularioConsultarCnpj and differ only in the enum value
    ''' that chooses the source queried.
    ''' </summary>
    Private Sub btn_Importar_Cadastro_Receita_Federal_Click(sender As Object, e As EventArgs) Handles btn_Importar_Cadastro_Receita_Federal.Click
        ChamarFormularioConsultarCnpj(EReceitaGovImportacaoCnpj.ReceitaFederal)
    End Sub

    Private Sub btn_Importar_Cadastro_Sefaz_RS_Click(sender As Object, e As EventArgs) Handles btn_Importar_Cadastro_Sefaz_RS.Click
        ChamarFormularioConsultarCnpj(EReceitaGovImportacaoCnpj.SefazRS)
    End Sub

    Private Sub ChamarFormularioConsultarCnpj(tipoImportacao As EReceitaGovImportacaoCnpj)
        Try
            ' The CNPJ is read and stripped before Novo(0) runs, so the value handed to the search
            ' form is what was in the box at click time.
            Dim cnpjFormatado As String = Trim(txt_NrCNPJ.Text).RemoverCaracteresEspeciais
            ' Clipboard.SetText throws on an empty string, so the clipboard is only written when
            ' something is left after stripping.
            If cnpjFormatado <> "" Then Clipboard.SetText(cnpjFormatado)
            Novo(0)
            frm_Nome = Me.Name
            ' Reset to 0 before the search so a code left from an earlier search cannot trigger
            ' Localizar; only a positive value read after Centra_Pesquisa returns loads a record.
            Codigo_Pesquisado = 0
            Call Centra_Pesquisa(New frm_Busca_Dados_SRF(cnpjFormatado, tipoImportacao), "", False, False)
            If Codigo_Pesquisado > 0 Then Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrRegistro_Internacional_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Internacional.GotFocus
        Call ComFocus(Me, txt_NrRegistro_Internacional, "Número Registro Internacional.", 0)
    End Sub

    Private Sub txt_NrRegistro_Internacional_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRegistro_Internacional.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrRegistro_Internacional_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Internacional.LostFocus
        Call SemFocus(Me, txt_NrRegistro_Internacional, 1)
    End Sub

    ''' <summary>
    ''' Same guard as the DDA button: without a numeric lbl_Cod nothing opens, and the detail form
    ''' is opened with mode 1 instead of 0.
    ''' </summary>
    Private Sub btn_Configuracao_Impostos_Click(sender As Object, e As EventArgs) Handles btn_Configuracao_Impostos.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Entidades_Configuracao_Impostos, 1)
        End If
    End Sub
#End Region

#Region "Aba Contatos"
    Private Sub txt_Operadora_Celular_GotFocus(sender As Object, e As EventArgs) Handles txt_Operadora_Celular.GotFocus
        Call ComFocus(Me, txt_Operadora_Celular, "Operadora do Celular.", 0)
    End Sub

    Private Sub txt_Operadora_Celular_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operadora_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operadora_Celular_LostFocus(sender As Object, e As EventArgs) Handles txt_Operadora_Celular.LostFocus
        Call SemFocus(Me, txt_Operadora_Celular, 1)
    End Sub

    ''' <summary>
    ''' Same lookup as the type field, against the mobile-operator table, filling
    ''' lbl_Operadora_Celular.
    ''' </summary>
    Private Sub txt_Operadora_Celular_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operadora_Celular.Validating
        Try
            If txt_Operadora_Celular.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Operadora_Celular.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operadora Celular."
                Application.DoEvents()
                Dim RV As Recordset = New RecordsetClass
                Dim SQL As String
                With RV
                    .ActiveConnection = CnBanco
                    .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_OPERADORA " &
                          "FROM DBO.TBL_OPERADORAS_CELULAR " &
                          "WHERE CD_OPERADORA = " & txt_Operadora_Celular.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RV, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RV = Nothing
                End With
            Else
                lbl_Operadora_Celular.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operadora_Celular_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operadora_Celular.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Operadora_Celular_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operadora_Celular_Click(sender As Object, e As EventArgs) Handles btn_Operadora_Celular.Click
        Try
            frm_Nome = Me.Name & "_Operadora_Celular"
            ' The search key passed here is "frm_Fornecedor_Operadora_Celula", and frm_Nome gets
            ' the _Operadora_Celular suffix.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Fornecedor_Operadora_Celula", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCota_Capital_Funrural.GotFocus
        Call ComFocus(Me, txt_PrCota_Capital_Funrural, "Percentual Cota Capital Funrural.", 0)
    End Sub

    ''' <summary>
    ''' One handler serves both Funrural percentage boxes.
    ''' </summary>
    Private Sub txt_PrCota_Capital_Funrural_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrCota_Capital_Funrural.KeyPress,
                                                                                                        txtPercentualRATFunrural.KeyPress
        ' NumerosD receives the focused control's current text as well as the key, so its result
        ' can depend on what is already in the box receiving the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCota_Capital_Funrural.LostFocus
        Call SemFocus(Me, txt_PrCota_Capital_Funrural, 1)
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrCota_Capital_Funrural.Validating
        Try
            ' Formatting is skipped when the text equals txt_DescCampo; otherwise
            ' FormatarCapitalFunrural does all the work, and validation is never cancelled here.
            If txt_PrCota_Capital_Funrural.Text = txt_DescCampo Then Exit Sub
            FormatarCapitalFunrural()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filiais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filiais.Validating
        ' A non-empty return is the code put into the error message; an empty return sets the
        ' error text to empty. e.Cancel is never set, so focus may leave either way.
        Dim retorno As String = Funcoes.VerificaCadastrosFiliais(txt_Filiais.Text)
        If retorno <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filiais, "Filial de codigo " + retorno + " não esta cadastrada!", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filiais, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the picker closes, and the selection is read afterwards; Nothing
    ''' means no choice was made and both fields keep their values.
    ''' </summary>
    Private Sub btnTipoLogradouro_Click(sender As Object, e As EventArgs) Handles btnTipoLogradouro.Click
        Dim formTipoLogradouro = New FrmTipoLogradouro
        formTipoLogradouro.ShowDialog()

        Dim tipoLogradouro = formTipoLogradouro.ObterTipoLogradouro

        If Not IsNothing(tipoLogradouro) Then
            txtTipoLogradouro.Text = tipoLogradouro.idTipoLogradouro
            ' The type id goes to the text box and the name to the label in upper case.
            lblTipoLogradouro.Text = tipoLogradouro.nmTipoLogradouro.ToUpper
        End If
    End Sub

    Private Sub btnReceitaBigData_Click(sender As Object, e As EventArgs) Handles btnReceitaBigData.Click
        ' frm_Chamou gets the fixed string "frm_Fornecedor" here, not Me.Name as in the other
        ' detail buttons.
        frm_Chamou = "frm_Fornecedor"
        Call Centra_Pesquisa_Sem_Maximizar(frmBuscaCNPJReceitaWS)
    End Sub

    Private Sub txtPercentualRATFunrural_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPercentualRATFunrural.Validating
        Try
            ' Formatting is skipped when the text equals txt_DescCampo; otherwise
            ' FormatarPercentualRat formats the box, and validation is never cancelled.
            If txtPercentualRATFunrural.Text = txt_DescCampo Then Exit Sub
            FormatarPercentualRat()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnBuscarCep_Click(sender As Object, e As EventArgs) Handles btnBuscarCep.Click
        Try
            ' Checked again on click because the button's Enabled state is only refreshed when
            ' txt_Endereco changes, not when the city fields do.
            If ValidarCamposBuscaCep() = False Then Return

            ' lbl_Cidade is split at the first slash: for "SANTOS/SP", IndexOf gives 6, so
            ' Mid(text, 8, ...) yields "SP" as the first argument and Mid(text, 1, 6) yields
            ' "SANTOS" as the second. Without a slash, IndexOf is -1, Mid gets a length of -1 and
            ' throws, and the Catch passes the error to Trata_Erros.
            Using formBuscarCep As New frmBuscarCep(Mid(lbl_Cidade.Text, lbl_Cidade.Text.IndexOf("/") + 2, lbl_Cidade.Text.Length), Mid(lbl_Cidade.Text, 1, lbl_Cidade.Text.IndexOf("/")), txt_Endereco.Text) With {.FormOrigem = Me}
            formBuscarCep.ShowDialog()
            End Using
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_TextChanged(sender As Object, e As EventArgs) Handles txt_Endereco.TextChanged
        ValidarBotaoBuscarCep()
    End Sub

    ''' <summary>
    ''' Keeps the button's Enabled state in step with the same test the click handler applies.
    ''' </summary>
    Private Sub ValidarBotaoBuscarCep()
        btnBuscarCep.Enabled = ValidarCamposBuscaCep()
    End Sub

    ''' <summary>
    ''' True only when txt_Cidade and lbl_Cidade are both non-empty and the address has more than 3
    ''' characters: "Rua" (3) gives False, "Rua A" (5) gives True.
    ''' </summary>
    Private Function ValidarCamposBuscaCep() As Boolean
        Return String.IsNullOrEmpty(txt_Cidade.Text) = False AndAlso String.IsNullOrEmpty(lbl_Cidade.Text) = False AndAlso txt_Endereco.Text.Length > 3
    End Function

    ''' <summary>
    ''' Needs a numeric lbl_Cod like the other detail buttons, but sets frm_Chamou to
    ''' "frm_Fornecedor_Cota_Capital" instead of the form name.
    ''' </summary>
    Private Sub btn_Cota_Capital_Integralizacao_Click(sender As Object, e As EventArgs) Handles btn_Cota_Capital_Integralizacao.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = "frm_Fornecedor_Cota_Capital"
            Call Centra_Detalhamento(frm_Entidades_Cota_Capital, 0)
        End If
    End Sub
#End Region

#Region "TAB CONFIGURACOES"
    Private Sub txt_ContaCtb_Depesas_GotFocus(sender As Object, e As EventArgs) Handles txt_ContaCtb_Depesas.GotFocus
        Call ComFocus(Me, txt_ContaCtb_Depesas, "Código da Conta Contábil para Fornecedor de Despesa.", 0)
    End Sub

    Private Sub txt_ContaCtb_Depesas_LostFocus(sender As Object, e As EventArgs) Handles txt_ContaCtb_Depesas.LostFocus
        Call SemFocus(Me, txt_ContaCtb_Depesas, 1)
    End Sub

    ''' <summary>
    ''' The search key on the expense account reuses btn_ContaCtb_Click, so it opens the same search
    ''' as that button.
    ''' </summary>
    Private Sub txt_ContaCtb_Depesas_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ContaCtb_Depesas.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_ContaCtb_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaCtb_Depesas_Validating(sender As Object, e As CancelEventArgs) Handles txt_ContaCtb_Depesas.Validating
        ' Validation of the expense account is handed to ContaContabilValidating with its box, its
        ' label, the text "Despesas" and the event args, which it can use to cancel the focus
        ' change.
        Call ContaContabilValidating(txt_ContaCtb_Depesas, lbl_ContaCtb_Depesas, "Despesas", e)
    End Sub
#End Region

End Class
