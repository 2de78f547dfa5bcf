' Codigo_CME is read from frm_CME once on Load, and it then drives the label, whether Add and
' Remove are enabled, and the filter of each reload. Carregar refills the grid from the link table
' joined to the messages, and it runs after each add or remove so the grid shows what was just
' written. The typed message code is resolved in Validating into lbl_Mensagem. Adicionar takes a
' filled label as its sign that the code exists. The search button and the Cd_Campo_Pesq key fill
' txt_Mensagem through the shared frm_Nome and Codigo_Pesquisado globals.
Imports System.Reflection

''' <summary>
''' The standard messages of a fiscal operation code (TBL_CME_MENSAGEM_PADRAO: CD_CME, CD_MENSAGEM,
''' which frm_CME's copy and frm_CME_Duplicar carry to the new codes), opened by frm_CME's
''' btn_Mensagens on the code in its txt_Codigo: the linked messages (TBL_MENSAGENS) in a grid, a
''' message added by its code or the messages search, the chosen one removed.
''' </summary>
Public Class frm_PesqCME_Mensagens
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Adicionar As New ToolStripButton With {.Name = "btn_Adicionar", .Text = "Adicionar"}
    Friend WithEvents btn_Remover As New ToolStripButton With {.Name = "btn_Remover", .Text = "Remover"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_CME As New Label With {.Name = "lbl_CME", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents txt_Mensagem As New TextBox With {.Name = "txt_Mensagem", .Width = 90}
    Friend WithEvents btn_Mensagem As New Button With {.Name = "btn_Mensagem", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Mensagem As New Label With {.Name = "lbl_Mensagem", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)}
    Friend WithEvents dgv_Mensagens As DataGridView

    ''' <summary>
    ''' Zero stands for no CME loaded: Load then disables Add and Remove, and both handlers also
    ''' stop on it.
    ''' </summary>
    Private Codigo_CME As Long

    Public Sub New()
        Me.Name = "frm_PesqCME_Mensagens"
        Me.Text = "Mensagens Padrão do CME"
        Me.ClientSize = New Size(700, 420)
        Me.KeyPreview = True
        dgv_Mensagens = Grade(Me, "dgv_Mensagens")
        Dim Painel = Painel_Campos(Me, 80)
        Linha_Tela(Painel, "CME", lbl_CME)
        Linha_Tela(Painel, "Mensagem", txt_Mensagem, btn_Mensagem, lbl_Mensagem)
        Barra_Botoes(Me, btn_Adicionar, btn_Remover, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_PesqCME_Mensagens_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Val takes the leading number, so "125" gives 125 and an empty field gives 0.
            Codigo_CME = CLng(Val(frm_CME.txt_Codigo.Text))
            ' A Nothing result from Busca_Campo_Tabela becomes an empty string, so a code with no
            ' TBL_CME row shows as "125 - ".
            lbl_CME.Text = If(Codigo_CME = 0, "Nenhum CME Carregado.", Codigo_CME & " - " & CStr(If(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Codigo_CME, "", ""), "")))
            btn_Adicionar.Enabled = Codigo_CME > 0
            btn_Remover.Enabled = Codigo_CME > 0
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carregar()
        Dim Ds As New DataSet
        ' The LEFT JOIN keeps links whose message row is missing, and those show an empty
        ' description.
        Set_Data_Pesquisa("SELECT P.CD_MENSAGEM, M.DS_MENSAGEM FROM DBO.TBL_CME_MENSAGEM_PADRAO AS P LEFT JOIN DBO.TBL_MENSAGENS AS M ON M.CD_MENSAGEM = P.CD_MENSAGEM " &
                          "WHERE P.CD_CME = " & Codigo_CME & " ORDER BY P.CD_MENSAGEM", Ds, "MENSAGENS")
        dgv_Mensagens.DataSource = Ds.Tables("MENSAGENS")
    End Sub

    Private Sub txt_Mensagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Mensagem.Validating
        ' The label is cleared first, so a non-numeric or unknown code leaves it empty; Adicionar
        ' reads an empty label as "no such message".
        lbl_Mensagem.Text = ""
        If IsNumeric(txt_Mensagem.Text) Then
            lbl_Mensagem.Text = CStr(If(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MENSAGEM", "TBL_MENSAGENS", "CD_MENSAGEM = " & CLng(txt_Mensagem.Text), "", ""), ""))
        End If
    End Sub

    Private Sub txt_Mensagem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Mensagem.KeyDown
        ' The Cd_Campo_Pesq key opens the same search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Mensagem_Click(sender, e)
    End Sub

    Private Sub btn_Mensagem_Click(sender As Object, e As EventArgs) Handles btn_Mensagem.Click
        Try
            frm_Nome = Me.Name
            ' Reset so a code left over from an earlier search is not taken as this one's choice.
            Codigo_Pesquisado = 0
            ' The search writes the chosen code into txt_Mensagem (the field of this button).
            Centra_Pesquisa(New Pesquisa_Cadastro("Mensagens", "TBL_MENSAGENS", "CD_MENSAGEM", "DS_MENSAGEM"), Me.Name, False, False)
            ' If the search left the field non-numeric, the code it returned is copied in; a
            ' number already in the field is kept.
            If Not IsNumeric(txt_Mensagem.Text) AndAlso Codigo_Pesquisado > 0 Then txt_Mensagem.Text = CStr(Codigo_Pesquisado)
            ' Cleared again so the value does not carry over to the next screen that reads the
            ' global.
            Codigo_Pesquisado = 0
            ' Called directly because setting Text in code does not raise Validating, and
            ' lbl_Mensagem must match the new code.
            txt_Mensagem_Validating(txt_Mensagem, New System.ComponentModel.CancelEventArgs)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Click(sender As Object, e As EventArgs) Handles btn_Adicionar.Click
        Try
            ' Without a loaded CME or a numeric code there is nothing to add.
            If Codigo_CME = 0 OrElse Not IsNumeric(txt_Mensagem.Text) Then Exit Sub
            ' An empty label means Validating found no message for this code.
            If lbl_Mensagem.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "Nenhuma Mensagem com este Código.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears any error icon left from an earlier attempt.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Mensagem, "", ErrorIconAlignment.MiddleLeft)
            ' The row is inserted only if the pair is not already linked, so adding twice leaves
            ' one row. The fields are cleared and the grid reloaded either way.
            If Busca_Count("TBL_CME_MENSAGEM_PADRAO", "CD_CME = " & Codigo_CME & " AND CD_MENSAGEM = " & CLng(txt_Mensagem.Text)) = 0 Then
                Executar_Consulta("INSERT INTO DBO.TBL_CME_MENSAGEM_PADRAO (CD_CME, CD_MENSAGEM) VALUES (?, ?)", Codigo_CME, CLng(txt_Mensagem.Text))
            End If
            txt_Mensagem.Text = ""
            lbl_Mensagem.Text = ""
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Remover_Click(sender As Object, e As EventArgs) Handles btn_Remover.Click
        Try
            If Codigo_CME = 0 OrElse dgv_Mensagens.CurrentRow Is Nothing Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not remove.
            If MsgBox("Confirma Remover a Mensagem do CME?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The message code comes from the grid's current row, not from txt_Mensagem.
            Executar_Consulta("DELETE FROM DBO.TBL_CME_MENSAGEM_PADRAO WHERE CD_CME = ? AND CD_MENSAGEM = ?", Codigo_CME, CLng(dgv_Mensagens.CurrentRow.Cells("CD_MENSAGEM").Value))
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqCME_Mensagens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in the constructor, lets Escape or Cd_Sair close the form from any
        ' control.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
