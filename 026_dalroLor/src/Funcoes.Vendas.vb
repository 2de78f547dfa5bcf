Imports System.Reflection
Imports System.Windows.Forms

Partial Module Funcoes

    ''' <summary>
    ''' True when every item of the document (table and filter of its items, e.g.
    ''' "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = 10") has a nature of operation with a CFOP.
    ''' Otherwise the items without one are listed to the user and False is returned.
    ''' </summary>
    Public Function Busca_CFOP_Lancamento(ByVal Tabela As String, ByVal Filtro As String) As Boolean
        Dim Itens = Tabela_Recordset(Executar_Consulta("SELECT I.CD_ITEM, I.DS_MATERIAL FROM DBO." & Tabela & " I " &
                                                        "LEFT JOIN DBO.TBL_CME C ON C.CD_CME = I.CD_CME " &
                                                        "WHERE (" & Filtro & ") AND ISNULL(CAST(C.CD_CFOP AS VARCHAR(10)), '') = '' ORDER BY I.CD_ITEM"))
        If Itens.Rows.Count = 0 Then Return True

        MsgBox("Existem Itens sem CFOP Cadastrada! Verifique a Natureza de Operação dos Itens:" & vbNewLine &
               String.Join(vbNewLine, Itens.Rows.Cast(Of DataRow)().Select(Function(r) "Item " & r("CD_ITEM").ToString() & " - " & r("DS_MATERIAL").ToString())),
               MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Return False
    End Function

    ''' <summary>The PDV settings (TBL_PDV_CONFIGURACOES) of the company and branch; an empty table when there are none.</summary>
    Public Function Get_Configuracoes_PDV(ByVal Cd_Empresa As Object, ByVal Cd_Filial As Object) As DataSet
        Dim Ds As New DataSet
        Ds.Tables.Add(Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_PDV_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?",
                                                         CLng(Val(Cd_Empresa)), CLng(Val(Cd_Filial)))))
        Return Ds
    End Function

    ''' <summary>
    ''' The user's column settings of the product search (TBL_CONFIGURACOES_PESQUISAS of frm_PesqMateriais),
    ''' handed to the repository that builds the search's SQL.
    ''' </summary>
    Public Function BuscarConfiguracaoPesquisaProdutos() As DataTable
        Return Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE DS_FORM_PESQUISA = ? AND CD_CODUSUARIO = ? ORDER BY CD_INDICE_COLUNA",
                                                  "frm_PesqMateriais", CLng(Val(Codigo_Usuario))))
    End Function

End Module

