' Declares part of a Windows Forms form, holding one label plus ADODB recordset and string-array
' fields, none of them set here.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label59 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim fields in a class are private and stay Nothing until assigned.
    ''' </summary>
    Dim TbStatus As ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' These arrays have no bounds, so they stay Nothing until sized or assigned.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

End Class
