' Reads the ISS rate stored on the item's own material record. A zero or empty value passes the
' item to the next link in Proximo.
Imports dalroLor.Bibliotecas.Utilitarios
Imports dalroLor.Imposto.Interface
Public Class ISSDoCadastro
  Inherits ISS

  Public Overrides Function ObterImposto(itemPedido As IPedido) As Double

    Dim resultado As String = "", aliquota As Double = 0

    Try
      ' Item is matched against CD_MATERIAL here, while the branch link matches it against
      ' CD_SERVICO.
      resultado = dalroLor.Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "AL_ISS", "SEL_MATERIAIS", "CD_MATERIAL = " & itemPedido.Item, "", "")
      aliquota = If(String.IsNullOrEmpty(resultado), 0, CDbl(resultado))
      If aliquota = 0 Then
        Return Proximo.ObterImposto(itemPedido)
      End If
      Return aliquota
    Catch ex As Exception
      ' A failed lookup, or a call on an unset Proximo, lands here and the function returns 0.
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
    End Try
  End Function
End Class
