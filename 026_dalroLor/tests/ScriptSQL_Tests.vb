Imports System.Reflection
Imports dalroLor

''' <summary>
''' The SQL script screen (frm_ScriptSQL) as it runs a script the user pasted, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class ScriptSQL_Tests

    ''' <summary>
    ''' With no ready-made script chosen and "Remover Instruções Database Comparer" checked, the user runs a
    ''' comparer script: an insert into column CD_GOVERNO, then a GO line. The row is inserted; only the GO line
    ''' is dropped.
    ''' </summary>
    <Fact>
    Public Sub Script_do_comparador_perde_so_as_linhas_GO()
        Dim Gravados As String() = Nothing
        Tela_Teste.Na_Filial("script_go",
            "CREATE TABLE SCRIPT_ALVO (CD_GOVERNO INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_ScriptSQL)()
                    Achar(Of ComboBox)(Tela, "cmb_Scripts").SelectedIndex = 0
                    Achar(Of CheckBox)(Tela, "X_DatabaseComparer").Checked = True
                    Achar(Of TextBox)(Tela, "txt_Script").Text = "INSERT INTO SCRIPT_ALVO (CD_GOVERNO) VALUES (7);" & vbCrLf & "GO" & vbCrLf
                    GetType(frm_ScriptSQL).GetMethod("Executar_Script", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Gravados = Tela_Teste.Linhas("SELECT CD_GOVERNO FROM SCRIPT_ALVO")
            End Sub)
        Assert.Equal({"7"}, Gravados)
    End Sub

End Class
