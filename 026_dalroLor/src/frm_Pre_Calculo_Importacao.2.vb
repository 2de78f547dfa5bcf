' Part of a Windows Forms class: it holds three ADODB recordsets, two string arrays and a flag as
' per-form state, and sets up and releases the form's designer components.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Drawing.Printing
Imports System.Environment
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Windows
Imports System.Windows.Forms


Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

#Region "Declarações"

    Dim TbPreCalculo As New ADODB.Recordset
    Dim TbPreCalculo_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Upper bound 0 gives each array a single element, index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Starts False for each new form instance.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not when a finalizer calls with
            ' disposing False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
