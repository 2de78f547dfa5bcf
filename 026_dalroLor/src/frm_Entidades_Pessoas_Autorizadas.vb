' Keeps, for one customer entity, a list of other entities it authorizes, and also serves that
' list as a pick list. On Load the main form reads the customer code from the lbl_Cod of the open
' form named by the shared frm_Nome. It then lists, inserts and deletes entity/authorized-entity
' pairs, calling Listar after every change. A person is entered by typing a code or through
' frm_PesqEntidades, whose result comes back in Codigo_Pesquisado. The pick-list class runs the
' same listing query under Pesquisa_Lista and returns its choice through frm_Principal.Tag.
Imports System.Reflection

''' <summary>
''' The persons authorized to buy on credit for the customer shown on the screen named by
''' frm_Nome (its lbl_Cod), in TBL_ENTIDADES_PESSOAS_AUTORIZADAS: each is another entity, picked in
''' txt_Pessoa_Autorizada through the entity search; they are listed, added and removed.
''' </summary>
Public Class frm_Entidades_Pessoas_Autorizadas
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Incluir As New ToolStripButton With {.Name = "btn_Incluir", .Text = "Incluir"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    Friend WithEvents txt_Pessoa_Autorizada As New TextBox With {.Name = "txt_Pessoa_Autorizada", .Width = 90}
    Friend WithEvents btn_Pessoa_Autorizada As New Button With {.Name = "btn_Pessoa_Autorizada", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Pessoa_Autorizada As New Label With {.Name = "lbl_Pessoa_Autorizada", .AutoSize = True}
    Friend WithEvents dgv_Pessoas As DataGridView

    ''' <summary>
    ''' Set once on Load. It is 0 when there is no opener or its lbl_Cod is not numeric, and 0
    ''' blocks Incluir.
    ''' </summary>
    Private Cd_Entidade As Long

    Public Sub New()
        Me.Name = "frm_Entidades_Pessoas_Autorizadas"
        Me.Text = "Pessoas Autorizadas"
        Me.ClientSize = New Size(700, 420)
        Me.KeyPreview = True
        dgv_Pessoas = Grade(Me, "dgv_Pessoas")
        Dim Campos = Painel_Campos(Me, 80)
        Linha_Tela(Campos, "Cliente", lbl_Entidade)
        Linha_Tela(Campos, "Pessoa Autorizada", txt_Pessoa_Autorizada, btn_Pessoa_Autorizada, lbl_Pessoa_Autorizada)
        Barra_Botoes(Me, btn_Incluir, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Entidades_Pessoas_Autorizadas_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Me is skipped because frm_Nome can hold this form's own name, which the search button
        ' writes into it.
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
        ' Controls.Find with True also searches nested containers, and only the first match is
        ' used.
        Dim Codigo = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("lbl_Cod", True).FirstOrDefault())
        Cd_Entidade = If(Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text), CLng(Codigo.Text), 0)
        lbl_Entidade.Text = If(Cd_Entidade = 0, "", Cd_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade))
        Listar()
    End Sub

    ''' <summary>
    ''' Clears the person inputs on every reload, so after an insert or delete the entry fields
    ''' start empty.
    ''' </summary>
    Private Sub Listar()
        Try
            txt_Pessoa_Autorizada.Text = ""
            lbl_Pessoa_Autorizada.Text = ""
            ' The LEFT JOIN keeps pairs whose authorized entity has no row in TBL_ENTIDADES, and
            ' they show an empty name.
            dgv_Pessoas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT P.CD_ENTIDADE_AUTORIZADA, E.DS_ENTIDADE AS DS_AUTORIZADA FROM DBO.TBL_ENTIDADES_PESSOAS_AUTORIZADAS P" &
                                                                       " LEFT JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = P.CD_ENTIDADE_AUTORIZADA WHERE P.CD_ENTIDADE = ? ORDER BY E.DS_ENTIDADE", Cd_Entidade))
            ' Leaves no row highlighted after the reload.
            dgv_Pessoas.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pessoa_Autorizada_Click(sender As Object, e As EventArgs) Handles btn_Pessoa_Autorizada.Click
        ' frm_Nome tells the search which form called it. Zeroing Codigo_Pesquisado means only a
        ' code set during this search can pass the > 0 test below.
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Centra_Pesquisa(frm_PesqEntidades, Me.Name, False, False)
        ' Only an empty box is filled, so a code the user already typed is kept.
        If Trim(txt_Pessoa_Autorizada.Text) = "" AndAlso CLng(Codigo_Pesquisado) > 0 Then txt_Pessoa_Autorizada.Text = CStr(Codigo_Pesquisado)
    End Sub

    Private Sub txt_Pessoa_Autorizada_TextChanged(sender As Object, e As EventArgs) Handles txt_Pessoa_Autorizada.TextChanged
        ' The label also acts as a validity flag for btn_Incluir_Click. It is cleared whenever the
        ' text is not numeric, for example "12a".
        lbl_Pessoa_Autorizada.Text = If(IsNumeric(txt_Pessoa_Autorizada.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES",
                                                                                                   "CD_ENTIDADE = " & CLng(txt_Pessoa_Autorizada.Text)), "")
    End Sub

    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click
        Try
            ' Inserts only when the customer is known, the code is numeric and a name was looked
            ' up. Otherwise it exits without a message.
            If Cd_Entidade = 0 OrElse Not IsNumeric(txt_Pessoa_Autorizada.Text) OrElse lbl_Pessoa_Autorizada.Text = "" Then Exit Sub
            Executar_Consulta("INSERT INTO DBO.TBL_ENTIDADES_PESSOAS_AUTORIZADAS (CD_ENTIDADE, CD_ENTIDADE_AUTORIZADA) VALUES (?, ?)", Cd_Entidade, CLng(txt_Pessoa_Autorizada.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If dgv_Pessoas.CurrentRow Is Nothing Then Exit Sub
            If MsgBox("Confirma Exclusão da Pessoa Autorizada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The pair key comes from the focused row's CD_ENTIDADE_AUTORIZADA cell together with
            ' the customer of this screen.
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES_PESSOAS_AUTORIZADAS WHERE CD_ENTIDADE = ? AND CD_ENTIDADE_AUTORIZADA = ?", Cd_Entidade, CLng(dgv_Pessoas.CurrentRow.Cells("CD_ENTIDADE_AUTORIZADA").Value))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' The persons authorized for the customer of the opener (its txt_Cliente, ed_Cliente or lbl_Cod);
''' the chosen person's code is left in frm_Principal.Tag, where Get_Entidade_Autorizada reads it.
''' </summary>
Public Class frm_PesqEntidades_Pessoas_Autorizadas
    Inherits Pesquisa_Lista

    ''' <summary>
    ''' The base class receives the caption, the key column that Devolver reads, and the column
    ''' shown to the user.
    ''' </summary>
    Public Sub New()
        MyBase.New("Pessoas Autorizadas do Cliente", "CD_ENTIDADE_AUTORIZADA", "DS_AUTORIZADA")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        ' The customer code comes from the opener through Valor_Chamou with these three control
        ' names. An empty result returns Nothing instead of a query.
        Dim Cliente = Valor_Chamou("txt_Cliente", "ed_Cliente", "lbl_Cod")
        If Cliente = "" Then Return Nothing
        ' Values are added in the order of the query's placeholders, and this query has only one.
        Valores.Add(CLng(Cliente))
        Return "SELECT P.CD_ENTIDADE_AUTORIZADA, E.DS_ENTIDADE AS DS_AUTORIZADA FROM DBO.TBL_ENTIDADES_PESSOAS_AUTORIZADAS P" &
               " LEFT JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = P.CD_ENTIDADE_AUTORIZADA WHERE P.CD_ENTIDADE = ? ORDER BY E.DS_ENTIDADE"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        ' The code is kept as text, and Convert.ToString turns a DBNull cell into an empty string.
        frm_Principal.Tag = Convert.ToString(Linha_Escolhida.Cells("CD_ENTIDADE_AUTORIZADA").Value)
    End Sub
End Class
