''' <summary>
''' The permission rules a screen passes through when the host opens it with CentraMDIFilho, after
''' handing its session over with Conexao.Conectar.
''' </summary>
Public Class PermissoesTests
    Implements IClassFixture(Of Banco_Teste), IDisposable

    Private ReadOnly Banco As Banco_Teste
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own MDI
    ''' parent, which Dispose releases.
    ''' </summary>
    Private ReadOnly Pai As New Form With {.IsMdiContainer = True, .Text = "Principal"}

    Public Sub New(Banco As Banco_Teste)
        Me.Banco = Banco
    End Sub

    ''' <summary>
    ''' Cod_Grupo defaults to empty. Conectar appends "" to it, so Nothing would also end up as an
    ''' empty group.
    ''' </summary>
    Private Sub Conecta(Cod_Usuario As Long, Optional Cod_Grupo As String = "")
        Dim Sessao As New Conexao With {
            .st_Status_Principal = New ToolStripStatusLabel,
            .frm_Pai_Principal = Pai,
            .CnBanco_Principal = Banco.Cn,
            .Codigo_Empresa_Principal = 1,
            .Codigo_Filial_Principal = 1,
            .Codigo_Usuario_Principal = Cod_Usuario,
            .ErrorProvider_Principal = New ErrorProvider,
            .img_Menus_Principal = Imagens_Menu(),
            .Cod_Grupo_Usuario_Principal = Cod_Grupo}
        ' False hands over the session without opening any screen. Pai is then shown so that
        ' screens can be attached to it as MDI children.
        Sessao.Conectar(False)
        Pai.Show()
    End Sub

    ''' <summary>The host's menu images, as many as the toolbar buttons read (up to 113).</summary>
    Friend Shared Function Imagens_Menu() As ImageList
        Dim Lista As New ImageList
        ' 0 To 113 adds 114 blank 1×1 images, so every index up to 113 exists. The tests check
        ' names and titles, not pictures.
        For i = 0 To 113
            Lista.Images.Add(New Drawing.Bitmap(1, 1))
        Next
        Return Lista
    End Function

    Private Function Cadastra_Tela(Nome As String) As Long
        ' The module is always 7, the same number each test passes to CentraMDIFilho.
        Banco.Cn.Execute("INSERT INTO dbo.TBL_FORMULARIOS (CD_MODULO, DS_FORMULARIO, DS_NOMEFORM) VALUES (7, 'Tela', '" & Nome & "')")
        ' The SERIAL key is read back by name. Nova_Tela names are unique, so exactly one row
        ' matches.
        Return CLng(Banco.Valor("SELECT CD_FORMULARIO FROM dbo.TBL_FORMULARIOS WHERE DS_NOMEFORM = '" & Nome & "'"))
    End Function

    Private Shared Function Nova_Tela() As Form
        ' Ten hex characters of a GUID give each screen its own name. Its rows in the shared
        ' database then cannot collide with another test's rows.
        Return New Form With {.Name = "frm_" & Guid.NewGuid().ToString("N").Substring(0, 10), .Text = "Clientes"}
    End Function

    ''' <summary>
    ''' The user has access and view rights. Include and exclude are left at their 0 default, so
    ''' X_Alterar alone decides whether " - SOMENTE LEITURA" is added to the title.
    ''' </summary>
    <TheoryBanco>
    <InlineData(0, "Clientes - SOMENTE LEITURA")>
    <InlineData(1, "Clientes")>
    Public Sub Tela_sem_Incluir_Excluir_Alterar_Abre_Somente_Leitura(X_Alterar As Integer, Titulo As String)
        Conecta(5)
        Dim Tela = Nova_Tela()
        Dim Cod_Form = Cadastra_Tela(Tela.Name)
        Banco.Cn.Execute("INSERT INTO dbo.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_ALTERAR) VALUES (5, " & Cod_Form & ", 1, 1, " & X_Alterar & ")")

        Using Dialogos As New Fecha_Dialogos
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            ' No dialog appeared while the screen opened.
            Assert.Empty(Dialogos.Textos)
        End Using

        Assert.Same(Pai, Tela.MdiParent)
        Assert.Equal(Titulo, Tela.Text)
        Tela.Dispose()
    End Sub

    <FactBanco>
    Public Sub Usuario_de_Grupo_Segue_as_Permissoes_do_Grupo()
        ' The user's own row grants every right, but group 3 grants only access. A read-only title
        ' therefore shows that the group's rights are the ones applied.
        Conecta(8, "3")
        Dim Tela = Nova_Tela()
        Dim Cod_Form = Cadastra_Tela(Tela.Name)
        Banco.Cn.Execute("INSERT INTO dbo.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_INCLUIR, X_ALTERAR, X_EXCLUIR) VALUES (8, " & Cod_Form & ", 1, 1, 1, 1)")
        Banco.Cn.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_PERMISSOES (CD_GRUPO, CD_FORMULARIO, X_ACESSO) VALUES (3, " & Cod_Form & ", 1)")

        Using Dialogos As New Fecha_Dialogos
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            Assert.Empty(Dialogos.Textos)
        End Using

        Assert.Same(Pai, Tela.MdiParent)
        Assert.Equal("Clientes - SOMENTE LEITURA", Tela.Text)
        Tela.Dispose()
    End Sub

    <FactBanco>
    Public Sub Usuario_sem_Acesso_Nao_Abre_a_Tela()
        Conecta(6)
        Dim Tela = Nova_Tela()
        Dim Cod_Form = Cadastra_Tela(Tela.Name)
        ' Access is 0 while every other right is 1, so only the access flag can keep the screen
        ' closed.
        Banco.Cn.Execute("INSERT INTO dbo.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_INCLUIR, X_ALTERAR, X_EXCLUIR) VALUES (6, " & Cod_Form & ", 0, 1, 1, 1)")

        Using Dialogos As New Fecha_Dialogos
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            Assert.Equal(1, Dialogos.Textos.Count)
            Assert.Contains("USUÁRIO SEM PERMISSÃO DE ACESSO", Dialogos.Textos(0))
        End Using

        ' The refused screen is neither attached to Pai nor shown.
        Assert.Null(Tela.MdiParent)
        Assert.False(Tela.Visible)
        Tela.Dispose()
    End Sub

    <FactBanco>
    Public Sub Tela_Desconhecida_do_Usuario_Master_e_Registrada_com_Todos_os_Direitos()
        ' User 0 has no permission row for the screen. The test expects one row with every right
        ' to be written for it, and a plain title.
        Conecta(0)
        Dim Tela = Nova_Tela()
        Dim Cod_Form = Cadastra_Tela(Tela.Name)

        Using Dialogos As New Fecha_Dialogos
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            Assert.Empty(Dialogos.Textos)
        End Using

        Assert.Equal(1L, CLng(Banco.Valor("SELECT COUNT(*) FROM dbo.TBL_USUARIOS_PERMISSOES WHERE CD_CODUSUARIO = 0 AND CD_FORMULARIO = " & Cod_Form &
                                          " AND X_ACESSO = 1 AND X_VISUALIZAR = 1 AND X_EXCLUIR = 1 AND X_ALTERAR = 1 AND X_INCLUIR = 1")))
        Assert.Same(Pai, Tela.MdiParent)
        Assert.Equal("Clientes", Tela.Text)
        Tela.Dispose()
    End Sub

    <FactBanco>
    Public Sub Tela_Reaberta_Mostra_um_Botao_de_Cada_Configuracao()
        Conecta(9)
        ' One of the screens that get the grid-column button, with a toolbar and a grid.
        Dim Tela As New Form With {.Name = "frm_Pedidos_Itens", .Text = "Itens"}
        Dim Barra As New ToolStrip
        Barra.Items.Add(New ToolStripButton With {.Name = "btn_Novo"})
        Dim Grade As New DataGridView With {.Name = "dgv_Itens"}
        Grade.Columns.Add("CD_MATERIAL", "Material")
        Tela.Controls.AddRange({Grade, Barra})
        Dim Cod_Form = Cadastra_Tela(Tela.Name)
        Banco.Cn.Execute("INSERT INTO dbo.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO, X_ACESSO, X_INCLUIR, X_ALTERAR, X_EXCLUIR) VALUES (9, " & Cod_Form & ", 1, 1, 1, 1)")

        Using Dialogos As New Fecha_Dialogos
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            ' The same screen is opened a second time.
            Procedures.CentraMDIFilho(Pai, Tela, 7)
            Assert.Empty(Dialogos.Textos)
        End Using

        Assert.True(Tela.Visible)
        ' Each added button appears once, after the toolbar's own btn_Novo and in this order, even
        ' after two openings.
        Assert.Equal({"btn_Novo", "btn_Configura_Coluna_Grid", "btn_Configura_Campos"}, Barra.Items.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray())
        Tela.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Screens still attached to Pai as MDI children are released with it.
        Pai.Dispose()
    End Sub
End Class
