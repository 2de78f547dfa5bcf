' Ledger postings inquiry opened from another screen. Load finds that screen among the open forms
' by the name left in frm_Nome, reads its document code, and runs Pesquisar. Pesquisar maps the
' caller's name to its posting origins through Origens, then queries the postings view by code and
' origins, adding the optional debit and credit account filters. The account buttons overwrite
' frm_Nome with this form's name plus a suffix before opening the chart-of-accounts search.
' Validated shows the description of whatever account was typed.
Imports System.Reflection
Imports Origem = jalneMex.Contabilizacao.OrigemContabilizacao

''' <summary>
''' The ledger postings (SEL_CONTABIL_LANCAMENTOS_CTB) of the document shown on the screen named
''' by frm_Nome: its code (lbl_Cod, else ed_Lancamento) and the posting origins of that screen
''' (CD_ORIGEM, as OrigemContabilizacao values them), optionally narrowed to a debit and/or credit
''' account picked through the chart-of-accounts search.
''' </summary>
Public Class frm_Consulta_Lancamentos_Contabeis
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Conta_Debito As New TextBox With {.Name = "txt_Conta_Debito", .Width = 100}
    Friend WithEvents btn_Conta_Debito As New Button With {.Name = "btn_Conta_Debito", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Debito As New Label With {.Name = "lbl_Conta_Debito", .AutoSize = True}
    Friend WithEvents txt_Conta_Credito As New TextBox With {.Name = "txt_Conta_Credito", .Width = 100}
    Friend WithEvents btn_Conta_Credito As New Button With {.Name = "btn_Conta_Credito", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Conta_Credito As New Label With {.Name = "lbl_Conta_Credito", .AutoSize = True}
    Friend WithEvents dgv_Lancamentos As DataGridView

    ''' <summary>The posting origins of each screen that opens this inquiry.</summary>
    Private Shared ReadOnly Origens As New Dictionary(Of String, Origem()) From {
        {"frm_NotaFiscal_Entrada", {Origem.NOTAS_ENTRADA}},
        {"frm_Financeiro_Titulos_APagar", {Origem.TITULOS_APAGAR}},
        {"frm_Financeiro_Titulos_AReceber", {Origem.TITULOS_ARECEBER}},
        {"frm_Requisicao", {Origem.REQUISICOES}},
        {"frm_Notas_Faturamento_Simplificado", {Origem.NotasFaturamento}},
        {"frm_Notas_Faturamento_NFSe", {Origem.NotasFaturamento}},
        {"frm_Financeiro_Lancamentos_Diarios", {Origem.ContaCorrenteSaida, Origem.ContaCorrenteEntrada}},
        {"frm_Financeiro_Conta_Corrente_Transferencias", {Origem.Transferencia}},
        {"frm_Outras_Notas", {Origem.OUTRAS_NOTAS_ENTRADA, Origem.OUTRAS_NOTAS_SAIDA}},
        {"frm_Financeiro_Baixa_Titulos_Baixa", {Origem.BaixaTitulosAPagar, Origem.BaixaTitulos}},
        {"frm_Ordem_Producao", {Origem.OrdemProducao}}}

    ''' <summary>
    ''' The caller's name, copied at Load. The account buttons later overwrite frm_Nome, and
    ''' Pesquisar still needs the original caller.
    ''' </summary>
    Private Chamou As String = ""
    ''' <summary>
    ''' Zero means no document code was found, and Pesquisar then queries nothing.
    ''' </summary>
    Private Cd_Lancamento As Long

    Public Sub New()
        Me.Name = "frm_Consulta_Lancamentos_Contabeis"
        Me.Text = "Consulta de Lançamentos Contábeis"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        dgv_Lancamentos = Grade(Me, "dgv_Lancamentos")
        Dim Campos = Painel_Campos(Me, 80)
        Linha_Tela(Campos, "Conta Débito", txt_Conta_Debito, btn_Conta_Debito, lbl_Conta_Debito)
        Linha_Tela(Campos, "Conta Crédito", txt_Conta_Credito, btn_Conta_Credito, lbl_Conta_Credito)
        Barra_Botoes(Me, btn_Pesquisar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Consulta_Lancamentos_Contabeis_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' If turns a Nothing frm_Nome into an empty string, so TryGetValue never receives a null
        ' key, which would throw.
        Chamou = If(frm_Nome, "")
        ' Me is left out of the search. When several open forms share the name, the first one
        ' found is used.
        Dim Tela As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = Chamou)
        If Tela IsNot Nothing Then
            ' lbl_Cod is tried before ed_Lancamento, nested controls included, and the first
            ' numeric one wins. For example, an empty lbl_Cod with ed_Lancamento showing 123 gives
            ' 123.
            For Each Nome In {"lbl_Cod", "ed_Lancamento"}
                Dim Achados = Tela.Controls.Find(Nome, True)
                If Achados.Length > 0 AndAlso IsNumeric(Achados(0).Text) Then Cd_Lancamento = CLng(Achados(0).Text) : Exit For
            Next
        End If
        ' Runs immediately so the grid opens already filled, before any account filter is typed.
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Try
            Dim Codigos As Origem() = Nothing
            ' Stops when no code was read or the caller is missing from Origens, which leaves the
            ' grid empty.
            If Cd_Lancamento = 0 OrElse Not Origens.TryGetValue(Chamou, Codigos) Then Exit Sub
            Dim Valores As New List(Of Object) From {Cd_Lancamento}
            ' Each origin is added as its Long value after the code, one per placeholder. Callers
            ' with two origins, such as the daily entries screen, add two.
            Valores.AddRange(Codigos.Select(Function(o) CObj(CLng(o))))
            Dim Sql As String = "SELECT * FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = ? AND CD_ORIGEM IN (" & Marcadores(Codigos.Length) & ")"
            ' The account filters are optional and joined with AND. Filling in both asks for
            ' postings with that debit account and that credit account together.
            If IsNumeric(txt_Conta_Debito.Text) Then Sql &= " AND CD_CONTA_DEBITO = ?" : Valores.Add(CLng(txt_Conta_Debito.Text))
            If IsNumeric(txt_Conta_Credito.Text) Then Sql &= " AND CD_CONTA_CREDITO = ?" : Valores.Add(CLng(txt_Conta_Credito.Text))
            dgv_Lancamentos.DataSource = Tabela_Recordset(Executar_Consulta(Sql, Valores.ToArray()))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click
        ' The suffix gives the two account buttons different frm_Nome values. From here on
        ' frm_Nome no longer names the caller, which is why Chamou was copied at Load.
        frm_Nome = Me.Name & "_Debito"
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Contabil_Plano_Contas", False, False)
    End Sub

    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click
        frm_Nome = Me.Name & "_Credito"
        Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Contabil_Plano_Contas", False, False)
    End Sub

    Private Sub txt_Conta_Validated(sender As Object, e As EventArgs) Handles txt_Conta_Debito.Validated, txt_Conta_Credito.Validated
        ' Both account fields share this handler. The sender picks the label to fill, and a blank
        ' or non-numeric code clears it.
        Dim Rotulo As Label = If(sender Is txt_Conta_Debito, lbl_Conta_Debito, lbl_Conta_Credito)
        Dim Conta As String = CType(sender, TextBox).Text
        Rotulo.Text = If(IsNumeric(Conta), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA", "DBO.TBL_CONTABIL_PLANO_CONTAS",
                                                                "CD_CONTA = " & CLng(Conta) & " AND CD_EMPRESA = " & Codigo_Empresa), "")
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
