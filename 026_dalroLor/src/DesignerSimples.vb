Imports System.Reflection
Imports System.Runtime.CompilerServices

''' <summary>
''' Builds the screens whose designer layout is not in the files: each form's InitializeComponent
''' (frm_X.Simples.Designer.vb) calls Montar_Tela, which creates every control the form declares
''' WithEvents, names it, captions it from its name and lays it out by name: tool bar items on the
''' bar (menu items under the drop-down whose name starts theirs), status labels on the status bar,
''' grid columns on the grid whose name shares their words (bound to the column of that name), tab
''' pages on the tab control, and each control in the panel, group or page whose name ends its own
''' (pnl_Cliente holds txt_Cliente), else on the form; each container lays its controls in rows.
''' </summary>
Friend Module Designer_Simples

    Private Const Largura_Tela As Integer = 1000

    ''' <summary>Creates, places and lays out the controls of the form; the title is the form's Text.</summary>
    Friend Sub Montar_Tela(ByVal Tela As Form, ByVal Titulo As String)
        Dim Itens As New List(Of Object)
        Tela.SuspendLayout()
        Tela.Name = Tela.GetType().Name
        Tela.Text = Titulo
        Tela.AutoScroll = True
        Tela.ClientSize = New Size(Largura_Tela, 650)
        ' New T() for each declared control that is still Nothing, through its WithEvents property.
        For Each Campo In Tela.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            Dim Nome = Campo.GetCustomAttribute(Of AccessedThroughPropertyAttribute)()
            If Nome Is Nothing OrElse Not (GetType(System.ComponentModel.Component).IsAssignableFrom(Campo.FieldType) OrElse GetType(DataGridViewColumn).IsAssignableFrom(Campo.FieldType)) Then Continue For
            Dim Valor = Campo.GetValue(Tela)
            If Valor Is Nothing Then
                If Campo.FieldType.IsAbstract OrElse Campo.FieldType.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                Valor = Activator.CreateInstance(Campo.FieldType)
                Tela.GetType().GetProperty(Nome.PropertyName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
            End If
            Nomear(Valor, Nome.PropertyName)
            Itens.Add(Valor)
        Next
        Dim Barras = Itens.OfType(Of ToolStrip)().Where(Function(b) Not TypeOf b Is StatusStrip AndAlso Not TypeOf b Is ContextMenuStrip AndAlso Not TypeOf b Is BindingNavigator).ToList()
        Dim Navegadores = Itens.OfType(Of BindingNavigator)().ToList()
        Dim Status = Itens.OfType(Of StatusStrip)().ToList()
        Dim Grades = Itens.OfType(Of DataGridView)().ToList()
        Dim Abas = Itens.OfType(Of TabControl)().ToList()
        Dim Menus = Itens.Where(Function(i) (TypeOf i Is ToolStripDropDownItem AndAlso Not TypeOf i Is ToolStripMenuItem) OrElse TypeOf i Is ContextMenuStrip).ToList()
        Dim Recipientes = Itens.OfType(Of Control)().Where(Function(c) Chave(c.Name) <> "" AndAlso (TypeOf c Is Panel OrElse TypeOf c Is GroupBox OrElse TypeOf c Is TabPage)).ToList()
        ' Tool strip items: the bar, a navigator, the status bar or a drop-down.
        Dim Barra As ToolStrip = If(Barras.FirstOrDefault(Function(b) b.Name = "bar_Menu"), Barras.FirstOrDefault())
        For Each Item In Itens.OfType(Of ToolStripItem)()
            Dim Dono As Object
            If TypeOf Item Is ToolStripStatusLabel OrElse TypeOf Item Is ToolStripProgressBar Then
                If Status.Count = 0 Then Status.Add(New StatusStrip With {.Name = "stb_Status"})
                Dono = If(Status.FirstOrDefault(Function(s) (s.Name = "stb_Usuarios") = Not Item.Name.StartsWith("st_")), Status(0))
            ElseIf Item.Name.StartsWith("BindingNavigator") AndAlso Navegadores.Count > 0 Then
                Dono = Proximo(Itens, Item, Navegadores)
                Navegador(DirectCast(Dono, BindingNavigator), Item)
            Else
                Dono = Menus.Where(Function(m) m IsNot Item AndAlso Item.Name.StartsWith(Nome_De(m)) AndAlso Item.Name.Length > Nome_De(m).Length).
                             OrderByDescending(Function(m) Nome_De(m).Length).FirstOrDefault()
                If Dono Is Nothing AndAlso (TypeOf Item Is ToolStripMenuItem OrElse Item.Name.Contains("MenuItem")) AndAlso Menus.Count > 0 Then Dono = Proximo(Itens, Item, Menus)
                If Dono Is Nothing Then
                    If Barra Is Nothing AndAlso Navegadores.Count > 0 Then Barra = Navegadores(0)
                    If Barra Is Nothing Then
                        Barra = New ToolStrip With {.Name = "bar_Menu"}
                        Barras.Add(Barra)
                    End If
                    Dono = Barra
                End If
            End If
            If TypeOf Dono Is ToolStripDropDownItem Then
                DirectCast(Dono, ToolStripDropDownItem).DropDownItems.Add(Item)
            Else
                DirectCast(Dono, ToolStrip).Items.Add(Item)
            End If
        Next
        ' The usual buttons lead the bar, in their usual order, and Sair closes it.
        If Barra IsNot Nothing Then
            For Each Padrao In {"btn_Imprimir", "btn_Cancelar", "btn_Salvar", "btn_Pesquisar", "btn_Excluir", "btn_Editar", "btn_Novo", "btn_Sair"}
                If Not Barra.Items.ContainsKey(Padrao) Then Continue For
                Dim Botao = Barra.Items(Padrao)
                Barra.Items.Remove(Botao)
                If Padrao = "btn_Sair" Then Barra.Items.Add(Botao) Else Barra.Items.Insert(0, Botao)
            Next
        End If
        ' Grid columns: the grid sharing most words with the column, else the main grid (Detalhamento,
        ' Pesquisa) or the one declared before it.
        For Each Coluna In Itens.OfType(Of DataGridViewColumn)()
            Dim Grade = If(Grades.Count = 1, Grades(0), Grades.OrderByDescending(Function(g) Palavras_Comuns(Coluna.Name, g.Name)).FirstOrDefault())
            If Grade Is Nothing Then Continue For
            If Grades.Count > 1 AndAlso Palavras_Comuns(Coluna.Name, Grade.Name) = 0 Then
                Grade = If(Grades.FirstOrDefault(Function(g) g.Name = "dgv_Detalhamento" OrElse g.Name = "dgv_Pesquisa"), DirectCast(Proximo(Itens, Coluna, Grades.Cast(Of Object).ToList()), DataGridView))
            End If
            Coluna.DataPropertyName = Coluna.Name.TrimStart("_"c)
            Grade.Columns.Add(Coluna)
        Next
        ' Controls: the container whose name ends theirs, tab pages on their tab control, else the form.
        Dim Corpo As New List(Of Control)
        For Each Controle In Itens.OfType(Of Control)().Where(Function(c) Not TypeOf c Is ToolStripDropDown)
            If TypeOf Controle Is TabPage AndAlso Abas.Count > 0 Then
                Dim Aba = Abas.OrderByDescending(Function(a) Palavras_Comuns(Controle.Name, a.Name)).First()
                Aba.TabPages.Add(DirectCast(Controle, TabPage))
                Continue For
            End If
            Dim Dono = Recipientes.Where(Function(r) Contem(r, Controle)).OrderByDescending(Function(r) Chave(r.Name).Length).FirstOrDefault()
            ' A grid or navigator no name holds goes on the tab page sharing most words with it.
            If Dono Is Nothing AndAlso (TypeOf Controle Is DataGridView OrElse TypeOf Controle Is BindingNavigator) Then
                Dono = Recipientes.OfType(Of TabPage)().Where(Function(r) Palavras_Comuns(Controle.Name, r.Name) > 0).
                                   OrderByDescending(Function(r) Palavras_Comuns(Controle.Name, r.Name)).FirstOrDefault()
            End If
            If Dono IsNot Nothing Then
                Dono.Controls.Add(Controle)
                If TypeOf Controle Is ToolStrip Then Controle.Dock = DockStyle.Top
            ElseIf Not TypeOf Controle Is ToolStrip Then
                Corpo.Add(Controle)
            End If
        Next
        ' Tab pages left over go to a tab control of their own.
        Dim Soltas = Corpo.OfType(Of TabPage)().ToList()
        If Soltas.Count > 0 Then
            Dim Aba As New TabControl With {.Name = "tab_Paginas"}
            For Each Pagina In Soltas
                Corpo.Remove(Pagina)
                Aba.TabPages.Add(Pagina)
            Next
            Corpo.Add(Aba)
        End If
        Dim Topo As Integer = 0
        For Each Faixa In Barras.Concat(Navegadores).Where(Function(b) b.Items.Count > 0 AndAlso b.Parent Is Nothing).Concat(Status)
            Faixa.Dock = If(TypeOf Faixa Is StatusStrip, DockStyle.Bottom, DockStyle.Top)
            If TypeOf Faixa Is StatusStrip Then Faixa.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
            Tela.Controls.Add(Faixa)
            If Faixa.Dock = DockStyle.Top Then Topo += 25
        Next
        For Each Controle In Corpo
            Tela.Controls.Add(Controle)
        Next
        Dispor(Corpo, Topo, Largura_Tela - 20)
        Tela.ResumeLayout(False)
        Tela.PerformLayout()
    End Sub

    ''' <summary>
    ''' Puts columns on the grid the form's code reads them from: declared columns move there, and a
    ''' name no field declares becomes a text column bound to that name.
    ''' </summary>
    Friend Sub Colunas(ByVal Grade As DataGridView, ParamArray Itens() As Object)
        For Each Item In Itens
            Dim Coluna = TryCast(Item, DataGridViewColumn)
            If Coluna Is Nothing Then
                If Grade.Columns.Contains(CStr(Item)) Then Continue For
                Coluna = New DataGridViewTextBoxColumn With {.Name = CStr(Item), .HeaderText = CStr(Item), .DataPropertyName = CStr(Item)}
            ElseIf Coluna.DataGridView IsNot Nothing Then
                Coluna.DataGridView.Columns.Remove(Coluna)
            End If
            Grade.Columns.Add(Coluna)
        Next
    End Sub

    ''' <summary>Fills each combo with the items whose order the code's SelectedIndex counts on.</summary>
    Friend Sub Itens_Combo(ByVal Itens() As Object, ParamArray Combos() As ComboBox)
        For Each Combo In Combos
            Combo.Items.AddRange(Itens)
        Next
    End Sub

    ''' <summary>Name and caption from the field's name (captions only on labels, buttons, boxes and menu items).</summary>
    Private Sub Nomear(ByVal Objeto As Object, ByVal Nome As String)
        Dim Texto = Nome.Substring(Nome.IndexOf("_"c) + 1).Replace("_", " ")
        If TypeOf Objeto Is Control Then
            Dim C = DirectCast(Objeto, Control)
            C.Name = Nome
            If TypeOf C Is Label OrElse TypeOf C Is ButtonBase OrElse TypeOf C Is GroupBox OrElse TypeOf C Is TabPage Then C.Text = Texto
            If TypeOf C Is Label Then C.AutoSize = True
            If TypeOf C Is ButtonBase Then DirectCast(C, ButtonBase).AutoSize = True
        ElseIf TypeOf Objeto Is ToolStripItem Then
            Dim I = DirectCast(Objeto, ToolStripItem)
            I.Name = Nome
            If Not TypeOf I Is ToolStripTextBox AndAlso Not (TypeOf I Is ToolStripStatusLabel AndAlso Not Nome.StartsWith("lbl") AndAlso Not Nome.StartsWith("lab")) Then I.Text = Texto
        ElseIf TypeOf Objeto Is DataGridViewColumn Then
            DirectCast(Objeto, DataGridViewColumn).Name = Nome
            DirectCast(Objeto, DataGridViewColumn).HeaderText = Texto
        End If
    End Sub

    ''' <summary>Sets the navigator's standard item (MoveFirst, Position, Count...) named by the item.</summary>
    Private Sub Navegador(ByVal Nav As BindingNavigator, ByVal Item As ToolStripItem)
        Dim Propriedade = Nav.GetType().GetProperty(Item.Name.Substring(16).TrimEnd("0123456789".ToCharArray()))
        If Propriedade IsNot Nothing AndAlso Propriedade.PropertyType.IsInstanceOfType(Item) Then Propriedade.SetValue(Nav, Item)
    End Sub

    ''' <summary>The candidate declared last before the item (else the first).</summary>
    Private Function Proximo(ByVal Itens As List(Of Object), ByVal Item As Object, ByVal Candidatos As IEnumerable(Of Object)) As Object
        Dim Posicao = Itens.IndexOf(Item)
        Return If(Candidatos.Where(Function(c) Itens.IndexOf(c) < Posicao).OrderBy(Function(c) Itens.IndexOf(c)).LastOrDefault(), Candidatos.First())
    End Function

    Private Function Nome_De(ByVal Objeto As Object) As String
        Return If(TypeOf Objeto Is ToolStripItem, DirectCast(Objeto, ToolStripItem).Name, DirectCast(Objeto, Control).Name)
    End Function

    ''' <summary>The words of a name (split on "_" and capitals), upper case.</summary>
    Private Function Palavras(ByVal Nome As String) As List(Of String)
        Return System.Text.RegularExpressions.Regex.Split(System.Text.RegularExpressions.Regex.Replace(Nome, "([a-z])([A-Z])", "$1_$2"), "_").
            Where(Function(p) p <> "").Select(Function(p) p.ToUpper()).ToList()
    End Function

    ''' <summary>How well the words of the column match those of the grid past its prefix: 2 for a word, 1 for a 4-letter stem.</summary>
    Private Function Palavras_Comuns(ByVal Coluna As String, ByVal Grade As String) As Integer
        Dim Da_Grade = Palavras(Grade).Skip(1).ToList()
        Return Palavras(Coluna).Where(Function(p) p.Length > 2).
            Sum(Function(p) If(Da_Grade.Contains(p), 2, If(Da_Grade.Any(Function(g) Left(g, 4) = Left(p, 4)), 1, 0)))
    End Function

    ''' <summary>The name past its prefix ("pnl_Tipo_Orcamento" gives "TIPO_ORCAMENTO"); "" for plain names like Panel1.</summary>
    Private Function Chave(ByVal Nome As String) As String
        Dim P = Palavras(Nome)
        Return If(P.Count < 2, "", String.Join("_", P.Skip(1)))
    End Function

    ''' <summary>Whether the container holds the control: its key ends the control's name, and no cycle (a page over a group over a panel).</summary>
    Private Function Contem(ByVal Recipiente As Control, ByVal Controle As Control) As Boolean
        If Recipiente Is Controle Then Return False
        Dim K = Chave(Recipiente.Name), C = Chave(Controle.Name)
        If K = "" OrElse Not (C = K OrElse C.EndsWith("_" & K)) Then Return False
        If TypeOf Controle Is TabPage Then Return False
        Dim Nivel = Function(x As Control) If(TypeOf x Is TabPage, 3, If(TypeOf x Is GroupBox, 2, If(TypeOf x Is Panel, 1, 0)))
        Return Nivel(Controle) < Nivel(Recipiente) OrElse (Nivel(Controle) = Nivel(Recipiente) AndAlso C.Length > K.Length)
    End Function

    ''' <summary>Lays the controls in rows from the top given, wrapping at the width; containers first lay out their own.</summary>
    Private Sub Dispor(ByVal Controles As IEnumerable(Of Control), ByVal Topo As Integer, ByVal Largura As Integer)
        Dim X = 8, Y = Topo + 8 + 25 * Controles.Count(Function(k) TypeOf k Is ToolStrip AndAlso k.Dock = DockStyle.Top), Altura_Linha = 0
        For Each C In Controles.Where(Function(k) k.Dock = DockStyle.None).ToList()
            If TypeOf C Is TabControl Then
                C.Size = New Size(Largura - 16, 400)
                For Each Pagina As TabPage In DirectCast(C, TabControl).TabPages
                    Dispor(Pagina.Controls.Cast(Of Control)(), 0, Largura - 30)
                Next
            ElseIf TypeOf C Is DataGridView Then
                C.Size = New Size(Largura - 16, 200)
            ElseIf TypeOf C Is SplitContainer Then
                C.Size = New Size(Largura - 16, 300)
            ElseIf TypeOf C Is TextBoxBase OrElse TypeOf C Is ComboBox Then
                C.Width = If(C.Name.ToUpper().Contains("OBS"), 400, 120)
            ElseIf C.Controls.Count > 0 AndAlso Not TypeOf C Is UpDownBase Then
                Dispor(C.Controls.Cast(Of Control)(), If(TypeOf C Is GroupBox, 12, 0), Largura - 30)
                Dim Direita = C.Controls.Cast(Of Control)().Max(Function(k) k.Right), Baixo = C.Controls.Cast(Of Control)().Max(Function(k) k.Bottom)
                C.Size = New Size(Math.Min(Direita + 8, Largura - 16), Baixo + 8)
            ElseIf TypeOf C Is Panel OrElse TypeOf C Is GroupBox Then
                C.Size = New Size(8, 8)
            End If
            If X > 8 AndAlso X + C.Width > Largura Then
                X = 8
                Y += Altura_Linha + 6
                Altura_Linha = 0
            End If
            C.Location = New Point(X, Y)
            X += C.Width + 6
            Altura_Linha = Math.Max(Altura_Linha, C.Height)
        Next
    End Sub

End Module
