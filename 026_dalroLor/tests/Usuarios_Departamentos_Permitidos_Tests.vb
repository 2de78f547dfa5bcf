Imports dalroLor

''' <summary>
''' The departments a user may work in (frm_Usuarios_Departamentos_Permitidos), against a schema of this test in the
''' PostgreSQL test database.
''' </summary>
Public Class Usuarios_Departamentos_Permitidos_Tests

    ''' <summary>
    ''' User 5 holds department 10 as item 1 and department 20 as item 2. Item 2 is edited to department 10: the save
    ''' is refused as a department already linked.
    ''' </summary>
    <Fact>
    Public Sub Item_editado_para_departamento_ja_vinculado_e_recusado()
        Dim Mensagens = Tela_Teste.Na_Filial("departamentos_permitidos", "CREATE TABLE TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES (CD_ID INT, CD_CODUSUARIO INT, CD_ITEM INT, CD_DEPARTAMENTO INT); " &
                                                                        "INSERT INTO TBL_USUARIOS_DEPARTAMENTOS_PERMISSOES VALUES (1, 5, 1, 10), (2, 5, 2, 20)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Usuarios_Departamentos_Permitidos
                    Achar(Of TextBox)(Tela, "ed_Usuario_Fluxo").Text = "5"
                    Achar(Of TextBox)(Tela, "ed_Item").Text = "2"
                    Achar(Of Label)(Tela, "lbl_ID").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_Departamento").Text = "10"
                    Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                End Using
            End Sub)
        Assert.Contains("O Departamento Solicitado já esta vinculado para o Usuário Atual.", Mensagens)
    End Sub

End Class
