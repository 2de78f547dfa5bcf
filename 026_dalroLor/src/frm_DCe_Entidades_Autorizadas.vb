''' <summary>
''' The people authorised to obtain the XML of the electronic content declaration open in frm_DCe
''' (TBL_DCE_ENTIDADES_AUTORIZADAS: CPF or CNPJ); a new one takes the declaration's code.
''' </summary>
Public Class frm_DCe_Entidades_Autorizadas
    Inherits Cadastro_Tabela

    Friend WithEvents txt_Lancamento As New TextBox With {.Name = "txt_Lancamento", .Width = 90, .ReadOnly = True}
    Friend WithEvents txt_CPFCNPJ As New TextBox With {.Name = "txt_CPFCNPJ", .Width = 180}

    Public Sub New()
        MyBase.New("Pessoas Autorizadas da DC-e", "TBL_DCE_ENTIDADES_AUTORIZADAS", "CD_ID", "NR_CPFCNPJ")
        Campo("Lançamento", "CD_LANCAMENTO", txt_Lancamento)
        Campo("CPF/CNPJ", "NR_CPFCNPJ", txt_CPFCNPJ)
    End Sub

    Protected Overrides Sub Limpar()
        MyBase.Limpar()
        txt_Lancamento.Text = frm_DCe.lblCod.Text
    End Sub

End Class
