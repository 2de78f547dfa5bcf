Imports System.Reflection

''' <summary>
''' The user groups that authorise purchases under the purchase setting open in
''' frm_Compras_Configuracoes (TBL_CONFIGURACOES_COMPRAS_GRUPOS, which the purchase order reads
''' back through CompraConfiguracaoServico.BuscarListaPermissaoGrupo): every group of
''' TBL_USUARIOS_GRUPO is listed, marked when it authorises; saving replaces the setting's groups
''' with the marked ones.
''' </summary>
Public Class frmComprasConfiguracoesPermissoesGrupos
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgv_Grupos As New DataGridView With {.Name = "dgv_Grupos", .Dock = DockStyle.Fill, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents bar_Menu As New ToolStrip With {.Name = "bar_Menu", .Dock = DockStyle.Top}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}

    Private Codigo_Configuracao As Long

    Public Sub New()
        Me.Name = "frmComprasConfiguracoesPermissoesGrupos"
        Me.Text = "Detalhamento de Grupos Autorizadores"
        Me.ClientSize = New Size(520, 400)
        Me.KeyPreview = True
        bar_Menu.Items.AddRange(New ToolStripItem() {btn_Salvar, btn_Sair})
        dgv_Grupos.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "X_AUTORIZA", .HeaderText = "Autoriza", .Width = 70})
        dgv_Grupos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "CD_GRUPO", .HeaderText = "Código", .ReadOnly = True, .Width = 80})
        dgv_Grupos.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "DS_GRUPO", .HeaderText = "Grupo", .ReadOnly = True, .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        Me.Controls.Add(dgv_Grupos)
        Me.Controls.Add(bar_Menu)
    End Sub

    Private Sub frmComprasConfiguracoesPermissoesGrupos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            dgv_Grupos.Rows.Clear()
            If Not IsNumeric(frm_Compras_Configuracoes.lbl_Cod.Text) Then
                MsgBox("Salve a Configuração de Compras antes de Informar os Grupos Autorizadores.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                btn_Salvar.Enabled = False
                Exit Sub
            End If
            Codigo_Configuracao = CLng(frm_Compras_Configuracoes.lbl_Cod.Text)

            Dim Grupos As ADODB.Recordset = Executar_Consulta("SELECT G.CD_GRUPO, G.DS_GRUPO, CASE WHEN P.CD_GRUPO IS NULL THEN 0 ELSE 1 END AS X_AUTORIZA " &
                                                              "FROM DBO.TBL_USUARIOS_GRUPO G LEFT JOIN DBO.TBL_CONFIGURACOES_COMPRAS_GRUPOS P ON P.CD_GRUPO = G.CD_GRUPO AND P.CD_CONFIGURACAO = ? ORDER BY G.DS_GRUPO",
                                                              Codigo_Configuracao)
            Do While Not Grupos.EOF
                dgv_Grupos.Rows.Add(CInt(Grupos.Fields("X_AUTORIZA").Value) = 1, Grupos.Fields("CD_GRUPO").Value, Grupos.Fields("DS_GRUPO").Value)
                Grupos.MoveNext()
            Loop
            Grupos.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            dgv_Grupos.EndEdit()
            Executar_Consulta("DELETE FROM DBO.TBL_CONFIGURACOES_COMPRAS_GRUPOS WHERE CD_CONFIGURACAO = ?", Codigo_Configuracao)
            For Each Linha As DataGridViewRow In dgv_Grupos.Rows
                If CBool(If(Linha.Cells("X_AUTORIZA").Value, False)) Then
                    Executar_Consulta("INSERT INTO DBO.TBL_CONFIGURACOES_COMPRAS_GRUPOS (CD_CONFIGURACAO, CD_GRUPO) VALUES (?, ?)", Codigo_Configuracao, CLng(Linha.Cells("CD_GRUPO").Value))
                End If
            Next
            MsgBox("Grupos Autorizadores Gravados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
