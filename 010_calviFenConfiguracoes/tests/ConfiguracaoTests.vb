' Exercises the form helpers on a form built in code: collecting controls recursively, formatting
' a grid and buttons, clearing input fields by name prefix, and listing tagged fields. Each test
' disposes its form through Using, and the last test checks the message thrown when no form is
' given.
Imports calviFen.Configuracoes
Imports calviFen.Configuracoes.ConfiguracaoDosCampos

' The form helpers as 026 calls them: collect a form's controls, then format and clear them.
Public Class ConfiguracaoTests

    ''' <summary>
    ''' The names mix prefixed (txt_, lbl_, cmb_, chk_) and unprefixed controls, and the TabIndex
    ''' and Tag values are set so that the clearing and ordering tests can tell the cases apart.
    ''' </summary>
    Private Function NovoFormulario() As Form
        Dim f As New Form With {.Name = "frm_Teste"}
        Dim pnl As New Panel With {.Name = "pnl_Dados", .TabIndex = 0}
        pnl.Controls.Add(New TextBox With {.Name = "txt_Nome", .Text = "Maria", .TabIndex = 1, .Tag = "tagNome"})
        pnl.Controls.Add(New TextBox With {.Name = "Codigo", .Text = "42", .TabIndex = 0, .Tag = "tagCodigo"})
        pnl.Controls.Add(New Label With {.Name = "lbl_Status", .Text = "Gravado"})
        pnl.Controls.Add(New Label With {.Name = "Titulo", .Text = "Nome"})
        Dim cmb As New ComboBox With {.Name = "cmb_Tipo", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmb.Items.AddRange(New Object() {"Físico", "Jurídico"})
        cmb.SelectedIndex = 1
        pnl.Controls.Add(cmb)
        pnl.Controls.Add(New ComboBox With {.Name = "cmb_Vazio"})
        pnl.Controls.Add(New CheckBox With {.Name = "chk_Ativo", .Checked = True, .Tag = "ok"})
        f.Controls.Add(pnl)
        f.Controls.Add(New Button With {.Name = "btn_Gravar", .TabIndex = 1, .TabStop = True, .Tag = "tagGravar"})
        f.Controls.Add(New DataGridView With {.Name = "dgv_Itens", .TabIndex = 2})
        Return f
    End Function

    <Fact>
    Public Sub Obter_Controles_colhe_os_controles_do_tipo_tambem_dentro_dos_containers()
        Using f = NovoFormulario()
            ' Collection goes depth first in the order the controls were added, so the panel's
            ' text boxes come out as added and not by TabIndex.
            Dim caixas = Obter_Controles(Of TextBox)(f)
            Assert.Equal(New String() {"txt_Nome", "Codigo"}, caixas.Select(Function(c) c.Name).ToArray())
            Dim nomes = Obter_Controles(Of Control)(f).Select(Function(c) c.Name).ToList()
            ' Each container comes before its children; unnamed controls that the walk may also
            ' return are filtered out, so only the controls built here are compared.
            Assert.Equal(New String() {"pnl_Dados", "txt_Nome", "Codigo", "lbl_Status", "Titulo", "cmb_Tipo", "cmb_Vazio", "chk_Ativo", "btn_Gravar", "dgv_Itens"},
                         nomes.Where(Function(n) n <> "").ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Formatar_Controles_formata_grade_e_botoes()
        Using f = NovoFormulario()
            Formatar_Controles(Obter_Controles(Of Control)(f))
            Dim grade = DirectCast(f.Controls("dgv_Itens"), DataGridView)
            Assert.Equal("Tahoma", grade.ColumnHeadersDefaultCellStyle.Font.OriginalFontName)
            Assert.Equal(8.0F, grade.ColumnHeadersDefaultCellStyle.Font.Size)
            Assert.Equal(22, grade.RowTemplate.Height)
            ' Formatting also takes buttons out of the tab order, even though TabStop was set to
            ' True.
            Assert.False(f.Controls("btn_Gravar").TabStop)
        End Using
    End Sub

    <Fact>
    Public Sub Formatar_Controles_limpa_os_campos_dentro_do_painel()
        Using f = NovoFormulario()
            Dim barra As New StatusStrip With {.Name = "sts_Rodape"}
            barra.Items.Add(New ToolStripStatusLabel With {.Name = "lbl_Usuario", .Text = "admin"})
            barra.Items.Add(New ToolStripStatusLabel With {.Name = "Versao", .Text = "1.0"})
            f.Controls.Add(barra)

            ' Only the panel and the status bar are passed, which shows that clearing reaches the
            ' controls inside a passed container and the items of a StatusStrip.
            Formatar_Controles(New List(Of Control) From {f.Controls("pnl_Dados"), barra})

            Dim pnl = f.Controls("pnl_Dados")
            ' Text is cleared only for prefixed controls: txt_Nome and lbl_Status become "", while
            ' Codigo and Titulo keep their text.
            Assert.Equal("", pnl.Controls("txt_Nome").Text)
            Assert.Equal("42", pnl.Controls("Codigo").Text)
            Assert.Equal("", pnl.Controls("lbl_Status").Text)
            Assert.Equal("Nome", pnl.Controls("Titulo").Text)
            ' A combo with items is reset to its first item rather than to no selection; an empty
            ' combo stays at −1.
            Assert.Equal(0, DirectCast(pnl.Controls("cmb_Tipo"), ComboBox).SelectedIndex)
            Assert.Equal(-1, DirectCast(pnl.Controls("cmb_Vazio"), ComboBox).SelectedIndex)
            Assert.Equal(CheckState.Unchecked, DirectCast(pnl.Controls("chk_Ativo"), CheckBox).CheckState)
            Assert.Equal("", barra.Items("lbl_Usuario").Text)
            Assert.Equal("1.0", barra.Items("Versao").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConfigurarCampos_lista_os_campos_marcados_com_tag_em_ordem_de_entrada()
        Using f = NovoFormulario()
            Dim campos As IConfigurarCampos = New ConfigurarCampos(f)
            Assert.Equal(Obter_Controles(Of Control)(f).Count, campos.CamposDoFormulario.Count)
            ' Only tagged controls are listed: Codigo (TabIndex 0) comes before txt_Nome (TabIndex
            ' 1), then the form's button. The check box tagged "ok" is not among them.
            Assert.Equal(New String() {"Codigo", "txt_Nome", "btn_Gravar"}, campos.CamposConfiguraveis.Select(Function(c) c.Name).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Obter_Controles_sem_tela_lanca_a_mensagem_da_rotina()
        ' Without a form, the helper throws a plain Exception with its own fixed message.
        Dim ex = Assert.Throws(Of Exception)(Function() Obter_Controles(Of Control)(Nothing))
        Assert.Equal("Erro ao Obter os Controles da Tela.", ex.Message)
    End Sub
End Class
