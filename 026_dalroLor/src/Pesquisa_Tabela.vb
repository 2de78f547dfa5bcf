Imports System.Reflection

''' <summary>
''' Search screen shared by the table searches that no file held (frm_PesqEmpresa, frm_PesqCidade,
''' frm_PesqCentro_Custos, ...). Each of them names its table, code and description columns. The
''' rows are listed by code, or by description ("starts with" / "contains"), and the chosen row goes
''' back by the conventions of the other search forms: frm_Nome names the screen that opened the
''' search (with a suffix when it has several fields for the same search). The code goes into that
''' screen's field of the button or field the search was opened from (btn_X gives txt_X, and the
''' description into lab_X or lbl_X), else into txt_ plus the search's own field name and the
''' suffix. A registration screen reads Codigo_Pesquisado, a caller that kept its name reads
''' codigos_Pesquisados, and listeners get SelecionarConcluido. With several rows selected (report
''' screens) the codes go joined by ";" and the description reads "SELEÇÃO MULTIPLA".
''' </summary>
Public MustInherit Class Pesquisa_Tabela
    Inherits System.Windows.Forms.Form

    Public Event SelecionarConcluido As frm_PesqPadrao.SelecionarConcluidoEventHandler

    Friend WithEvents pnl_Filtros_Pesquisa As New Panel With {.Name = "pnl_Filtros_Pesquisa", .Dock = DockStyle.Top, .Height = 56}
    Friend WithEvents Nav_Bar As New BindingNavigator(True) With {.Name = "Nav_Bar", .Dock = DockStyle.Top}
    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .ToolTipText = "Pesquisar"}
    Friend WithEvents btn_MultiSelecao As New ToolStripButton With {.Name = "btn_MultiSelecao", .ToolTipText = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .ToolTipText = "Sair"}
    Friend WithEvents cmb_Campos As New ComboBox With {.Name = "cmb_Campos", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(4, 30), .Width = 150}
    Friend WithEvents cmb_Metodo As New ComboBox With {.Name = "cmb_Metodo", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(160, 30), .Width = 120}
    Friend WithEvents txt_Texto As New TextBox With {.Name = "txt_Texto", .Location = New Point(286, 30), .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents dgv_Pesquisa As New DataGridView With {.Name = "dgv_Pesquisa", .Dock = DockStyle.Fill, .ReadOnly = True,
        .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AutoGenerateColumns = False, .RowHeadersVisible = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents sta_Info As New StatusStrip With {.Name = "sta_Info"}
    Friend WithEvents st_Pesquisa As New ToolStripStatusLabel With {.Name = "st_Pesquisa", .Text = "Pronto."}

    ''' <summary>Text searched by description when the screen opens (frm_PesqCidade: the city the caller typed).</summary>
    Public valorPesquisar As String = ""

    ''' <summary>The screen that opened the search when it hands itself over (frm.frmControleEntrega = Me).</summary>
    Protected Chamou_Informado As Form

    Private ReadOnly Tabela As String
    Private ReadOnly Campo_Codigo As String
    Private ReadOnly Campo_Descricao As String
    Private ReadOnly Campo_Destino As String
    Private ReadOnly Filtro As String

    ''' <param name="Campo_Destino">The caller's field when no button or field names it: "Empresa" gives txt_Empresa.</param>
    ''' <param name="Filtro">A fixed condition of the table ("X_SERVICO = 1"), or "".</param>
    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Campo_Codigo As String, ByVal Campo_Descricao As String,
                      ByVal Campo_Destino As String, Optional ByVal Filtro As String = "")
        Me.Tabela = Tabela
        Me.Campo_Codigo = Campo_Codigo
        Me.Campo_Descricao = Campo_Descricao
        Me.Campo_Destino = Campo_Destino
        Me.Filtro = Filtro
        Me.Text = Titulo
        Me.Name = Me.GetType().Name
        Me.KeyPreview = True
        Me.ClientSize = New Size(800, 500)

        dgv_Pesquisa.Columns.Add(New DataGridViewTextBoxColumn With {.Name = Campo_Codigo, .DataPropertyName = Campo_Codigo, .HeaderText = "Código", .Width = 90})
        dgv_Pesquisa.Columns.Add(New DataGridViewTextBoxColumn With {.Name = Campo_Descricao, .DataPropertyName = Campo_Descricao, .HeaderText = "Descrição", .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        Nav_Bar.Items.Insert(0, btn_Pesquisar)
        Nav_Bar.Items.Insert(1, btn_MultiSelecao)
        Nav_Bar.Items.Add(btn_Sair)
        cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "DESCRIÇÃO"})
        cmb_Metodo.Items.AddRange(New Object() {"INICIANDO COM", "CONTENDO"})
        pnl_Filtros_Pesquisa.Controls.AddRange(New Control() {txt_Texto, cmb_Metodo, cmb_Campos, Nav_Bar})
        sta_Info.Items.Add(st_Pesquisa)
        Controls.AddRange(New Control() {dgv_Pesquisa, pnl_Filtros_Pesquisa, sta_Info})
    End Sub

    Private Sub Pesquisa_Tabela_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            If frm_Chamou = String.Empty Then frm_Chamou = frm_Nome

            cmb_Campos.SelectedIndex = If(Codigo_Campo = 0, 0, 1)
            cmb_Metodo.SelectedIndex = If(X_Metodo, 1, 0)
            If Trim(valorPesquisar) <> "" Then
                cmb_Campos.SelectedIndex = 1
                txt_Texto.Text = valorPesquisar
            End If
            Call Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisar()
        Try
            Dim aSql As String = "SELECT * FROM DBO." & Tabela
            Dim aWhere As New List(Of String)
            Dim Valores As New List(Of Object)

            If Filtro <> "" Then aWhere.Add("(" & Filtro & ")")
            If Trim(txt_Texto.Text) <> "" Then
                If cmb_Campos.SelectedIndex = 0 Then
                    aWhere.Add(Campo_Codigo & " = ?")
                    Valores.Add(CLng(Val(txt_Texto.Text)))
                Else
                    aWhere.Add(Campo_Descricao & " LIKE ?")
                    Valores.Add(If(cmb_Metodo.SelectedIndex = 0, "", "%") & Trim(txt_Texto.Text) & "%")
                End If
            End If
            If aWhere.Count > 0 Then aSql &= " WHERE " & String.Join(" AND ", aWhere)
            aSql &= " ORDER BY " & Campo_Descricao

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim bs As New BindingSource With {.DataSource = Tabela_Recordset(Executar_Consulta(aSql, Valores.ToArray()))}
            Ordenar_Dados_Configuracao_Usuario(bs)
            Nav_Bar.BindingSource = bs
            dgv_Pesquisa.DataSource = bs
            If dgv_Pesquisa.RowCount > 0 Then dgv_Pesquisa.Focus()

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The open screen frm_Nome names (the longest name it starts with), else the active MDI child.</summary>
    Private Function Formulario_Chamou() As Form
        If Chamou_Informado IsNot Nothing Then Return Chamou_Informado
        Dim Nome As String = If(frm_Nome, "")
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().
            Where(Function(f) f IsNot Me AndAlso f.Name <> "" AndAlso Nome.StartsWith(f.Name)).
            OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
        If Chamou Is Nothing Then Chamou = frm_Principal.ActiveMdiChild
        Return Chamou
    End Function

    ''' <summary>
    ''' The caller's field for the code: the text box of the button the search was opened from
    ''' (btn_Empresa: txt_Empresa), the text box it was opened from when that is this search's field
    ''' (txt_Cidade_Validating), else txt_ + Campo_Destino (+ frm_Nome's suffix).
    ''' </summary>
    Private Function Campo_Chamou(ByVal Chamou As Form) As Control
        Dim Ativo As Control = Chamou.ActiveControl
        Do While TypeOf Ativo Is ContainerControl AndAlso CType(Ativo, ContainerControl).ActiveControl IsNot Nothing
            Ativo = CType(Ativo, ContainerControl).ActiveControl
        Loop
        Dim Sufixo As String = Mid(If(frm_Nome, ""), Chamou.Name.Length + 1)

        If Ativo IsNot Nothing AndAlso Ativo.Name.StartsWith("btn", StringComparison.OrdinalIgnoreCase) Then
            Dim Achados() As Control = Chamou.Controls.Find("txt" & Ativo.Name.Substring(3), True)
            If Achados.Length > 0 Then Return Achados(0)
        End If
        If TypeOf Ativo Is TextBoxBase AndAlso (Nome_Simples(Ativo.Name).Contains(Nome_Simples(Campo_Destino)) OrElse
                                                (Sufixo <> "" AndAlso Nome_Simples(Ativo.Name).Contains(Nome_Simples(Sufixo)))) Then Return Ativo

        For Each Nome As String In {"txt_" & Campo_Destino & Sufixo, "txt_" & Campo_Destino}
            Dim Achados() As Control = Chamou.Controls.Find(Nome, True)
            If Achados.Length > 0 Then Return Achados(0)
        Next
        Return Nothing
    End Function

    Private Shared Function Nome_Simples(ByVal Nome As String) As String
        Return Nome.Replace("_", "").ToUpperInvariant()
    End Function

    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Dim Linhas As List(Of DataGridViewRow) = dgv_Pesquisa.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index).ToList()
            If Linhas.Count = 0 Then Linhas.Add(dgv_Pesquisa.CurrentRow)
            Dim Cd As String = String.Join(";", Linhas.Select(Function(r) Convert.ToString(r.Cells(Campo_Codigo).Value)))
            Dim Ds As String = If(Linhas.Count > 1, "SELEÇÃO MULTIPLA", Convert.ToString(Linhas(0).Cells(Campo_Descricao).Value))

            SelecionouRegistroPesquisa = True
            If Linhas.Count = 1 AndAlso IsNumeric(Cd) Then Codigo_Pesquisado = CLng(Cd)
            codigos_Pesquisados = Cd

            Dim Chamou As Form = Formulario_Chamou()
            Dim Campo As Control = If(Chamou Is Nothing, Nothing, Campo_Chamou(Chamou))
            If Campo IsNot Nothing Then
                Campo.Text = Cd
                For Each Prefixo As String In {"lab", "lbl"}
                    Dim Rotulos() As Control = Chamou.Controls.Find(Prefixo & Campo.Name.Substring(3), True)
                    If Rotulos.Length > 0 Then Rotulos(0).Text = Ds : Exit For
                Next
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If

            RaiseEvent SelecionarConcluido(New Dictionary(Of String, String) From {{"cod", Cd}, {"desc", Ds}})
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisa_Tabela_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                Call Pesquisar()
            ElseIf e.KeyCode = Keys.Enter Then
                e.Handled = True
                If txt_Texto.Focused Then Call Pesquisar() Else Call Selecionar()
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        cmb_Metodo.Enabled = (cmb_Campos.SelectedIndex <> 0)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub Pesquisa_Tabela_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frm_Nome = String.Empty
        frm_Chamou = String.Empty
    End Sub

End Class
