' Drives a correction-letter screen in three steps. Load takes the invoice code from the opening
' screen through Codigo_Documento, looks up the invoice's access key and lists that invoice's
' letters. A grid click or Nova Carta then sets the item and text being worked on. Salvar inserts
' a new letter, and Gerar XML passes the key and the item to the nfe class. Subclasses supply only
' the table names, the shared invoice column, the source of the code and the nfe method that
' writes the file. ed_Item is the state the buttons share: empty means a new letter, and a number
' means a saved one.
Imports System.Reflection

''' <summary>
''' The electronic correction letters (CC-e) of an issued invoice: the letters already written for
''' the document open on its screen, a new letter's text (saved as the next CD_ITEM with its date
''' and time), and the letter's XML written by the nfe class (CCe\Geradas, keyed by the invoice's
''' access key and the item). ed_Item holds the chosen letter, which the nfe return readers update
''' with the SEFAZ answer.
''' </summary>
Public MustInherit Class Carta_Correcao_Eletronica
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Nova Carta"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Gerar_XML As New ToolStripButton With {.Name = "btn_Gerar_XML", .Text = "Gerar XML"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents ed_Lancamento As New TextBox With {.Name = "ed_Lancamento", .Width = 90, .ReadOnly = True}
    Friend WithEvents ed_Chave As New TextBox With {.Name = "ed_Chave", .Width = 330, .ReadOnly = True}
    Friend WithEvents ed_Item As New TextBox With {.Name = "ed_Item", .Width = 60, .ReadOnly = True}
    Friend WithEvents txt_Correcao As New TextBox With {.Name = "txt_Correcao", .Width = 600, .Height = 90, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
    Friend WithEvents dgv_Cartas As DataGridView

    Private ReadOnly Tabela As String
    Private ReadOnly Coluna_Documento As String
    Private ReadOnly Tabela_Documento As String

    ''' <param name="Tabela">The letters' table.</param>
    ''' <param name="Coluna_Documento">The invoice column of both tables (CD_LANCAMENTO, CD_NOTA).</param>
    ''' <param name="Tabela_Documento">The invoices' table, which holds NR_CHAVE_NFE.</param>
    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Coluna_Documento As String, ByVal Tabela_Documento As String)
        Me.Tabela = Tabela
        Me.Coluna_Documento = Coluna_Documento
        Me.Tabela_Documento = Tabela_Documento
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(860, 480)
        Me.KeyPreview = True
        dgv_Cartas = Grade(Me, "dgv_Cartas")
        Dim Campos = Painel_Campos(Me, 190)
        Linha_Tela(Campos, "Lançamento / Chave", ed_Lancamento, ed_Chave)
        Linha_Tela(Campos, "Carta (Item)", ed_Item)
        Linha_Tela(Campos, "Correção", txt_Correcao)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Gerar_XML, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The code of the invoice shown on the screen that opened this one.</summary>
    Protected MustOverride Function Codigo_Documento() As String

    ''' <summary>Writes the letter's XML through the nfe class.</summary>
    Protected MustOverride Sub Gerar_XML(ByVal Classe_NFe As nfe, ByVal Cod_Lancamento As String, ByVal Nr_Chave_CCe As String, ByVal Cod_Item As String)

    Private Sub Carta_Correcao_Eletronica_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The code is read once, when the form loads; a later change on the opening screen is
            ' not followed.
            ed_Lancamento.Text = Codigo_Documento()
            ' Without a numeric invoice code there is no key lookup and no list, and Salvar later
            ' refuses to save as well.
            If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub
            ed_Chave.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CHAVE_NFE", "DBO." & Tabela_Documento, Coluna_Documento & " = " & CLng(ed_Lancamento.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Listar()
        ' Letters come ordered by CD_ITEM, so the grid runs from the first letter to the latest.
        dgv_Cartas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO." & Tabela & " WHERE " & Coluna_Documento & " = ? ORDER BY CD_ITEM", CLng(ed_Lancamento.Text)))
        ' No row appears chosen after a reload; ed_Item changes only through a cell click, Nova
        ' Carta or a save.
        dgv_Cartas.ClearSelection()
    End Sub

    Private Sub dgv_Cartas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Cartas.CellClick
        ' Clicks on the column header arrive with row index -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        ed_Item.Text = Convert.ToString(dgv_Cartas.Rows(e.RowIndex).Cells("CD_ITEM").Value)
        txt_Correcao.Text = Convert.ToString(dgv_Cartas.Rows(e.RowIndex).Cells("DS_CORRECAO").Value)
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ed_Item.Text = ""
        txt_Correcao.Text = ""
        txt_Correcao.Focus()
    End Sub

    ''' <summary>Saves a new letter (the next item, dated now); a letter already written is not changed.</summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' A numeric ed_Item means a saved letter is shown, so the button does nothing; Nova
            ' Carta must clear it first.
            If Not IsNumeric(ed_Lancamento.Text) OrElse IsNumeric(ed_Item.Text) Then Exit Sub
            ' Leading and trailing spaces do not count toward the 15-character minimum, and the
            ' trimmed text is what gets stored.
            If Len(Trim(txt_Correcao.Text)) < 15 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Correcao, "A Correção deve ter no mínimo 15 caracteres.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Correcao, "", ErrorIconAlignment.MiddleLeft)
            ' The server's clock dates the letter, not the workstation's; DT_CORRECAO takes only
            ' the date part, and HR_CORRECAO takes the full value.
            Dim Agora As Date = Busca_DataHora_Servidor(4)
            ' The item is computed over this invoice's letters only, so each invoice numbers its
            ' letters on its own.
            Dim Item As Long = Busca_MaxItem("CD_ITEM", Tabela, Coluna_Documento & " = " & CLng(ed_Lancamento.Text))
            Executar_Consulta("INSERT INTO DBO." & Tabela & " (" & Coluna_Documento & ", CD_ITEM, DS_CORRECAO, DT_CORRECAO, HR_CORRECAO)" &
                              " VALUES (?, ?, ?, ?, ?)", CLng(ed_Lancamento.Text), Item, Trim(txt_Correcao.Text), Agora.Date, Agora)
            ' Keeping the new item in ed_Item lets Gerar XML run right after saving and blocks a
            ' second save of the same text.
            ed_Item.Text = Item.ToString()
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Gerar_XML_Click(sender As Object, e As EventArgs) Handles btn_Gerar_XML.Click
        Try
            ' A saved letter and the invoice's access key are both needed, since the CC-e key is
            ' built from them.
            If Not IsNumeric(ed_Item.Text) OrElse Trim(ed_Chave.Text) = "" Then Exit Sub
            ' The CC-e key is the invoice key followed by the item padded to at least two digits:
            ' item 3 gives the key plus "03", and item 12 gives the key plus "12".
            Gerar_XML(New nfe(), ed_Lancamento.Text, Trim(ed_Chave.Text) & Format(CLng(ed_Item.Text), "00"), ed_Item.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>Correction letters of a sales invoice (frm_Notas_Faturamento or its simplified screen).</summary>
Public Class frm_Notas_Faturamento_Carta_Correcao
    Inherits Carta_Correcao_Eletronica

    Public Sub New()
        MyBase.New("Carta de Correção Eletrônica - Notas de Faturamento", "TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO", "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO")
    End Sub

    Protected Overrides Function Codigo_Documento() As String
        ' The simplified invoice screen is used only when it is open and is the active MDI child;
        ' otherwise the regular invoice screen's code is returned.
        Dim Simplificado = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "frm_Notas_Faturamento_Simplificado")
        If Simplificado IsNot Nothing AndAlso frm_Principal.ActiveMdiChild Is Simplificado Then Return frm_Notas_Faturamento_Simplificado.lbl_Cod.Text
        Return frm_Notas_Faturamento.lbl_Cod.Text
    End Function

    Protected Overrides Sub Gerar_XML(ByVal Classe_NFe As nfe, ByVal Cod_Lancamento As String, ByVal Nr_Chave_CCe As String, ByVal Cod_Item As String)
        ' The key and item built by the base class are passed on unchanged to the sales-invoice
        ' writer.
        Classe_NFe.XML_Carta_Correcao_Faturamento(Cod_Lancamento, Nr_Chave_CCe, Cod_Item)
    End Sub
End Class

''' <summary>Correction letters of another invoice (frm_Outras_Notas).</summary>
Public Class frm_Outras_Notas_Carta_Correcao
    Inherits Carta_Correcao_Eletronica

    Public Sub New()
        MyBase.New("Carta de Correção Eletrônica - Outras Notas", "TBL_NOTAS_EMITIDAS_CARTA_CORRECAO", "CD_NOTA", "TBL_NOTAS_EMITIDAS")
    End Sub

    Protected Overrides Function Codigo_Documento() As String
        ' Returns the other-invoices screen's current code, with no check of which screen is
        ' active.
        Return frm_Outras_Notas.lbl_Cod.Text
    End Function

    Protected Overrides Sub Gerar_XML(ByVal Classe_NFe As nfe, ByVal Cod_Lancamento As String, ByVal Nr_Chave_CCe As String, ByVal Cod_Item As String)
        ' The key and item built by the base class are passed on unchanged to the other-invoices
        ' writer.
        Classe_NFe.XML_Carta_Correcao_Outras_Notas(Cod_Lancamento, Nr_Chave_CCe, Cod_Item)
    End Sub
End Class