Partial Module Procedures

    ''' <summary>
    ''' A short pause before a number is read and taken (next invoice number, "nosso número"), so that
    ''' stations generating at the same moment do not read the same value.
    ''' </summary>
    Public Sub Aguarda_Tempo()
        Dim Fim As Date = Now.AddMilliseconds(New Random().Next(200, 1000))
        Do While Now < Fim
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Fills a combo with items that have Codigo and Descricao (CodigoDescricaoGenerico,
    ''' ItemEnumerador...), the value being Codigo. With Exibir_Codigo the text is "code - description",
    ''' the code padded with zeros to Digitos_Codigo digits. The given code is selected when it is in
    ''' the list; otherwise the first item with Selecionar_Primeiro, else none.
    ''' </summary>
    Public Sub AtualizarDadosComboBox(ByVal Combo As ComboBox, ByVal Itens As IEnumerable, ByVal Codigo_Selecionado As Object,
                                      ByVal Exibir_Codigo As Boolean, ByVal Selecionar_Primeiro As Boolean, ByVal Digitos_Codigo As Integer)
        Dim Tabela As New DataTable
        Tabela.Columns.Add("Codigo", GetType(Integer))
        Tabela.Columns.Add("Descricao", GetType(String))
        If Itens IsNot Nothing Then
            For Each Item As Object In Itens
                Dim Codigo As Integer = CInt(Item.Codigo)
                Tabela.Rows.Add(Codigo, If(Exibir_Codigo, Codigo.ToString().PadLeft(Digitos_Codigo, "0"c) & " - ", "") & CStr(Item.Descricao))
            Next
        End If

        Combo.DataSource = Nothing
        Combo.DisplayMember = "Descricao"
        Combo.ValueMember = "Codigo"
        Combo.DataSource = Tabela

        Dim Selecionado As Integer = -1
        If Codigo_Selecionado IsNot Nothing Then
            Dim Codigo As Integer = CInt(Codigo_Selecionado)
            Selecionado = Tabela.Rows.IndexOf(Tabela.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) CInt(r("Codigo")) = Codigo))
        End If
        If Selecionado < 0 AndAlso Selecionar_Primeiro AndAlso Tabela.Rows.Count > 0 Then Selecionado = 0
        Combo.SelectedIndex = Selecionado
    End Sub

    ''' <summary>
    ''' Before the items in TMP_IMPORTAR_LANCAMENTOS become invoice items: the item observations go
    ''' along only when the settings of the origin say so (Origem 0: quotes, X_Exportar_Obs_Item_Orcamento;
    ''' 1: orders, X_Exportar_Obs_Item_Pedido; 2: pre-sales, always). Otherwise they are cleared.
    ''' </summary>
    Public Sub Verifica_Importa_Obs_Item(ByVal Formulario As Form, Optional ByVal Origem As Integer = 0)
        Try
            Dim Exportar As Boolean
            Select Case Origem
                Case 0 : Exportar = X_Exportar_Obs_Item_Orcamento
                Case 1 : Exportar = X_Exportar_Obs_Item_Pedido
                Case Else : Exportar = True
            End Select
            If Exportar Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Observações dos Itens."
            Application.DoEvents()
            Executar_Consulta("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET DS_OBS = NULL WHERE CD_USUARIO = ?", CLng(Val(Codigo_Usuario)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With commission targets (TBL_EMPRESAS_FILIAIS_METAS_COMISSAO), the item's commission follows the
    ''' target of the product's subgroup for this year: the row with the smallest discount not below the
    ''' item's discount gives PR_COMISSAO, written to the screen's txt_PrComissao.
    ''' </summary>
    Public Sub Get_Comissao_Metas(ByVal Formulario As Form, ByVal Cd_Produto As String, ByVal Pr_Comissao As String, ByVal Pr_Desconto As String)
        Try
            If Not IsNumeric(Cd_Produto) Then Exit Sub
            Dim Desconto As Double = If(IsNumeric(Pr_Desconto), CDbl(Pr_Desconto), 0)
            Dim Metas = Tabela_Recordset(Executar_Consulta("SELECT TOP 1 M.PR_COMISSAO FROM DBO.TBL_EMPRESAS_FILIAIS_METAS_COMISSAO M " &
                                                           "INNER JOIN DBO.TBL_MATERIAIS P ON P.CD_SUBGRUPO = M.CD_SUBGRUPO " &
                                                           "WHERE M.CD_EMPRESA = ? AND M.CD_FILIAL = ? AND M.NR_ANO = ? AND P.CD_MATERIAL = ? AND M.PR_DESCONTO >= ? " &
                                                           "ORDER BY M.PR_DESCONTO",
                                                           CLng(Val(Codigo_Empresa)), CLng(Val(Codigo_Filial)), CLng(Year(Now)), CLng(Cd_Produto), Desconto))
            If Metas.Rows.Count = 0 OrElse Not IsNumeric(Metas.Rows(0)("PR_COMISSAO")) Then Exit Sub

            Dim Comissao As Double = CDbl(Metas.Rows(0)("PR_COMISSAO"))
            Dim Campo() As Control = Formulario.Controls.Find("txt_PrComissao", True)
            If Campo.Length > 0 Then Campo(0).Text = Format(Comissao, "#,##0.00")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try
    End Sub

End Module
