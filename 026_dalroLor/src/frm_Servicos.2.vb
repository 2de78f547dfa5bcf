' Declares the form's state (two ADODB recordsets, two one-slot string arrays and a material
' entity) along with a constructor that builds the designer controls and a disposal that frees
' them.
Imports System.ComponentModel
Imports System.Windows.Forms

Imports System.Drawing.Imaging
Imports System.Data.SqlClient

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Dim TbServicos As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' A bound of 0 gives each array exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Entities"

    Dim _servico As New Mivorio.Empresarial.Entities.Materiais.Material
#End Region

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
            ' Sitting in Finally, the base disposal still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
