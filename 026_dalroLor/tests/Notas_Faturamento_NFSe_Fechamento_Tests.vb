Imports dalroLor

''' <summary>
''' The service invoice screen (frm_Notas_Faturamento_NFSe), as a user drives it, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by
''' closing it, which is no "No".
''' </summary>
Public Class Notas_Faturamento_NFSe_Fechamento_Tests

    Private Const Esquema As String = "notas_faturamento_nfse_fechamento_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which is dropped after.</summary>
    Private Shared Function Com_Banco(Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>
    ''' A user closes the screen and answers the save prompt with Cancel: the close is cancelled, so the screen and
    ''' its edits stay.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_ao_fechar_mantem_a_tela()
        Dim Fechamento As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Dim Mensagens = Com_Banco(
            Sub()
                Using Tela As New frm_Notas_Faturamento_NFSe
                    Tela_Teste.Levantar(Tela, "OnFormClosing", Fechamento)
                End Using
            End Sub)
        Assert.Contains("Deseja salvar as alterações ?", Mensagens)
        Assert.True(Fechamento.Cancel)
    End Sub

End Class
