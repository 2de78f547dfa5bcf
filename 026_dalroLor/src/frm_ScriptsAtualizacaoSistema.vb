Imports System.Reflection

''' <summary>
''' The database update scripts of the system (TBL_SCRIPTS_ATUALIZACAO_SISTEMA) and when each ran, for
''' administrators (the menu is shown to them only); scripts are run in frm_ScriptSQL.
''' </summary>
Public Class frm_ScriptsAtualizacaoSistema
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Atualizar As New ToolStripButton With {.Name = "btn_Atualizar", .Text = "Atualizar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Scripts As DataGridView

    Public Sub New()
        Me.Name = "frm_ScriptsAtualizacaoSistema"
        Me.Text = "Scripts de Atualização do Sistema"
        Me.ClientSize = New Size(900, 500)
        dgv_Scripts = Grade(Me, "dgv_Scripts")
        Barra_Botoes(Me, btn_Atualizar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Carregar() Handles Me.Shown, btn_Atualizar.Click
        Try
            dgv_Scripts.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_SCRIPTS_ATUALIZACAO_SISTEMA ORDER BY 1 DESC"))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
