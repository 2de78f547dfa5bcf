' Code-behind for part of a contract management form: it looks up an accounting table code, opens
' detail forms for the contract (cost and revenue projection, discount or bonus, contracted
' services, fixed values), and keeps the contract value and a currency-converted value in step.
' Each detail opener first makes sure the contract has been saved with Gravar(0), using a numeric
' lbl_Cod as the sign of a saved record. Most then set the shared caller variables before opening
' the detail form. The currency handlers share the validaDigitacao flag. TextChanged raises it,
' and Validating clears it after one conversion, so a value is only recalculated after the user
' actually edits it.
Imports dalroLor.Variaveis
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "TÓPICOS"
#Region "TÓPICO TÁBUA CONTÁBIL"
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the search button.
    ''' </summary>
    Private Sub txt_tabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_tabelaContabil.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_tabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Stores this form's name in frm_Nome before opening the lookup; the name is also passed to
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_tabelaContabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_tabelaContabil.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Contratos_Gestao")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The field is validated only when it holds a number. A code with no description cancels
    ''' validation and shows an error, while non-numeric text clears the description and the error.
    ''' </summary>
    Private Sub txt_tabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_tabelaContabil.Validating
        Try
            Dim Op As String
            ' Text equal to Variaveis.txt_DescCampo is left untouched, with no query and no error
            ' change.
            If txt_tabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_tabelaContabil.Text) Then
                ' The status text and DoEvents let the message repaint before the query runs on
                ' the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Op = Trim(Funcoes.retornarValorConsulta(Of String)("SELECT ISNULL(DS_TABELA_CONTABIL, '') FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_tabelaContabil.Text & ""))
                ' ISNULL turns a NULL description into an empty string, so an existing row with no
                ' description is rejected just like an unknown code.
                If Op = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_tabelaContabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling validation keeps the focus in the field until a valid code or
                    ' non-numeric text is entered.
                    e.Cancel = True
                Else
                    lbl_tabelaContabil.Text = Op
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_tabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_tabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_tabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_tabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_tabelaContabil.LostFocus
        Call SemFocus(Me, txt_tabelaContabil, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for the
    ''' original character code.
    ''' </summary>
    Private Sub txt_tabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_tabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region
#Region "TOPICO PROJEÇÃO DESDOBRAMENTO DE CUSTOS E RECEITAS"
    ''' <summary>
    ''' Save-before-open pattern. An unsaved record (non-numeric lbl_Cod) is saved first, and the
    ''' handler stops if it still has no code. A saved record is offered a save only when the user
    ''' has X_ALTERAR and btn_Editar is disabled; 6 is the Yes result of MsgBox.
    ''' </summary>
    Private Sub btn_ProjecaoDesdobramentoCustosReceitas_Click(sender As Object, e As EventArgs) Handles btn_ProjecaoDesdobramentoCustosReceitas.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' After the detail form call returns, Codigo_Pesquisado is set again and Localizar
            ' reloads the contract, so changes made there are shown here.
            frm_Chamou = Me.Name
            Codigo_Pesquisado = lbl_Cod.Text
            Call Centra_Detalhamento(frmProjecaoCustosReceitas, 1)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region
