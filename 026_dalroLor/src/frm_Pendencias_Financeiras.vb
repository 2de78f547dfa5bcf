''' <summary>
''' The overdue titles that block a sale, as Get_Pendencias_Cliente collects them in
''' Lista_Pendencias_Financeiras: entity, document, instalment, due date, balance and origin, with
''' the total.
''' </summary>
Public Class frm_Pendencias_Financeiras
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Total As New Label With {.Name = "lbl_Total", .Dock = DockStyle.Bottom, .Height = 24, .TextAlign = ContentAlignment.MiddleRight}
    Friend WithEvents dgv_Pendencias As DataGridView

    Public Sub New()
        Me.Name = "frm_Pendencias_Financeiras"
        Me.Text = "Pendências Financeiras"
        Me.ClientSize = New Size(760, 380)
        ' KeyPreview lets the form's KeyDown see Escape and Cd_Sair even while the grid has focus.
        Me.KeyPreview = True
        dgv_Pendencias = Grade(Me, "dgv_Pendencias")
        Controls.Add(lbl_Total)
        Barra_Botoes(Me, btn_Sair)
    End Sub

    Private Sub frm_Pendencias_Financeiras_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A missing list counts as empty, so the grid comes up blank and the total reads zero.
        ' Rows without a document are left out of both the grid and the total.
        Dim Pendencias = If(Lista_Pendencias_Financeiras, New List(Of Pendencias_Financeiras)).Where(Function(p) Not String.IsNullOrEmpty(p.Documento)).ToList()
        ' The anonymous projection fixes which columns show and their order.
        dgv_Pendencias.DataSource = Pendencias.Select(Function(p) New With {p.CodEntidade, p.Entidade, p.Documento, p.Parcela, p.Vencimento, p.Valor, p.Origem}).ToList()
        ' Totals the kept rows, grouped in thousands with two decimals in the current culture's
        ' separators, e.g. 1234.5 shows as 1,234.50 or 1.234,50.
        lbl_Total.Text = "Total Pendente: " & Format(Pendencias.Sum(Function(p) p.Valor), "#,##0.00")
    End Sub

    Private Sub frm_Pendencias_Financeiras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
