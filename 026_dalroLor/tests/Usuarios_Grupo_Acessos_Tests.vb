Imports System.Data
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The group access screen (frm_Usuarios_Grupo_Acessos) for group 7 of frm_Usuarios_Grupo, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is
''' answered by closing it.
''' </summary>
Public Class Usuarios_Grupo_Acessos_Tests

    ''' <summary>Runs Acao in schema Esquema made by Tabelas, with a group screen showing group 7 as the program's frm_Usuarios_Grupo.</summary>
    Private Shared Function No_Grupo(Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Grupo = Tela_Teste.Desenhada(Of frm_Usuarios_Grupo)()
                    Achar(Of Label)(Grupo, "lbl_Cod").Text = "7"
                    Padrao("m_frm_Usuarios_Grupo", Grupo)
                    Try
                        Acao()
                    Finally
                        Padrao("m_frm_Usuarios_Grupo", Nothing)
                    End Try
                End Using
            End Sub)
    End Function

    Private Shared Sub Padrao(Campo As String, Tela As Form)
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Tela)
    End Sub

    ''' <summary>
    ''' The user loads the Financeiro tab, sets the payables write-off limit to 150, moves to the Ajuda tab and saves:
    ''' the limit is written to the group.
    ''' </summary>
    <Fact>
    Public Sub Limite_financeiro_salvo_de_outra_aba_e_gravado()
        No_Grupo("grupo_limites",
                 "CREATE TABLE TBL_USUARIOS_GRUPO (CD_GRUPO INT, X_PESQUISA_TITULOS_CP INT, X_PESQUISA_TITULOS_CR INT, VL_MAXIMO_BAIXA_TITULOS_CP NUMERIC(14,2), " &
                 "VL_MAXIMO_BAIXA_TITULOS_CR NUMERIC(14,2), PR_MAXIMO_DESCONTO_FINANCEIRO NUMERIC(14,2), VL_MAXIMO_DESCONTO_FINANCEIRO NUMERIC(14,2)); " &
                 "INSERT INTO TBL_USUARIOS_GRUPO VALUES (7, 0, 0, 0, 0, 0, 0)",
            Sub()
                Using Tela As New frm_Usuarios_Grupo_Acessos()
                    ' What the Financeiro tab's search leaves: its table filled, the limits shown.
                    CType(GetType(frm_Usuarios_Grupo_Acessos).GetField("Ds_Financeiro", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), DataSet).Tables.Add("0")
                    Achar(Of ComboBox)(Tela, "cmb_Pesquisa_TitulosCP").SelectedIndex = 0
                    Achar(Of ComboBox)(Tela, "cmb_Pesquisa_TitulosCR").SelectedIndex = 0
                    Achar(Of TextBox)(Tela, "txt_VlMaximo_BaixaCP").Text = "150"
                    Achar(Of TabControl)(Tela, "tab_Acessos").SelectedTab = Achar(Of TabPage)(Tela, "tab_Ajuda")
                    Tela_Teste.Chamar(Tela, "btn_Salvar_Click", Tela, EventArgs.Empty)
                End Using
                Assert.Equal({"150"}, Tela_Teste.Linhas("SELECT CAST(VL_MAXIMO_BAIXA_TITULOS_CP AS INT) FROM TBL_USUARIOS_GRUPO"))
            End Sub)
    End Sub

End Class