#Region "FIM DOS TÓPICOS"
#End Region
#Region "TÓPICO DESCONTO OU BONIFICAÇÃO"
    ''' <summary>
    ''' Same save-before-open steps with no error handler. Centra_Detalhamento gets 0 instead of 1,
    ''' and the record is not reloaded afterwards.
    ''' </summary>
    Private Sub btnDescontoBonificação_Click(sender As Object, e As EventArgs) Handles btnDescontoBonificação.Click
        If Not IsNumeric(lbl_Cod.Text) Then
            Call Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Else

            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                        Call Gravar(0)
                    End If
                End If
            End If
        End If

        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frmContratosGestaoDescontoBonificacao, 0)
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Assigning the chosen currency fires txtMoeda_TextChanged, which runs the conversion and
    ''' refreshes the descriptions.
    ''' </summary>
    Private Sub btnMoeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoeda.Click

        Try
            txtMoeda.Text = frm_Financeiro_Moedas.ChamarFormularioPesquisa()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the converted value as edited so the next Validating converts it back, and refreshes
    ''' whether the field may be used.
    ''' </summary>
    Private Sub txtValorConvertido_TextChanged(sender As Object, e As EventArgs) Handles txtValorConvertido.TextChanged
        validaDigitacao = True
        Call ControlarUsoCampoValorConvertido()
    End Sub

    Private Sub txtValorConvertido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorConvertido.Validating

        ' A converted value that reads as zero is refused when the field is not empty and the
        ' currency code is above 1. For example, "0" with currency 2 shows the message and
        ' restores valorSalvo with numeroCasasDecimais places.
        If Funcoes.ToDecimal(txtValorConvertido.Text) = 0 And txtValorConvertido.Text <> "" And Funcoes.ToDecimal(txtMoeda.Text) > 1 Then
            MsgBox("O valor digitado para conversão deve ser maior que 0.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, valorSalvo)
            Exit Sub
        End If

        ' The conversion runs only once per edit. Its own writes to the text boxes raise the flag
        ' again, which is why it is cleared afterwards.
        If validaDigitacao Then
            Call RealizarProcessoConversaoMoedaReversa()
            validaDigitacao = False
        End If

    End Sub

    Private Sub txt_VlContrato_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlContrato.Validating

        ' Editing the contract value drives a forward conversion, the mirror of the
        ' converted-value handler.
        If validaDigitacao Then
            Call RealizarProcessoConversaoMoeda()
            validaDigitacao = False
        End If

    End Sub

    ''' <summary>
    ''' A currency change always converts, whatever the flag. The flag is then cleared because the
    ''' conversion's writes set it through TextChanged.
    ''' </summary>
    Private Sub txtMoeda_TextChanged(sender As Object, e As EventArgs) Handles txtMoeda.TextChanged
        Call RealizarProcessoConversaoMoeda()
        validaDigitacao = False
        Label14.Text = Funcoes.BuscarDescricaoMoeda(txtMoeda.Text)
        Label15.Text = Label14.Text
    End Sub

    ''' <summary>
    ''' Forward conversion. A positive converted value wins and recomputes the contract value (last
    ''' argument False). Otherwise the converted value is derived from the contract value (True).
    ''' When blocked or empty, the converted field is disabled and the contract value is only
    ''' reformatted. While estaPesquisando is True, the conversion is always skipped.
    ''' </summary>
    Private Function RealizarProcessoConversaoMoeda()
        If Funcoes.ControlarBloqueioValorConvertidoContrato(txtMoeda.Text, txt_Codigo.Text) And txt_VlContrato.Text <> "" And txtMoeda.Text <> "" And estaPesquisando = False Then
            txtValorConvertido.Enabled = True
            Label13.Enabled = True
            Label15.Text = Funcoes.BuscarDescricaoMoeda(txtMoeda.Text)
            txtValorCotacao.Text = Funcoes.BuscarCotacaoMoeda(txtMoeda.Text)
            ' AndAlso keeps an empty string from reaching the numeric comparison, which implicitly
            ' converts the text.
            If (txtValorConvertido.Text <> "") AndAlso txtValorConvertido.Text > 0 Then
                txt_VlContrato.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDec(Funcoes.CalcularConversaoMoeda(txtMoeda.Text, txtValorConvertido.Text, False)))
            Else
                txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDec(Funcoes.CalcularConversaoMoeda(txtMoeda.Text, txt_VlContrato.Text, True)))
            End If
        Else
            txtValorConvertido.Enabled = False
            Label13.Enabled = False
            txt_VlContrato.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, Funcoes.ToDecimal(txt_VlContrato.Text))
        End If
    End Function

    ''' <summary>
    ''' Reverse conversion: the contract value is computed from the converted value, then the
    ''' converted value is reformatted. This path does not check estaPesquisando, and when blocked
    ''' it sets the converted value to zero.
    ''' </summary>
    Private Function RealizarProcessoConversaoMoedaReversa()
        If Funcoes.ControlarBloqueioValorConvertidoContrato(txtMoeda.Text, txt_Codigo.Text) And txt_VlContrato.Text <> "" And txtMoeda.Text <> "" Then
            txtValorConvertido.Enabled = True
            Label13.Enabled = True
            Label15.Text = Funcoes.BuscarDescricaoMoeda(txtMoeda.Text)
            txt_VlContrato.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDec(Funcoes.CalcularConversaoMoedaReversa(txtMoeda.Text, txtValorConvertido.Text)))
            txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, Funcoes.ToDecimal(txtValorConvertido.Text))
        Else
            txtValorConvertido.Enabled = False
            Label13.Enabled = False
            Label15.Text = ""
            txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, 0)
        End If
    End Function

    ''' <summary>
    ''' Val turns a non-numeric client code into 0, so the query always gets a number. The currency
    ''' code comes from the client's entity row.
    ''' </summary>
    Private Function BuscarMoedaPadraoCliente(ByVal codigoCliente As String) As String
        Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
        Dim obterMoedaCliente As String = String.Format("SELECT CD_MOEDA 
                    FROM TBL_ENTIDADES 
                    WHERE CD_ENTIDADE = {0}", Val(codigoCliente))
        Return repositorio.BuscarPorQuery(Of String)(obterMoedaCliente)
    End Function

    ''' <summary>
    ''' Only raises the flag; the conversion waits for txt_VlContrato_Validating.
    ''' </summary>
    Private Sub txt_VlContrato_TextChanged(sender As Object, e As EventArgs) Handles txt_VlContrato.TextChanged
        validaDigitacao = True
    End Sub

    ''' <summary>
    ''' AndAlso skips the blocking check when no currency is set. Label15 shows the currency
    ''' description only while the converted field is enabled.
    ''' </summary>
    Private Function ControlarUsoCampoValorConvertido()
        If txtMoeda.Text <> "" AndAlso Funcoes.ControlarBloqueioValorConvertidoContrato(txtMoeda.Text, txt_Codigo.Text) Then
            txtValorConvertido.Enabled = True
            Label13.Enabled = True
            Label15.Text = Funcoes.BuscarDescricaoMoeda(txtMoeda.Text)
        Else
            txtValorConvertido.Enabled = False
            Label13.Enabled = False
            Label15.Text = ""
        End If
    End Function

    ''' <summary>
    ''' Label15 copies Label14 only when the converted field is enabled and a description exists;
    ''' otherwise it is cleared.
    ''' </summary>
    Private Function AtualizaDescricaMoedaValorConvertido()
        If txtValorConvertido.Enabled And Label14.Text <> "" Then
            Label15.Text = Label14.Text
        Else
            Label15.Text = ""
        End If
    End Function

