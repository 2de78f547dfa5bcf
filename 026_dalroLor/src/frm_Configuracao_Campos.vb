' Copies the settings rows of one screen and company into a local DataTable bound to an editable
' grid, then writes back X_ENABLE only for the rows the user changed. Load marks the loaded rows
' as unchanged so that save can rely on RowState. The grid's hidden tag column is the key that
' save uses.
Imports System.Reflection

''' <summary>
''' The field settings of a screen (its btn_Configura_Campos, with frm_Nome naming it): the
''' fields that Configura_Campos recorded in TBL_CONFIGURACOES_CAMPOS for the screen and company,
''' each with its caption and whether it stays enabled (X_ENABLE). Saving writes the ticks back;
''' the caller reapplies them with Configura_Campos.
''' </summary>
Public Class frm_Configuracao_Campos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Campos As DataGridView

    ''' <summary>
    ''' Captured from frm_Nome at Load and reused on save, so later changes to frm_Nome do not
    ''' redirect the updates.
    ''' </summary>
    Private Formulario As String = ""

    Public Sub New()
        Me.Name = "frm_Configuracao_Campos"
        Me.Text = "Configuração de Campos"
        Me.ClientSize = New Size(560, 420)
        Me.KeyPreview = True
        dgv_Campos = Grade(Me, "dgv_Campos")
        ' The grid is editable so the boxes can be ticked; Load sets the caption column back to
        ' read-only.
        dgv_Campos.ReadOnly = False
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Configuracao_Campos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Formulario = frm_Nome
            Me.Text = "Configuração de Campos - " & Formulario
            Dim Tabela As New DataTable
            ' A Boolean column makes the grid draw a checkbox.
            Tabela.Columns.Add("X_ENABLE", GetType(Boolean)).Caption = "Habilitado"
            Tabela.Columns.Add("DS_CAMPO_TEXT", GetType(String))
            Tabela.Columns.Add("DS_TAG_CAMPO", GetType(String))
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT DS_TAG_CAMPO, DS_CAMPO_TEXT, X_ENABLE FROM DBO.TBL_CONFIGURACOES_CAMPOS WHERE DS_FORM_PESQUISA = ? AND CD_EMPRESA = ? ORDER BY DS_CAMPO_TEXT",
                                                          Formulario, Codigo_Empresa)
            While Not Tb.EOF
                ' A NULL X_ENABLE is shown as enabled (True).
                Tabela.Rows.Add(IsDBNull(Tb.Fields("X_ENABLE").Value) OrElse CBool(Tb.Fields("X_ENABLE").Value),
                                Texto_Campo(Tb, "DS_CAMPO_TEXT"), Texto_Campo(Tb, "DS_TAG_CAMPO"))
                Tb.MoveNext()
            End While
            Tb.Close()
            ' After this, every loaded row is Unchanged, so only rows the user edits become
            ' Modified and get saved.
            Tabela.AcceptChanges()
            dgv_Campos.DataSource = Tabela
            dgv_Campos.Columns("X_ENABLE").HeaderText = "Habilitado"
            dgv_Campos.Columns("DS_CAMPO_TEXT").HeaderText = "Campo"
            dgv_Campos.Columns("DS_CAMPO_TEXT").ReadOnly = True
            ' The tag is hidden but stays in the table as the update key.
            dgv_Campos.Columns("DS_TAG_CAMPO").Visible = False
            If Tabela.Rows.Count = 0 Then frm_Principal.st_Status.Text = "Nenhum Campo Configurável Registrado para Esta Tela."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' EndEdit commits a checkbox still in edit, so its change reaches the row before
            ' RowState is read.
            dgv_Campos.EndEdit()
            Dim Tabela = TryCast(dgv_Campos.DataSource, DataTable)
            If Tabela Is Nothing Then Exit Sub
            For Each Linha As DataRow In Tabela.Rows
                ' Unmodified rows are skipped. A box ticked and then unticked still counts as
                ' Modified and rewrites its same value.
                If Linha.RowState <> DataRowState.Modified Then Continue For
                Executar_Consulta("UPDATE DBO.TBL_CONFIGURACOES_CAMPOS SET X_ENABLE = ? WHERE DS_FORM_PESQUISA = ? AND DS_TAG_CAMPO = ? AND CD_EMPRESA = ?",
                                  If(CBool(Linha("X_ENABLE")), 1, 0), Formulario, CStr(Linha("DS_TAG_CAMPO")), Codigo_Empresa)
            Next
            ' Marks the saved state as current.
            Tabela.AcceptChanges()
            frm_Principal.st_Status.Text = "Configuração Gravada com Sucesso."
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Configuracao_Campos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Esc or the configured exit key closes without saving; KeyPreview lets the form see these
        ' keys first.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
