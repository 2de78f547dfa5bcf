' Bundles the values behind IPlanoEspecCtaCtb and pre-fills most of them with defaults.
' Object-typed properties start as DBNull.Value instead of Nothing, so an unset value already
' reads as a database null. NaturSaldo and NaturImob are both derived from the overridable
' TipoDaEntidade, so an override changes both together. ObterAbriviacaoConta turns free text into
' an initials string and wraps any failure using the st field.
Namespace Contabilidade
    Public Class PlanoEspecCtaCtb
        Implements [Interface].IPlanoEspecCtaCtb

        ''' <summary>
        ''' Holds the trace taken at construction. The catch in ObterAbriviacaoConta replaces it
        ''' with the caught exception's trace so that it can read the failing line.
        ''' </summary>
        Dim st As New StackTrace(True)

        Property CodigoEmpresa As Integer Implements [Interface].IPlanoEspecCtaCtb.CodigoEmpresa
        Property ContaCTB As Long Implements [Interface].IPlanoEspecCtaCtb.ContaCTB
        Property TipoConta As Byte = 2 Implements [Interface].IPlanoEspecCtaCtb.TipoConta
        Property ClassifConta As String Implements [Interface].IPlanoEspecCtaCtb.ClassifConta
        Property DescrConta As String Implements [Interface].IPlanoEspecCtaCtb.DescrConta
        Property TipoContaCalc As Byte = 1 Implements [Interface].IPlanoEspecCtaCtb.TipoContaCalc
        Property EmitirBalanco As Byte = 2 Implements [Interface].IPlanoEspecCtaCtb.EmitirBalanco

        ''' <summary>
        ''' Returns Indefinida here. An override in a derived class feeds both NaturSaldo and
        ''' NaturImob.
        ''' </summary>
        Public Overridable ReadOnly Property TipoDaEntidade As TipoDeEntidade Implements [Interface].IPlanoEspecCtaCtb.TipoDaEntidade
            Get
                Return TipoDeEntidade.Indefinida
            End Get
        End Property
        ''' <summary>
        ''' The enum converts implicitly to its numeric value, so this is TipoDaEntidade as an
        ''' Integer.
        ''' </summary>
        ReadOnly Property NaturSaldo As Integer Implements [Interface].IPlanoEspecCtaCtb.NaturSaldo
            Get
                Return TipoDaEntidade
            End Get
        End Property

        Property CtrlSaldo As Byte = 3 Implements [Interface].IPlanoEspecCtaCtb.CtrlSaldo
        Property ContaImob As Byte = 0 Implements [Interface].IPlanoEspecCtaCtb.ContaImob

        ''' <summary>
        ''' Reads the same source as NaturSaldo, so the two always hold the same value.
        ''' </summary>
        ReadOnly Property NaturImob As Integer Implements [Interface].IPlanoEspecCtaCtb.NaturImob
            Get
                Return TipoDaEntidade
            End Get
        End Property
        Property TipoEncargo As Byte = 1 Implements [Interface].IPlanoEspecCtaCtb.TipoEncargo
        Property TaxaEncargo As Decimal = 0 Implements [Interface].IPlanoEspecCtaCtb.TaxaEncargo
        Property LimiteEncargo As Decimal = 0 Implements [Interface].IPlanoEspecCtaCtb.LimiteEncargo

        ''' <summary>
        ''' These DBNull.Value defaults mean that an unassigned code or account reads as a database
        ''' null rather than Nothing.
        ''' </summary>
        Property CodigoDRE As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDRE
        Property ContaDRE As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDRE
        Property CodigoDRA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDRA
        Property ContaDRA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDRA
        Property CodigoDOAR As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDOAR
        Property CodigoDVA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDVA
        Property ContaDVA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDVA
        Property CodigoDFCD As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDFCD
        Property ContaDFCD As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDFCD
        Property ContaDOAR As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDOAR
        Property ContaDFCI As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDFCI
        Property CodigoDLPA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDLPA
        Property ContaDLPA As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.ContaDLPA
        Property CodigoDFCI As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoDFCI

        Property ApelidoConta As String Implements [Interface].IPlanoEspecCtaCtb.ApelidoConta
        Property DatahoraCadast As Date Implements [Interface].IPlanoEspecCtaCtb.DatahoraCadast
        Property CodigoPART As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.CodigoPART
        Property CodigoUsuario As Byte = 0 Implements [Interface].IPlanoEspecCtaCtb.CodigoUsuario
        Property TipoControleContabil As String = "LN" Implements [Interface].IPlanoEspecCtaCtb.TipoControleContabil
        Property AjusteValorPresente As Byte = 0 Implements [Interface].IPlanoEspecCtaCtb.AjusteValorPresente
        Property TaxaPadraoAjuste As Object = DBNull.Value Implements [Interface].IPlanoEspecCtaCtb.TaxaPadraoAjuste
        Property AjustePatrimonial As Byte = 0 Implements [Interface].IPlanoEspecCtaCtb.AjustePatrimonial
        Property Impairment As Byte = 0 Implements [Interface].IPlanoEspecCtaCtb.Impairment

        ''' <summary>
        ''' Returns the upper-cased first character of each word. For example, "caixa  geral"
        ''' followed by a tab and "matriz" splits into three words and yields "CGM". Empty or blank
        ''' input yields an empty string.
        ''' </summary>
        Public Overridable Function ObterAbriviacaoConta(Conteudo As String) As String Implements [Interface].IPlanoEspecCtaCtb.ObterAbriviacaoConta
            Dim Abreviacao As String = String.Empty
            Try
                Dim Retorno As New System.Text.StringBuilder
                ' RemoveEmptyEntries drops the gaps left by repeated separators, which keeps
                ' Termo(0) from indexing an empty string. A lone carriage return is not a
                ' separator, but a CR-LF pair still splits on its LF.
                Dim Termos() As String = Conteudo.Split({" ", ControlChars.Tab, ControlChars.Lf, ControlChars.Lf & ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries)
                For Each Termo In Termos
                    ' ToUpper uses the current culture, so the result for letters such as i can
                    ' differ between cultures.
                    Retorno.Append(Termo(0).ToString.ToUpper)
                Next
                Abreviacao = Retorno.ToString
            Catch ex As Exception
                ' A Nothing Conteudo fails at Split and ends up here. The rethrown message names
                ' the module, the method and the line from the caught trace, and keeps the
                ' original exception as InnerException.
                st = New Diagnostics.StackTrace(ex, True)
                Throw New Exception($"Ocorreu um erro inesperado em {Reflection.MethodBase.GetCurrentMethod.Module.ToString}.{ControlChars.NewLine}Ao executar o método: {GetType(PlanoEspecCtaCtb).Name}.{Reflection.MethodBase.GetCurrentMethod.Name}{ControlChars.NewLine}Linha: {st.GetFrame(0).GetFileLineNumber.ToString}", ex)
            End Try
            Return Abreviacao
        End Function
    End Class
End Namespace
