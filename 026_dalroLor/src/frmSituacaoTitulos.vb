' A register form built on Cadastro_Tabela. The constructor gives the base the caption, table, key
' column and description column, then pairs each column with its controls through Campo. This
' class adds only the three description lookups, their clearing and the two search buttons.
' Carregar_Descricoes is an override, so the base can call it, and it also runs whenever focus
' leaves one of the three code boxes.
Imports System.Reflection

''' <summary>
''' The situations a title can be in (TBL_FINANCEIRO_SITUACAO_TITULO): the name, its type
''' (TBL_FINANCEIRO_TIPO_SITUACAO_TITULO), the ledger account of its fee and the current account
''' titles are transferred to, picked through the chart-of-accounts and current-account searches.
''' </summary>
Public Class frmSituacaoTitulos
    Inherits Cadastro_Tabela

    Friend WithEvents txtDescricao As New TextBox With {.Name = "txtDescricao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txtTipo As New TextBox With {.Name = "txtTipo", .Width = 90}
    Friend WithEvents lblTipo As New Label With {.Name = "lblTipo", .AutoSize = True}
    Friend WithEvents txtContaContabilTaxa As New TextBox With {.Name = "txtContaContabilTaxa", .Width = 90}
    Friend WithEvents btnContaContabilTaxa As New Button With {.Name = "btnContaContabilTaxa", .Text = "...", .Width = 30}
    Friend WithEvents lblContaContabilTaxa As New Label With {.Name = "lblContaContabilTaxa", .AutoSize = True}
    Friend WithEvents txtContaCorrenteTransferencia As New TextBox With {.Name = "txtContaCorrenteTransferencia", .Width = 90}
    Friend WithEvents btnContaCorrenteTransferencia As New Button With {.Name = "btnContaCorrenteTransferencia", .Text = "...", .Width = 30}
    Friend WithEvents lblContaCorrenteTransferencia As New Label With {.Name = "lblContaCorrenteTransferencia", .AutoSize = True}

    Public Sub New()
        ' The arguments are the caption, the table, its key column and its description column.
        MyBase.New("Situações dos Títulos", "TBL_FINANCEIRO_SITUACAO_TITULO", "CD_SITUACAO_TITULO", "DS_SITUACAO_TITULO")
        Campo("Descrição", "DS_SITUACAO_TITULO", txtDescricao)
        Campo("Tipo", "CD_TIPO", txtTipo, lblTipo)
        ' A searchable code passes its text box, its search button and its description label, in
        ' that order.
        Campo("Conta Contábil da Taxa", "CD_CONTA_CONTABIL_TAXA", txtContaContabilTaxa, btnContaContabilTaxa, lblContaContabilTaxa)
        Campo("Conta Corrente Transferência", "CD_CONTA_CORRENTE_TRANSFERENCIA", txtContaCorrenteTransferencia, btnContaCorrenteTransferencia, lblContaCorrenteTransferencia)
    End Sub

    Protected Overrides Sub Carregar_Descricoes()
        ' Each label is looked up only when its box holds a number and is blanked otherwise, so a
        ' code typed as text shows no description.
        lblTipo.Text = If(IsNumeric(txtTipo.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_DESCRICAO", "DBO.TBL_FINANCEIRO_TIPO_SITUACAO_TITULO", "CD_TIPO = " & CLng(txtTipo.Text)), "")
        ' Only the ledger lookup is filtered by the current company; the type and current-account
        ' lookups use the code alone.
        lblContaContabilTaxa.Text = If(IsNumeric(txtContaContabilTaxa.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA", "DBO.TBL_CONTABIL_PLANO_CONTAS",
                                                                                                 "CD_CONTA = " & CLng(txtContaContabilTaxa.Text) & " AND CD_EMPRESA = " & Codigo_Empresa), "")
        lblContaCorrenteTransferencia.Text = If(IsNumeric(txtContaCorrenteTransferencia.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA_CORRENTE",
                                                                                                                   "DBO.TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & CLng(txtContaCorrenteTransferencia.Text)), "")
    End Sub

    Protected Overrides Sub Limpar()
        ' The base clears its part first; the three description labels are blanked here
        ' afterwards.
        MyBase.Limpar()
        lblTipo.Text = ""
        lblContaContabilTaxa.Text = ""
        lblContaCorrenteTransferencia.Text = ""
    End Sub

    Private Sub btnContaContabilTaxa_Click(sender As Object, e As EventArgs) Handles btnContaContabilTaxa.Click
        ' frm_Nome is set before the search opens. The two buttons give it different values: the
        ' form name plus each field's own suffix.
        frm_Nome = Me.Name & "ContaContabilTaxa"
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Contabil_Plano_Contas", False, False)
    End Sub

    Private Sub btnContaCorrenteTransferencia_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteTransferencia.Click
        frm_Nome = Me.Name & "ContaCorrenteTransferencia"
        Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub

    ''' <summary>
    ''' One handler serves all three boxes, so leaving any of them refreshes all three descriptions.
    ''' </summary>
    Private Sub Campos_Validated(sender As Object, e As EventArgs) Handles txtTipo.Validated, txtContaContabilTaxa.Validated, txtContaCorrenteTransferencia.Validated
        Carregar_Descricoes()
    End Sub

End Class
