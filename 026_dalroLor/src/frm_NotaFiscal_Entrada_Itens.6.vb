' Wraps single repository calls for the invoice entry items form: removing an item, reading its
' serial-number data, and checking a material's control settings. Each call reports any exception,
' tagged with the method name, through Procedures.Trata_Erros rather than rethrowing.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits Form

    Private Sub ExcluirItem(codigoLancamento As String, codigoItem As String, codigoProduto As String)
        Try

            _entradaRepositorio.RemoverItemNotaEntrada(codigoLancamento, codigoItem, codigoProduto)

        Catch ex As Exception
            ' The caller gets no failure signal; the exception is only reported.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function RetornarInseriuNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As Object

        Try
            ' A non-numeric code makes CInt throw; after the catch the function returns Nothing.
            Return _entradaRepositorio.ObterNotaFiscalEntradaItensNumeroSerie(CInt(codigoLancamento), CInt(codigoMaterial), CInt(codigoItem))
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Try
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            Dim material As Material = _materialRepositorio.BuscarMaterial(CLng(codigoMaterial))

            ' True if either setting is on; a CLng failure above instead falls through to return
            ' False.
            Return material.ControleArmamento = TipoControleArmamento.Simples OrElse material.UsarControleNumeroSerie

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
End Class
