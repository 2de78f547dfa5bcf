' Declares, as part of a Windows Forms form class, its labels, combo boxes, text boxes, buttons
' and picture box, plus private ADODB recordset and string-array fields kept per form instance.
' The Imports lets Recordset be named without the ADODB prefix. The controls are Friend
' WithEvents, so code in the same assembly can reach them and any Handles clause in the class can
' bind to their events. None of these fields is created here, so each stays Nothing until other
' code in the class assigns it.
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, the compiler wraps each in a property; assigning a
    ''' different control to one detaches any Handles-bound handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents lbl_Conta_Corrente_Tarifa_TEF As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Tarifa_TEF As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmb_Lei_Transparencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_Usa_Controle_Por_Almoxarifado As System.Windows.Forms.ComboBox
    Friend WithEvents txt_NrDiasLibera_Venda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Adto_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Empresa As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Conta_CTB_Adto_Cliente As System.Windows.Forms.Button
    Friend WithEvents cmb_Natureza_Estoque As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Conta_CTB_Adto_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Adto_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents btn_Apagar As System.Windows.Forms.Button
    Friend WithEvents cmb_Tributacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Regime_Tributacao As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Conta_Ctb_Automatica As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_VolumeAuto As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Conta_Adto_Cliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Embalagem As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Usa_Conta_CTB_Matriz_Filial As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents img_Foto As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_CodProduto_NFE As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Localizar As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmb_Forma_Rateio_NF_Entrada As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Usa_Controle_Por_Lote As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_ConsumoOP As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Divide_Comissao_Vendedores As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Saldos_Custos_Orcados_Realizados As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

#Region "    Variaveis"

    ''' <summary>
    ''' Dim at class level makes these Private, and the comma list gives both fields the ADODB
    ''' Recordset type; each is Nothing until a recordset is assigned, so use before that throws
    ''' NullReferenceException.
    ''' </summary>
    Dim TbEmpresa, TbPermissoes As Recordset
    ''' <summary>
    ''' The parentheses after each name make both fields one-dimensional String arrays with no
    ''' bounds; they are Nothing until a ReDim or an array assignment, so reading Length or an
    ''' element first throws.
    ''' </summary>
    Dim Vetor_Dados_Atual(), Vetor_Dados_Anterior() As String


#End Region

End Class
