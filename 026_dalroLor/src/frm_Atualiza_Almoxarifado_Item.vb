' Takes a warehouse code, a destination warehouse code or both, and applies each given code to all
' item rows of the invoice whose code frm_Outras_Notas shows. Either field can be filled by
' typing, with its description looked up when focus leaves the box, or through the shared
' three-column search. Executar runs one UPDATE per filled code, then GravarMD5 for the same
' invoice, and closes the form.
Imports System.Reflection

''' <summary>
''' Sets the warehouse (and, for transfers, the destination warehouse) of every item of the other
''' invoice open on frm_Outras_Notas, as frm_Atualiza_CME_Item sets their stock nature. The
''' warehouses are picked through the three-column search (the destination among all the company's
''' warehouses, the origin among the branch's).
''' </summary>
Public Class frm_Atualiza_Almoxarifado_Item
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Executar As New ToolStripButton With {.Name = "btn_Executar", .Text = "Executar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Almoxarifado As New TextBox With {.Name = "txt_Almoxarifado", .Width = 90}
    Friend WithEvents btn_Almoxarifado As New Button With {.Name = "btn_Almoxarifado", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Almoxarifado As New Label With {.Name = "lbl_Almoxarifado", .AutoSize = True}
    Friend WithEvents txt_AlmoxarifadoDestino As New TextBox With {.Name = "txt_AlmoxarifadoDestino", .Width = 90}
    Friend WithEvents btn_AlmoxarifadoDestino As New Button With {.Name = "btn_AlmoxarifadoDestino", .Text = "...", .Width = 30}
    Friend WithEvents lbl_AlmoxarifadoDestino As New Label With {.Name = "lbl_AlmoxarifadoDestino", .AutoSize = True}

    Public Sub New()
        Me.Name = "frm_Atualiza_Almoxarifado_Item"
        Me.Text = "Atualizar Almoxarifado dos Itens"
        Me.ClientSize = New Size(620, 160)
        Me.KeyPreview = True
        Dim Campos = Painel_Campos(Me)
        Linha_Tela(Campos, "Almoxarifado", txt_Almoxarifado, btn_Almoxarifado, lbl_Almoxarifado)
        Linha_Tela(Campos, "Almoxarifado Destino", txt_AlmoxarifadoDestino, btn_AlmoxarifadoDestino, lbl_AlmoxarifadoDestino)
        Barra_Botoes(Me, btn_Executar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        ' The two search buttons open the same search and differ only in frm_Nome: the form name
        ' alone here, and the form name plus "_Destino" for the destination.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Almoxarifado", False, False)
    End Sub

    Private Sub btn_AlmoxarifadoDestino_Click(sender As Object, e As EventArgs) Handles btn_AlmoxarifadoDestino.Click
        frm_Nome = Me.Name & "_Destino"
        Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Almoxarifado", False, False)
    End Sub

    Private Sub Almoxarifados_Validated(sender As Object, e As EventArgs) Handles txt_Almoxarifado.Validated, txt_AlmoxarifadoDestino.Validated
        ' One handler serves both boxes; the sender decides which label gets the description.
        Dim Codigo As TextBox = CType(sender, TextBox)
        Dim Rotulo As Label = If(sender Is txt_Almoxarifado, lbl_Almoxarifado, lbl_AlmoxarifadoDestino)
        ' The lookup is filtered by the current company; a non-numeric code blanks the label.
        Rotulo.Text = If(IsNumeric(Codigo.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ALMOXARIFADO", "DBO.TBL_MATERIAIS_ALMOXARIFADO",
                                                                  "CD_ALMOXARIFADO = " & CLng(Codigo.Text) & " AND CD_EMPRESA = " & Codigo_Empresa), "")
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' Without a numeric invoice code on frm_Outras_Notas there is nothing to update.
            If Not IsNumeric(frm_Outras_Notas.lbl_Cod.Text) Then Exit Sub
            ' At least one code must be numeric; a blank field leaves its column untouched.
            If Not IsNumeric(txt_Almoxarifado.Text) AndAlso Not IsNumeric(txt_AlmoxarifadoDestino.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Almoxarifado dos Itens."
            ' Lets the status text paint before the updates block the interface.
            Application.DoEvents()
            If IsNumeric(txt_Almoxarifado.Text) Then
                ' Every item of the invoice gets the same warehouse, whatever each item had
                ' before.
                Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET CD_ALMOXARIFADO = ? WHERE CD_NOTA = ?", CLng(txt_Almoxarifado.Text), CLng(frm_Outras_Notas.lbl_Cod.Text))
            End If
            If IsNumeric(txt_AlmoxarifadoDestino.Text) Then
                Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET CD_ALMOFARIDAO_DESTINO = ? WHERE CD_NOTA = ?", CLng(txt_AlmoxarifadoDestino.Text), CLng(frm_Outras_Notas.lbl_Cod.Text))
            End If
            ' Runs after both updates, over the same CD_NOTA rows, so it sees the final values.
            GravarMD5(String.Format("CD_NOTA = {0}", frm_Outras_Notas.lbl_Cod.Text), "TBL_NOTAS_EMITIDAS_ITENS", "")
            frm_Principal.st_Status.Text = "Atualização Concluída com Sucesso."
            ' The form closes only on success; after an error it stays open once Trata_Erros has
            ' run.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
