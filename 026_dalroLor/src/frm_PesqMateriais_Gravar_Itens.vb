' Declares one part of a partial Windows form class: grid columns and total text boxes as Friend
' WithEvents fields, plus private state (three images, two report strings, a flag, a decimal
' count, a byte setting and an OleDb data adapter) shared by every part of the class.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports dalroLor.Utils
Imports Mivorio.Empresarial.Bibliotecas.Pesquisa
Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in any part of this partial class handle these controls' events
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents AL_IPI As DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVO_EXTENSO As DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_CALCULO_QUANTIDADE_PESO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_VENDA As DataGridViewTextBoxColumn
    Friend WithEvents X_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL_COMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents X_INTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtTotalTransferencia As TextBox
    Friend WithEvents txtTotalOrcamento As TextBox
    Friend WithEvents txtTotalRequisicao As TextBox
    Friend WithEvents txtTotalAlmoxarifado As TextBox
    Friend WithEvents txtTotalEstoque As TextBox

#Region "Declaração de Variaveis Publicas"
    ''' <summary>
    ''' Fields declared with Dim at class level are private, so they are reachable from every
    ''' partial part of this class but not from other types.
    ''' </summary>
    Dim img_Estoque_Green As Image
    Dim img_Estoque_Yellow As Image
    Dim img_Estoque_Red As Image

    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String

    Dim X_Nome_Venda_Produto As Boolean

    Dim Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' As a Byte this holds whole values from 0 to 255, not just True or False.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado As Byte

    Dim Dt_Adapter As OleDbDataAdapter

#End Region

End Class
