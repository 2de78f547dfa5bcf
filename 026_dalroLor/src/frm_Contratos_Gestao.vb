' Declares a Windows Forms form's controls, most with WithEvents so Handles clauses can bind to
' them, plus two private business and database objects.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtValorCotacao As TextBox
    Friend WithEvents ServicosContratadosToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Panel22 As Panel
    Friend WithEvents cmbRenovarContrato As ComboBox
    Friend WithEvents Label16 As Label

    ''' <summary>
    ''' Without WithEvents, no Handles clause can attach to this control's events.
    ''' </summary>
    Friend UcPesquisaFuncionario1 As Global.dalroLor.ucPesquisaFuncionario

    ''' <summary>
    ''' Both fields hold Nothing until assigned.
    ''' </summary>
    Private _contratosServico As Mivorio.Empresarial.Negocios.Faturamento.Contratos.ContratosServico
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
End Class
