''' <summary>
''' Builds the plain screens written for the forms 026 opens and no file held: a tool bar of
''' buttons over rows of captioned fields (caption on the left, the row's controls on the right),
''' and grids filled from a query.
''' </summary>
Friend Module Telas_Simples

    ''' <summary>A tool bar docked at the top with the given buttons (their text is the caption).</summary>
    Friend Function Barra_Botoes(ByVal Tela As Control, ParamArray Botoes() As ToolStripItem) As ToolStrip
        Dim Barra As New ToolStrip With {.Name = "bar_Menu", .Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        For Each Botao In Botoes
            If TypeOf Botao Is ToolStripButton Then Botao.DisplayStyle = ToolStripItemDisplayStyle.Text
        Next
        Barra.Items.AddRange(Botoes)
        Tela.Controls.Add(Barra)
        Return Barra
    End Function

    ''' <summary>
    ''' The panel of captioned rows, docked under the tool bar (Dock top with the given height, or
    ''' filling). Add it after the grid and before the tool bar, so they dock bar, panel, grid.
    ''' </summary>
    Friend Function Painel_Campos(ByVal Tela As Control, Optional ByVal Altura As Integer = 0) As TableLayoutPanel
        Dim Painel As New TableLayoutPanel With {.Name = "pnl_Campos", .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(6)}
        Painel.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 170))
        Painel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        If Altura > 0 Then
            Painel.Dock = DockStyle.Top
            Painel.Height = Altura
        Else
            Painel.Dock = DockStyle.Fill
        End If
        Tela.Controls.Add(Painel)
        Return Painel
    End Function

    ''' <summary>Adds a row: the caption, then the controls side by side.</summary>
    Friend Sub Linha_Tela(ByVal Painel As TableLayoutPanel, ByVal Rotulo As String, ParamArray Controles() As Control)
        Dim Fluxo As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False, .Margin = New Padding(0)}
        Fluxo.Controls.AddRange(Controles)
        Painel.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Painel.Controls.Add(New Label With {.Text = Rotulo, .AutoSize = True, .Anchor = AnchorStyles.Left, .Margin = New Padding(3, 6, 3, 3)}, 0, Painel.RowCount)
        Painel.Controls.Add(Fluxo, 1, Painel.RowCount)
        Painel.RowCount += 1
    End Sub

    ''' <summary>A read-only grid docked to fill, with the rows of a query.</summary>
    Friend Function Grade(ByVal Tela As Control, Optional ByVal Nome As String = "dgv_Dados") As DataGridView
        Dim Dgv As New DataGridView With {.Name = Nome, .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells}
        Tela.Controls.Add(Dgv)
        Dgv.BringToFront()
        Return Dgv
    End Function

    ''' <summary>The text of a recordset column, "" when null.</summary>
    Friend Function Texto_Campo(ByVal Rs As ADODB.Recordset, ByVal Campo As String) As String
        Dim Valor = Rs.Fields(Campo).Value
        Return If(IsDBNull(Valor) OrElse Valor Is Nothing, "", CStr(Valor))
    End Function

    ''' <summary>The value to store for a text box: DBNull when empty.</summary>
    Friend Function Valor_Campo(ByVal Texto As String) As Object
        Return If(Trim(Texto) = "", DBNull.Value, CObj(Trim(Texto)))
    End Function

End Module
