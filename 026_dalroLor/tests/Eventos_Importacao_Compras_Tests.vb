Imports System.Reflection
Imports dalroLor

''' <summary>
''' Imports and purchasing: the import declaration screen as a user fills it. The main
''' window stands without its WPF login (Tela_Teste.Principal_Sem_Login), whose ErrorProvider the
''' handlers mark. Novo opens a blank declaration, the supplier and carrier
''' fields are looked up in the database, code fields take digits only, the transport way and import
''' form open the AFRMM and acquirer fields, and values are checked. Salvar/Pesquisar can't run here:
''' the view model's insert reads SQL Server's SCOPE_IDENTITY, and the search is a modal screen.
''' </summary>
Public Class Eventos_Importacao_Compras_Tests

    <Fact>
    Public Sub Declaracao_de_importacao_busca_fornecedor_e_transportador_no_banco_e_abre_campos_pela_via_e_forma()
        Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ' The screen's SQL names its tables under DBO.
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_ENTIDADES")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), X_FORNECEDOR INT, X_TRANSPORTADOR INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ENTIDADES VALUES (5, 'FORNECEDOR CINCO', 1, 0), (6, 'TRANSPORTADORA SEIS', 0, 1)")

                    Dim Erros = Tela_Teste.Principal_Sem_Login()
                    Using Tela As New DeclaracaoImportacaoView
                        Tela.CreateControl()
                        Dim Campo = Function(Nome As String) Tela.Controls.Find(Nome, True)(0)
                        Dim Fornecedor = CType(Campo("txtFornecedor"), TextBox)
                        Dim Transportador = CType(Campo("txtTransportador"), TextBox)
                        Dim Botao = Function(Nome As String) CType(Tela.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem)

                        ' Novo opens a blank declaration for typing (the user may insert, change and delete).
                        GetType(DeclaracaoImportacaoView).GetField("recordSetPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).
                            SetValue(Tela, ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_ALTERAR, TRUE AS X_EXCLUIR"))
                        Botao("btnEditar").Enabled = True
                        Botao("btnNovo").PerformClick()
                        Assert.True(Botao("btnSalvar").Enabled)
                        Assert.False(Botao("btnNovo").Enabled)
                        Assert.True(Fornecedor.Enabled)
                        ' No transport way chosen: the AFRMM stays closed.
                        Assert.False(Campo("txtValorAfrmm").Enabled)

                        ' Code fields take digits only.
                        Dim Letra As New KeyPressEventArgs("A"c)
                        Levantar(Fornecedor, "OnKeyPress", Letra)
                        Assert.Equal(ChrW(0), Letra.KeyChar)
                        Dim Digito As New KeyPressEventArgs("5"c)
                        Levantar(Transportador, "OnKeyPress", Digito)
                        Assert.Equal("5"c, Digito.KeyChar)

                        ' A supplier shows its name; an entity that is no supplier holds the focus with an error.
                        Assert.False(Tela_Teste.Sair_Do_Campo(Fornecedor, "5"))
                        Assert.Equal("FORNECEDOR CINCO", Campo("lblFornecedor").Text)
                        Assert.Equal("", Erros.GetError(Fornecedor))
                        Assert.True(Tela_Teste.Sair_Do_Campo(Fornecedor, "6"))
                        Assert.Equal("FORNECEDOR CINCO", Campo("lblFornecedor").Text)
                        Assert.NotEqual("", Erros.GetError(Fornecedor))
                        Assert.False(Tela_Teste.Sair_Do_Campo(Transportador, "6"))
                        Assert.Equal("TRANSPORTADORA SEIS", Campo("lblTransportador").Text)
                        ' An emptied field drops its description.
                        Assert.False(Tela_Teste.Sair_Do_Campo(Transportador, ""))
                        Assert.Equal("", Campo("lblTransportador").Text)

                        ' Sea transport opens the AFRMM; another way closes and empties it.
                        Dim Via = CType(Campo("cmbViaTransporte"), ComboBox)
                        Dim Afrmm = Campo("txtValorAfrmm")
                        Via.SelectedIndex = 1
                        Assert.True(Afrmm.Enabled)
                        Afrmm.Text = "150"
                        Via.SelectedIndex = 7
                        Assert.False(Afrmm.Enabled)
                        Assert.Equal("", Afrmm.Text)

                        ' An import on account and order names the acquirer; on own account it does not.
                        Dim Forma = CType(Campo("cmbFormaImportacao"), ComboBox)
                        Forma.SelectedIndex = 2
                        Assert.True(Campo("txtAdquirente").Enabled)
                        Assert.True(Campo("btnAdquirente").Enabled)
                        Forma.SelectedIndex = 1
                        Assert.False(Campo("txtAdquirente").Enabled)

                        ' Values are written back with two decimals; text that is no number holds the focus.
                        Assert.False(Tela_Teste.Sair_Do_Campo(CType(Campo("txtValorFrete"), TextBox), "1234.5"))
                        Assert.Equal(Format(1234.5, "Standard"), Campo("txtValorFrete").Text)
                        Assert.True(Tela_Teste.Sair_Do_Campo(CType(Campo("txtValorFrete"), TextBox), "abc"))
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_ENTIDADES")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
    End Sub

End Class
