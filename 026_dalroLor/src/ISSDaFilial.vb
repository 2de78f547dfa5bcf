' Looks up a branch-specific ISS rate for the item's service code. If no rate is found, it defers
' to the next link in Proximo.
Imports dalroLor.Bibliotecas.Utilitarios
Imports dalroLor.Imposto.Interface
Public Class ISSDaFilial
  Inherits ISS

  Public Overrides Function ObterImposto(ItemPedido As IPedido) As Double

    Dim resultado As String = "", aliquota As Double = 0
    Try
      ' The filter is built by joining the Filial and Item values directly into the text, so both
      ' are used exactly as given.
      resultado = dalroLor.Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "AL_ISS", "SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", "CD_FILIAL = " & ItemPedido.Filial & " AND CD_SERVICO = " & ItemPedido.Item, "", "")
      aliquota = If(String.IsNullOrEmpty(resultado), 0, CDbl(resultado))
      If aliquota = 0 Then
        ' A zero or missing rate defers to the next link, so Proximo must be set before this link
        ' is used.
        Return Proximo.ObterImposto(ItemPedido)
      End If
      Return aliquota
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
    End Try
  End Function
End Class
