Imports System.Reflection

''' <summary>
''' A record's detail rows edited in a grid (the NBS aliquots per state, the material's IBS/CBS
''' classifications): the rows of Tabela whose Campo_Chave is the record's code, the columns named;
''' rows are typed in and removed in the grid, and Salvar rewrites the record's rows (a row whose
''' first column is blank is left out).
''' </summary>
Public MustInherit Class Detalhe_Tabela
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Detalhamento As DataGridView

    Private ReadOnly Tabela As String
    Private ReadOnly Campo_Chave As String
    Private ReadOnly Colunas() As String
    Protected Valor_Chave As Long

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Chave As String, ParamArray Colunas() As String)
        Me.Tabela = Tabela
        Me.Campo_Chave = Campo_Chave
        Me.Colunas = Colunas
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(640, 380)
        Me.KeyPreview = True
        dgv_Detalhamento = Grade(Me, "dgv_Detalhamento")
        dgv_Detalhamento.ReadOnly = False
        dgv_Detalhamento.AllowUserToAddRows = True
        dgv_Detalhamento.AllowUserToDeleteRows = True
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Detalhe_Tabela_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dgv_Detalhamento.DataSource = Tabela_Recordset(Executar_Consulta(
                "SELECT " & String.Join(", ", Colunas) & " FROM DBO." & Tabela & " WHERE " & Campo_Chave & " = ?", Valor_Chave))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            dgv_Detalhamento.EndEdit()
            If Not Transacao_Iniciar(Me) Then Exit Sub
            Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE " & Campo_Chave & " = ?", Valor_Chave)
            For Each Linha As DataGridViewRow In dgv_Detalhamento.Rows
                If Linha.IsNewRow OrElse Trim(Convert.ToString(Linha.Cells(Colunas(0)).Value)) = "" Then Continue For
                Dim Valores As New List(Of Object) From {Valor_Chave}
                For Each Coluna In Colunas
                    Dim Valor As String = Trim(Convert.ToString(Linha.Cells(Coluna).Value))
                    Valores.Add(If(IsNumeric(Valor), CObj(CDbl(Valor)), CObj(Valor)))
                Next
                Executar_Consulta("INSERT INTO DBO." & Tabela & " (" & Campo_Chave & ", " & String.Join(", ", Colunas) & ") VALUES (" & Marcadores(Valores.Count) & ")",
                                  Valores.ToArray())
            Next
            If Not Transacao_Finalizar(Me) Then Exit Sub
            MsgBox("Gravação Concluída com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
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

''' <summary>The NBS code's aliquots per state (TBL_MATERIAIS_NBS_ESTADO, by the NBS row's CD_ID), from the NBS registration.</summary>
Public Class frm_Materiais_NBS_Estado
    Inherits Detalhe_Tabela

    Public Sub New(ByVal Codigo_Nbs As Integer)
        MyBase.New("NBS - Alíquotas por Estado", "TBL_MATERIAIS_NBS_ESTADO", "CD_ID_NBS", "DS_UF", "NR_ALIQUOTA_TRIBUTOS_NF", "NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO")
        Valor_Chave = Codigo_Nbs
    End Sub
End Class

''' <summary>
''' The material's IBS/CBS tax classifications (TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS: the
''' TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS id and X_PADRAO for the default one), for the material
''' shown in frm_Materiais.
''' </summary>
Public Class frm_Materiais_ClassificacaoTributaria_IBS_CBS
    Inherits Detalhe_Tabela

    Public Sub New()
        MyBase.New("Classificação Tributária IBS/CBS do Produto", "TBL_MATERIAIS_CLASSIFICACAO_TRIBUTARIA_IBS_CBS", "CD_MATERIAL", "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS", "X_PADRAO")
        If IsNumeric(frm_Materiais.txt_Codigo.Text) Then Valor_Chave = CLng(frm_Materiais.txt_Codigo.Text)
        Me.Text &= " - " & frm_Materiais.txt_Codigo.Text & " - " & frm_Materiais.txt_Material.Text
    End Sub
End Class

''' <summary>
''' The further calibres a weapon or ammunition product takes (TBL_ARMAMENTO_CALIBRES_VINCULADOS:
''' CD_CALIBRE of TBL_CALIBRES_ARMAMENTOS), besides its own calibre shown in the title.
''' </summary>
Public Class FrmMateriaisCalibresVinculados
    Inherits Detalhe_Tabela

    Public Sub New(ByVal Codigo_Material As String, ByVal Descricao_Material As String, ByVal Calibre As String)
        MyBase.New("Calibres Vinculados - " & Codigo_Material & " - " & Descricao_Material & If(Trim(Calibre) <> "", " (Calibre " & Calibre & ")", ""),
                   "TBL_ARMAMENTO_CALIBRES_VINCULADOS", "CD_MATERIAL", "CD_CALIBRE")
        If IsNumeric(Codigo_Material) Then Valor_Chave = CLng(Codigo_Material)
    End Sub
End Class
