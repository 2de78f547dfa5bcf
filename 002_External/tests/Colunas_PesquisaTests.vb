''' <summary>
''' The user's saved column choices, applied to a search screen's grids when it opens through
''' Centra_Pesquisa_Sem_Maximizar.
''' </summary>
Public Class Colunas_PesquisaTests
    Implements IClassFixture(Of Banco_Teste)

    ''' <summary>
    ''' The fixture database is shared by every test of the class, so rows inserted here stay for
    ''' the whole class.
    ''' </summary>
    Private ReadOnly Banco As Banco_Teste

    Public Sub New(Banco As Banco_Teste)
        Me.Banco = Banco
    End Sub

    <FactBanco>
    Public Sub Coluna_Oculta_da_Segunda_Grade_Fica_Oculta_so_Nela()
        ' The session is set straight into Variaveis instead of through Conexao.Conectar, so no
        ' shortcut keys are loaded.
        Variaveis.st_Status = New ToolStripStatusLabel
        Variaveis.CnBanco = Banco.Cn
        Variaveis.Codigo_Usuario = 11
        Variaveis.img_Menus = PermissoesTests.Imagens_Menu()
        Dim Tela As New Form With {.Name = "frm_Pesquisa_Itens"}
        Dim Painel As New Panel
        Painel.Controls.Add(New BindingNavigator(True))
        Dim Grade_A As New DataGridView With {.Name = "dgv_A"}, Grade_B As New DataGridView With {.Name = "dgv_B"}
        Grade_A.Columns.Add("A1", "A1") : Grade_A.Columns.Add("A2", "A2")
        Grade_B.Columns.Add("B1", "B1") : Grade_B.Columns.Add("B2", "B2")
        Tela.Controls.AddRange({Painel, Grade_A, Grade_B})
        ' Saved when the screen had these same 4 columns; the user has since hidden B2.
        For Each Linha In {"0, 'A1', '1'", "1, 'A2', '1'", "0, 'B1', '1'", "1, 'B2', '0'"}
            ' CD_INDICE_COLUNA starts again at 0 for each grid, so A2 and B2 share index 1.
            ' NR_COLUNAS 4 counts the columns of both grids together.
            Banco.Cn.Execute("INSERT INTO dbo.TBL_CONFIGURACOES_PESQUISAS (CD_CODUSUARIO, CD_INDICE_COLUNA, DS_COLUNA, X_VISIVEL, DS_FORM_PESQUISA, NR_COLUNAS) " &
                             "VALUES (11, " & Linha & ", 'frm_Pesquisa_Itens', 4)")
        Next
        Dim Visiveis As Boolean() = Nothing
        ' Read when the screen is first shown. If Shown never fires, Visiveis stays Nothing and
        ' the assert fails.
        AddHandler Tela.Shown, Sub() Visiveis = {Grade_A.Columns(1).Visible, Grade_B.Columns(1).Visible}

        Using Dialogos As New Fecha_Dialogos
            Procedures.Centra_Pesquisa_Sem_Maximizar(Tela)
        End Using

        ' Only B2 is hidden, although A2 has the same column index.
        Assert.Equal({True, False}, Visiveis)
    End Sub

End Class
