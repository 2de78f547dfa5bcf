' Turns an integer origin code into an origin record. ObterOrigem stores the code, casts it to
' OrigemDoLancamento, gets the description through the GetDescription extension and gets a
' three-letter abbreviation from ObterAbreviacao. Both methods wrap any failure in a new
' exception. Its message names the module, the method, the inner message and the line number taken
' from the stack trace, and it keeps the original exception as its inner exception.
Imports calviFen.Tools 
Imports System.Reflection
Namespace Contabilidade
    Public Class OrigemLctoCtbQE

        Public Property Cd_Origem As Integer
        Public Property Origem As OrigemDoLancamento


        Public Property Descricao As String = Nothing
        Public Property Abreviacao As String = Nothing

        ''' <summary>
        ''' Maps each listed origin to a fixed code, and two receivable-settlement origins share
        ''' "BCR". A value with no matching Case, such as an integer cast from a code the enum does
        ''' not define, returns an empty string.
        ''' </summary>
        Private Shared Function ObterAbreviacao(Origem As OrigemDoLancamento) As String
            Dim _Retorno As String = String.Empty
            Try


                Select Case Origem
                    Case OrigemDoLancamento.EntradaBaixaCtaReceber, OrigemDoLancamento.EntradaBaixaReceberFat
                        _Retorno = "BCR"
                    Case OrigemDoLancamento.EntradaLctoCabCtaReceber
                        _Retorno = "ECR"
                    Case OrigemDoLancamento.FinEntradaViaLctoDiario
                        _Retorno = "LDE"
                    Case OrigemDoLancamento.FinSaidaViaLctoDiario
                        _Retorno = "LDS"
                    Case OrigemDoLancamento.FinTransfCtaCorrente
                        _Retorno = "TRF"
                    Case OrigemDoLancamento.ImplantacaoSaldoInicial
                        _Retorno = "IMP"
                    Case OrigemDoLancamento.Indefinida
                        _Retorno = "IND"
                    Case OrigemDoLancamento.NotaEntradaCompra
                        _Retorno = "ECM"
                    Case OrigemDoLancamento.NotasVenda
                        _Retorno = "FVD"
                    Case OrigemDoLancamento.OutrasNotasEntrada
                        _Retorno = "ONE"
                    Case OrigemDoLancamento.OutrasNotasSaida
                        _Retorno = "ONS"
                    Case OrigemDoLancamento.SaidaBaixaCtaPagar
                        _Retorno = "BCP"

                    Case OrigemDoLancamento.SaidaLctoCabCtaPagar
                        _Retorno = "ECP"

                    Case OrigemDoLancamento.MovimentacaoDeCheque
                        _Retorno = "CHR"

                End Select
            Catch ex As Exception

                ' Passing True asks the stack trace for file information. Frame 0 is where the
                ' exception was thrown, and GetFileLineNumber gives 0 when no symbol information
                ' is available.
                Dim _STrace = New StackTrace(ex, True)

                Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString() & "." & vbCrLf & "Ao executar o método: " & GetType(OrigemLctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: '" & ex.Message & "' Linha: " & _STrace.GetFrame(0).GetFileLineNumber().ToString(), ex)

            End Try
            Return _Retorno
        End Function
        Public Shared Function ObterOrigem(CodigoOrigem As Integer) As OrigemLctoCtbQE
            Dim _Origem As New OrigemLctoCtbQE

            Try

                _Origem.Cd_Origem = CodigoOrigem
                ' CType does not check that the code is a defined member. An unknown code such as
                ' 999 is stored as is, and it later gets an empty abbreviation.
                _Origem.Origem = CType(CodigoOrigem, OrigemDoLancamento)

                ' Descricao is only the receiver of the extension call and is still Nothing at
                ' this point; the origin passed as the argument is the value being described.
                _Origem.Descricao = _Origem.Descricao.GetDescription(_Origem.Origem)
                _Origem.Abreviacao = ObterAbreviacao(_Origem.Origem)

            Catch ex As Exception

                Dim _STrace = New StackTrace(ex, True)

                Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString() & "." & vbCrLf & "Ao executar o método: " & GetType(OrigemLctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: '" & ex.Message & "' Linha: " & _STrace.GetFrame(0).GetFileLineNumber().ToString(), ex)

            End Try

            Return _Origem
        End Function

    End Class
End Namespace
