' Looks up a company by the CNPJ typed in txtCnpj through BigDataServico and copies the returned
' Pessoa into whichever registration form Variaveis.frm_Chamou names: clients, suppliers or
' carriers. The box starts with a CNPJ taken from one of those forms, and both the confirm button
' and the Enter key lead to BuscarDadosBigData. That method picks the Popular* routine for the
' target form, and each Popular* routine hands the "/"-separated phone string to its Tratar*
' routine, which spreads the numbers over phone, mobile and fax fields. On a successful fill the
' form disposes itself, and any exception along the way becomes a single generic "not found"
' message.
Imports System.Text.RegularExpressions
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.IntegracaoBigData.Entidades
Imports Mivorio.Empresarial.IntegracaoBigData.Converters
Imports Mivorio.Empresarial.IntegracaoBigData.Entidades.RetornosPessoa
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Negocios.Integracoes.BigData

Public Class frmBuscaCNPJReceitaWS
    ''' <summary>
    ''' Created in Load and used only by the duplicate check in the client branch, so Load must run
    ''' before any search.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio

    Private Sub frmBuscaCNPJReceitaWS_Load(sender As Object, e As EventArgs) Handles Me.Load
        _entidadeRepositorio = New EntidadeRepositorio
        ' The three assignments run in order, and each later non-empty source overwrites the
        ' earlier one, so the carrier form's CNPJ wins over the supplier's, which wins over the
        ' client's.
        txtCnpj.Text = If(Not frm_Clientes.txt_NrCNPJ.Text = "", frm_Clientes.txt_NrCNPJ.Text, "")
        txtCnpj.Text = If(Not frm_Fornecedor.txt_NrCNPJ.Text = "", frm_Fornecedor.txt_NrCNPJ.Text, txtCnpj.Text)
        txtCnpj.Text = If(Not frm_Transportador.txt_NrCNPJ.Text = "", frm_Transportador.txt_NrCNPJ.Text, txtCnpj.Text)

    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Try
            ' An empty box does nothing. Exceptions from the service call, the duplicate lookup or
            ' the form filling all land in the Catch below and show the same message.
            If Not txtCnpj.Text = "" Then
                BuscarDadosBigData()
            End If

        Catch ex As Exception
            MsgBox("Requisição não localizada com os dados informados!", 48 + 0, My.Application.Info.Title)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Only marks the error icon. The return value is ignored and e.Cancel is never set, so focus
    ''' can still leave the box when the number is rejected.
    ''' </summary>
    Private Sub txtCnpj_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCnpj.Validating
        ValidarCnpjCpf()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Dispose()

    End Sub

    Private Sub txtCnpj_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCnpj.KeyDown
        Try
            ' Enter runs the same search as the confirm button, with the same empty-text guard and
            ' generic error message.
            If e.KeyCode = Keys.Return Then
                If Not txtCnpj.Text = "" Then
                    BuscarDadosBigData()
                End If
            End If

        Catch ex As Exception
            MsgBox("Requisição não localizada com os dados informados!", 48 + 0, My.Application.Info.Title)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns False on every path, including the early Exit Function. It removes only ".", "/" and
    ''' "-", so 14 characters left means CNPJ. For a valid one, Mid (1-based) regroups
    ''' "12345678000195" as "12.345.678/0001-95". Any other length, including an 11-digit CPF, gets
    ''' the "Informe um CNPJ ou CPF Válido." message.
    ''' </summary>
    Private Function ValidarCnpjCpf() As Boolean

        Dim cpfCnpjNumeros As String

        If String.IsNullOrEmpty(txtCnpj.Text.Trim()) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtCnpj, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Function
        End If

        cpfCnpjNumeros = txtCnpj.Text.Replace(".", "").Replace("/", "").Replace("-", "")

        ' CNPJ
        If cpfCnpjNumeros.Length = 14 Then

            If UtilitarioTexto.CnpjValido(cpfCnpjNumeros) Then
                txtCnpj.Text = String.Format("{0}.{1}.{2}/{3}-{4}",
                                             Mid(cpfCnpjNumeros, 1, 2),
                                             Mid(cpfCnpjNumeros, 3, 3),
                                             Mid(cpfCnpjNumeros, 6, 3),
                                             Mid(cpfCnpjNumeros, 9, 4),
                                             Mid(cpfCnpjNumeros, 13, 2))

                Call Provider_Erro(frm_Principal.ErrorProvider, txtCnpj, "", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCnpj, String.Format("O Número {0} é um CNPJ Informado é Inválido.", cpfCnpjNumeros), ErrorIconAlignment.MiddleLeft)
            End If
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txtCnpj, "Informe um CNPJ ou CPF Válido.", ErrorIconAlignment.MiddleLeft)
        End If

        Return False
    End Function

    Public Function ObterSomenteNumeros(Value As String) As String
        ' Keeps only the characters 0 to 9, e.g. "01.310-100" becomes "01310100".
        Return Regex.Replace(Value, "[^0-9]", "")
    End Function

    Private Sub PopularFormularioTransportador(cliente As Pessoa)
        frm_Transportador.txt_Entidade.Text = cliente.Nome
        ' An empty trade name falls back to the legal name.
        frm_Transportador.txt_Fantasia.Text = If(cliente.Fantasia = "", cliente.Nome, cliente.Fantasia)
        '' Popular Telefones
        Call TratarTelefoneTranportador(cliente.Telefone)
        frm_Transportador.txt_Endereco.Text = cliente.Logradouro
        If Not IsNothing(cliente.Cep) Then
            frm_Transportador.txt_CEP.Text = cliente.Cep.Replace(".", "")
        End If
        frm_Transportador.txt_Bairro.Text = cliente.Bairro
        ' This assignment comes after the dot-stripping above, so txt_CEP ends up holding
        ' cliente.Cep exactly as returned.
        frm_Transportador.txt_CEP.Text = cliente.Cep
        ' "S/N" or an empty number is shown as 0.
        frm_Transportador.txt_Numero.Text = If(cliente.Numero = "S/N" OrElse cliente.Numero = "", 0, cliente.Numero)
        frm_Transportador.txt_NrCNPJ.Text = UtilitarioTexto.FormatarCnpj(UtilitarioTexto.RemoverFormatacaoCnpjCpf(cliente.Cnpj))

        ' Collapses runs of spaces. With four spaces, the triple replace leaves two and the double
        ' replace then leaves one. A Nothing Complemento throws, and the caller's Catch reports
        ' it.
        frm_Transportador.txt_Complemento.Text = cliente.Complemento.Replace("   ", " ").Replace("  ", " ")
    End Sub


    Private Sub PopularFormularioFornecedor(cliente As Pessoa)
        frm_Fornecedor.txt_Entidade.Text = cliente.Nome
        frm_Fornecedor.txt_Fantasia.Text = If(cliente.Fantasia = "", cliente.Nome, cliente.Fantasia)
        '' Popular Telefones
        Call TratarTelefoneFornecedor(cliente.Telefone)
        frm_Fornecedor.txt_Endereco.Text = cliente.Logradouro
        If Not IsNothing(cliente.Cep) Then

            ' Get_CEP receives the digits-only CEP together with the city, neighbourhood and
            ' street boxes to work on.
            frm_Fornecedor.txt_CEP.Text = ObterSomenteNumeros(cliente.Cep)

            Call Funcoes.Get_CEP(frm_Fornecedor.txt_CEP,
                                 frm_Fornecedor.txt_Cidade,
                                 frm_Fornecedor.lbl_Cidade,
                                 frm_Fornecedor.txt_Bairro,
                                 frm_Fornecedor.txt_Endereco,
                                 "",
                                 False,
                                 True)
        End If

        ' Comes after Get_CEP, so whatever it left in txt_Bairro is replaced by the lookup's
        ' Bairro.
        frm_Fornecedor.txt_Bairro.Text = cliente.Bairro
        frm_Fornecedor.txt_NrCNPJ.Text = UtilitarioTexto.FormatarCnpj(UtilitarioTexto.RemoverFormatacaoCnpjCpf(cliente.Cnpj))
        frm_Fornecedor.txt_Numero.Text = If(cliente.Numero = "S/N" OrElse cliente.Numero = "", 0, cliente.Numero)
        frm_Fornecedor.txt_Complemento.Text = cliente.Complemento.Replace("   ", " ").Replace("  ", " ")
    End Sub

    ''' <summary>
    ''' Same mapping as the supplier routine, plus e-mail, which only the client form receives.
    ''' </summary>
    Private Sub PopularFormularioCliente(cliente As Pessoa)
        frm_Clientes.txt_Entidade.Text = cliente.Nome
        frm_Clientes.txt_Fantasia.Text = If(cliente.Fantasia = "", cliente.Nome, cliente.Fantasia)
        '' Popular Telefones
        Call TratarTelefoneCliente(cliente.Telefone)
        frm_Clientes.txt_Endereco.Text = cliente.Logradouro
        If Not IsNothing(cliente.Cep) Then
            frm_Clientes.txt_CEP.Text = ObterSomenteNumeros(cliente.Cep)
            Call Funcoes.Get_CEP(frm_Clientes.txt_CEP,
                                frm_Clientes.txt_Cidade,
                                frm_Clientes.lbl_Cidade,
                                frm_Clientes.txt_Bairro,
                                frm_Clientes.txt_Endereco,
                                "",
                                False,
                                True)
        End If
        frm_Clientes.txt_Bairro.Text = cliente.Bairro
        frm_Clientes.txt_NrCNPJ.Text = UtilitarioTexto.FormatarCnpj(UtilitarioTexto.RemoverFormatacaoCnpjCpf(cliente.Cnpj))
        frm_Clientes.txt_Numero.Text = If(cliente.Numero = "S/N" OrElse cliente.Numero = "", 0, cliente.Numero)
        frm_Clientes.txt_Complemento.Text = cliente.Complemento.Replace("   ", " ").Replace("  ", " ")
        frm_Clientes.txt_Email.Text = cliente.Email
    End Sub

    Private Sub TratarTelefoneFornecedor(ByVal numerosTelefone As String)
        ' "() " is treated like an empty string, so nothing is filled.
        If numerosTelefone = "" Or numerosTelefone = "() " Then Exit Sub

        ' The input looks like "(11) 2345-6789 / (11) 98765-4321". Each piece is sorted by the
        ' digits from its third character on, so order follows the second DDD digit and then the
        ' number. Pieces with fewer than two characters after trimming make Substring throw.
        Dim numeros = Split(numerosTelefone, "/").OrderBy(Function(telefone) ObterSomenteNumeros(telefone.Trim.Substring(2))).Select(Function(telefone) telefone)

        If numeros.Count >= 1 Then
            ' Fills a slot only for a record whose code is not numeric, or when that slot is
            ' empty, so numbers already stored on an existing record are kept.
            If Not (IsNumeric(frm_Fornecedor.txt_Codigo.Text)) OrElse (frm_Fornecedor.txt_Telefone.Text = "") Then
                ' For "(11) 2345-6789", the first three characters give DDD "11" and the rest,
                ' after Substring(3), gives "23456789".
                frm_Fornecedor.txt_DDD.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(0, 3)))
                frm_Fornecedor.txt_Telefone.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(3)))
            End If

            If numeros.Count >= 2 Then
                If Not (IsNumeric(frm_Fornecedor.txt_Codigo.Text)) OrElse (frm_Fornecedor.txt_Celular.Text = "") Then
                    frm_Fornecedor.txt_DDD_Celular.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(1).Trim.Substring(0, 3)))
                    frm_Fornecedor.txt_Celular.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(1).Trim.Substring(3)))
                End If

                If numeros.Count >= 3 Then
                    ' The fax slot is judged by txt_DDD_Fax being empty, unlike the other slots,
                    ' which check the number box.
                    If Not (IsNumeric(frm_Fornecedor.txt_Codigo.Text)) OrElse (frm_Fornecedor.txt_DDD_Fax.Text = "") Then
                        frm_Fornecedor.txt_DDD_Fax.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(2).Trim.Substring(0, 3)))
                        frm_Fornecedor.txt_Fax.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(2).Trim.Substring(3)))

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TratarTelefoneTranportador(ByVal numerosTelefone As String)
        If numerosTelefone = "" Or numerosTelefone = "() " Then Exit Sub

        ' Unlike the client and supplier versions, only the first sorted number is used.
        Dim numeros = Split(numerosTelefone, "/").OrderBy(Function(telefone) ObterSomenteNumeros(telefone.Trim.Substring(2))).Select(Function(telefone) telefone)

        If numeros.Count >= 1 Then
            If Not (IsNumeric(frm_Transportador.txt_Codigo.Text)) OrElse (frm_Transportador.txt_Telefone.Text = "") Then
                frm_Transportador.txt_DDD.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(0, 3)))
                frm_Transportador.txt_Telefone.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(3)))
            End If

        End If
    End Sub

    Private Sub TratarTelefoneCliente(ByVal numerosTelefone As String)
        If numerosTelefone = "" Or numerosTelefone = "() " Then Exit Sub

        Dim numeros = Split(numerosTelefone, "/").OrderBy(Function(telefone) ObterSomenteNumeros(telefone.Trim.Substring(2))).Select(Function(telefone) telefone)

        If numeros.Count >= 1 Then
            If Not (IsNumeric(frm_Clientes.txt_Codigo.Text)) OrElse (frm_Clientes.txt_Telefone.Text = "") Then
                frm_Clientes.txt_DDD.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(0, 3)))
                frm_Clientes.txt_Telefone.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(0).Trim.Substring(3)))
            End If

            If numeros.Count >= 2 Then
                If Not (IsNumeric(frm_Clientes.txt_Codigo.Text)) OrElse (frm_Clientes.txt_Celular.Text = "") Then
                    frm_Clientes.txt_DDD_Celular.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(1).Trim.Substring(0, 3)))
                    frm_Clientes.txt_Celular.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(1).Trim.Substring(3)))
                End If

                If numeros.Count >= 3 Then
                    If Not (IsNumeric(frm_Clientes.txt_Codigo.Text)) OrElse (frm_Clientes.txt_DDD_Fax.Text = "") Then
                        frm_Clientes.txt_DDD_Fax.Text = TratarDDDTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(2).Trim.Substring(0, 3)))
                        frm_Clientes.txt_Fax.Text = TratarNumeroTelefone(ObterSomenteNumeros(numeros.ElementAtOrDefault(2).Trim.Substring(3)))

                    End If
                End If
            End If
        End If
    End Sub


    Private Function TratarNumeroTelefone(numero As String) As String
        ' Non-digit or empty input makes Convert.ToUInt64 throw. Extra digits go to the left of
        ' the pattern, so "23456789" becomes "2345-6789" and "987654321" becomes "98765-4321".
        ' Leading zeros of the number are lost, since it passes through an integer.
        Return Convert.ToUInt64(numero).ToString("0000\-0000")
    End Function

    Private Function TratarDDDTelefone(ddd As String) As String
        ' Parses the DDD as an integer and formats it with a literal 0 in front of the digit
        ' placeholder.
        Return Convert.ToUInt64(ddd).ToString("\00\")
    End Function

    Private Sub BuscarDadosBigData()

        ' The call sits outside the Try, so its exceptions skip the Finally status reset and go
        ' straight to the caller's Catch.
        Dim result = New BigDataServico().BuscarPessoaRequisicao(txtCnpj.Text)
        Try
            ' A failed lookup returns silently with no message, and the form stays open.
            If result.Sucesso = False Then
                Exit Sub
            End If

            ' Values other than the three listed do nothing and leave the form open. The client
            ' case compares against "frm_Cliente", singular.
            Select Case Variaveis.frm_Chamou
                Case "frm_Cliente"
                    ' Searches by the text as typed or as reformatted by validation. Only the
                    ' client path blocks duplicates.
                    Dim existe = _entidadeRepositorio.ObterEntidadeCpfCnpj(txtCnpj.Text)
                    If existe IsNot Nothing Then
                        MsgBox("Cliente Já Cadastrado", 48 + 0, My.Application.Info.Title)
                        Exit Sub
                    End If
                    PopularFormularioCliente(result.Pessoa)
                    Me.Dispose()
                    Exit Sub
                Case "frm_Fornecedor"
                    PopularFormularioFornecedor(result.Pessoa)
                    Me.Dispose()
                    Exit Sub
                Case "frm_Transportador"
                    PopularFormularioTransportador(result.Pessoa)
                    Me.Dispose()
                    Exit Sub
            End Select

        Finally
            ' Runs on every exit from the Try, including the early returns, resetting the main
            ' status bar. DoEvents lets it repaint right away.
            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

End Class
