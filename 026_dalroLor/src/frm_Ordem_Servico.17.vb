' Computes a material's consumption quantity from a rule expression. It first reads the material's
' dimensional properties from SEL_MATERIAIS and substitutes them for the rule's placeholders. It
' then has the database evaluate the resulting arithmetic with a bare SELECT. Both queries run in
' sequence on the shared ConexaoBd.CnBanco connection through Abrir_RecordSet, and failures are
' reported through Trata_Erros.
Imports dalroLor.Procedures
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports jalneMex.Procedures
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Reflection
Partial Public Class frm_Ordem_Servico

#Region "Declarações"

    ''' <summary>
    ''' Nr_Quantidade is the fallback result, returned as passed when the calculation query yields
    ''' no row or anything throws.
    ''' </summary>
    Private Function Get_Regra_Consumo_Sem_Tabela(ByVal Cod_Material As String, ByVal Ds_Regra As String, ByVal Nr_Quantidade As String) As String

        Dim Rg_Tabela As ADODB.Recordset = Nothing

        Dim Psql_Script As String = String.Empty

        ' These are Strings seeded with 0, so each starts as "0"; if the material is not found,
        ' its placeholders are replaced by "0".
        Dim Nr_Tabela_Largura As String = 0
        Dim Nr_Tabela_Altura As String = 0
        Dim Nr_Tabela_Calculo_Quantidade_Peso As String = 0
        Dim Nr_Tabela_Comprimento As String = 0
        Dim Nr_Tabela_Densidade As String = 0
        Dim Nr_Tabela_Espessura As String = 0
        Dim Nr_Tabela_Indice As String = 0

        ' Nothing assigns these three, so their placeholders are always replaced by "0".
        Dim Nr_Tabela_Quantidade_Calculo As String = 0
        Dim Nr_Tabela_Altura_Material As String = 0
        Dim Nr_Tabela_Largura_Material As String = 0

        Try

            'Ler as propriedades do Material
            Rg_Tabela = New ADODB.Recordset
            With Rg_Tabela

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' checks below rely on.
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' CLng(Val(...)) turns the code into a whole number: "12abc" gives 12, and non-numeric
            ' text gives 0.
            Psql_Script = "SELECT " & _
            "NR_LARGURA, " & _
            "NR_ALTURA, " & _
            "NR_INDICE_CALCULO_QUANTIDADE_PESO, " & _
            "NR_COMPRIMENTO, " & _
            "NR_DENSIDADE, " & _
            "NR_ESPESSURA, " & _
            "NR_INDICE " & _
            "FROM " & _
            "DBO.SEL_MATERIAIS " & _
            "WHERE (CD_MATERIAL = " & CLng(Val(Cod_Material)) & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rg_Tabela, Psql_Script)

            Psql_Script = String.Empty

            If Rg_Tabela.RecordCount > 0 Then
                Nr_Tabela_Largura = Rg_Tabela.Fields("NR_LARGURA").Value
                Nr_Tabela_Altura = Rg_Tabela.Fields("NR_ALTURA").Value
                Nr_Tabela_Calculo_Quantidade_Peso = Rg_Tabela.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                Nr_Tabela_Comprimento = Rg_Tabela.Fields("NR_COMPRIMENTO").Value
                Nr_Tabela_Densidade = Rg_Tabela.Fields("NR_DENSIDADE").Value
                Nr_Tabela_Espessura = Rg_Tabela.Fields("NR_ESPESSURA").Value
                Nr_Tabela_Indice = Rg_Tabela.Fields("NR_INDICE").Value
            End If

            Rg_Tabela.Close()
            Rg_Tabela = Nothing

            ' Each placeholder is replaced by plain text, so the rule must form a valid SQL
            ' arithmetic expression once every token is substituted.
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Tabela_Quantidade_Calculo)

            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Tabela_Altura_Material)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Tabela_Largura_Material)

            'Para os materiais
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Tabela_Largura)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Tabela_Altura)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Tabela_Calculo_Quantidade_Peso)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Tabela_Comprimento)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Tabela_Densidade)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Tabela_Espessura)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Tabela_Indice)

            ' DoEvents lets the status bar repaint before the second query blocks the form.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            Rg_Tabela = New ADODB.Recordset
            With Rg_Tabela

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Commas become dots so decimals written with a comma become SQL literals. For
            ' example, "@NR_LARGURA_PRODUTO * @NR_ALTURA_PRODUTO" with width 1,5 and height 2
            ' becomes "SELECT 1.5 * 2 AS NR_CALCULO", which returns 3.0. Every comma in the
            ' expression is replaced, not only decimal separators.
            Psql_Script = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rg_Tabela, Psql_Script)

            Psql_Script = String.Empty

            If Rg_Tabela.RecordCount > 0 Then
                ' The computed value is stored back into the String Nr_Quantidade, so the caller
                ' receives its text form.
                Nr_Quantidade = Rg_Tabela.Fields("NR_CALCULO").Value
            End If

            Rg_Tabela.Close()
            Rg_Tabela = Nothing

            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade

        Catch ex As Exception

            ' Releases whichever recordset was open when the failure happened.
            Fechar_Recordset(Rg_Tabela)

            Trata_Erros(ex.Message + vbNewLine +
                        "Natureza do Evento: " +
                        System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade

        End Try

    End Function

#End Region

End Class
