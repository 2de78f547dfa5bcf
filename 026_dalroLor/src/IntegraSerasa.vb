' Wraps two web-service proxies: one for an account balance query and one for looking up
' individual (CPF) and company (CNPJ) records. The constructor loads the e-mail and password for
' the current company and branch into credencial. Each later query sends those values as the
' service credentials, with the password first passed through clsCrypto. Each public method
' catches its own exceptions, reports them through Trata_Erros with the method name, and then
' returns its type's default value.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.Repositorio

Public Class IntegraSerasa

    ''' <summary>
    ''' The constructor replaces this with the query result. If that load fails, it keeps this empty
    ''' instance, whose Email and Senha stay Nothing.
    ''' </summary>
    Public credencial As New Credencial
    Dim _respositorio As New Mivorio.Empresarial.Repositorio.RepositorioEmpresarial

    Public Sub New()

        ' Credentials are read only once, here, so Variaveis.Codigo_Empresa and Codigo_Filial must
        ' already hold the current company and branch when the class is constructed.
        BuscarEmailSenha()

    End Sub

    Public Function ConsultaSaldo() As Decimal

        Try
            Dim rsitem As Decimal
            Dim obCrypto As New Cryptografia

            Dim ts = New ConsultaSaldoAdm_Serasa.Administracao

            ts.Url = "http://www.soawebservices.com.br/webservices/producao/sws/administracao.asmx"
            ' The stored password goes through clsCrypto with False before it is placed in the
            ' request, and Saldo1 of the response is the balance returned.
            rsitem = ts.Saldo(New ConsultaSaldoAdm_Serasa.Credenciais With {
                              .Email = credencial.Email,
                              .Senha = obCrypto.clsCrypto(credencial.Senha, False)}).Saldo1
            Return rsitem
        Catch ex As Exception
            ' No Return follows the handler, so after a failure the function yields 0.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    Private Sub BuscarEmailSenha()

        Try

            ' The column aliases Email and Senha match the Credencial field names so the row maps
            ' onto them.
            credencial = _respositorio.BuscarPorQuery(Of Credencial)("SELECT DS_EMAIL AS Email, DS_EMAIL_SENHA AS Senha FROM TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA " &
                                                                        $"WHERE CD_FILIAL = {Variaveis.Codigo_Filial} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}")

        Catch e As Exception

            Trata_Erros(e.Message _
            & vbNewLine &
            "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name)

        End Try

    End Sub

    Public Function BuscarCPF(ByVal Cpf As String, ByVal dtNascimento As String) As CDC_Serasa.PessoaFisicaNFe

        Try

            Dim obCrypto As New Cryptografia

            ' A new proxy is built for every call. If InstanciarWSCDC returned Nothing, the call
            ' throws here and this method's own handler reports it.
            Return InstanciarWSCDC().PessoaFisicaNFe(New CDC_Serasa.Credenciais With {
                .Email = credencial.Email,
                .Senha = obCrypto.clsCrypto(credencial.Senha, False)}, Cpf, dtNascimento)
        Catch e As Exception

            ' After a failure the function returns Nothing.
            Trata_Erros(e.Message _
            & vbNewLine &
            "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name)

        End Try

    End Function

    Public Function BuscarCNPJ(ByVal Cnpj As String) As CDC_Serasa.PessoaJuridicaNFe

        Try

            Dim obCrypto As New Cryptografia

            Return InstanciarWSCDC().PessoaJuridicaNFe(New CDC_Serasa.Credenciais With {
                .Email = credencial.Email,
                .Senha = obCrypto.clsCrypto(credencial.Senha, False)}, Cnpj)
        Catch e As Exception

            Trata_Erros(e.Message _
            & vbNewLine &
            "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name)

        End Try

    End Function

    Private Function InstanciarWSCDC() As CDC_Serasa.CDC

        Try

            Dim CDC = New CDC_Serasa.CDC
            CDC.Url = "http://www.soawebservices.com.br/webservices/producao/cdc/cdc.asmx?wsdl"

            Return CDC
        Catch e As Exception
            Trata_Erros(e.Message _
            & vbNewLine &
            "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name)

        End Try

    End Function

End Class
