' Declares part of a Windows Forms form class: WithEvents fields for its text boxes, labels,
' buttons and a combo box, plus private fields for configuration, database context and record
' tracking, with no methods in this part.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets methods of this class bind to their events through
    ''' Handles clauses; each field holds Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents txtPercentualFust As TextBox
    Friend WithEvents txtCodigoIndicadorOperacao As TextBox
    Friend WithEvents lblCodigoIndicadorOperacao As Label
    Friend WithEvents btnCodigoIndicadorOperacao As Button
    Friend WithEvents Label175 As Label
    Friend WithEvents Label174 As Label
    Friend WithEvents txtNumeroBeneficioMunicipal As TextBox
    Friend WithEvents txtCreditoPresumido As TextBox
    Friend WithEvents lblDescricaoCreditoPresumido As Label
    Friend WithEvents btnCreditoPresumido As Button
    Friend WithEvents Label191 As Label
    Friend WithEvents Label193 As Label
    Friend WithEvents cmbCreditoPresumido As ComboBox
    Friend WithEvents lblDescricaoContaContabilEDF As Label
    Friend WithEvents txt_ContaContabilEDF As TextBox
    Friend WithEvents btn_ContaContabilEDF As Button
    Friend WithEvents Label192 As Label

#Region "Variáveis"

    ''' <summary>
    ''' A class-level Dim makes these fields Private to frm_CME, the same as the explicit Private
    ''' declarations around them.
    ''' </summary>
    Dim frm_Detalhamento As String
    Dim Nr_Tipo_Empresa As String

    Private _configuracaoNfse As Mivorio.Empresarial.Entities.Configuracoes.ConfiguracaoNfse

    ''' <summary>
    ''' Both Long fields start at 0 until code assigns a record number to them.
    ''' </summary>
    Dim Nr_Registro_Atual As Long
    Dim Nr_Registro As Long

    Private RamoAtividadeEmpresa As RamoAtividade

    ' Variáveis de Alteração

    Dim cdUtilizaAPI As Integer
    Dim nfse As jalneMex.nfse
    Private _contexto As BancoContextoBase

#End Region

End Class
