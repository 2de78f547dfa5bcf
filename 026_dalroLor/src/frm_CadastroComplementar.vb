' A form built entirely in code. Its constructor lays out a grid, a one-field panel and a toolbar
' through shared helpers. Carregar binds the grid on Shown and runs again after every add or
' remove, so the list always reflects the table after a change. The parent nature is read from
' frm_CME.txt_Codigo on each use rather than being stored in the form.
Imports System.Reflection

''' <summary>
''' The complementary natures of operation of the nature open in frm_CME ("Cadastro de
''' Complementares", TBL_CME_COMPLEMENTARES: CD_CME and CD_CME_COMPLEMENTAR): one is added by its code
''' and the selected one removed.
''' </summary>
Public Class frm_CadastroComplementar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Buttons and the code box are created with their fields, so their Handles clauses are wired
    ''' as soon as the form is built. The grid is assigned later, in the constructor.
    ''' </summary>
    Friend WithEvents btn_Adicionar As New ToolStripButton With {.Name = "btn_Adicionar", .Text = "Adicionar"}
    Friend WithEvents btn_Remover As New ToolStripButton With {.Name = "btn_Remover", .Text = "Remover"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_CME As New TextBox With {.Name = "txt_CME", .Width = 90}
    Friend WithEvents dgv_Complementares As DataGridView

    Public Sub New()
        Me.Name = "frm_CadastroComplementar"
        Me.Text = "Cadastro de Complementares"
        Me.ClientSize = New Size(620, 400)
        ' The grid returned by Grade must be assigned before Shown fires, because Carregar binds
        ' its data source.
        dgv_Complementares = Grade(Me, "dgv_Complementares")
        Linha_Tela(Painel_Campos(Me, 40), "Natureza Complementar", txt_CME)
        Barra_Botoes(Me, btn_Adicionar, btn_Remover, New ToolStripSeparator, btn_Sair)
    End Sub

    Private ReadOnly Property Codigo_CME As Long
        Get
            ' Val reads only the leading number of the text. An empty or non-numeric code
            ' therefore gives 0, and the queries then match CD_CME = 0.
            Return CLng(Val(frm_CME.txt_Codigo.Text))
        End Get
    End Property

    Private Sub Carregar() Handles Me.Shown
        Try
            ' The LEFT JOIN keeps a link whose complementary code has no row in TBL_CME, showing
            ' it with an empty DS_CME. CD_ID is selected so that Remover can delete by it.
            dgv_Complementares.DataSource = Tabela_Recordset(Executar_Consulta("SELECT C.CD_ID, C.CD_CME_COMPLEMENTAR, N.DS_CME FROM DBO.TBL_CME_COMPLEMENTARES C " &
                                                                               "LEFT JOIN DBO.TBL_CME N ON N.CD_CME = C.CD_CME_COMPLEMENTAR WHERE C.CD_CME = ? ORDER BY C.CD_CME_COMPLEMENTAR", Codigo_CME))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Click(sender As Object, e As EventArgs) Handles btn_Adicionar.Click
        Try
            ' OrElse stops before CLng when the text is not numeric. A numeric code with no row in
            ' TBL_CME, a count of zero, is refused with the error icon.
            If Not IsNumeric(txt_CME.Text) OrElse Busca_Count("TBL_CME", "CD_CME = " & CLng(txt_CME.Text)) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            ' The nature open in frm_CME is the parent and the typed code is the complementary
            ' one. The user code and the server time are stored with the pair.
            Executar_Consulta("INSERT INTO DBO.TBL_CME_COMPLEMENTARES (CD_CME, CD_CME_COMPLEMENTAR, CD_USUARIO, DT_CADASTRO) VALUES (?, ?, ?, GETDATE())",
                              Codigo_CME, CLng(txt_CME.Text), CLng(Codigo_Usuario))
            txt_CME.Text = ""
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Remover_Click(sender As Object, e As EventArgs) Handles btn_Remover.Click
        Try
            ' With no current row nothing is deleted. Otherwise that row's CD_ID picks the single
            ' link to remove.
            If dgv_Complementares.CurrentRow Is Nothing Then Exit Sub
            Executar_Consulta("DELETE FROM DBO.TBL_CME_COMPLEMENTARES WHERE CD_ID = ?", CLng(dgv_Complementares.CurrentRow.Cells("CD_ID").Value))
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
