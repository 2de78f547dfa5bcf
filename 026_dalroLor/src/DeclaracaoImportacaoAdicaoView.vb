' Edits the additions of the declaration currently open on DeclaracaoImportacaoView, in a grid
' bound to a DataTable read from TBL_DECLARACAO_IMPORTACAO_ADICOES. The constructor builds the
' controls itself. Load takes the declaration code from the other view's label, queries the rows
' and binds them. Salvar walks the table, turns each row into a DeclaracaoImportacaoAdicaoModel,
' writes it and stores the returned id back in the row. Colunas drives the SELECT, while Salvar
' reads each column by its own name, so a name added to Colunas is loaded but is saved only once
' Salvar reads it too.
Imports System.Reflection
Imports dalroLor.Sistema.ViewModels

''' <summary>
''' The additions of the import declaration open on DeclaracaoImportacaoView
''' (TBL_DECLARACAO_IMPORTACAO_ADICOES): one grid row per addition, with its manufacturer, drawback,
''' discount, net weight and the base, rate and amount of II, IPI, COFINS, PIS and antidumping. New
''' rows are typed at the end of the grid; Salvar writes every row through
''' DeclaracaoImportacaoAdicaoViewModel.CriarAdicao.
''' </summary>
Public Class DeclaracaoImportacaoAdicaoView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column list for the SELECT in Load. ID is prepended there, so it is not listed here.
    ''' </summary>
    Private Shared ReadOnly Colunas As String() = {"NR_ADICAO", "CD_FABRICANTE", "NR_DRAWBACK", "VL_DESCONTO", "VL_PESO_LIQUIDO",
        "VL_BC_II", "PR_BC_II", "VL_II", "VL_BC_IPI", "PR_IPI", "VL_IPI", "VL_BC_COFINS", "PR_COFINS", "VL_COFINS",
        "VL_BC_PIS", "PR_PIS", "VL_PIS", "VL_BASE_CALCULO_ANTIDUMPING", "PR_ANTIDUMPING", "VL_ANTIDUMPING", "DS_OBS"}

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend lbl_Declaracao As New Label With {.Name = "lbl_Declaracao", .AutoSize = True}
    Friend WithEvents dgv_Adicoes As DataGridView

    ''' <summary>
    ''' Set in Load. It stays 0 when the label holds no number, and Salvar then returns at once.
    ''' </summary>
    Private _codigoDeclaracao As Integer
    Private ReadOnly _viewModel As New DeclaracaoImportacaoAdicaoViewModel

    Public Sub New()
        Me.Name = "DeclaracaoImportacaoAdicaoView"
        Me.Text = "Adições da Declaração de Importação"
        Me.ClientSize = New Size(900, 450)
        dgv_Adicoes = Grade(Me, "dgv_Adicoes")
        dgv_Adicoes.ReadOnly = False
        dgv_Adicoes.AllowUserToAddRows = True
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Declaração", lbl_Declaracao)
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub DeclaracaoImportacaoAdicaoView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Val reads the leading number of the label text, so an empty label gives 0.
            _codigoDeclaracao = CInt(Val(DeclaracaoImportacaoView.lblCodigo.Text))
            lbl_Declaracao.Text = _codigoDeclaracao & " - DI " & DeclaracaoImportacaoView.txtNumeroDI.Text
            ' The ? takes the declaration code as a Long, and rows come ordered by addition
            ' number.
            Dim Adicoes As DataTable = Tabela_Recordset(Executar_Consulta("SELECT ID, " & String.Join(", ", Colunas) &
                                                                          " FROM DBO.TBL_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_DECLARACAO = ? ORDER BY NR_ADICAO", CLng(_codigoDeclaracao)))
            dgv_Adicoes.DataSource = Adicoes
            ' ID is sent back on save to choose between insert and update, so the user may not
            ' edit it.
            dgv_Adicoes.Columns("ID").ReadOnly = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            If _codigoDeclaracao <= 0 Then Exit Sub
            ' Commits the cell being edited, so its value is in the DataTable before the rows are
            ' read.
            dgv_Adicoes.EndEdit()
            For Each Adicao As DataRow In CType(dgv_Adicoes.DataSource, DataTable).Rows
                ' Reading a field of a deleted DataRow throws, so deleted rows are skipped.
                If Adicao.RowState = DataRowState.Deleted Then Continue For
                ' A new row has a DBNull ID. Convert.ToString gives "" and Val gives 0, so
                ' CriarAdicao inserts it. Numero turns empty or non-numeric cells into 0.
                Dim Model As New DeclaracaoImportacaoAdicaoModel With {
                    .id = CInt(Val(Convert.ToString(Adicao("ID")))), .cdDeclaracao = _codigoDeclaracao,
                    .nrAdicao = CInt(Val(Convert.ToString(Adicao("NR_ADICAO")))), .cdFabricante = CInt(Val(Convert.ToString(Adicao("CD_FABRICANTE")))),
                    .nrDrawback = Convert.ToString(Adicao("NR_DRAWBACK")), .vlDeconto = Numero(Adicao("VL_DESCONTO")), .vlPesoLiquido = Numero(Adicao("VL_PESO_LIQUIDO")),
                    .vlBCII = Numero(Adicao("VL_BC_II")), .prBCII = Numero(Adicao("PR_BC_II")), .vlII = Numero(Adicao("VL_II")),
                    .vlBCIPI = Numero(Adicao("VL_BC_IPI")), .prIPI = Numero(Adicao("PR_IPI")), .vlIPI = Numero(Adicao("VL_IPI")),
                    .vlBCCofinfs = Numero(Adicao("VL_BC_COFINS")), .prCofins = Numero(Adicao("PR_COFINS")), .vlCofins = Numero(Adicao("VL_COFINS")),
                    .vlBCPIS = Numero(Adicao("VL_BC_PIS")), .prPIS = Numero(Adicao("PR_PIS")), .vlPIS = Numero(Adicao("VL_PIS")),
                    .vlBaseCalculoAntidumping = Numero(Adicao("VL_BASE_CALCULO_ANTIDUMPING")), .prAntidumping = Numero(Adicao("PR_ANTIDUMPING")),
                    .vlAntidumping = Numero(Adicao("VL_ANTIDUMPING")), .dsObs = Convert.ToString(Adicao("DS_OBS"))}
                ' A row without a positive addition number, such as an untouched blank row, is not
                ' written.
                If Model.nrAdicao <= 0 Then Continue For
                ' The returned id goes into the row, so a second Salvar updates instead of
                ' inserting again.
                Adicao("ID") = _viewModel.CriarAdicao(Model)
            Next
            ' Marks every row unchanged after the loop. Rows deleted in the grid leave the
            ' DataTable at this point.
            CType(dgv_Adicoes.DataSource, DataTable).AcceptChanges()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' IsNumeric rejects DBNull and empty text, so such cells give 0D instead of throwing in CDec.
    ''' </summary>
    Private Shared Function Numero(ByVal Valor As Object) As Decimal
        Return If(IsNumeric(Valor), CDec(Valor), 0D)
    End Function

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
