' Prepares the working state for electronic invoice processing and provides two helpers for it.
' The constructor wires repositories and services from a shared base repository and the IoC
' kernel. It then deletes leftover XML files tagged with Codigo_Usuario and creates the folder
' tree under the application directory for the NFe, CCe, MDe and NFCe document kinds.
' DigitoModulo11 computes a weighted modulo-11 check digit for a numeric string. Ambiente_NFE
' reads the configured environment number for Codigo_Filial and falls back to "2". Every failure
' in these members is passed to Procedures.Trata_Erros instead of being rethrown, so callers see a
' default or Nothing rather than an exception.
Imports System.ComponentModel
Imports System.Xml
Imports Ninject

Partial Public Class nfe

    ''' <summary>
    ''' Shared, so every nfe instance reads and writes the same value; none of the code below sets
    ''' it.
    ''' </summary>
    Public Shared Nr_Compoe_ChaveNFE As String

    ''' <summary>
    ''' These four error fields are Shared, so counts and messages accumulate across all instances
    ''' until some code resets them.
    ''' </summary>
    Private Shared ErrorsCount As Int32 = 0
    Private Shared ErrorMessage As String = ""
    Private Shared ErrorMessage_Dados As String = ""
    Private Shared ErrorMessage_Tecnica As String = ""
    ''' <summary>
    ''' Public result fields set by other parts of the class; their defaults here are False,
    ''' Nothing, 0 and the empty strings shown.
    ''' </summary>
    Public XML_Valido As Boolean
    Public Erros As String
    Public Nr_Erros As Integer
    Public Retorno_WS_Envio As String = ""
    Public _dsMotivo As String = ""
    Public Cd_Status_Retorno_WS_Envio As String = ""
    ''' <summary>
    ''' Field initializers run before the constructor body, outside its Try, so an exception here
    ''' escapes New instead of reaching Trata_Erros.
    ''' </summary>
    Private _financeiroRepositorio As Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio = New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio()
    ''' <summary>
    ''' The fields from here down are assigned in New, and the context-based ones all receive the
    ''' same _contextoBase instance.
    ''' </summary>
    Private _faturamentoServicoBusca As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca
    Private _empresaRepositorio As Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.EmpresaRepositorio
    Private _entidadeRepositorio As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
    Private _localRetiradaRepositorio As Mivorio.Empresarial.Repositorio.Filiais.LocalRetiradaRepositorio
    Private _contextoBase As Mivorio.Empresarial.BD.BancoContexto
    Private _repositorioEmpresarial As Mivorio.Empresarial.DBO.IRepositorioBase
    Private _criptografiaServico As Mivorio.Empresarial.Bibliotecas.Criptografias.CriptografiaServico
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico
    ''' <summary>
    ''' ReadOnly fields can only be assigned in the constructor, which resolves them from the IoC
    ''' kernel.
    ''' </summary>
    Private ReadOnly _notaVendaItensRepositorio As Mivorio.Empresarial.Repositorio.Interfaces.INotaVendaItensRepositorio
    Private ReadOnly _outrasNotasItensRepositorio As Mivorio.Empresarial.Repositorio.Interfaces.IOutrasNotasEmitidasItensRepositorio

    Private Cod_Evento_NFE As String = ""

    ''' <summary>
    ''' New String(11) allocates indices 0 to 11, which matches the twelve dotted codes listed; any
    ''' lookup must use the same "d.ddd" format to match.
    ''' </summary>
    Public listaCFOPSConversaoTributavel As String() = New String(11) {"1.501", "1.506", "2.501", "2.506", "5.501", "5.502", "5.504", "5.505", "6.501", "6.502", "6.504", "6.505"}

    ''' <summary>
    ''' Stored as Double, so an integer CST such as 50 compares equal to 50.0, and the entry 0.00
    ''' matches a CST of 0.
    ''' </summary>
    Public listaCSTGeraTagIPI As New List(Of Double) From {0.00, 49, 50, 99}

    ''' <summary>
    ''' Each nfe instance gets its own RegrasCalculo rather than sharing one.
    ''' </summary>
    Private _regrasCalculo As New Mivorio.Empresarial.Utilitarios.RegrasCalculo
    Private _devolucaoRapida As Boolean

    ''' <summary>
    ''' Plain wrapper over _devolucaoRapida with no side effects; it is False until a caller sets
    ''' it.
    ''' </summary>
    Public Property DevolucaoRapida As Boolean
        Get
            Return _devolucaoRapida
        End Get
        Set(value As Boolean)
            _devolucaoRapida = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters: _repositorioEmpresarial and _contextoBase are obtained first because the
    ''' services built after them take them as constructor arguments. If any step throws, the Catch
    ''' logs it and construction still completes, leaving every later field Nothing.
    ''' </summary>
    Public Sub New()
        Try
            _repositorioEmpresarial = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia
            _contextoBase = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            _faturamentoServicoBusca = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca(_contextoBase)

            _empresaRepositorio = New Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.EmpresaRepositorio(_contextoBase)
            _entidadeRepositorio = New Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico(_contextoBase)
            _localRetiradaRepositorio = New Mivorio.Empresarial.Repositorio.Filiais.LocalRetiradaRepositorio(_contextoBase)
            _criptografiaServico = New Mivorio.Empresarial.Bibliotecas.Criptografias.CriptografiaServico()
            _reformaTributariaServico = New Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico(_repositorioEmpresarial, _contextoBase)
            _notaVendaItensRepositorio = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.Repositorio.Interfaces.INotaVendaItensRepositorio)()
            _outrasNotasItensRepositorio = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.Repositorio.Interfaces.IOutrasNotasEmitidasItensRepositorio)()

            ' Files named with Codigo_Usuario are removed when they exist, so each new instance
            ' starts without another run's responses for this user, and users sharing the
            ' directory do not remove each other's files.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\consStatServ_" & Codigo_Usuario & ".xml") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\NFe\consStatServ_" & Codigo_Usuario & ".xml")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml")
            End If

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\consReciNFe_" & Codigo_Usuario & ".xml") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\NFe\consReciNFe_" & Codigo_Usuario & ".xml")
            End If

            ' Directory.CreateDirectory also creates any missing parent folders, so the first call
            ' here creates the NFe folder itself.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Assinadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Assinadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Canceladas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Distribuicao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Enviadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Enviadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Geradas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Geradas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Inutilizadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Inutilizadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Lotes") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Lotes")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Validacao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Validacao")
            End If

            ' Creating Download\Solicitacao also creates Download, so by the time the Download
            ' check further down runs, the folder already exists and that branch is skipped.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\Solicitacao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Download\Solicitacao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\Lotes") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Download\Lotes")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Download") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Download")
            End If

            ' Destinadas and Imagens exist only under NFe; the CCe, MDe and NFCe trees below get
            ' the same nine subfolders from Assinadas to Schemas, without these two or Download.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Destinadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Destinadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Schemas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Schemas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Imagens") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Imagens")
            End If

            ' The CCe tree repeats the NFe layout minus Download, Destinadas and Imagens; each
            ' check skips folders that already exist, so reruns are harmless.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Assinadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Assinadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Canceladas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Canceladas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Distribuicao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Distribuicao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Enviadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Enviadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Geradas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Geradas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Inutilizadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Inutilizadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Lotes") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Lotes")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Validacao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Validacao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\CCe\Schemas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\CCe\Schemas")
            End If

            ' Same nine-folder layout for MDe as for CCe.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Assinadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Assinadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Canceladas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Canceladas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Distribuicao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Distribuicao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Enviadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Enviadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Geradas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Geradas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Inutilizadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Inutilizadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Lotes") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Lotes")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Validacao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Validacao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\MDe\Schemas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\MDe\Schemas")
            End If

            ' Same nine-folder layout for NFCe; this is the last setup step before the Catch.
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Assinadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Assinadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Canceladas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Canceladas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Distribuicao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Distribuicao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Enviadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Enviadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Geradas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Geradas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Inutilizadas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Inutilizadas")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Lotes") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Lotes")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Validacao") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Validacao")
            End If

            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFCe\Schemas") = False Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFCe\Schemas")
            End If

        Catch ex As Exception
            ' GetCurrentMethod.Name inside a constructor returns ".ctor", so that is the event
            ' name logged for failures here.
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Weights run from the rightmost digit leftwards, cycling 2 to 9, and the digit is (Total*10)
    ''' Mod 11 with 10 mapped to 0. For example, "1234" gives 4*2+3*3+2*4+1*5 = 30, then 300 Mod 11
    ''' = 3, returning "3". An empty string gives "0". A non-digit character or a Nothing argument
    ''' throws inside the Try, so the result is Nothing after the error is logged.
    ''' </summary>
    Public Shared Function DigitoModulo11(intNumero As String) As String

        Try

            ' There are exactly 43 weights, one per allowed digit, which is why the length check
            ' below stops at 43.
            Dim Lista() As Int32 = {2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5,
                                    6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4}

            Dim Numero As String = intNumero.ToString()

            ' The exception is caught by this method's own Catch, so callers get Nothing rather
            ' than an exception for an input that is too long.
            If Numero.Length > 43 Then
                Throw New Exception("A CHAVE EXCEDE A QUANTIDADE DE DIGITOS SUPORTADA!")
            End If

            Dim Total As Int32 = 0
            Dim Peso As Int32 = 0

            ' Peso counts up while i counts down, so the last character of the string is paired
            ' with weight 2.
            Dim i As Integer = Numero.Length - 1
            Do While i >= 0

                ' Each character is converted through its string form, so a letter or a space
                ' raises a FormatException here.
                Total = Total + Convert.ToInt32(Numero(i).ToString()) * Lista(Peso)
                Peso += 1
                i += -1
            Loop

            ' The largest possible Total is 43*9*9 = 3483, so Total*10 stays far below the Int32
            ' limit. Resto always falls between 0 and 10.
            Dim Resto As Int32 = (Total * 10) Mod 11

            ' Only 10 can reach this branch, for example a Total of 1 gives 10 Mod 11 = 10, which
            ' becomes 0 so the result is a single digit.
            If Resto >= 10 Then
                Resto = 0
            End If

            Return Resto.ToString()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        ' Reached only after the Catch has handled an error, since the success path returns inside
        ' the Try.
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the environment number for the current Codigo_Filial as text. A blank result shows a
    ''' critical message box and returns "2", which that message labels as homologation. An
    ''' exception returns "2" without the box.
    ''' </summary>
    Public Function Ambiente_NFE() As String
        Dim query, ret_query As String
        Try
            ' Codigo_Filial is concatenated straight into the SQL text, so its value determines
            ' which configuration row is read.
            query = "SELECT NR_AMBIENTE FROM DBO.TBL_NFE_CONFIGURACOES WHERE CD_FILIAL = " & Codigo_Filial
            ret_query = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(query)

            ' A null, empty or whitespace-only result is treated as unconfigured, and the method
            ' blocks on a modal MsgBox before returning.
            If String.IsNullOrWhiteSpace(ret_query) Then
                MsgBox("Ambiente NFE não está Configurado para a Filial Atual." & vbCr & "[ AMBIENTE DE HOMOLOGAÇÃO ]", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return "2"
            Else
                ' The stored value is returned as read, with no trimming or range check, so
                ' callers receive exactly what the column holds.
                Return ret_query
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
            ' The exception path returns the same fallback as the blank case, but only logs
            ' through Trata_Erros and shows no message box of its own.
            Return "2"
        End Try
    End Function

End Class
