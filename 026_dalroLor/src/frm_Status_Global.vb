''' <summary>
''' The document statuses (TBL_STATUS_GLOBAL): the name and whether the status finalizes the
''' document or marks it partial. The order screens open it on their status (Codigo_Pesquisado).
''' </summary>
Public Class frm_Status_Global
    Inherits Cadastro_Tabela

    Friend WithEvents txt_Status As New TextBox With {.Name = "txt_Status", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents cmb_Finalizacao As New ComboBox With {.Name = "cmb_Finalizacao", .Width = 90, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cmb_Parcial As New ComboBox With {.Name = "cmb_Parcial", .Width = 90, .DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        MyBase.New("Status", "TBL_STATUS_GLOBAL", "CD_STATUS", "DS_STATUS")
        cmb_Finalizacao.Items.AddRange(New Object() {"NÃO", "SIM"})
        cmb_Parcial.Items.AddRange(New Object() {"NÃO", "SIM"})
        Campo("Descrição", "DS_STATUS", txt_Status)
        Campo("Finaliza o Documento", "X_FINALIZACAO", cmb_Finalizacao)
        Campo("Parcial", "X_PARCIAL", cmb_Parcial)
    End Sub

    Protected Overrides ReadOnly Property Localizar_Ao_Abrir As Boolean
        Get
            Return True
        End Get
    End Property
End Class
