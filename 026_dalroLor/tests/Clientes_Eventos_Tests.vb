Imports dalroLor

''' <summary>
''' The client events screen (frm_Clientes_Eventos) as a user fills it, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Clientes_Eventos_Tests

    ''' <summary>
    ''' Contact 7 of client 10 has a name and an e-mail but no phone on record. Typing 7 in the contact field and
    ''' leaving it fills the contact's name and e-mail, blanks the phone, and shows no error.
    ''' </summary>
    <Fact>
    Public Sub Contato_sem_telefone_preenche_nome_e_email()
        Dim Nome As String = Nothing, Email As String = Nothing, Telefone As String = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("eventos_contato",
            "CREATE TABLE TBL_ENTIDADES_CONTATOS (CD_CONTATO INT, CD_ENTIDADE INT, DS_CONTATO VARCHAR(60), NR_DDD VARCHAR(3), " &
            "NR_TELEFONE VARCHAR(15), DS_EMAIL VARCHAR(60)); " &
            "INSERT INTO TBL_ENTIDADES_CONTATOS VALUES (7, 10, 'MARIA SOUZA', NULL, NULL, 'maria@cliente.com.br')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Clientes_Eventos
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Nr_Telefone").Text = "3333-0000"
                    Tela_Teste.Achar(Of Control)(Tela, "ed_Cliente").Text = "10"
                    Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Contato"), "7")
                    Nome = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Contato_Digitado").Text
                    Email = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Email").Text
                    Telefone = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Nr_Telefone").Text
                End Using
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("MARIA SOUZA|maria@cliente.com.br|", Nome & "|" & Email & "|" & Telefone)
    End Sub

End Class
