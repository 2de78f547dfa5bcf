' Reads AL_ISS from SEL_ENTIDADES for the item's company and branch. It never calls Proximo, so it
' ends any chain it is placed in.
Imports dalroLor.Bibliotecas.Utilitarios
Imports dalroLor.Imposto.Interface
Public Class ISSDaCidade
  Inherits ISS
  Overrides Function ObterImposto(itemPedido As IPedido) As Double
    Dim resultado As String = "", aliquota As Double = 0
    Try
      resultado = dalroLor.Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "AL_ISS", "SEL_ENTIDADES", "CD_ENTIDADE = " & itemPedido.Empresa & " AND CD_FILIAL = " & itemPedido.Filial, "", "")
      ' An empty result counts as rate 0, so a missing row gives 0.
      aliquota = If(String.IsNullOrEmpty(resultado), 0, CDbl(resultado))
      If aliquota = 0 Then
        Return 0
      End If
      Return aliquota
    Catch ex As Exception
      ' After the error is reported, the function ends without a Return and so yields 0.
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
    End Try
  End Function
End Class
