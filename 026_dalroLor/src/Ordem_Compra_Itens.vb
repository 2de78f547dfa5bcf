''' <summary>
''' One item of a purchase order (TBL_COMPRAS_ORDEM_COMPRA_ITENS), written like Ordem_Compra: Gravar
''' validates, inserts the row through the shared connection and leaves a validation fault in
''' FALHA_VALIDACAO, any other fault in FALHA.
''' </summary>
Public Class Ordem_Compra_Itens
    Public Property CD_ORDEM_COMPRA As Integer
    Public Property CD_ITEM As Integer
    Public Property CD_MATERIAL As Integer
    Public Property DS_MATERIAL As String
    Public Property DS_UNIDADE As String
    Public Property VL_UNITARIO As Decimal
    Public Property NR_QUANTIDADE As Decimal
    Public Property FALHA_VALIDACAO As Exception
    Public Property FALHA As Exception

    ''' <summary>
    ''' Like Ordem_Compra.Gravar, it reports through FALHA_VALIDACAO and FALHA instead of throwing,
    ''' so the caller checks both after each item.
    ''' </summary>
    Public Sub Gravar()

        Try

            ' The order must already be saved; its code comes from Ordem_Compra.Gravar, which
            ' fills CD_ORDEM_COMPRA only after its insert succeeds.
            If Me.CD_ORDEM_COMPRA <= 0 Then
                Throw New Excessao("Ordem de Compra deve ser Informada!")
            End If

            If Me.CD_MATERIAL <= 0 Then
                Throw New Excessao("Produto deve ser Informado!")
            End If

        Catch ex As Exception
            Me.FALHA_VALIDACAO = ex
        End Try

        If Me.FALHA_VALIDACAO Is Nothing Then

            Try

                Dim rs As New ADODB.Recordset

                With rs

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The filter is meant to match no row: the recordset only supplies the item
                    ' table's columns for AddNew.
                    .Open("SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    .AddNew()

                    .Fields("CD_ORDEM_COMPRA").Value = Me.CD_ORDEM_COMPRA
                    ' Gravar does not number items; CD_ITEM is stored as the caller set it.
                    .Fields("CD_ITEM").Value = Me.CD_ITEM
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = Me.CD_MATERIAL
                    .Fields("DS_MATERIAL").Value = Me.DS_MATERIAL
                    .Fields("DS_UNIDADE").Value = Me.DS_UNIDADE
                    .Fields("NR_QUANTIDADE").Value = Me.NR_QUANTIDADE
                    .Fields("VL_UNITARIO").Value = Me.VL_UNITARIO
                    ' VL_TOTAL is derived here, not taken from a property: for example 2.5 units
                    ' at 4.00 give 10.00.
                    .Fields("VL_TOTAL").Value = Me.NR_QUANTIDADE * Me.VL_UNITARIO

                    .Update()

                    rs.Close()

                End With

            Catch ex As Exception
                Me.FALHA = ex
            End Try

        End If

    End Sub

End Class
