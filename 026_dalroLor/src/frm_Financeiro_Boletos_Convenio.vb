' Edit screen for boleto agreements, built on Cadastro_Tabela. The constructor gives the base the
' table, key column and description column, and binds each control to its column through Campo; no
' loading or saving code appears in this class. What it adds is the current-account descriptions:
' Carregar_Descricoes fills both labels, runs whenever either account field is validated, and is
' an override the base can call. Limpar empties the labels after the base has cleared.
Imports System.Reflection

''' <summary>
''' Bank-slip agreements (TBL_FINANCEIRO_BOLETOS_CONVENIOS): the bank (cmb_Boleto, stored as
''' NR_TIPO_BOLETO in the order the other boleto screens list the banks), the agreement and
''' contract numbers, the first "nosso número", the CNAB layout, the remittance folder and the
''' current accounts of the agreement and of its discounts, picked through the current-account
''' search (which filters them by the bank chosen here).
''' </summary>
Public Class frm_Financeiro_Boletos_Convenio
    Inherits Cadastro_Tabela

    ''' <summary>
    ''' CharacterCasing upper-cases the description as it is typed.
    ''' </summary>
    Friend WithEvents txt_Convenio As New TextBox With {.Name = "txt_Convenio", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents cmb_Boleto As New ComboBox With {.Name = "cmb_Boleto", .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents txt_Nr_Convenio As New TextBox With {.Name = "txt_Nr_Convenio", .Width = 160}
    Friend WithEvents txt_Nr_Contrato As New TextBox With {.Name = "txt_Nr_Contrato", .Width = 160}
    Friend WithEvents txt_Nosso_Numero As New TextBox With {.Name = "txt_Nosso_Numero", .Width = 160}
    Friend WithEvents txt_CNAB As New TextBox With {.Name = "txt_CNAB", .Width = 60}
    Friend WithEvents txt_Caminho_Remessa As New TextBox With {.Name = "txt_Caminho_Remessa", .Width = 400}
    Friend WithEvents txt_Conta_Corrente As New TextBox With {.Name = "txt_Conta_Corrente", .Width = 90}
    Friend WithEvents btn_Conta_Corrente As New Button With {.Name = "btn_Conta_Corrente", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Corrente As New Label With {.Name = "lbl_Conta_Corrente", .AutoSize = True}
    Friend WithEvents txt_Conta_Corrente_Desconto As New TextBox With {.Name = "txt_Conta_Corrente_Desconto", .Width = 90}
    Friend WithEvents btn_Conta_Corrente_Desconto As New Button With {.Name = "btn_Conta_Corrente_Desconto", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Corrente_Desconto As New Label With {.Name = "lbl_Conta_Corrente_Desconto", .AutoSize = True}

    Public Sub New()
        MyBase.New("Convênios de Boletos", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO", "DS_CONVENIO")
        ' The list holds twenty-two bank names in a fixed order, at positions 0 to 21. The combo
        ' is a drop-down list, so only these entries can be chosen.
        cmb_Boleto.Items.AddRange(New Object() {"BRASIL", "BRADESCO", "CAIXA", "HSBC", "ITAÚ", "SANTANDER", "SICREDI", "UNIBANCO", "BANRISUL", "SICOOB", "REAL", "CAIXA - SIGCB",
                                                "MERCANTIL", "SAFRA", "CITIBANK", "PARANÁ BANCO", "DAYCOVAL", "VIACRED", "SOFISA", "SUL-INVEST", "CECRED", "NORDESTE"})
        Campo("Descrição", "DS_CONVENIO", txt_Convenio)
        Campo("Banco", "NR_TIPO_BOLETO", cmb_Boleto)
        Campo("Nr. Convênio", "NR_CONVENIO", txt_Nr_Convenio)
        Campo("Nr. Contrato", "NR_CONTRATO", txt_Nr_Contrato)
        Campo("Nosso Número Inicial", "NR_NOSSO_NUMERO_INI", txt_Nosso_Numero)
        Campo("CNAB", "NR_CNAB", txt_CNAB)
        Campo("Pasta da Remessa", "DS_CAMINHO_REMESSA", txt_Caminho_Remessa)
        ' Unlike the plain fields above, the two account fields also pass their search button and
        ' their description label.
        Campo("Conta Corrente", "CD_CONTA_CORRENTE", txt_Conta_Corrente, btn_Conta_Corrente, lbl_Conta_Corrente)
        Campo("Conta Corrente Desconto", "CD_CONTA_CORRENTE_DESCONTO", txt_Conta_Corrente_Desconto, btn_Conta_Corrente_Desconto, lbl_Conta_Corrente_Desconto)
    End Sub

    ''' <summary>
    ''' Empty or non-numeric text gives an empty description and runs no query. Otherwise
    ''' DS_CONTA_CORRENTE is read for that account code.
    ''' </summary>
    Private Function Descricao_Conta(ByVal Conta As String) As String
        Return If(IsNumeric(Conta), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA_CORRENTE", "DBO.TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & CLng(Conta)), "")
    End Function

    Protected Overrides Sub Carregar_Descricoes()
        lbl_Conta_Corrente.Text = Descricao_Conta(txt_Conta_Corrente.Text)
        lbl_Conta_Corrente_Desconto.Text = Descricao_Conta(txt_Conta_Corrente_Desconto.Text)
    End Sub

    Protected Overrides Sub Limpar()
        ' The base clears first. The two labels are not passed to Campo, so they are emptied here.
        MyBase.Limpar()
        lbl_Conta_Corrente.Text = ""
        lbl_Conta_Corrente_Desconto.Text = ""
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    Private Sub btn_Conta_Corrente_Desconto_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Desconto.Click
        ' Both buttons open the same current-account search and differ only in frm_Nome, which
        ' gets the suffix '_Desconto' for the discount account.
        frm_Nome = Me.Name & "_Desconto"
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    ''' <summary>
    ''' One handler serves both account fields and refreshes both labels, whichever field was
    ''' validated.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validated(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.Validated, txt_Conta_Corrente_Desconto.Validated
        Carregar_Descricoes()
    End Sub

End Class
