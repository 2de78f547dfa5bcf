' Edits the equipment list of the service order currently shown on frm_Ordem_Servico. Controls are
' created as fields and laid out in the constructor; on load the order code is copied from that
' form and the grid is filled. Clicking a grid row copies it into the fields and puts its CD_ID in
' the hidden lbl_ID, which then decides whether saving updates that row or inserts a new one.
' Saving and deleting both reload the grid and clear the fields, and item numbers stay
' consecutive: a new item takes the count plus one, and deleting renumbers the rest.
Imports System.Reflection

''' <summary>
''' The equipment of a service order (TBL_ORDEM_SERVICO_EQUIPAMENTOS), opened as a detail of
''' frm_Ordem_Servico (its part frm_Ordem_Servico_OLD.vb) on the order in its lbl_Cod: the items in a grid, the chosen one in the
''' fields (equipment code from the materials, as frm_Contratos_Gestao_Equipamentos picks it, its
''' serial number and notes); ed_Fornecedor, when filled, restricts the materials search to the
''' equipment that supplier is authorized for.
''' </summary>
Public Class frm_Ordem_Servico_Equipamentos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    ''' <summary>
    ''' Order and item are read-only: the order comes from the calling form and the item number from
    ''' Limpar or the clicked row.
    ''' </summary>
    Friend WithEvents ed_Ordem As New TextBox With {.Name = "ed_Ordem", .Width = 90, .ReadOnly = True}
    Friend WithEvents ed_Item As New TextBox With {.Name = "ed_Item", .Width = 60, .ReadOnly = True}
    ''' <summary>
    ''' Hidden holder of the selected row's CD_ID; empty means the fields describe a new item.
    ''' </summary>
    Friend WithEvents lbl_ID As New Label With {.Name = "lbl_ID", .AutoSize = True, .Visible = False}
    Friend WithEvents ed_Fornecedor As New TextBox With {.Name = "ed_Fornecedor", .Width = 90}
    Friend WithEvents txt_Equipamento As New TextBox With {.Name = "txt_Equipamento", .Width = 90}
    Friend WithEvents btn_Equipamento As New Button With {.Name = "btn_Equipamento", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Equipamento As New TextBox With {.Name = "lbl_Equipamento", .Width = 380}
    Friend WithEvents txt_Serie As New TextBox With {.Name = "txt_Serie", .Width = 200}
    Friend WithEvents txt_OBS As New TextBox With {.Name = "txt_OBS", .Width = 480, .Height = 60, .Multiline = True}
    Friend WithEvents dgv_Equipamentos As DataGridView

    Public Sub New()
        Me.Name = "frm_Ordem_Servico_Equipamentos"
        Me.Text = "Equipamentos da Ordem de Serviço"
        Me.ClientSize = New Size(760, 480)
        Me.KeyPreview = True
        dgv_Equipamentos = Grade(Me, "dgv_Equipamentos")
        Dim Painel = Painel_Campos(Me, 210)
        Linha_Tela(Painel, "Ordem / Item", ed_Ordem, ed_Item, lbl_ID)
        Linha_Tela(Painel, "Fornecedor Autorizado", ed_Fornecedor)
        Linha_Tela(Painel, "Equipamento", txt_Equipamento, btn_Equipamento, lbl_Equipamento)
        Linha_Tela(Painel, "Nº de Série", txt_Serie)
        Linha_Tela(Painel, "Observações", txt_OBS)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Ordem_Servico_Equipamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Reads lbl_Cod through the default instance of frm_Ordem_Servico, so it shows
            ' whatever order that form holds when this one loads.
            ed_Ordem.Text = frm_Ordem_Servico.lbl_Cod.Text
            Carregar_Itens()
            Limpar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carregar_Itens()
        If Not IsNumeric(ed_Ordem.Text) Then Exit Sub
        Dim Ds As New DataSet
        Set_Data_Pesquisa("SELECT CD_ID, CD_ITEM, CD_EQUIPAMENTO, DS_EQUIPAMENTO, NR_SERIE, DS_OBS FROM DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_ORDEM = " & CLng(ed_Ordem.Text) & " ORDER BY CD_ITEM", Ds, "EQUIPAMENTOS")
        dgv_Equipamentos.DataSource = Ds.Tables("EQUIPAMENTOS")
        ' CD_ID stays in the data for the row click but is hidden from the user.
        dgv_Equipamentos.Columns("CD_ID").Visible = False
    End Sub

    Private Sub Limpar()
        lbl_ID.Text = ""
        txt_Equipamento.Text = ""
        lbl_Equipamento.Text = ""
        txt_Serie.Text = ""
        txt_OBS.Text = ""
        ' The next item number is the count of the order's items plus one: with items 1 to 3
        ' saved, a new item gets 4.
        ed_Item.Text = If(IsNumeric(ed_Ordem.Text), CStr(Busca_Count("TBL_ORDEM_SERVICO_EQUIPAMENTOS", "CD_ORDEM = " & CLng(ed_Ordem.Text)) + 1), "")
    End Sub

    Private Sub dgv_Equipamentos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Equipamentos.CellClick
        ' A negative row index is the header row, which carries no item.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha = dgv_Equipamentos.Rows(e.RowIndex)
        ' Null columns read back as empty text, since DBNull converts to an empty string.
        lbl_ID.Text = Linha.Cells("CD_ID").Value.ToString
        ed_Item.Text = Linha.Cells("CD_ITEM").Value.ToString
        txt_Equipamento.Text = Linha.Cells("CD_EQUIPAMENTO").Value.ToString
        lbl_Equipamento.Text = Linha.Cells("DS_EQUIPAMENTO").Value.ToString
        txt_Serie.Text = Linha.Cells("NR_SERIE").Value.ToString
        txt_OBS.Text = Linha.Cells("DS_OBS").Value.ToString
    End Sub

    Private Sub txt_Equipamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Equipamento.KeyDown
        ' The search key opens the same materials search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Equipamento_Click(sender, e)
    End Sub

    Private Sub txt_Equipamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Equipamento.Validating
        If IsNumeric(txt_Equipamento.Text) Then
            ' Typing a code fills only the description from the materials table, without the
            ' supplier restriction the button applies.
            lbl_Equipamento.Text = CStr(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Equipamento.Text), "", ""))
        End If
    End Sub

    Private Sub btn_Equipamento_Click(sender As Object, e As EventArgs) Handles btn_Equipamento.Click
        Try
            ' frm_Nome tells the search form which screen gets the chosen material.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, Me.Name)
            ' The code is read right after the search returns, so it holds whatever the search
            ' left in txt_Equipamento.
            If IsNumeric(txt_Equipamento.Text) Then
                lbl_Equipamento.Text = If(IsNumeric(ed_Fornecedor.Text),
                    Get_Equipamentos_Entidades(txt_Equipamento, lbl_Equipamento.Text, ed_Fornecedor.Text),
                    CStr(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Equipamento.Text), "", "")))
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Without an order code nothing is saved, since every item belongs to an order.
            If Not IsNumeric(ed_Ordem.Text) Then Exit Sub
            If Not IsNumeric(txt_Equipamento.Text) Then
                MsgBox("Informe o Equipamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_Equipamento.Focus()
                Exit Sub
            End If
            ' A numeric lbl_ID means a grid row was chosen, so that row is updated in place and
            ' keeps its order and item number.
            If IsNumeric(lbl_ID.Text) Then
                Executar_Consulta("UPDATE DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS SET CD_EQUIPAMENTO = ?, DS_EQUIPAMENTO = ?, NR_SERIE = ?, DS_OBS = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE() WHERE CD_ID = ?",
                                  CLng(txt_Equipamento.Text), Valor_Campo(lbl_Equipamento.Text), Valor_Campo(txt_Serie.Text), Valor_Campo(txt_OBS.Text), Codigo_Usuario, CLng(lbl_ID.Text))
            Else
                ' The item number is the one Limpar worked out; Val turns an empty field into 0.
                Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS (CD_ORDEM, CD_ITEM, CD_EQUIPAMENTO, DS_EQUIPAMENTO, NR_SERIE, DS_OBS, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE())",
                                  CLng(ed_Ordem.Text), CLng(Val(ed_Item.Text)), CLng(txt_Equipamento.Text), Valor_Campo(lbl_Equipamento.Text), Valor_Campo(txt_Serie.Text), Valor_Campo(txt_OBS.Text), Codigo_Usuario, Codigo_Usuario)
            End If
            Carregar_Itens()
            Limpar()
            frm_Principal.st_Status.Text = "Equipamento Gravado com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            If MsgBox("Confirma Exclusão do Equipamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Deleting item 2 of items 1, 2, 3 leaves 1 and 3, which the renumbering turns into 1
            ' and 2, so Limpar then offers 3 for a new item.
            Executar_Consulta("DELETE FROM DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_ID = ?", CLng(lbl_ID.Text))
            ' The remaining items are renumbered in order, as frm_Contratos_Gestao_Equipamentos does.
            Executar_Consulta("WITH Itens AS (SELECT CD_ITEM, ROW_NUMBER() OVER (ORDER BY CD_ITEM) AS NR FROM DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_ORDEM = ?) UPDATE Itens SET CD_ITEM = NR",
                              CLng(ed_Ordem.Text))
            Carregar_Itens()
            Limpar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Equipamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape or the key in Cd_Sair closes the form; KeyPreview, set in the constructor, lets
        ' these keys reach the form from any field.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Cd_Sair Then Me.Close()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
