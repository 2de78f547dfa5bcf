' Loads the signed-in user's column rows for the form named in frm_Nome from the table the
' subclass chose, lets the user edit only index, visibility and width, and on Salvar writes every
' row back with one UPDATE keyed by user, form, grid and column. The form name is captured at load
' and reused at save, so both statements address the same form. Only rows whose DS_APLICACAO is
' null are read or written. The two subclasses differ only in title and table.
Imports System.Reflection

''' <summary>
''' The user's column settings of a screen's grids (the rows ConfigurarExibicaoColunasGrid writes
''' and reads for the form named by frm_Nome): each column's order, visibility and width are edited
''' and saved; SalvouConfiguracaoColunasGrid (and txt_DescCampo "X_CONFIGUROU") tell the caller to
''' lay its grid out again.
''' </summary>
Public MustInherit Class Configuracao_Colunas
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Colunas As DataGridView

    ''' <summary>
    ''' The table name is concatenated into the SQL text rather than passed as a "?" parameter,
    ''' because a table name cannot be a parameter; the shown subclasses pass fixed names.
    ''' </summary>
    Private ReadOnly Tabela As String
    Private Formulario As String = ""

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String)
        Me.Tabela = Tabela
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(700, 450)
        dgv_Colunas = Grade(Me, "dgv_Colunas")
        dgv_Colunas.ReadOnly = False
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Configuracao_Colunas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Reset first, so closing with Sair or failing while loading leaves the flag False.
            SalvouConfiguracaoColunasGrid = False
            Formulario = If(frm_Nome, "")
            Dim Colunas = Tabela_Recordset(Executar_Consulta("SELECT DS_NOME_GRID, DS_COLUNA, DS_COLUNA_HEADER, CD_INDICE_COLUNA, X_VISIVEL, NR_LARGURA_COLUNA FROM DBO." & Tabela &
                                                             " WHERE CD_CODUSUARIO = ? AND DS_FORM_PESQUISA = ? AND DS_APLICACAO IS NULL ORDER BY DS_NOME_GRID, CD_INDICE_COLUNA",
                                                             CLng(Codigo_Usuario), Formulario))
            dgv_Colunas.DataSource = Colunas
            For Each Coluna As DataGridViewColumn In dgv_Colunas.Columns
                ' Only these three columns are editable. The key columns stay read-only because
                ' the UPDATE finds each row by DS_NOME_GRID and DS_COLUNA.
                Coluna.ReadOnly = Not {"CD_INDICE_COLUNA", "X_VISIVEL", "NR_LARGURA_COLUNA"}.Contains(Coluna.Name)
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Commits a cell still in edit mode into the DataTable; without it the last value
            ' typed would not be saved.
            dgv_Colunas.EndEdit()
            For Each Linha_Coluna As DataRow In CType(dgv_Colunas.DataSource, DataTable).Rows
                ' X_VISIVEL may arrive as 1/0 or as a Boolean shown as "True"/"False", so either
                ' spelling counts as visible and anything else counts as hidden.
                Dim Visivel As Boolean = Convert.ToString(Linha_Coluna("X_VISIVEL")) = "1" OrElse String.Equals(Convert.ToString(Linha_Coluna("X_VISIVEL")), "True", StringComparison.OrdinalIgnoreCase)
                ' Val turns blank or partly numeric index and width text into a number, e.g.
                ' "120px" gives 120. Every row is written, whether or not it changed.
                Executar_Consulta("UPDATE DBO." & Tabela & " SET CD_INDICE_COLUNA = ?, X_VISIVEL = ?, NR_LARGURA_COLUNA = ?" &
                                  " WHERE CD_CODUSUARIO = ? AND DS_FORM_PESQUISA = ? AND DS_NOME_GRID = ? AND DS_COLUNA = ? AND DS_APLICACAO IS NULL",
                                  CLng(Val(Linha_Coluna("CD_INDICE_COLUNA"))), If(Visivel, 1L, 0L), CLng(Val(Linha_Coluna("NR_LARGURA_COLUNA"))),
                                  CLng(Codigo_Usuario), Formulario, Convert.ToString(Linha_Coluna("DS_NOME_GRID")), Convert.ToString(Linha_Coluna("DS_COLUNA")))
            Next
            ' Set only after every row is written. An exception part-way skips these lines, so the
            ' caller is not told to lay out its grid again even though earlier rows were already
            ' saved.
            SalvouConfiguracaoColunasGrid = True
            txt_DescCampo = "X_CONFIGUROU"
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>Column settings of the screens' grids (TBL_CONFIGURACOES_GRID).</summary>
Public Class frm_Usuarios_Configuracao_Grid
    Inherits Configuracao_Colunas
    Public Sub New()
        MyBase.New("Configuração das Colunas", "TBL_CONFIGURACOES_GRID")
    End Sub
End Class

''' <summary>Column settings of the search screens' grids (TBL_CONFIGURACOES_PESQUISAS).</summary>
Public Class frm_Usuarios_Configuracao_Pesquisas
    Inherits Configuracao_Colunas
    Public Sub New()
        MyBase.New("Configuração das Colunas da Pesquisa", "TBL_CONFIGURACOES_PESQUISAS")
    End Sub
End Class
