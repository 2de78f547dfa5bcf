' Partial Windows Forms form class whose shared state is two ADODB recordsets and two string
' arrays.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Configuracoes
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private TbConfiguracao_Compra As Recordset
    Private TbPermissoes As Recordset
    ''' <summary>
    ''' Both arrays are declared without bounds, so they stay Nothing until ReDim sizes them.
    ''' </summary>
    Private Vetor_Dados_Atual(), Vetor_Dados_Anterior() As String

End Class
