' Declares the controls and private state for a Windows Forms form, which the rest of this partial
' class works with. The controls come in groups that share a name suffix. A group is made of
' labels, a button and usually a text box. Every control is declared WithEvents, so a method in
' the class can take its events through a Handles clause. The class-level state is two ADODB
' recordsets and two string arrays, all declared without initial values.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Handles clause names its control field, so renaming or removing a field here breaks any
    ''' handler bound to it.
    ''' </summary>
    Friend WithEvents btn_Compras_Retidos_IRRF As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_Retidos_IRRF As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Retidos_PIS As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos_PIS As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_Retidos_PIS As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Retidos_COFINS As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lbl_Compras_Retidos_COFINS As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos_COFINS As System.Windows.Forms.Button
    Friend WithEvents txt_Compras_Retidos_ISS As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos_ISS As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_Retidos_ISS As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Retidos_INSS As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lbl_Compras_Retidos_INSS As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos_INSS As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_Retidos As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos As System.Windows.Forms.Button
    Friend WithEvents txt_Compras_Retidos As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblTabelaContabilMultipla As System.Windows.Forms.Label
    Friend WithEvents btnTabelaContabilMultipla As System.Windows.Forms.Button
    Friend WithEvents labelTabelaContabilMultipla As System.Windows.Forms.Label
    Friend WithEvents txtTabelaContabilMultipla As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These recordsets stay Nothing until some method assigns them. Reading them first throws a
    ''' NullReferenceException.
    ''' </summary>
    Private TbFilial As ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until ReDim or an assignment.
    ''' Indexing before that fails.
    ''' </summary>
    Private Vetor_Dados_Anterior() As String
    Private Vetor_Dados_Atual() As String

End Class
