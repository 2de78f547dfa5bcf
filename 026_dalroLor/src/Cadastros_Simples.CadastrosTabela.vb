' Registrations and searches the menus and screens open and no file held, over the shared screens
' Cadastro_Tabela and Pesquisa_Tabela.

''' <summary>IBS/CBS presumed credits (TBL_CREDITO_PRESUMIDO_IBS_CBS, the table the CME screen reads them from).</summary>
Public Class frm_Credito_Presumido_IBS_CBS
    Inherits Cadastro_Tabela
    Friend WithEvents txtCodigoCreditoPresumido As New TextBox With {.Name = "txtCodigoCreditoPresumido", .Width = 90, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txtDescricaoCreditoPresumido As New TextBox With {.Name = "txtDescricaoCreditoPresumido", .Width = 500, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents cmbDeduzCreditoPresumido As New ComboBox With {.Name = "cmbDeduzCreditoPresumido", .Width = 90, .DropDownStyle = ComboBoxStyle.DropDownList}
    Public Sub New()
        MyBase.New("Crédito Presumido IBS/CBS", "TBL_CREDITO_PRESUMIDO_IBS_CBS", "CD_ID", "DS_CREDITO_PRESUMIDO")
        cmbDeduzCreditoPresumido.Items.AddRange(New Object() {"NÃO", "SIM"})
        Campo("Código", "CD_CREDITO_PRESUMIDO", txtCodigoCreditoPresumido)
        Campo("Descrição", "DS_CREDITO_PRESUMIDO", txtDescricaoCreditoPresumido)
        Campo("Deduz Crédito Presumido", "X_DEDUZ_CREDITO_PRESUMIDO", cmbDeduzCreditoPresumido)
    End Sub
End Class

''' <summary>Search of the IBS/CBS presumed credits: the id goes to the opener's txtCreditoPresumido (frm_CME).</summary>
Public Class frm_PesqCreditoPresumidoIbsCbs
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Crédito Presumido IBS/CBS", "TBL_CREDITO_PRESUMIDO_IBS_CBS", "CD_ID", "DS_CREDITO_PRESUMIDO", "CreditoPresumido")
    End Sub
End Class

''' <summary>Crops (TBL_CULTURAS, code CD_CULTURA and name DS_CULTURA as the receipts and pesticides carry them).</summary>
Public Class frm_Faturamento_Cultura
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Cultura As New TextBox With {.Name = "txt_Cultura", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Culturas", "TBL_CULTURAS", "CD_CULTURA", "DS_CULTURA")
        Campo("Cultura", "DS_CULTURA", txt_Cultura)
    End Sub
End Class

''' <summary>
''' ICMS reduction of a material type per state (TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO: CD_TIPO, DS_UF,
''' NR_RED_ICMS, as the item screens read it); lbl_ID is the record's id the change log reads.
''' </summary>
Public Class frm_Materiais_Tipos_Tipos_Aliquotas_Reducao_ICMS
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Tipo As New TextBox With {.Name = "txt_Tipo", .Width = 90}
    Friend WithEvents txt_UF As New TextBox With {.Name = "txt_UF", .Width = 40, .MaxLength = 2, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_PrReducao As New TextBox With {.Name = "txt_PrReducao", .Width = 90}
    Public Sub New()
        MyBase.New("Alíquotas de Redução do ICMS por Tipo de Material", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_ID", "DS_UF")
        Campo("Tipo de Material", "CD_TIPO", txt_Tipo)
        Campo("UF", "DS_UF", txt_UF)
        Campo("% Redução ICMS", "NR_RED_ICMS", txt_PrReducao)
    End Sub

    Friend ReadOnly Property lbl_ID As Label
        Get
            Return lbl_Cod
        End Get
    End Property
End Class

''' <summary>The kinds of PDV cash closing (TBL_PDV_FECHAMENTO_CAIXA), registered from the invoicing menu.</summary>
Public Class frm_PDV_Cadastro_Fechamento_Caixa
    Inherits Cadastro_Tabela
    Friend WithEvents txt_Fechamento As New TextBox With {.Name = "txt_Fechamento", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Public Sub New()
        MyBase.New("Fechamento de Caixa - PDV", "TBL_PDV_FECHAMENTO_CAIXA", "CD_FECHAMENTO_CAIXA", "DS_FECHAMENTO_CAIXA")
        Campo("Fechamento de Caixa", "DS_FECHAMENTO_CAIXA", txt_Fechamento)
    End Sub
End Class
