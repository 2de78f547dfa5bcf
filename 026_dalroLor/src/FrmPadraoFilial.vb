' Serves as a base form parameterised by a table, a key column, a key value and a default column.
' The four subclasses below pass only constants. Load lists every branch of the logged company
' next to its current default. Salvar replaces that key's rows inside one transaction. Table and
' column names are concatenated into the SQL from the constructor arguments, while the key,
' company and codes are bound to the "?" markers in the order they appear.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Materiais

''' <summary>
''' The per-branch default of a material or subgroup (its lot, or its warehouse): one row per
''' branch of the company, the code typed in the grid's last column; Salvar rewrites the rows of
''' the material/subgroup in its table (blank code: no default for that branch).
''' </summary>
Public MustInherit Class Padrao_Filial
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Filiais As DataGridView

    Private ReadOnly Tabela As String
    Private ReadOnly Campo_Chave As String
    Private ReadOnly Valor_Chave As Long
    Private ReadOnly Campo_Padrao As String

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Chave As String, ByVal Valor_Chave As Long, ByVal Campo_Padrao As String)
        Me.Tabela = Tabela
        Me.Campo_Chave = Campo_Chave
        Me.Valor_Chave = Valor_Chave
        Me.Campo_Padrao = Campo_Padrao
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(640, 380)
        Me.KeyPreview = True
        ' The grid is made editable as a whole, and Load then locks the two descriptive columns,
        ' leaving only the default column open for typing.
        dgv_Filiais = Grade(Me, "dgv_Filiais")
        dgv_Filiais.ReadOnly = False
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Padrao_Filial_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The key test sits in the ON clause, not in WHERE, so branches that have no row still
            ' appear with a NULL default. Moving it to WHERE would hide them. Valor_Chave binds
            ' the first "?" and the company the second.
            Dim Filiais As DataTable = Tabela_Recordset(Executar_Consulta(
                "SELECT F.CD_FILIAL, F.DS_FILIAL, P." & Campo_Padrao & " FROM DBO.TBL_EMPRESAS_FILIAIS AS F " &
                "LEFT JOIN DBO." & Tabela & " AS P ON P.CD_FILIAL = F.CD_FILIAL AND P." & Campo_Chave & " = ? " &
                "WHERE F.CD_EMPRESA = ? ORDER BY F.CD_FILIAL", Valor_Chave, CLng(Codigo_Empresa)))
            dgv_Filiais.DataSource = Filiais
            ' These column names exist only after the DataSource is bound, so the ReadOnly flags
            ' must follow the assignment above.
            dgv_Filiais.Columns("CD_FILIAL").ReadOnly = True
            dgv_Filiais.Columns("DS_FILIAL").ReadOnly = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' EndEdit commits the cell still being edited. Without it, the last typed code would
            ' not be in Cells.Value when the loop reads it.
            dgv_Filiais.EndEdit()
            If Not Transacao_Iniciar(Me) Then Exit Sub
            ' The delete is limited to the logged company's branches, so rows of other companies
            ' for the same key are kept. Every branch is then rewritten from the grid.
            Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE " & Campo_Chave & " = ? AND CD_FILIAL IN (SELECT CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = ?)",
                              Valor_Chave, CLng(Codigo_Empresa))
            For Each Linha As DataGridViewRow In dgv_Filiais.Rows
                Dim Codigo = Linha.Cells(Campo_Padrao).Value
                ' Blank, NULL or non-numeric cells are skipped, so those branches end with no row
                ' and therefore no default.
                If Not IsNumeric(Codigo) Then Continue For
                Executar_Consulta("INSERT INTO DBO." & Tabela & " (" & Campo_Chave & ", CD_FILIAL, " & Campo_Padrao & ") VALUES (?, ?, ?)",
                                  Valor_Chave, CLng(Linha.Cells("CD_FILIAL").Value), CLng(Codigo))
            Next
            ' When finalising returns False the handler leaves without the success message.
            If Not Transacao_Finalizar(Me) Then Exit Sub
            MsgBox("Gravação Concluída com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' The rollback has its own Try, so a failure while cancelling cannot replace the
            ' original error passed to Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>The material's default lot per branch (TBL_MATERIAIS_LOTE_PADRAO_FILIAL).</summary>
Public Class FrmLotePadraoFilialMaterial
    Inherits Padrao_Filial
    ''' <summary>
    ''' The key column is CD_MATERIAL with the material's code, and CD_LOTE is the edited column.
    ''' The title shows the code and description.
    ''' </summary>
    Public Sub New(ByVal Material As Material)
        MyBase.New("Lote Padrão por Filial - " & Material.Codigo & " - " & Material.Descricao, "TBL_MATERIAIS_LOTE_PADRAO_FILIAL", "CD_MATERIAL", Material.Codigo, "CD_LOTE")
    End Sub
End Class

''' <summary>The subgroup's default lot per branch (TBL_MATERIAIS_SUBGRUPO_LOTE_PADRAO_FILIAL).</summary>
Public Class FrmLotePadraoFilialSubgrupo
    Inherits Padrao_Filial
    ''' <summary>
    ''' Works like the material version, but keyed by CD_SUBGRUPO with the subgroup's code.
    ''' </summary>
    Public Sub New(ByVal Subgrupo As Subgrupo)
        MyBase.New("Lote Padrão por Filial - " & Subgrupo.CodigoSubgrupo & " - " & Subgrupo.Descricao, "TBL_MATERIAIS_SUBGRUPO_LOTE_PADRAO_FILIAL", "CD_SUBGRUPO", Subgrupo.CodigoSubgrupo, "CD_LOTE")
    End Sub
End Class

''' <summary>The material's default warehouse per branch (TBL_MATERIAIS_ALMOXARIFADO_PADRAO_FILIAL).</summary>
Public Class FrmAlmoxarifadoPadraoFilialMaterial
    Inherits Padrao_Filial
    ''' <summary>
    ''' Keyed by CD_MATERIAL, editing CD_ALMOXARIFADO in the material warehouse table.
    ''' </summary>
    Public Sub New(ByVal Material As Material)
        MyBase.New("Almoxarifado Padrão por Filial - " & Material.Codigo & " - " & Material.Descricao, "TBL_MATERIAIS_ALMOXARIFADO_PADRAO_FILIAL", "CD_MATERIAL", Material.Codigo, "CD_ALMOXARIFADO")
    End Sub
End Class

''' <summary>The subgroup's default warehouse per branch (TBL_MATERIAIS_SUBGRUPO_ALMOXARIFADO_PADRAO_FILIAL).</summary>
Public Class FrmAlmoxarifadoPadraoFilialSubgrupo
    Inherits Padrao_Filial
    ''' <summary>
    ''' Keyed by CD_SUBGRUPO, editing CD_ALMOXARIFADO in the subgroup warehouse table.
    ''' </summary>
    Public Sub New(ByVal Subgrupo As Subgrupo)
        MyBase.New("Almoxarifado Padrão por Filial - " & Subgrupo.CodigoSubgrupo & " - " & Subgrupo.Descricao, "TBL_MATERIAIS_SUBGRUPO_ALMOXARIFADO_PADRAO_FILIAL", "CD_SUBGRUPO", Subgrupo.CodigoSubgrupo, "CD_ALMOXARIFADO")
    End Sub
End Class
