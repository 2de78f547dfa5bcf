<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    'Components exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmb_ImprimirEtiquetasEstoqueZerado As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Tabelas 
    Dim TbPermissoes As ADODB.Recordset

    'Declaração de DataSet
    Dim Ds_Pesquisa As System.Data.DataSet

    'Declaração de orientação de dados [binder]
    Dim Bs_Pesquisa As BindingSource

    'Variáveis de manipulação de Dados [Update e Pesquisa]
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' A Long defaults to 0, so code that reads this before it is assigned sees 0.
    ''' </summary>
    Dim Cod_Tipo_Empresa As Long
    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Dim Limpar_TMP As Boolean


    ''' <summary>
    ''' This is Nothing until an instance is created. Calling Add or Contains before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private MateriaisPesquisados As List(Of String)

    ''' <summary>
    ''' These are Nothing until assigned. Any call through them before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _materialRepositorio As Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio
    Private _buscaEstoqueServico As Mivorio.Empresarial.Repositorio.Estoque.BuscaEstoqueServico

End Class
