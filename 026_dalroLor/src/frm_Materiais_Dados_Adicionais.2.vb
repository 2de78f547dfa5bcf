' Partial form class holding two ADODB recordsets, a DataSet bound through a BindingSource, and
' two one-element string arrays, with a constructor that runs designer setup and a Dispose that
' releases designer components.
Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Tb_DadosAdicionais As ADODB.RecordSet = New ADODB.RecordSet
    Dim TbPermissoes As ADODB.RecordSet = New ADODB.RecordSet
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Bounds 0 To 0 give each of these arrays exactly one element at creation.
    ''' </summary>
    Private Vetor_Dados_Atual(0 To 0) As String
    Private Vetor_Dados_Anterior(0 To 0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base disposal run even if releasing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
