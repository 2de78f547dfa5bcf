Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branch settings the search uses: whether items show their sales name
    ''' (X_NOME_VENDA_MATERIAIS) and the number of decimals of quantities
    ''' (NR_CASAS_DECIMAIS_QUANTIDADES, 2 when unset).
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Dim filial As ADODB.Recordset = Nothing
        Try
            st_Pesquisa.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            X_Nome_Venda_Produto = False
            Numero_Casas_Decimais_Quantidade = 2

            filial = Executar_Consulta("SELECT X_NOME_VENDA_MATERIAIS, NR_CASAS_DECIMAIS_QUANTIDADES FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?",
                                       CLng(Variaveis.Codigo_Filial), CLng(Variaveis.Codigo_Empresa))
            If Not filial.EOF Then
                If Not IsDBNull(filial.Fields("X_NOME_VENDA_MATERIAIS").Value) Then X_Nome_Venda_Produto = CBool(filial.Fields("X_NOME_VENDA_MATERIAIS").Value)
                If IsNumeric(filial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then Numero_Casas_Decimais_Quantidade = CInt(filial.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If filial IsNot Nothing AndAlso filial.State = ADODB.ObjectStateEnum.adStateOpen Then filial.Close()
            st_Pesquisa.Text = "Pronto."
        End Try
    End Sub

    ''' <summary>
    ''' On a tab change, the data of that tab that is loaded for the whole result at once (branch
    ''' stock, sale values per payment method) is read again, then the tab's grid follows the
    ''' current row.
    ''' </summary>
    Private Sub PesquisarDadosSecundarios()
        Try
            If dgv_Pesquisa.RowCount <= 0 OrElse tab_Principal.SelectedTab Is Nothing Then Exit Sub

            Select Case tab_Principal.SelectedTab.Text
                Case "Estoque por Filial"
                    If X_Exibir_Estoque Then Call PesquisarDadosEstoqueFilial()
                Case "Valor Venda/Indíce Fr. Pagto."
                    Call PesquisarDadosFormaPagamento()
            End Select

            Call PesquisarGridSecundaria()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
