Imports System.Reflection

''' <summary>
''' Search screen whose rows depend on the screen that opened it (the contacts of its customer, the
''' serial numbers of its product...): each search gives its query for that screen, the columns
''' of the chosen row's code and description and the opener's fields they go to (txt_X and lbl_X or
''' lab_X, as the other searches fill them). Text typed narrows the rows by description.
''' </summary>
Public MustInherit Class Pesquisa_Lista
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Pesquisar"}
    Friend WithEvents btn_Selecionar As New ToolStripButton With {.Name = "btn_Selecionar", .Text = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Texto As New TextBox With {.Name = "txt_Texto", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents dgv_Pesquisa As DataGridView

    ''' <summary>The screen that opened the search (named by frm_Nome, else frm_Chamou).</summary>
    Protected Chamou As Form
    ''' <summary>frm_Nome as the opener left it (its name plus the suffix of the field searched for).</summary>
    Protected Nome_Chamou As String = ""
    Private ReadOnly Campo_Codigo As String
    Private ReadOnly Campo_Descricao As String

    Protected Sub New(ByVal Titulo As String, ByVal Campo_Codigo As String, ByVal Campo_Descricao As String)
        Me.Campo_Codigo = Campo_Codigo
        Me.Campo_Descricao = Campo_Descricao
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(800, 450)
        Me.KeyPreview = True
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Descrição", txt_Texto)
        Barra_Botoes(Me, btn_Pesquisar, btn_Selecionar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The query of the rows for the opener, with its "?" values; Nothing when the opener gives none.</summary>
    Protected MustOverride Function Consulta(ByRef Valores As List(Of Object)) As String

    ''' <summary>Writes the chosen row back to the opener; by default its code and description fields.</summary>
    Protected Overridable Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Dim Campo = Campo_Chamou("txt")
        If Campo IsNot Nothing Then Campo.Text = Convert.ToString(Linha_Escolhida.Cells(Campo_Codigo).Value)
        Dim Rotulo = If(Campo_Chamou("lbl"), Campo_Chamou("lab"))
        If Rotulo IsNot Nothing Then Rotulo.Text = Convert.ToString(Linha_Escolhida.Cells(Campo_Descricao).Value)
        If Campo IsNot Nothing Then Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>The opener's control Prefixo + the field searched for (frm_Nome's suffix, else the search's own field).</summary>
    Protected Overridable ReadOnly Property Campo_Destino As String
        Get
            Return ""
        End Get
    End Property

    Protected Function Campo_Chamou(ByVal Prefixo As String) As Control
        If Chamou Is Nothing Then Return Nothing
        Dim Sufixo As String = Mid(Nome_Chamou, Chamou.Name.Length + 1)
        For Each Nome In {Prefixo & Sufixo, Prefixo & "_" & Campo_Destino}
            Dim Procurado As String = Nome.Replace("_", "").ToUpperInvariant()
            Dim Achado = Controles(Chamou).FirstOrDefault(Function(c) c.Name.Replace("_", "").ToUpperInvariant() = Procurado)
            If Achado IsNot Nothing Then Return Achado
        Next
        Return Nothing
    End Function

    ''' <summary>All the controls inside a control, at any depth.</summary>
    Friend Shared Function Controles(ByVal Pai As Control) As IEnumerable(Of Control)
        Return Pai.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function

    ''' <summary>The opener's first control of these names holding a number, "" when none.</summary>
    Protected Function Valor_Chamou(ParamArray Nomes() As String) As String
        If Chamou Is Nothing Then Return ""
        For Each Nome In Nomes
            Dim Achados = Chamou.Controls.Find(Nome, True)
            If Achados.Length > 0 AndAlso IsNumeric(Achados(0).Text) Then Return Achados(0).Text
        Next
        Return ""
    End Function

    Private Sub Pesquisa_Lista_Load(sender As Object, e As EventArgs) Handles Me.Load
        Nome_Chamou = If(String.IsNullOrEmpty(frm_Nome), If(frm_Chamou, ""), frm_Nome)
        Chamou = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Me AndAlso f.Name <> "" AndAlso Nome_Chamou.StartsWith(f.Name)).
                 OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
        txt_Texto.Text = ""
        Pesquisar()
    End Sub

    Private Sub Pesquisar()
        Try
            Dim Valores As New List(Of Object)
            Dim Sql As String = Consulta(Valores)
            If Sql Is Nothing Then dgv_Pesquisa.DataSource = Nothing : Exit Sub
            Dim Tabela = Ler_Linhas(Sql, Valores)
            If Trim(txt_Texto.Text) <> "" Then Tabela.DefaultView.RowFilter = "CONVERT(" & Campo_Descricao & ", 'System.String') LIKE '%" & Trim(txt_Texto.Text).Replace("'", "''") & "%'"
            dgv_Pesquisa.DataSource = Tabela.DefaultView
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The rows of the query, read on CnBanco (a search of another database reads them there).</summary>
    Protected Overridable Function Ler_Linhas(ByVal Sql As String, ByVal Valores As List(Of Object)) As DataTable
        Return Tabela_Recordset(Executar_Consulta(Sql, Valores.ToArray()))
    End Function

    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            SelecionouRegistroPesquisa = True
            Dim Codigo = dgv_Pesquisa.CurrentRow.Cells(Campo_Codigo).Value
            If IsNumeric(Codigo) Then Codigo_Pesquisado = CLng(Codigo)
            codigos_Pesquisados = Convert.ToString(Codigo)
            Devolver(dgv_Pesquisa.CurrentRow)
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisa_Lista_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txt_Texto.Focused Then Pesquisar() Else Selecionar()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click, dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub Pesquisa_Lista_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frm_Nome = String.Empty
    End Sub

End Class
