' Maintains the added-cost register on top of Cadastro_Tabela. The constructor binds each table
' column to its control. Two account fields pair a code box with a search button and a description
' label. The labels are filled from the company's chart of accounts on Carregar_Descricoes,
' whenever either code box validates, and are cleared in Limpar. Both account buttons open the
' same chart search and differ only in the suffix they put on frm_Nome. The products button opens
' the item detail only when a cost record is loaded.
Imports System.Reflection

''' <summary>
''' The added costs of production orders (TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO): the cost's name and
''' the debit and credit accounts it is posted to, picked through the chart-of-accounts search, and
''' the products it applies to.
''' </summary>
Public Class frm_Ordem_Producao_Custos_Agregados
    Inherits Cadastro_Tabela

    ''' <summary>
    ''' Upper-casing is applied as the user types, so DS_CUSTO is stored in capitals.
    ''' </summary>
    Friend WithEvents txt_Custo As New TextBox With {.Name = "txt_Custo", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txtCodigoContabilDebito As New TextBox With {.Name = "txtCodigoContabilDebito", .Width = 90}
    Friend WithEvents btn_Conta_Debito As New Button With {.Name = "btn_Conta_Debito", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Debito As New Label With {.Name = "lbl_Conta_Debito", .AutoSize = True}
    Friend WithEvents txtCodigoContabilCredito As New TextBox With {.Name = "txtCodigoContabilCredito", .Width = 90}
    Friend WithEvents btn_Conta_Credito As New Button With {.Name = "btn_Conta_Credito", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Credito As New Label With {.Name = "lbl_Conta_Credito", .AutoSize = True}
    Friend WithEvents btn_Produtos As New Button With {.Name = "btn_Produtos", .Text = "Produtos do Custo", .AutoSize = True}

    Public Sub New()
        ' The base receives the window title, the table, its key column CD_CUSTO and its
        ' description column DS_CUSTO.
        MyBase.New("Custos Agregados da Ordem de Produção", "TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO", "CD_CUSTO", "DS_CUSTO")
        Campo("Descrição", "DS_CUSTO", txt_Custo)
        ' The label passed after the button is the one Descricao_Conta fills with the account
        ' name.
        Campo("Conta Contábil Débito", "CD_CONTA_DEBITO", txtCodigoContabilDebito, btn_Conta_Debito, lbl_Conta_Debito)
        Campo("Conta Contábil Crédito", "CD_CONTA_CREDITO", txtCodigoContabilCredito, btn_Conta_Credito, lbl_Conta_Credito)
        ' The products button sits on its own row of pnl_Campos with an empty caption.
        Linha_Tela(pnl_Campos, "", btn_Produtos)
    End Sub

    ''' <summary>The code field, under the name the change log reads.</summary>
    Friend ReadOnly Property txtCodigo As TextBox
        Get
            Return txt_Codigo
        End Get
    End Property

    ''' <summary>
    ''' Only a numeric code is looked up, filtered by the current Codigo_Empresa. Blank or text
    ''' input returns "" without a query.
    ''' </summary>
    Private Function Descricao_Conta(ByVal Conta As String) As String
        Return If(IsNumeric(Conta), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA", "DBO.TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & CLng(Conta) & " AND CD_EMPRESA = " & Codigo_Empresa), "")
    End Function

    ''' <summary>
    ''' Both labels are recomputed together, so validating one account box also refreshes the other
    ''' label.
    ''' </summary>
    Protected Overrides Sub Carregar_Descricoes()
        lbl_Conta_Debito.Text = Descricao_Conta(txtCodigoContabilDebito.Text)
        lbl_Conta_Credito.Text = Descricao_Conta(txtCodigoContabilCredito.Text)
    End Sub

    Protected Overrides Sub Limpar()
        ' The base clear runs first, then the two description labels are emptied.
        MyBase.Limpar()
        lbl_Conta_Debito.Text = ""
        lbl_Conta_Credito.Text = ""
    End Sub

    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click
        ' The debit and credit buttons open the same search form. frm_Nome, suffixed _Debito or
        ' _Credito here, is what tells them apart.
        frm_Nome = Me.Name & "_Debito"
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Contabil_Plano_Contas", False, False)
    End Sub

    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click
        frm_Nome = Me.Name & "_Credito"
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Contabil_Plano_Contas", False, False)
    End Sub

    ''' <summary>The products the cost shown applies to (frm_Ordem_Producao_Custos_Agregados_Itens).</summary>
    Private Sub btn_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Produtos.Click
        ' lbl_Cod holds a number only when a cost record is loaded. Otherwise the click does
        ' nothing.
        If IsNumeric(lbl_Cod.Text) Then Centra_Detalhamento_Sem_Maximizar(frm_Ordem_Producao_Custos_Agregados_Itens, 6)
    End Sub

    Private Sub Contas_Validated(sender As Object, e As EventArgs) Handles txtCodigoContabilDebito.Validated, txtCodigoContabilCredito.Validated
        Carregar_Descricoes()
    End Sub

End Class
