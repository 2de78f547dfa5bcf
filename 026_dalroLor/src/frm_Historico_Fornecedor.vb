' Designer-generated partial declaration of a Windows Form class that holds the form's component
' container and four text columns for a DataGridView.
Imports Mivorio.Empresarial.Bibliotecas
Imports dalroLor.Utils
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Historico_Fornecedor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets other code in the assembly reach these columns, and WithEvents lets
    ''' Handles clauses bind to their events.
    ''' </summary>
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ULTIMA_COMPRA As DataGridViewTextBoxColumn

#Region "[DECLARAÇÕES]"

#End Region

End Class
