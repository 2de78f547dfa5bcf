''' <summary>
''' Procedures.Trata_Erros turns an error text and a screen name into what the user is shown, and
''' each test checks one case. A REFERENCE-constraint conflict gives a single message that names the
''' related table and says IMPOSSÍVEL EXCLUIR, and it records the screen in Variaveis.frm_Nome. A
''' "SQLSERVER - " prefix is dropped, and the status bar text follows the message. A SelectedIndex
''' error shows nothing. The constructor gives Variaveis.st_Status a fresh label for each test.
''' </summary>
Public Class Trata_ErrosTests

    Public Sub New()
        Variaveis.st_Status = New ToolStripStatusLabel
    End Sub

    <Fact>
    Public Sub Conflito_de_Exclusao_Mostra_a_Tabela_Relacionada()
        Using Dialogos As New Fecha_Dialogos
            Procedures.Trata_Erros("The DELETE statement conflicted with the REFERENCE constraint ""FK_ITENS_PEDIDOS"". The conflict occurred in database ""EMPRESA"", table ""dbo.TBL_PEDIDOS_ITENS"", column 'CD_PEDIDO'.", "frm_Pedidos")

            Assert.Equal(1, Dialogos.Textos.Count)
            Assert.Contains("Tabela Relacionada: ""TBL_PEDIDOS_ITENS""", Dialogos.Textos(0))
            Assert.Contains("IMPOSSÍVEL EXCLUIR.", Dialogos.Textos(0))
            Assert.Equal("frm_Pedidos", Variaveis.frm_Nome)
        End Using
    End Sub

    <Fact>
    Public Sub Mensagem_do_Servidor_Perde_o_Prefixo()
        Using Dialogos As New Fecha_Dialogos
            Procedures.Trata_Erros("SQLSERVER - Limite de crédito excedido.", "frm_Pedidos")

            Assert.Equal(1, Dialogos.Textos.Count)
            Assert.StartsWith("Limite de crédito excedido." & vbNewLine & "BARRA STATUS: ", Dialogos.Textos(0))
        End Using
    End Sub

    <Fact>
    Public Sub Erro_de_SelectedIndex_Nao_Mostra_Nada()
        Using Dialogos As New Fecha_Dialogos
            Procedures.Trata_Erros("InvalidArgument=Value of '0' is not valid for 'SelectedIndex'.", "frm_Pedidos")

            ' Lets any pending timer tick run, so a dialog that opened late would still be caught
            ' and recorded before the empty check.
            Application.DoEvents()
            Assert.Empty(Dialogos.Textos)
        End Using
    End Sub

End Class
