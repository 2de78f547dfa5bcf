' Declares the imports and one private tab-order scheme field for this part of the partial class
' frm_Rel_Materiais.
#Region "Imports"

Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
#End Region

Partial Public Class frm_Rel_Materiais

#Region "Variáveis"

    ''' <summary>
    ''' Private, so only members of this partial class can read or assign this TabOrderManager
    ''' scheme.
    ''' </summary>
    Private Schema As nMivorio.TabOrder.TabOrderManager.TabScheme

#End Region

End Class
