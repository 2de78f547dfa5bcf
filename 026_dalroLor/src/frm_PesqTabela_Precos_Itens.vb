' Builds a small form in code: a grid from Grade and a toolbar from Barra_Botoes. The caller is
' found once in Load and kept in Chamou. Campo_Chamou then resolves both the product field read in
' Load and the two targets written in Selecionar. The button, a grid double-click and Enter all go
' through Selecionar.
Imports System.Reflection

''' <summary>
''' The prices of the item being entered on the screen named by frm_Nome (its txt_Produto or
''' txt_Servico) in the price tables of the current branch (SEL_TABELA_PRECOS_ITENS). The chosen
''' row's unit price goes into the screen's txt_VlUnitario and its table code into lbl_Tabela_Preco;
''' the screen then validates the new price.
''' </summary>
Public Class frm_PesqTabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Selecionar As New ToolStripButton With {.Name = "btn_Selecionar", .Text = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Pesquisa As DataGridView
    Private Chamou As Form

    Public Sub New()
        Me.Name = "frm_PesqTabela_Precos_Itens"
        Me.Text = "Pesquisa de Preços nas Tabelas de Preços"
        Me.ClientSize = New Size(800, 400)
        ' KeyPreview lets the form's KeyDown handle Enter and Escape whichever control has focus.
        Me.KeyPreview = True
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        Barra_Botoes(Me, btn_Selecionar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Function Campo_Chamou(ByVal Nome As String) As Control
        ' When Load found no caller, every lookup returns Nothing and every write-back is skipped.
        If Chamou Is Nothing Then Return Nothing
        ' Find searches the caller's whole control tree, and the first match is used.
        Dim Achados = Chamou.Controls.Find(Nome, True)
        Return If(Achados.Length > 0, Achados(0), Nothing)
    End Function

    Private Sub frm_PesqTabela_Precos_Itens_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The caller is matched by exact Name against frm_Nome; with no match the grid stays
            ' empty.
            Chamou = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
            ' The fallback to txt_Servico happens only when no txt_Produto control exists, not
            ' when it is empty.
            Dim Produto As Control = If(Campo_Chamou("txt_Produto"), Campo_Chamou("txt_Servico"))
            If Produto Is Nothing OrElse Not IsNumeric(Produto.Text) Then Exit Sub
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_EMPRESA = ? AND CD_FILIAL = ? AND CD_MATERIAL = ?" &
                                                                         " ORDER BY CD_TABELA_PRECO", Codigo_Empresa, Codigo_Filial, CLng(Produto.Text)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Selecionar()
        If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
        Dim Preco = Campo_Chamou("txt_VlUnitario")
        ' Each target is optional; a missing control is skipped and the form still closes.
        If Preco IsNot Nothing Then Preco.Text = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("VL_UNITARIO").Value)
        Dim Tabela = Campo_Chamou("lbl_Tabela_Preco")
        If Tabela IsNot Nothing Then Tabela.Text = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("CD_TABELA_PRECO").Value)
        Me.Close()
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click, dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub frm_PesqTabela_Precos_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Enter selects the current row, and Escape closes without writing anything back.
        If e.KeyCode = Keys.Enter Then e.Handled = True : Selecionar()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
