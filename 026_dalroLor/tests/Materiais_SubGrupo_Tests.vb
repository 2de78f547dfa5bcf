Imports System.Reflection
Imports dalroLor

''' <summary>
''' The subgroup screen (frm_Materiais_SubGrupo) as it opens, against a schema of this test in the PostgreSQL test
''' database.
''' </summary>
Public Class Materiais_SubGrupo_Tests

    ''' <summary>
    ''' The user opens the subgroup screen: its subgroup recordset is bound to the program's connection with a client
    ''' cursor, ready for the searches and saves that follow.
    ''' </summary>
    <Fact>
    Public Sub Abrir_a_tela_prepara_o_recordset_do_subgrupo()
        Dim Subgrupo As ADODB.Recordset = Nothing
        Tela_Teste.Na_Filial("subgrupo_abrir", "CREATE TABLE SEM_SUBGRUPO (CD_SUBGRUPO INT)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Materiais_SubGrupo
                    Levantar(Tela, "OnLoad", EventArgs.Empty)
                    Subgrupo = CType(GetType(frm_Materiais_SubGrupo).GetField("TbSubGrupo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
                End Using
            End Sub)
        Assert.NotNull(Subgrupo)
        Assert.Equal(ADODB.CursorLocationEnum.adUseClient, Subgrupo.CursorLocation)
    End Sub

End Class
