''' <summary>
''' Header of a count of stock held by or for third parties (frm_Apuracao_Estoque_Terceiros).
''' </summary>
Public Class InventarioEstoqueTerceiro
    Public Property Cd_Lancamento As Integer
    Public Property Cd_Empresa As Integer
    Public Property Cd_Filial As Integer
    Public Property Cd_Entidade As Integer
    Public Property Ds_Entidade As String
    Public Property Dt_Lancamento As Date
    Public Property Dt_Cadastro As Date
    Public Property Dt_Atualizacao As Date
    Public Property Ds_Obs As String
    Public Property Cd_UsuarioAt As Integer
End Class

''' <summary>
''' One material of a third-party stock count. Setting a quantity or the unit price sets Vl_Total
''' to the last non-zero quantity (in or out) times the unit price.
''' </summary>
Public Class InventarioEstoqueTerceiroItem
    Private _Qtd_Entrada As Decimal
    Private _Qtd_Saida As Decimal
    Private _Vl_Unitario As Decimal
    Private _Quantidade As Decimal

    Public Property Cd_Id As Integer
    Public Property Cd_Item As Integer
    Public Property Cd_Material As Long
    Public Property Ds_Obs As String
    ''' <summary>The combo position saved as NR_INDICADOR_PROPRIEDADE, and its text.</summary>
    Public Property IndicadorPropriedade As Integer
    Public Property Ds_IndicadorPropriedade As String
    Public Property Dt_Cadastro As Date
    Public Property Dt_Atualizacao As Date
    Public Property Cd_Usuario As Integer
    Public Property Cd_UsuarioAt As Integer
    Public Property Vl_Total As Decimal

    Public Property Qtd_Entrada As Decimal
        Get
            Return _Qtd_Entrada
        End Get
        Set(ByVal value As Decimal)
            _Qtd_Entrada = value
            If value <> 0 Then _Quantidade = value
            Vl_Total = _Quantidade * _Vl_Unitario
        End Set
    End Property

    Public Property Qtd_Saida As Decimal
        Get
            Return _Qtd_Saida
        End Get
        Set(ByVal value As Decimal)
            _Qtd_Saida = value
            If value <> 0 Then _Quantidade = value
            Vl_Total = _Quantidade * _Vl_Unitario
        End Set
    End Property

    Public Property Vl_Unitario As Decimal
        Get
            Return _Vl_Unitario
        End Get
        Set(ByVal value As Decimal)
            _Vl_Unitario = value
            Vl_Total = _Quantidade * _Vl_Unitario
        End Set
    End Property
End Class
