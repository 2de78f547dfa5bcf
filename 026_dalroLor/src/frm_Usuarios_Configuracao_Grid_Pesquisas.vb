' Lets the user edit the column layout of the grid on an open search screen: each column's
' position, visibility and width. At Load, the form whose Name equals frm_Nome is looked up, and
' its dgv_Pesquisa columns are copied into a DataTable shown in dgv_Colunas. Salvar writes the
' edited values back onto that grid's columns and hands the form to
' Salvar_Localiza_Posicao_Coluna_Grid. It then sets the shared SalvouConfiguracaoColunasGrid flag
' and txt_DescCampo, which the caller can check after this form closes.
Imports System.Reflection

''' <summary>
''' The user's column layout of a search screen's grid (dgv_Pesquisa of the open form named by
''' frm_Nome), kept as the XML layout of TBL_CONFIGURACOES_GRID_PESQUISAS that
''' Configura_Colunas_Pesquisa_XML applies when the search opens: each column's order, visibility
''' and width are edited and saved; SalvouConfiguracaoColunasGrid and txt_DescCampo "X_CONFIGUROU"
''' tell the caller the layout changed.
''' </summary>
Public Class frm_Usuarios_Configuracao_Grid_Pesquisas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The toolbar buttons are created here and placed on the toolbar by Barra_Botoes in the
    ''' constructor.
    ''' </summary>
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Colunas As DataGridView

    ''' <summary>
    ''' Both references are filled at Load and stay Nothing when no open form has the name in
    ''' frm_Nome, or when that form has no dgv_Pesquisa control.
    ''' </summary>
    Private _pesquisa As Form
    Private _gradePesquisa As DataGridView

    Public Sub New()
        Me.Name = "frm_Usuarios_Configuracao_Grid_Pesquisas"
        Me.Text = "Configuração das Colunas da Pesquisa"
        Me.ClientSize = New Size(700, 450)
        dgv_Colunas = Grade(Me, "dgv_Colunas")
        ' The grid as a whole is editable; after binding, Load makes every column read-only except
        ' the three the user may change.
        dgv_Colunas.ReadOnly = False
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Usuarios_Configuracao_Grid_Pesquisas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The flag is reset on each open, so a save made in an earlier session is not reported
            ' again.
            SalvouConfiguracaoColunasGrid = False
            _pesquisa = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = frm_Nome)
            If _pesquisa IsNot Nothing Then _gradePesquisa = TryCast(_pesquisa.Controls("dgv_Pesquisa"), DataGridView)

            Dim Colunas As New DataTable
            Colunas.Columns.Add("DS_COLUNA", GetType(String))
            Colunas.Columns.Add("DS_COLUNA_HEADER", GetType(String))
            Colunas.Columns.Add("CD_INDICE_COLUNA", GetType(Integer))
            Colunas.Columns.Add("X_VISIVEL", GetType(Boolean))
            Colunas.Columns.Add("NR_LARGURA_COLUNA", GetType(Integer))
            If _gradePesquisa IsNot Nothing Then
                ' Rows are listed in the grid's current display order, so columns whose
                ' DisplayIndex values are 2, 0 and 1 appear in the order 0, 1, 2.
                For Each Coluna As DataGridViewColumn In _gradePesquisa.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex)
                    Colunas.Rows.Add(Coluna.Name, Coluna.HeaderText, Coluna.DisplayIndex, Coluna.Visible, Coluna.Width)
                Next
            End If
            dgv_Colunas.DataSource = Colunas
            For Each Coluna As DataGridViewColumn In dgv_Colunas.Columns
                ' Name and header stay read-only because Salvar finds each column by DS_COLUNA.
                Coluna.ReadOnly = Not {"CD_INDICE_COLUNA", "X_VISIVEL", "NR_LARGURA_COLUNA"}.Contains(Coluna.Name)
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' With no grid to change, the form just closes and the flag stays False.
            If _gradePesquisa Is Nothing Then
                Me.Close()
                Exit Sub
            End If
            ' EndEdit commits a cell that is still being edited, so its value is in the DataTable
            ' before the rows are read.
            dgv_Colunas.EndEdit()
            ' Applied in the edited order, so each DisplayIndex lands where the user put it.
            For Each Linha_Coluna As DataRow In CType(dgv_Colunas.DataSource, DataTable).Select("", "CD_INDICE_COLUNA")
                ' A row whose name matches no column is skipped.
                Dim Coluna As DataGridViewColumn = _gradePesquisa.Columns(CStr(Linha_Coluna("DS_COLUNA")))
                If Coluna Is Nothing Then Continue For
                ' The index is clamped to the valid range: with 5 columns, 9 becomes 4 and -2
                ' becomes 0.
                Coluna.DisplayIndex = Math.Max(0, Math.Min(_gradePesquisa.Columns.Count - 1, CInt(Val(Linha_Coluna("CD_INDICE_COLUNA")))))
                Coluna.Visible = CBool(Linha_Coluna("X_VISIVEL"))
                ' A width of 0 or less keeps the column's current width.
                If Val(Linha_Coluna("NR_LARGURA_COLUNA")) > 0 Then Coluna.Width = CInt(Val(Linha_Coluna("NR_LARGURA_COLUNA")))
            Next
            ' The flags are set only if this call returns without an exception.
            Salvar_Localiza_Posicao_Coluna_Grid(_pesquisa, 1)
            SalvouConfiguracaoColunasGrid = True
            txt_DescCampo = "X_CONFIGUROU"
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        ' Leaving this way applies nothing, and SalvouConfiguracaoColunasGrid stays False.
        Me.Close()
    End Sub

End Class
