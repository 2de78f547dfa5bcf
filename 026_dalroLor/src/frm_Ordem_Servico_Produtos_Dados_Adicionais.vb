' Declares the label and text box fields of a designer-generated partial Windows Forms class,
' along with OleDb and SQL Server adapters, a data set, and entity code and description fields; it
' holds no logic of its own.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers onto it.
    ''' </summary>
    Friend WithEvents lbl_Operador_Preparacao_Banda As Label
    Friend WithEvents txt_OBS_Preparacao_Banda As TextBox
    Friend WithEvents Label91 As Label
    Friend WithEvents txt_NrComprimento_Desenho_Preparacao_Banda As TextBox
    Friend WithEvents Label92 As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents txt_OrdemServico_Ficha As TextBox
    Friend WithEvents txt_NrLargura As TextBox
    Friend WithEvents Label95 As Label
    Friend WithEvents txt_NrAltura As TextBox
    Friend WithEvents Label94 As Label

#Region "Declaração de Variáveis"

    ''' <summary>
    ''' Two adapters for two providers, OleDb and SqlClient, are kept side by side.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter

    Private myDA As SqlDataAdapter

    Private myDataSet As DataSet
    Private Nr_Umidade As String

    Private Cod_Entidade As Long

    Private Desc_Entidade As String

#End Region

End Class
