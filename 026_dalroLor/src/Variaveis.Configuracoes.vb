Imports System.Reflection

''' <summary>
''' Configurações de orçamento da empresa/filial (TBL_CONFIGURACOES_ORCAMENTOS) que as telas leem
''' por Variaveis.ConfiguracoesDoOrcamento. Sem empresa/filial nada é lido e os valores ficam falsos.
''' </summary>
Public Class OrcamentoConfiguracao

    Public X_Atualizar_Valores_Tabela_Preco_Alterar_Fr_Pagto As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal Cod_Empresa As Object, ByVal Cod_Filial As Object)
        Try
            Dim valor As Object = Busca_Valor_Parametros("SELECT X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO FROM DBO.TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?",
                                                         CInt(Cod_Empresa), CInt(Cod_Filial))
            X_Atualizar_Valores_Tabela_Preco_Alterar_Fr_Pagto = valor IsNot Nothing AndAlso CBool(valor)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Class
