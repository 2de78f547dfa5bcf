' Looks up a CPF or CNPJ through IntegraSerasa and copies the returned person or company data into
' the frm_Clientes fields, or only shows the current Serasa balance. Leaving the document box
' strips its punctuation, checks the length (11 for CPF, 14 for CNPJ), validates and re-masks it.
' It then offers to open an existing TBL_ENTIDADES record, closing the form if the user accepts.
' Each Serasa button checks the credentials, reads the balance and writes a row to
' TBL_ENTIDADES_HISTORICO_CONSULTA_SERASA. The lookup button reads the balance before and after
' the query and records the difference as the cost. Status texts on frm_Principal, each followed
' by DoEvents, repaint the UI between the blocking steps.
Imports dalroLor.CDC_Serasa
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Negocios

Public Class frmConsultaSerasa
    ''' <summary>
    ''' Runs from FormClosed, so the shared Variaveis caller fields are reset however the form
    ''' closes: Escape, Cancel, a successful lookup or the duplicate-record path.
    ''' </summary>
    Private Sub LiberarRecursos()
        Variaveis.frm_Chamou = String.Empty
        Variaveis.frm_Nome = String.Empty
        Libera_Form(Me)
    End Sub

    Private Sub FrmConsultaSerasa_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub frmConsultaSerasa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Like the other focus handlers, any exception from the focus helper goes to Trata_Erros with
    ''' the handler's name instead of escaping the event.
    ''' </summary>
    Private Sub txtDtNascimento_GotFocus(sender As Object, e As EventArgs) Handles txtDtNascimento.GotFocus
        Try
            Call ComFocus(Me, txtDtNascimento, "Data de Aniversário.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtNascimento_LostFocus(sender As Object, e As EventArgs) Handles txtDtNascimento.LostFocus
        Try
            Call SemFocus(Me, txtDtNascimento, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub TxtCPFCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txtCPFCNPJ.GotFocus
        Try
            Call ComFocus(Me, txtCPFCNPJ, "Número do CNPJ/CPF.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub TxtCPFCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txtCPFCNPJ.LostFocus
        Try
            Call SemFocus(Me, txtCPFCNPJ, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the balance only. The history row uses entity 0 and leaves VL_CONSULTA out, since no
    ''' lookup is charged here.
    ''' </summary>
    Private Sub BtnSaldo_Click(sender As Object, e As EventArgs) Handles btnSaldo.Click
        Try
            Call Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Usuário Serasa."
            Application.DoEvents()
            Dim serasa = New IntegraSerasa()

            ' Only a missing (Nothing) e-mail or password stops here; nothing is sent to Serasa
            ' and the loading indicator is closed before leaving.
            If IsNothing(serasa.credencial.Email) OrElse IsNothing(serasa.credencial.Senha) Then
                MsgBox("Dados para Consulta Serasa não Configurados! Verifique as Configurações." & vbCrLf &
                           "[Menu / Gerenciador Empresa / Configurações Serasa].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Consulta Serasa."
            Application.DoEvents()
            Dim saldo As String = serasa.ConsultaSaldo()

            ' Any non-numeric reply is treated as a zero balance, so the CDbl calls below cannot
            ' throw on it.
            If Not IsNumeric(saldo) Then
                saldo = "0"
            End If

            'Adiciona Registro !
            frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Consulta Serasa."
            Application.DoEvents()

            ' CDbl turns the text into a number, and its string form uses the current culture's
            ' decimal separator, which is replaced with a dot for the SQL literal. For example,
            ' "1234,56" in a comma-decimal culture becomes 1234.56.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_HISTORICO_CONSULTA_SERASA " &
                                           "      (CD_ENTIDADE," &
                                           "       CD_USUARIO," &
                                           "       DS_TIPO_CONSULTA," &
                                           "       VL_SALDO_ANTES_CONSULTA)" &
                                           "VALUES" &
                                           "                                              (0, " &
                                                    Codigo_Usuario & ", " &
                                           "'CONSULTA SALDO', " &
                                                    Replace(CDbl(saldo), ",", ".") & ")")

            ' The "Standard" named format shows the balance with thousands separators and two
            ' decimal places.
            MsgBox("Conta: " & serasa.credencial.Email & vbCr & vbCr & vbCr & vbLf &
                       "Seu Saldo Atual é de : " & Format(saldo, "Standard"), MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
            Call Loading_Fim(False)
        Catch ex As Exception
            ' The loading indicator is also closed on failure, so it is not left running after the
            ' error message.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Call Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    ''' An empty date is not rejected here; btnConsulta requires it when the document is a CPF, and
    ''' blank input only clears any error on the box.
    ''' </summary>
    Private Sub TxtDtNascimento_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDtNascimento.Validating
        Try
            If Trim(txtDtNascimento.Text) <> "" Then
                If Not Format_Data(Me.txtDtNascimento, Me.txtDtNascimento.Text) Then
                    ' Cancelling keeps focus in the date box until Format_Data accepts the text.
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub TxtCPFCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txtCPFCNPJ.Validating
        Try
            'Tem que conter Informação
            If Trim(txtCPFCNPJ.Text) = "" Then
                ' A blank document sets the required-field error and skips all formatting and the
                ' duplicate check.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, the box is left as is and no error is set or
            ' cleared.
            If txtCPFCNPJ.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Re-validating is harmless because the mask added below is stripped again first:
            ' "123.456.789-09" becomes "12345678909" (11 characters).
            txtCPFCNPJ.Text = ReplaceCNPJ(txtCPFCNPJ.Text)

            If Len(txtCPFCNPJ.Text) <> 14 And Len(txtCPFCNPJ.Text) <> 11 Then
                ' Any other length sets an error and leaves the stripped text in the box. Letters
                ' or spaces are not removed, so they count toward the length.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Len(txtCPFCNPJ.Text) = 11 Then
                If CPF_Valido(txtCPFCNPJ.Text) Then
                    txtDtNascimento.Enabled = True
                    ' A valid CPF enables the birth date, which only the CPF lookup needs, and is
                    ' masked 3.3.3-2: "12345678909" becomes "123.456.789-09".
                    txtCPFCNPJ.Text = Mid(txtCPFCNPJ.Text, 1, 3) & "." & Mid(txtCPFCNPJ.Text, 4, 3) & "." &
                                           Mid(txtCPFCNPJ.Text, 7, 3) & "-" & Mid(txtCPFCNPJ.Text, 10, 2)

                    ' When the user confirms going to the existing record, the form is closed
                    ' instead of continuing to a paid lookup.
                    If Verifica_CNPJ_CPF_Duplicado() Then
                        ' The close is queued with BeginInvoke instead of being called directly,
                        ' so it runs after this Validating event has finished.
                        BeginInvoke(New MethodInvoker(AddressOf Close))
                    End If

                    ' Clears the error even when the form is about to close, so no leftover error
                    ' icon stays on the box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' The text was already stripped, so the message shows the bare digits without
                    ' the mask.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ,
                                      "O Número " & txtCPFCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Len(txtCPFCNPJ.Text) = 14 Then
                If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txtCPFCNPJ.Text) Then
                    ' A CNPJ lookup does not use the birth date, so it is cleared and locked. The
                    ' number is masked 2.3.3/4-2: "11222333000181" becomes "11.222.333/0001-81".
                    txtDtNascimento.Text = ""
                    txtDtNascimento.Enabled = False
                    txtCPFCNPJ.Text = Mid(txtCPFCNPJ.Text, 1, 2) & "." & Mid(txtCPFCNPJ.Text, 3, 3) & "." &
                                           Mid(txtCPFCNPJ.Text, 6, 3) & "/" & Mid(txtCPFCNPJ.Text, 9, 4) & "-" & Mid(txtCPFCNPJ.Text, 13, 2)

                    If Verifica_CNPJ_CPF_Duplicado() Then
                        BeginInvoke(New MethodInvoker(AddressOf Close))
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ,
                                      "O Número " & txtCPFCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a matching entity exists and the user agrees to open it. Before
    ''' returning True it sets Codigo_Pesquisado, and it adds the current branch when that branch is
    ''' not yet allowed. Blank text, no match, a No answer or a caught exception all end with False,
    ''' the Boolean default.
    ''' </summary>
    Public Function Verifica_CNPJ_CPF_Duplicado() As Boolean
        If Me.txtCPFCNPJ.Text <> "" Then
            Dim entidade As Entidade = ObterEntidade()

            Dim mensagem As New StringBuilder()

            Try

                If Not IsNothing(entidade) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
                    Application.DoEvents()
                    mensagem.AppendLine($"CNPJ JÁ CADASTRADO. PARA A ENTIDADE: {entidade.CPFCNPJ} - {entidade.Descricao}")
                    mensagem.AppendLine("")
                    ' A branch list that is Nothing is shown as empty; otherwise its semicolon
                    ' separators are shown as commas.
                    mensagem.AppendLine($"Permitida nas filiais: {If(IsNothing(entidade.DescricaoFilial), "", entidade.DescricaoFilial.Replace(";", ","))}")
                    mensagem.AppendLine("")
                    mensagem.AppendLine("Pesquisando Registro.")
                    mensagem.AppendLine("")
                    mensagem.AppendLine("")
                    mensagem.AppendLine("Confirma Localizar o Cadastro?")

                    ' DefaultButton2 makes No the default, so pressing Enter does not move the
                    ' user to the existing record.
                    If MsgBox(mensagem.ToString(), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                   My.Application.Info.Title) <> MsgBoxResult.Yes Then
                        Return False
                    End If

                    Codigo_Pesquisado = entidade.Codigo
                    If Not FilialLogadaEstaPermitida(Codigo_Pesquisado, Codigo_Filial) Then
                        AdicionarFilialAtual(If(entidade.DescricaoFilial Is System.DBNull.Value, "", entidade.DescricaoFilial))
                    End If
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Column aliases are the Entidade property names read by Verifica_CNPJ_CPF_Duplicado. Both
    ''' sides are compared through the database functions, so the mask in the text box does not have
    ''' to match the stored format. After a caught exception the function returns Nothing, which the
    ''' caller treats as no existing record.
    ''' </summary>
    Private Function ObterEntidade() As Entidade
        Try
            Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioEmpresarial

            Dim query As New StringBuilder()
            query.AppendLine("SELECT CD_ENTIDADE AS Codigo, NR_CPFCNPJ AS CPFCNPJ, DS_ENTIDADE AS Descricao, DS_FILIAL_ENTIDADE AS DescricaoFilial")
            ' Single quotes in the typed text are doubled so they stay inside the SQL string
            ' literal.
            query.AppendLine($"FROM TBL_ENTIDADES WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.NUMEROS_STRING('{Replace(txtCPFCNPJ.Text, "'", "''")}')")

            Return repositorio.BuscarPorQuery(Of Entidade)(query.ToString())
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Removes only dots, slashes and hyphens; spaces and any other characters are kept.
    ''' </summary>
    Private Function ReplaceCNPJ(CNPJ As String) As String
        Return CNPJ.Replace(".", "").Replace("/", "").Replace("-", "")
    End Function

    Private Sub frmConsultaSerasa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Dim tab As New nMivorio.TabOrder.TabOrderManager(Me)
            tab.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' The birth date starts locked and is unlocked only when Validating accepts a CPF.
            txtDtNascimento.Enabled = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnConsulta_Click(sender As Object, e As EventArgs) Handles btnConsulta.Click
        Try
            If txtCPFCNPJ.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCPFCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                txtCPFCNPJ.Focus()
                Exit Sub
            End If

            ' Eleven stripped characters choose the CPF path; any other length takes the CNPJ path
            ' below.
            Dim CPF_CNPJ = ReplaceCNPJ(txtCPFCNPJ.Text)

            If Len(CPF_CNPJ) = 11 Then
                If txtDtNascimento.Text = "" Then
                    ' A CPF lookup needs the birth date, so the request stops here before any
                    ' charge when the date is blank.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "Data de nascimento é obrigatória!!!", ErrorIconAlignment.MiddleLeft)
                    txtDtNascimento.Focus()
                    Exit Sub
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                ' Stops before the loading indicator and before any Serasa call, so nothing is
                ' charged or recorded.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Usuário Serasa."
            Application.DoEvents()
            Dim serasa = New IntegraSerasa()

            If IsNothing(serasa.credencial.Email) OrElse IsNothing(serasa.credencial.Senha) Then
                MsgBox("Dados para Consulta Serasa não Configurados! Verifique as Configurações." & vbCrLf &
                           "[Menu / Gerenciador Empresa / Configurações Serasa].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Consulta Serasa."
            Application.DoEvents()
            ' Reading the balance before and after the lookup is how the cost of the query is
            ' measured.
            Dim saldoInicial As String = serasa.ConsultaSaldo()

            frm_Principal.st_Status.Text = "Aguarde... Retorno WebService."
            Application.DoEvents()

            Dim retornoPessoaFisica As PessoaFisicaNFe = Nothing
            Dim retornoPessoaJuridica As PessoaJuridicaNFe = Nothing

            If Len(CPF_CNPJ) = 11 Then
                retornoPessoaFisica = serasa.BuscarCPF(CPF_CNPJ, txtDtNascimento.Text)
            Else
                retornoPessoaJuridica = serasa.BuscarCNPJ(CPF_CNPJ)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Consulta Serasa."
            Application.DoEvents()
            Dim saldoFinal As String = serasa.ConsultaSaldo()

            ' A non-numeric balance counts as 0 on either side. If the final read fails with 100
            ' before, the cost comes out as 100 − 0 = 100.
            If Not IsNumeric(saldoInicial) Then
                saldoInicial = "0"
            End If

            If Not IsNumeric(saldoFinal) Then
                saldoFinal = "0"
            End If

            ' For example, 100.00 before and 96.50 after gives a cost of 3.5, stored as text and
            ' converted back with CDbl wherever it is used.
            Dim Valor_Consulta As String = (CDbl(saldoInicial) - CDbl(saldoFinal))
            'Adiciona Registro !
            frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Consulta Serasa."
            Application.DoEvents()

            ' The query type text includes the stripped document, with quotes doubled, and both
            ' amounts use dot decimals as in the balance-only insert.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_HISTORICO_CONSULTA_SERASA " &
                                           "      (CD_ENTIDADE," &
                                           "       CD_USUARIO," &
                                           "       DS_TIPO_CONSULTA," &
                                           "       VL_SALDO_ANTES_CONSULTA," &
                                           "       VL_CONSULTA)" &
                                           "VALUES" &
                                           "                                              (0," &
                                           "       " & Codigo_Usuario & ", " &
                                           "'CONSULTA SINTESE EMPRESARIAL " & Replace(CPF_CNPJ, "'", "''") & "', " & Replace(CDbl(saldoInicial), ",", ".") &
                                           ", " & Replace(CDbl(Valor_Consulta), ",", ".") & ")")

            ' The loading indicator ends here, before the results are applied and shown in message
            ' boxes.
            Call Loading_Fim(False)

            ' Only one of the two results is set. The company branch always leaves the method, so
            ' the person branch below runs only after a CPF lookup.
            If Not IsNothing(retornoPessoaJuridica) Then
                If retornoPessoaJuridica.Status Then
                    'Faz o Preenchimento do Cadastro !
                    frm_Clientes.txt_Entidade.Text = retornoPessoaJuridica.RazaoSocial
                    frm_Clientes.txt_Fantasia.Text = retornoPessoaJuridica.NomeFantasia
                    frm_Clientes.txt_NrCNPJ.Text = retornoPessoaJuridica.Documento
                    frm_Clientes.txt_Email.Text = retornoPessoaJuridica.Email
                    frm_Clientes.txt_Telefone.Text = retornoPessoaJuridica.Telefone

                    ' Every address writes to the same fields, so when several are returned the
                    ' last one wins.
                    For Each enderecoBean As Endereco2 In retornoPessoaJuridica.Enderecos
                        frm_Clientes.txt_Endereco.Text = enderecoBean.Logradouro()
                        frm_Clientes.txt_Bairro.Text = enderecoBean.Bairro()
                        frm_Clientes.txt_Complemento.Text = enderecoBean.Complemento()

                        ' A non-numeric street number, such as a blank one, is written as 0.
                        If IsNumeric(enderecoBean.Numero()) Then
                            frm_Clientes.txt_Numero.Text = enderecoBean.Numero()
                        Else
                            frm_Clientes.txt_Numero.Text = 0
                        End If

                        frm_Clientes.txt_Complemento.Text = enderecoBean.Complemento()
                        ' The postal code is split 5-3, so "01310100" becomes "01310-100".
                        frm_Clientes.txt_CEP.Text = Mid(enderecoBean.CEP(), 1, 5) & "-" & Mid(enderecoBean.CEP(), 6, 3)
                        ' The city is matched by name and state. When no code is found, the city
                        ' fields keep whatever they held before.
                        Dim Cod_Cidade As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CIDADE", "TBL_ENDERECO_CIDADES", "DS_CIDADE = '" & Replace(enderecoBean.Cidade(), "'", "''") & "' AND DS_UF = '" & Replace(enderecoBean.Estado(), "'", "''") & "'", "", "")

                        If Cod_Cidade <> "" Then
                            frm_Clientes.txt_Cidade.Text = Cod_Cidade
                            ' The label shows the city and state joined by a slash, read again
                            ' through the found code.
                            frm_Clientes.lbl_Cidade.Text = retornarValorConsulta(Of String)($"SELECT DS_CIDADE + '/' + DS_UF FROM SEL_ENDERECO_CIDADES WHERE CD_CIDADE = {Cod_Cidade}", Nothing, False)
                        End If
                    Next

                    Dim mensagem As New StringBuilder()
                    mensagem.AppendLine($"{retornoPessoaJuridica.Mensagem}")
                    mensagem.AppendLine("")
                    mensagem.AppendLine($"Taxa Cobrança Serasa: {Format(CDbl(Valor_Consulta), "Standard")}")
                    mensagem.AppendLine($"Data Consulta RFB: {retornoPessoaJuridica.DataConsultaRFB.ToString()}")
                    mensagem.AppendLine($"Situação RFB: {retornoPessoaJuridica.SituacaoRFB}")

                    Call MsgBox(mensagem.ToString(), MsgBoxStyle.Information, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."
                    ' The form closes only after a successful result. On a failed status it stays
                    ' open with the document still filled in, and the charge is still reported.
                    Me.Close()
                Else
                    MsgBox(retornoPessoaJuridica.Mensagem & vbCrLf & vbCrLf &
                                           "Taxa Cobrança Serasa: " & Format(CDbl(Valor_Consulta), "Standard"), vbExclamation, My.Application.Info.Title)
                End If

                Exit Sub
            End If

            If retornoPessoaFisica.Status Then
                'Faz o Preenchimento do Cadastro !
                frm_Clientes.txt_Entidade.Text = retornoPessoaFisica.Nome
                ' A person has no trade name, so the name fills both the name field and the
                ' trade-name field.
                frm_Clientes.txt_Fantasia.Text = retornoPessoaFisica.Nome
                frm_Clientes.txt_NrCNPJ.Text = retornoPessoaFisica.Documento

                Dim mensagem As New StringBuilder()

                mensagem.AppendLine($"{retornoPessoaFisica.Mensagem}")
                mensagem.AppendLine("")
                mensagem.AppendLine($"Taxa Cobrança Serasa: {Format(CDbl(Valor_Consulta), "Standard")}")
                mensagem.AppendLine($"Data Consulta RFB: {retornoPessoaFisica.DataConsultaRFB.ToString()}")
                mensagem.AppendLine($"Protocolo RFB: {retornoPessoaFisica.ProtocoloRFB}")
                mensagem.AppendLine($"Situação RFB: {retornoPessoaFisica.SituacaoRFB}")

                ' The death warning is added only when the reply carries a death message, and the
                ' year is shown with it.
                If retornoPessoaFisica.MensagemObito <> "" Then
                    mensagem.AppendLine("")
                    mensagem.AppendLine("ATENÇÂO!!!")
                    mensagem.AppendLine("")
                    mensagem.AppendLine($"Mensagem: {retornoPessoaFisica.MensagemObito}")
                    mensagem.AppendLine($"Ano: {retornoPessoaFisica.AnoObito}")
                End If

                MsgBox(mensagem.ToString(), MsgBoxStyle.Information, My.Application.Info.Title)

                frm_Principal.st_Status.Text = "Pronto."
                Me.Close()
            Else
                MsgBox(retornoPessoaFisica.Mensagem & vbCrLf & vbCrLf &
                       "Taxa Cobrança Serasa: " & Format(CDbl(Valor_Consulta), "Standard"), vbExclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' The indicator is closed on failure as well, since it may have been started before
            ' the exception.
            Call Loading_Fim(False)
        End Try
    End Sub
End Class
