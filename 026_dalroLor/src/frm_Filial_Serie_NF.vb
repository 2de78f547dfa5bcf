' Declares the control fields, two ADODB recordsets and string state of a Windows Forms form, and
' ties the form's lifetime to a component container. The constructor runs InitializeComponent
' before anything else, and Dispose frees the container before the base form disposes itself.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any handler with a Handles clause attach to these controls as soon as a
    ''' control is assigned.
    ''' </summary>
    Friend WithEvents Label8 As Label
    Friend WithEvents cmb_Fatura As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmb_Contingencia_SCAN As ComboBox
    Friend WithEvents lab_Nome_Fatura As Label
    Friend WithEvents txt_Nome_Fatura As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmb_Digitacao_Retroativa As ComboBox
    Friend WithEvents btn_Nome_NFVendas As Button
    Friend WithEvents txt_Nome_NFVendas As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_NrLote_NFSE As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmb_Gerar_Inf_Adicional_ISS As ComboBox
    Friend WithEvents lab_Informacao_SerieNFSE As Label
    Friend WithEvents txt_SerieNFSE As TextBox
    Friend WithEvents btn_SerieNFSE As Button
    Friend WithEvents lbl_SerieNFSE As Label
    Friend WithEvents lab_SerieNFSE As Label
    Friend WithEvents lab_Exibir_NrNFSe_Boleto As Label
    Friend WithEvents cmb_Exibir_NrNFSe_Boleto As ComboBox
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmb_Permite_Detalhar_Servicos_NF_Venda As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents img_Foto As PictureBox
    Friend WithEvents Label48 As Label
    Friend WithEvents btn_Localizar As Button
    Friend WithEvents btn_Apagar As Button
    Friend WithEvents lbl_CaminhoImagem As Label
    Friend WithEvents btn_Importar_AIDF As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_Ultimo_Volume As TextBox
    Friend WithEvents cmbCteSimplificado As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbObservacaoNfse As ComboBox

    ''' <summary>
    ''' Both recordsets are created with the form, so they are never Nothing.
    ''' </summary>
    Dim TbSerie_NF As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Starts empty rather than Nothing, so string comparisons work before it is set.
    ''' </summary>
    Dim Modulo_Recepcao_NFSe As String = ""
    ''' <summary>
    ''' New String(0) {} makes a one-slot array (index 0) holding Nothing, not an empty array.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' The container is released only on an explicit Dispose and only if one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
