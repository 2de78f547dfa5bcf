''' <summary>
''' Um item de Inscrição de Substituto Tributario deve conter: A Empresa e Filial associadas, a UF do Estado e uma Inscrição Estadual (ie)
''' </summary>
Public Class Inscricao_Substituto_Tributario_Filial
   ''' <summary>
   ''' Plain public fields with no defaults. Nr_IE and Ds_UF stay Nothing until set.
   ''' </summary>
   Public Cd_Empresa As Integer
   Public Cd_Filial As Integer
   Public Cd_Item As Integer
   Public Cd_Estado As Integer
   Public Nr_IE As String
   Public Ds_UF As String
End Class
