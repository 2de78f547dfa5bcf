' Recalculates stock from a form whose controls are all laid out in code. The two search buttons
' first store this form's name in frm_Nome, and the branch or material search then fills the text
' boxes. Recalcular turns both boxes into code lists and reads the matching warehouse and lot
' rows. It then runs one procedure call per row and advances the progress bar once per call. Any
' exception ends the run and is passed to Trata_Erros.
Imports System.Reflection

''' <summary>
''' Recalculates the stock of the chosen branches and products (codes separated by ";", as the
''' branch and material searches write them here): every warehouse stock row of those products is
''' recalculated with SP_CALCULA_ESTOQUE_ALMOXARIFADO, and every lot with SP_CALCULA_ESTOQUE_LOTES,
''' the procedures the movements themselves call.
''' </summary>
Public Class frm_Recalcula_Estoque
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Recalcular As New ToolStripButton With {.Name = "btn_Recalcular", .Text = "Recalcular"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Filial As New TextBox With {.Name = "txt_Filial", .Width = 200}
    Friend WithEvents btn_Filial As New Button With {.Name = "btn_Filial", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Filial As New Label With {.Name = "lbl_Filial", .AutoSize = True}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 200}
    Friend WithEvents btn_Produto As New Button With {.Name = "btn_Produto", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents prg_Recalculo As New ProgressBar With {.Name = "prg_Recalculo", .Width = 400}

    Public Sub New()
        Me.Name = "frm_Recalcula_Estoque"
        Me.Text = "Recalcular Estoque"
        Me.ClientSize = New Size(640, 200)
        Me.KeyPreview = True
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Filiais", txt_Filial, btn_Filial, lbl_Filial)
        Linha_Tela(Campos, "Produtos (vazio: todos)", txt_Produto, btn_Produto, lbl_Produto)
        Linha_Tela(Campos, "Progresso", prg_Recalculo)
        Barra_Botoes(Me, btn_Recalcular, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' frm_Nome has to be set before Centra_Pesquisa opens the search, because it tells the
        ' search which screen to serve. The product button follows the same order.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
    End Sub

    Private Sub btn_Recalcular_Click(sender As Object, e As EventArgs) Handles btn_Recalcular.Click
        Try
            ' Codigos_Lista turns the typed codes into a list. An empty branch list stops the run,
            ' while an empty product list removes the product filter and so covers every product.
            Dim Filiais = Codigos_Lista(txt_Filial.Text)
            Dim Produtos = Codigos_Lista(txt_Produto.Text)
            If Filiais.Count = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Passing an empty message clears a branch error left by an earlier attempt.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            If MsgBox("Confirma o Recálculo do Estoque?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Values are bound in placeholder order, so Valores must hold the company first, then
            ' the branches, then the products. Example: branches "1;2" and product "10" give
            ' {company, 1, 2, 10}.
            Dim Filtro_Produtos As String = If(Produtos.Count = 0, "", " AND CD_MATERIAL IN (" & Marcadores(Produtos.Count) & ")")
            Dim Valores As New List(Of Object) From {Codigo_Empresa}
            Valores.AddRange(Filiais.Cast(Of Object))
            Valores.AddRange(Produtos.Cast(Of Object))
            Dim Almoxarifados = Tabela_Recordset(Executar_Consulta("SELECT DISTINCT CD_ALMOXARIFADO, CD_MATERIAL FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO" &
                " WHERE CD_EMPRESA = ? AND CD_FILIAL IN (" & Marcadores(Filiais.Count) & ")" & Filtro_Produtos, Valores.ToArray()))
            ' This query's only placeholders are those in Filtro_Produtos, so only the product
            ' codes are passed. With no products, both the filter and the array are empty.
            Dim Lotes = Tabela_Recordset(Executar_Consulta("SELECT DISTINCT CD_LOTE, CD_MATERIAL FROM DBO.SEL_MATERIAIS_ESTOQUE_LOTES WHERE CD_LOTE IS NOT NULL" &
                Filtro_Produtos, Produtos.Cast(Of Object).ToArray()))

            ' The maximum is one step per procedure call. For example, 3 stock rows and 2 lots
            ' give 5, so the last increment lands exactly on it. Math.Max keeps the maximum at 1
            ' when both queries return nothing.
            prg_Recalculo.Maximum = Math.Max(1, Almoxarifados.Rows.Count + Lotes.Rows.Count)
            prg_Recalculo.Value = 0
            frm_Principal.st_Status.Text = "Aguarde... Recalculando Estoque."
            For Each Linha_Estoque As DataRow In Almoxarifados.Rows
                ' CLng converts the row values to the Long parameters the procedure call receives.
                Executar_Consulta("EXEC DBO.SP_CALCULA_ESTOQUE_ALMOXARIFADO ?, ?", CLng(Linha_Estoque("CD_ALMOXARIFADO")), CLng(Linha_Estoque("CD_MATERIAL")))
                prg_Recalculo.Value += 1
                ' DoEvents lets the bar and the status text repaint between calls that otherwise
                ' keep the form's thread busy.
                Application.DoEvents()
            Next
            For Each Linha_Lote As DataRow In Lotes.Rows
                Executar_Consulta("EXEC DBO.SP_CALCULA_ESTOQUE_LOTES ?, ?", CLng(Linha_Lote("CD_LOTE")), CLng(Linha_Lote("CD_MATERIAL")))
                prg_Recalculo.Value += 1
                Application.DoEvents()
            Next
            frm_Principal.st_Status.Text = "Recálculo Concluído com Sucesso."
        Catch ex As Exception
            ' The handler's name, read through reflection, is added to the message so the log
            ' shows where the error occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
