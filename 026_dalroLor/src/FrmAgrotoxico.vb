Imports Mivorio.Empresarial.Dominio.Entidades.Cidasc

''' <summary>
''' The CIDASC pesticide register (TBL_CIDASC_AGROTOXICOS), opened with ShowDialog by the
''' material's pesticide data: ObterAgrotoxico gives the row chosen, Nothing when none.
''' </summary>
Public Class FrmAgrotoxico
    Inherits Pesquisa_Lista

    Private Selecionado As Agrotoxico

    Public Sub New()
        MyBase.New("Pesquisa de Agrotóxicos - CIDASC", "ID_AGROTOXICO", "DS_AGROTOXICO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT ID_AGROTOXICO, DS_AGROTOXICO FROM DBO.TBL_CIDASC_AGROTOXICOS ORDER BY DS_AGROTOXICO"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Selecionado = New Agrotoxico With {.idAgrotoxico = CInt(Linha_Escolhida.Cells("ID_AGROTOXICO").Value)}
    End Sub

    Public Function ObterAgrotoxico() As Agrotoxico
        Return Selecionado
    End Function

End Class

''' <summary>
''' The CIDASC units of measure of pesticides (TBL_CIDASC_AGROTOXICOS_MEDIDAS), opened with
''' ShowDialog by the unit registration: ObterAgrotoxicoMedida gives the row chosen, Nothing when none.
''' </summary>
Public Class FrmAgrotoxicoMedida
    Inherits Pesquisa_Lista

    Private Selecionado As AgrotoxicoMedida

    Public Sub New()
        MyBase.New("Pesquisa de Unidades de Medida de Agrotóxicos - CIDASC", "CD_UNIDADE_MEDIDA", "DS_DESCRICAO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT ID_AGROTOXICO_MEDIDA, CD_UNIDADE_MEDIDA, DS_DESCRICAO FROM DBO.TBL_CIDASC_AGROTOXICOS_MEDIDAS ORDER BY DS_DESCRICAO"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Selecionado = New AgrotoxicoMedida With {
            .idAgrotoxicoMedida = CInt(Linha_Escolhida.Cells("ID_AGROTOXICO_MEDIDA").Value),
            .cdUnidadeMedida = Convert.ToString(Linha_Escolhida.Cells("CD_UNIDADE_MEDIDA").Value),
            .dsDescricao = Convert.ToString(Linha_Escolhida.Cells("DS_DESCRICAO").Value)}
    End Sub

    Public Function ObterAgrotoxicoMedida() As AgrotoxicoMedida
        Return Selecionado
    End Function

End Class
