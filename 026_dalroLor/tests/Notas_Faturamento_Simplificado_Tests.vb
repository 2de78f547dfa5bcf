Imports System.Reflection
Imports dalroLor

''' <summary>
''' The simplified invoice screen (frm_Notas_Faturamento_Simplificado), against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO.). Each message box is answered by closing it.
''' </summary>
Public Class Notas_Faturamento_Simplificado_Tests

    Private Const Esquema As String = "notas_faturamento_simplificado_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, Function(Sql) Replace(Sql, "DBO.", "", Compare:=CompareMethod.Text), Acao)
    End Function

    ''' <summary>
    ''' Only the discount typed on an invoice: the screen marks its values as changed, so saving writes the discount
    ''' (VL_DESCONTO is written only when that mark is set).
    ''' </summary>
    <Fact>
    Public Sub Desconto_digitado_marca_os_valores_para_gravar()
        Dim Alterou As Boolean
        Com_Banco("SELECT 1",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Notas_Faturamento_Simplificado)()
                    Dim Marca = GetType(frm_Notas_Faturamento_Simplificado).GetField("X_Alterou_Valores", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Marca.SetValue(Tela, False)
                    Achar(Of TextBox)(Tela, "txt_VlDesconto").Text = "10,00"
                    Alterou = CBool(Marca.GetValue(Tela))
                End Using
            End Sub)
        Assert.True(Alterou)
    End Sub

End Class
