' Windows Forms form that holds email settings text boxes, two ADODB recordsets and two string
' arrays, and releases its designer components on disposal.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports nMivorio.Componentes
Imports dalroLor.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.Consultas
Imports Mivorio.Empresarial.Repositorio.Interfaces
Imports Mivorio.Empresarial.Design.ViewModels
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Email_Configuracao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCabecalhoEmailCobranca As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtSmtpEmailCobranca As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each recordset is created with the form, so it exists before any method uses it.
    ''' </summary>
    Dim TbEmail As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' The upper bound of 0 gives each array one element at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit dispose, and only if a container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, the base form is always disposed, even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
