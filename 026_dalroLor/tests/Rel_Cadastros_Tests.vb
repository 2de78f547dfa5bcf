Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The registration reports screen (frm_Rel_Cadastros): the record-selection formula its users report hands to the
''' report (Ds_Formula_Relatorio). No database is needed: the report and layout combos are left empty, so no layout
''' opens.
''' </summary>
Public Class Rel_Cadastros_Tests

    ''' <summary>
    ''' The users report shows the user filter (txt_Usuario_Compromisso, looked up by CD_CODUSUARIO); with user 7 typed
    ''' there and the seller field empty, the formula keeps only user 7.
    ''' </summary>
    <Fact>
    Public Sub Relatorio_de_usuarios_filtra_pelo_usuario_informado()
        Dim Formula As String = Nothing
        Dim Mostradas = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Variaveis.Ds_Formula_Relatorio = ""
                    Using Tela As New frm_Rel_Cadastros
                        Achar(Of Control)(Tela, "txt_DtInicial").Text = "01/01/2026"
                        Achar(Of Control)(Tela, "txt_DtFinal").Text = "31/01/2026"
                        Achar(Of Control)(Tela, "txt_Vendedor").Text = ""
                        Achar(Of Control)(Tela, "txt_Usuario_Compromisso").Text = "7"
                        Tela.Usuarios()
                        Formula = Variaveis.Ds_Formula_Relatorio
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal("{SEL_USUARIOS.CD_CODUSUARIO} > 0 AND {SEL_USUARIOS.CD_CODUSUARIO} = 7", Formula)
    End Sub

End Class
