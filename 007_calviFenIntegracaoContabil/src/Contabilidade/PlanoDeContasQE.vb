' Exposes a record as settable properties behind IPlanoDeContasQE. The only logic is TipoDeConta,
' which is recomputed on every read from X_Atributo through ObterTipoDoPlanoDeContas. Nothing is
' cached, so changing X_Atributo changes TipoDeConta immediately. The st field is used only by the
' error handling: it starts as the trace taken at construction, and the catch block replaces it
' with the caught exception's trace before it builds its message.
Namespace Contabilidade
    Public Class PlanoDeContasQE
        Implements [Interface].IPlanoDeContasQE
        ''' <summary>
        ''' Captured with file information each time an instance is created. Only the catch block
        ''' below reads it, and it overwrites the field first.
        ''' </summary>
        Dim st As New StackTrace(True)

        Property Cd_Conta As Integer Implements [Interface].IPlanoDeContasQE.Cd_Conta
        Property Cd_Empresa As Integer Implements [Interface].IPlanoDeContasQE.Cd_Empresa
        Property Cd_Entidade As Object = Nothing Implements [Interface].IPlanoDeContasQE.Cd_Entidade
        Property Cd_Usuario As Integer Implements [Interface].IPlanoDeContasQE.Cd_Usuario
        Property Cd_Usuarioat As Integer Implements [Interface].IPlanoDeContasQE.Cd_Usuarioat
        Property Ds_Abreviacao As Object = Nothing Implements [Interface].IPlanoDeContasQE.Ds_Abreviacao
        Property Ds_Ativo_Extenso As String Implements [Interface].IPlanoDeContasQE.Ds_Ativo_Extenso
        Property Ds_Classificacao As String Implements [Interface].IPlanoDeContasQE.Ds_Classificacao
        Property Ds_Conta As String Implements [Interface].IPlanoDeContasQE.Ds_Conta
        Property Ds_Empresa As String Implements [Interface].IPlanoDeContasQE.Ds_Empresa
        Property Ds_Login As String Implements [Interface].IPlanoDeContasQE.Ds_Login
        Property Ds_LoginAt As String Implements [Interface].IPlanoDeContasQE.Ds_LoginAt
        Property Ds_Tipo As String Implements [Interface].IPlanoDeContasQE.Ds_Tipo
        Property Dt_Atualizacao As Date Implements [Interface].IPlanoDeContasQE.Dt_Atualizacao
        Property Dt_Cadastro As Date Implements [Interface].IPlanoDeContasQE.Dt_Cadastro
        Property Nr_CpfCnpj As Object = Nothing Implements [Interface].IPlanoDeContasQE.Nr_CpfCnpj
        Property Nr_Natureza As Char Implements [Interface].IPlanoDeContasQE.Nr_Natureza
        ''' <summary>
        ''' Assigning Nothing to an Integer yields 0, so a new instance starts at level 0.
        ''' </summary>
        Property Nr_Nivel As Integer = Nothing Implements [Interface].IPlanoDeContasQE.Nr_Nivel
        Property X_Ativo As Boolean = True Implements [Interface].IPlanoDeContasQE.X_Ativo
        Property X_Atributo As Object = Nothing Implements [Interface].IPlanoDeContasQE.X_Atributo
        Property X_Tipo As Boolean = False Implements [Interface].IPlanoDeContasQE.X_Tipo
        Property X_Tipo_Conta As String Implements [Interface].IPlanoDeContasQE.X_Tipo_Conta
        Property dsContaVinculada As String Implements [Interface].IPlanoDeContasQE.dsContaVinculada

        Public ReadOnly Property TipoDeConta As TipoPlanoDeConta Implements [Interface].IPlanoDeContasQE.TipoDeConta
            Get
                Return ObterTipoDoPlanoDeContas(X_Atributo)
            End Get
        End Property
        ''' <summary>
        ''' Tipo is an Object, so each Case is a late-bound comparison. 0 gives Normal and 1 gives
        ''' Cliente. Any other comparable value, such as 2 or 7, falls through to Fornecedor, which
        ''' is also the initial value.
        ''' </summary>
        Private Function ObterTipoDoPlanoDeContas(Tipo As Object) As TipoPlanoDeConta
            Dim ResultadoMetodo As TipoPlanoDeConta = TipoPlanoDeConta.Fornecedor
            Try
                Select Case Tipo
                    Case 0
                        ResultadoMetodo = TipoPlanoDeConta.Normal
                    Case 1
                        ResultadoMetodo = TipoPlanoDeConta.Cliente
                    Case Else
                        ResultadoMetodo = TipoPlanoDeConta.Fornecedor
                End Select
            Catch ex As Exception
                ' Rebuilding the trace from ex makes frame 0 point at the line that failed.
                ' Without symbol files, that line number reads 0. The original exception is kept
                ' as InnerException of the new one.
                st = New Diagnostics.StackTrace(ex, True)
                Throw New Exception($"Ocorreu um erro inesperado em {Reflection.MethodBase.GetCurrentMethod.Module.ToString}.{ControlChars.NewLine}Ao executar o método: {GetType(PlanoEspecCtaCtb).Name}.{Reflection.MethodBase.GetCurrentMethod.Name}{ControlChars.NewLine}Linha: {st.GetFrame(0).GetFileLineNumber.ToString}", ex)
            End Try
            Return ResultadoMetodo
        End Function
    End Class
End Namespace
