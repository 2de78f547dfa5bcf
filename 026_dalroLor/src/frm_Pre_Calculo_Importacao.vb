' Declares the designer-generated part of a Windows Forms form class, holding its component
' container and private per-instance fields, with no logic of its own.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private frm_Detalhamento As String
    ''' <summary>
    ''' These numeric fields start at zero, and the string field above at Nothing, until other code
    ''' of this class assigns them.
    ''' </summary>
    Private Cod_Item_Ordem_Compra As Long
    Private Cod_Tipo_Empresa As Long
    Private Cod_Tributacao_Empresa As Long
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

End Class
