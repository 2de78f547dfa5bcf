' Edits the item rows of one declaration through Cadastro_Tabela: rows are keyed by CD_ID and
' linked by CD_LANCAMENTO to the code shown in frm_DCe. Picking or typing a product fills an empty
' description from TBL_MATERIAIS. Leaving the quantity or the unit price recomputes the read-only
' total.
Imports System.Reflection

''' <summary>
''' The items of the electronic content declaration open in frm_DCe (TBL_DCE_ITENS): product,
''' quantity and values; a new item takes the declaration's code. frm_DCe totals the items when it
''' issues the declaration.
''' </summary>
Public Class frm_DCe_Itens
    Inherits Cadastro_Tabela

    Friend WithEvents txt_Lancamento As New TextBox With {.Name = "txt_Lancamento", .Width = 90, .ReadOnly = True}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 90}
    Friend WithEvents btn_Produto As New Button With {.Name = "btn_Produto", .Text = "...", .Width = 30}
    Friend WithEvents txt_Descricao As New TextBox With {.Name = "txt_Descricao", .Width = 360}
    Friend WithEvents txt_Quantidade As New TextBox With {.Name = "txt_Quantidade", .Width = 90}
    Friend WithEvents txt_VlUnitario As New TextBox With {.Name = "txt_VlUnitario", .Width = 90}
    Friend WithEvents txt_VlTotal As New TextBox With {.Name = "txt_VlTotal", .Width = 90, .ReadOnly = True}

    Public Sub New()
        MyBase.New("Itens da DC-e", "TBL_DCE_ITENS", "CD_ID", "DS_MATERIAL")
        Campo("Lançamento", "CD_LANCAMENTO", txt_Lancamento)
        Campo("Produto", "CD_MATERIAL", txt_Produto, btn_Produto)
        Campo("Descrição", "DS_MATERIAL", txt_Descricao)
        Campo("Quantidade", "NR_QUANTIDADE", txt_Quantidade)
        Campo("Valor Unitário", "VL_UNITARIO", txt_VlUnitario)
        Campo("Valor Total", "VL_TOTAL", txt_VlTotal)
    End Sub

    ''' <summary>A new item belongs to the declaration shown in frm_DCe.</summary>
    Protected Overrides Sub Limpar()
        MyBase.Limpar()
        txt_Lancamento.Text = frm_DCe.lblCod.Text
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        ' Calling the handler directly fills the description as soon as the product search
        ' returns, without waiting for the field to lose focus.
        txt_Produto_Validated(txt_Produto, EventArgs.Empty)
    End Sub

    Private Sub txt_Produto_Validated(sender As Object, e As EventArgs) Handles txt_Produto.Validated
        ' A description that is already present is kept, so a typed or edited description is not
        ' overwritten when the product is validated again.
        If IsNumeric(txt_Produto.Text) AndAlso Trim(txt_Descricao.Text) = "" Then
            txt_Descricao.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
        End If
    End Sub

    Private Sub Valores_Validated(sender As Object, e As EventArgs) Handles txt_Quantidade.Validated, txt_VlUnitario.Validated
        ' Commas become points because Val reads only "." as the decimal mark, and any text Val
        ' cannot read counts as 0. For example, quantity "2,5" and unit price "4" give 2.5 × 4 =
        ' 10, which is shown with two decimals in the current culture's format.
        txt_VlTotal.Text = Format(Val(Replace(txt_Quantidade.Text, ",", ".")) * Val(Replace(txt_VlUnitario.Text, ",", ".")), "0.00")
    End Sub

End Class
