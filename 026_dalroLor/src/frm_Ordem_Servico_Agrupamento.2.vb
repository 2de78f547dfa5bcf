Imports System.Windows.Forms
Imports System.Drawing.SystemIcons
Imports Microsoft.VisualBasic
Imports System.Convert
Imports System.Drawing.Printing
Imports System.Drawing
Imports ADODB

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

#Region " Declarações "

    Dim TbPermissoes As New ADODB.Recordset

    Private Ds_Titulos As New DataSet
    Private Bs_Titulos As New BindingSource

    ''' <summary>
    ''' Starts False, so branch checking against the payment portfolio is off by default.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False
#End Region

    Public Sub New()
        'Exigido pelo Windows Form Designer
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is released even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
End Class
