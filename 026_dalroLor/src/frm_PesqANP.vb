Imports System.Data.OleDb

''' <summary>
''' The ANP/I-SIMP support sheets searched from frm_Materiais_Dados_Adicionais: the workbooks in
''' "Tabelas Apoio" beside the program (T011 operations, T012 products, T015 units) read through
''' Jet, with the sheets and columns the screen's own Validating lookups read.
''' </summary>
Public MustInherit Class Pesquisa_ANP
    Inherits Pesquisa_Lista

    Private ReadOnly Prefixo_Arquivo As String

    Protected Sub New(ByVal Titulo As String, ByVal Prefixo_Arquivo As String, ByVal Campo_Codigo As String, ByVal Campo_Descricao As String)
        MyBase.New(Titulo, Campo_Codigo, Campo_Descricao)
        Me.Prefixo_Arquivo = Prefixo_Arquivo
    End Sub

    ''' <summary>The sheet rows, read from the first workbook of "Tabelas Apoio" whose name starts with the table's prefix.</summary>
    Protected Overrides Function Ler_Linhas(ByVal Sql As String, ByVal Valores As List(Of Object)) As DataTable
        Dim Pasta As String = My.Application.Info.DirectoryPath & "\Tabelas Apoio"
        Dim Arquivo As String = IO.Directory.GetFiles(Pasta).Select(Function(f) IO.Path.GetFileName(f)).FirstOrDefault(Function(f) Mid(f, 1, 4) = Prefixo_Arquivo)
        Dim Tabela As New DataTable
        If Arquivo Is Nothing Then
            MsgBox("Tabela de Apoio ANP [" & Me.Text & "] não Encontrada!", vbExclamation, My.Application.Info.Title)
            Return Tabela
        End If
        Dim Conexao As String = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & Pasta & "\" & Arquivo & ";Extended Properties=Excel 8.0;"
        Using Adaptador As New OleDbDataAdapter(Sql, Conexao)
            For Each Valor In Valores
                Adaptador.SelectCommand.Parameters.AddWithValue("?", Valor)
            Next
            Adaptador.Fill(Tabela)
        End Using
        Return Tabela
    End Function

End Class

''' <summary>ANP products (T012, sheet Produto): the code (F6) goes to txt_Codigo_ANP, the description (F5) to txtDescricaoANP.</summary>
Public Class frm_PesqANP_Produtos
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Produtos ANP", "T012", "F6", "F5")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT F6, F5 FROM [Produto$] WHERE ([ANPT012-SIMP] <> 'Família')"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Codigo = Chamou.Controls.Find("txt_Codigo_ANP", True).FirstOrDefault()
        Dim Descricao = Chamou.Controls.Find("txtDescricaoANP", True).FirstOrDefault()
        If Codigo IsNot Nothing Then Codigo.Text = Convert.ToString(Linha_Escolhida.Cells("F6").Value)
        If Descricao IsNot Nothing Then Descricao.Text = Convert.ToString(Linha_Escolhida.Cells("F5").Value)
        If Codigo IsNot Nothing Then Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub
End Class

''' <summary>ANP units of measure (T015, sheet Unidade Medida): the code goes to txt_Unidade_ANP.</summary>
Public Class frm_PesqANP_Unidades_Medida
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Unidades de Medida ANP", "T015", "ANPT015-SIMP", "Codigos_de_unidades_de_medida_20100701")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT [ANPT015-SIMP], Codigos_de_unidades_de_medida_20100701 FROM [Unidade Medida$] WHERE ([ANPT015-SIMP] <> 'Código')"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Codigo = Chamou.Controls.Find("txt_Unidade_ANP", True).FirstOrDefault()
        If Codigo Is Nothing Then Exit Sub
        Codigo.Text = Convert.ToString(Linha_Escolhida.Cells("ANPT015-SIMP").Value)
        Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub
End Class

''' <summary>
''' ANP operations (T011, sheet Operação): the code (F6) comes back in Codigo_Pesquisado, which the
''' caller writes to txtOperacaoProducao, and goes to the opener's operation field; F7 is taken as the operation's description.
''' </summary>
Public Class frm_PesqANP_Operacoes
    Inherits Pesquisa_ANP

    Public Sub New()
        MyBase.New("Pesquisa de Operações ANP", "T011", "F6", "F7")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT F6, F7 FROM [Operação$] WHERE ([ANPT011-SIMP] <> 'Cod. Agente ANP')"
    End Function

    ''' <summary>The code goes to the opener's operation field: txtOperacaoProducao, or txt_Operacao_ANP (frm_Nome suffix "_Nao_Regulado": txt_Operacao_ANP_Nao_Regulados).</summary>
    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Nome As String = If(Nome_Chamou.EndsWith("_Nao_Regulado"), "txt_Operacao_ANP_Nao_Regulados", "txt_Operacao_ANP")
        Dim Codigo = Chamou.Controls.Find("txtOperacaoProducao", True).Concat(Chamou.Controls.Find(Nome, True)).FirstOrDefault()
        If Codigo Is Nothing Then Exit Sub
        Codigo.Text = Convert.ToString(Linha_Escolhida.Cells("F6").Value)
        Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub
End Class
