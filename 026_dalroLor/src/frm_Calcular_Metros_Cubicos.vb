' Declares the designer-side part of a Windows Forms form. It holds the labels, text boxes, a
' button and a group box, all bound with WithEvents so that handler methods can attach to them. It
' also keeps private state: a Metragem object, a DataSet, BindingSource and OleDb adapter trio,
' minimum-dimension values, and unit-mode flags. The constructor builds the controls through
' InitializeComponent, and Dispose releases the component container before the base form.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Design.ViewModels
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Produtos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields let Handles clauses elsewhere in the partial class react to these
    ''' controls' events.
    ''' </summary>
    Friend WithEvents lab_NrEspessura As System.Windows.Forms.Label
    Friend WithEvents txt_NrComprimento As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrComprimento As System.Windows.Forms.Label
    Friend WithEvents txt_NrLargura As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrLargura As System.Windows.Forms.Label
    Friend WithEvents cmd_Calcular As System.Windows.Forms.Button
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrQuantidade As System.Windows.Forms.Label
    Friend WithEvents txt_NrAltura As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrAltura As System.Windows.Forms.Label
    Friend WithEvents lbl_NrAltura_Minima As System.Windows.Forms.Label
    Friend WithEvents lbl_NrLargura_Minima As System.Windows.Forms.Label
    Friend WithEvents txt_NrAreaAtendida As System.Windows.Forms.TextBox
    Friend WithEvents lbAreaAtendida As System.Windows.Forms.Label
    Friend WithEvents gbxAreaTotal As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbLarguraAreaTotal As System.Windows.Forms.Label
    Friend WithEvents lbAlturaAreaTotal As System.Windows.Forms.Label
    Friend WithEvents txtLarguraAreaAtendida As System.Windows.Forms.TextBox
    Friend WithEvents txtAlturaAreaAtendida As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrIndicePeso As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrIndicePeso As System.Windows.Forms.Label
    Friend WithEvents txt_NrDensidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrDensidade As System.Windows.Forms.Label
    Friend WithEvents txt_NrCorte As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrCorte As System.Windows.Forms.Label

    Private _dadosMetragem As Metragem
    ''' <summary>
    ''' The DataSet and BindingSource are created with the form, so they are never Nothing. The
    ''' adapter stays Nothing until some code assigns it.
    ''' </summary>
    Private Ds_Faturamento As New DataSet
    Private Bs_Faturamento As New BindingSource
    Private Dt_Adapter_Faturamento As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Minimum width, height and square-metre values are kept as strings starting at "0", so they
    ''' must be converted before any arithmetic.
    ''' </summary>
    Private Nr_Largura_Minima As String = "0"
    Private Nr_Altura_Minima As String = "0"
    Private Nr_Metro_Quadrado_Minimo As String = "0"
    ''' <summary>
    ''' These four unit-mode flags all start False until code sets the mode.
    ''' </summary>
    Private X_Metro_Quadrado As Boolean = False
    Private X_Metro_Cubico As Boolean = False
    Private X_Metro_Linear As Boolean = False
    Private X_Quantidade_Peso As Boolean = False

    'INICIO - CAMPO USADO COMO INDICATIVO DE EXIBIÇÃO DO FRAME OU PRODUTOS CALCULADOS PELO PESO OU UNIDADES.
    'VALOR FALSO SIGINICA QUE A CALCULADORA NAO DEVERA ARREDONDAR OS PESOS E UNIDADES, E CALCULAR FRACIONADO.
    Private xRealizarCalculoAreaTotal As Boolean
    ''' <summary>
    ''' Uninitialized, so this flag starts False, like the one above.
    ''' </summary>
    Private xUnidadeInteira As Boolean

    'FIM - CAMPO USADO COMO INDICATIVO DE EXIBIÇÃO DO FRAME OU PRODUTOS CALCULADOS PELO PESO OU UNIDADES.

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees that the base form is disposed even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
