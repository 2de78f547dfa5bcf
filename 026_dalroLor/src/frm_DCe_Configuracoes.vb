' Keeps one settings row per branch through the Cadastro_Tabela base, which the constructor gives
' the table, the key column and the two fields. The branch's description label is filled from
' TBL_EMPRESAS_FILIAIS each time the branch code is validated, and is cleared together with the
' base fields.
Imports System.Reflection

''' <summary>
''' The branches' settings for the electronic content declaration (TBL_DCE_CONFIGURACOES): the
''' branch, picked through the branch search, and the SEFAZ environment (1 production,
''' 2 homologation).
''' </summary>
Public Class frm_DCe_Configuracoes
    Inherits Cadastro_Tabela

    Friend WithEvents txt_Filial As New TextBox With {.Name = "txt_Filial", .Width = 90}
    Friend WithEvents btn_Filial As New Button With {.Name = "btn_Filial", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Filial As New Label With {.Name = "lbl_Filial", .AutoSize = True}
    Friend WithEvents txt_Ambiente As New TextBox With {.Name = "txt_Ambiente", .Width = 40}

    Public Sub New()
        MyBase.New("Configurações DC-e", "TBL_DCE_CONFIGURACOES", "CD_CONFIGURACAO", "CD_FILIAL")
        Campo("Filial", "CD_FILIAL", txt_Filial, btn_Filial, lbl_Filial)
        Campo("Ambiente (1 Produção, 2 Homologação)", "NR_AMBIENTE", txt_Ambiente)
    End Sub

    Protected Overrides Sub Carregar_Descricoes()
        ' An empty or non-numeric code leaves the label blank without querying. The lookup is
        ' filtered by the current company as well as the branch code, so the description always
        ' comes from a branch of Codigo_Empresa.
        lbl_Filial.Text = If(IsNumeric(txt_Filial.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "DBO.TBL_EMPRESAS_FILIAIS",
                                                                           "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & CLng(txt_Filial.Text)), "")
    End Sub

    Protected Overrides Sub Limpar()
        MyBase.Limpar()
        lbl_Filial.Text = ""
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' The form's name goes into frm_Nome before the branch search is opened.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub

    Private Sub txt_Filial_Validated(sender As Object, e As EventArgs) Handles txt_Filial.Validated
        Carregar_Descricoes()
    End Sub

End Class