#Region "TOPICO SERVICOS CONTRATADOS"
    ''' <summary>
    ''' ABRE FORMULÁRIO QUE CONTÉM OS DADOS DE SERVIÇOS CONTRATADOS NO CONTRATO.
    ''' </summary>
    ''' <remarks>
    ''' VERIFICA SE FOI INFORMADO O CÓDIGO DO CONTRATO, CASO NÃO TENHA SIDO
    ''' INFORMADO, CHAMA A ROTINA DE GRAVAÇÃO (Gravar).
    ''' </remarks>
    Private Sub ServicosContratadosToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ServicosContratadosToolStripMenuItem1.Click
        ' Same save-before-open steps as the projection button, but the caller goes into frm_Nome
        ' rather than frm_Chamou before the contract is reloaded.
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Nome = Me.Name
            Call Centra_Detalhamento(frmServicosContratos, 1)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub cmbRenovarContrato_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbRenovarContrato.KeyDown
        Try

            ' Ctrl key combinations are ignored, so only a plain Enter starts the flow.
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press stops the Enter from also being handled by the combo
                ' box itself.
                e.SuppressKeyPress = True

                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else

                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            ' Here the save prompt defaults to No (DefaultButton2), unlike the
                            ' other openers.
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 6 Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If

                ' The fixed values prompt is offered only when btn_Salvar is disabled, which is
                ' the state the form is in outside editing.
                If Not btn_Salvar.Enabled Then
                    If MsgBox("Deseja Informar os Valores Fixos do Contrato?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                        btn_Detalhamento_Valores_Fixos_Click(Me, e)
                    End If
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


End Class
