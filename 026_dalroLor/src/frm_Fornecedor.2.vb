' Declares the form's per-instance state (two ADODB recordsets, an account flag and code, paired
' data arrays, a browser and a secondary form), builds its controls on construction and releases
' them on disposal.
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.ControleDeDependencia

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    Dim TbClientes As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim X_Gera_Conta_Adto As Boolean = False
    Dim Cod_Conta_CTB_Adto_Fornecedor As String = ""
    ''' <summary>
    ''' In Visual Basic (0) gives an upper bound, so each array starts with one empty slot, not
    ''' zero.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim web As New System.Windows.Forms.WebBrowser
    Dim frm_PesqInscricoes As New Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base Dispose still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
