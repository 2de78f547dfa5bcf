Imports System.Reflection

Partial Public Module Procedures

#Region "PAF-ECF - REGISTRO D4 (LOG DE ALTERAÇÃO DOS ITENS DO DAV)"

    ''' <summary>
    ''' Grava em TBL_LOG_PAF_ECF_D4 o registro D4 do PAF-ECF para um item do DAV (orçamento ou ordem de
    ''' serviço): o item como está na sua tabela, com o tipo da alteração. Tipo 0 (ou X_Alteracao falso)
    ''' é inclusão (I), 1 é alteração (A) e 2 é exclusão (E); a exclusão é gravada antes do item sair.
    ''' Só grava com o PAF-ECF ligado na filial (X_PAF_ECF).
    ''' Origem: ORCAMENTO_ITEM, ORCAMENTO_SERVICO, ORDEM_SERVICO_ITEM ou ORDEM_SERVICO_SERVICOS.
    ''' </summary>
    Public Sub Atualiza_Registro_D4(ByVal Cod_Lancamento As Object, ByVal Cod_Item As Object, ByVal Ds_Origem As String,
                                    Optional ByVal X_Alteracao As Boolean = False, Optional ByVal Nr_Tipo As Integer = 0)
        Try
            If Not X_PAF_ECF Then Exit Sub
            If Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Cod_Item) Then Exit Sub

            Dim Tabela As String, Chave As String, Campo_Produto As String, Campo_Descricao As String, Campo_Aliquota As String
            Select Case UCase(Trim(Ds_Origem))
                Case "ORCAMENTO_ITEM"
                    Tabela = "TBL_ORCAMENTOS_ITENS" : Chave = "CD_ORCAMENTO" : Campo_Produto = "CD_MATERIAL" : Campo_Descricao = "DS_MATERIAL" : Campo_Aliquota = "AL_ICMS"
                Case "ORCAMENTO_SERVICO"
                    Tabela = "TBL_ORCAMENTOS_SERVICOS" : Chave = "CD_ORCAMENTO" : Campo_Produto = "CD_SERVICO" : Campo_Descricao = "DS_SERVICO" : Campo_Aliquota = "AL_ISS"
                Case "ORDEM_SERVICO_ITEM"
                    Tabela = "TBL_ORDEM_SERVICO_ITENS" : Chave = "CD_ORDEM" : Campo_Produto = "CD_MATERIAL" : Campo_Descricao = "DS_MATERIAL" : Campo_Aliquota = "AL_ICMS"
                Case "ORDEM_SERVICO_SERVICOS"
                    Tabela = "TBL_ORDEM_SERVICO_SERVICOS" : Chave = "CD_ORDEM" : Campo_Produto = "CD_SERVICO" : Campo_Descricao = "DS_SERVICO" : Campo_Aliquota = "AL_ISS"
                Case Else
                    Exit Sub
            End Select

            Dim Ds_Tipo As String = "I"
            If Nr_Tipo = 2 Then
                Ds_Tipo = "E"
            ElseIf X_Alteracao AndAlso Nr_Tipo <> 0 Then
                Ds_Tipo = "A"
            End If

            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO." & Tabela & " WHERE " & Chave & " = ? AND CD_ITEM = ?", CLng(Cod_Lancamento), CLng(Cod_Item))
            If Tb.RecordCount = 0 Then
                Tb.Close()
                Exit Sub
            End If

            Executar_Consulta("INSERT INTO DBO.TBL_LOG_PAF_ECF_D4 (CD_LANCAMENTO, CD_ITEM, DS_ORIGEM, DS_TIPO_ALTERACAO, CD_PRODUTO, DS_PRODUTO, DS_UNIDADE, " &
                              "NR_QUANTIDADE, VL_UNITARIO, VL_DESCONTO, VL_TOTAL, NR_SITTRIBUTARIA_ECF, AL_IMPOSTO, X_CANCELADO, CD_USUARIO, CD_FILIAL, CD_EMPRESA, DT_ALTERACAO) " &
                              "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, GETDATE())",
                              CLng(Cod_Lancamento), CLng(Cod_Item), UCase(Trim(Ds_Origem)), Ds_Tipo,
                              CLng(Valor_Campo_D4(Tb, Campo_Produto, 0)), CStr(Valor_Campo_D4(Tb, Campo_Descricao, "")), CStr(Valor_Campo_D4(Tb, "DS_UNIDADE", "")),
                              CDbl(Valor_Campo_D4(Tb, "NR_QUANTIDADE", 0)), CDbl(Valor_Campo_D4(Tb, "VL_UNITARIO", 0)), CDbl(Valor_Campo_D4(Tb, "VL_DESCONTO", 0)),
                              CDbl(Valor_Campo_D4(Tb, "VL_TOTAL", 0)), CStr(Valor_Campo_D4(Tb, "NR_SITTRIBUTARIA_ECF", "")), CDbl(Valor_Campo_D4(Tb, Campo_Aliquota, 0)),
                              CStr(If(CBool(Valor_Campo_D4(Tb, "X_CANCELADO", False)), "S", "N")), Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
            Tb.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>Valor da coluna do item; Padrao quando a tabela não tem a coluna ou ela está nula.</summary>
    Private Function Valor_Campo_D4(ByVal Tb As ADODB.Recordset, ByVal Campo As String, ByVal Padrao As Object) As Object
        For i As Integer = 0 To Tb.Fields.Count - 1
            If String.Equals(Tb.Fields(i).Name, Campo, StringComparison.OrdinalIgnoreCase) Then
                If IsDBNull(Tb.Fields(i).Value) OrElse Tb.Fields(i).Value Is Nothing Then Return Padrao
                Return Tb.Fields(i).Value
            End If
        Next
        Return Padrao
    End Function

#End Region

#Region "LEI DA TRANSPARÊNCIA (LEI 12.741/2012)"

    ''' <summary>
    ''' Valor aproximado dos tributos do item de produto da nota de faturamento: alíquota do material
    ''' (TBL_MATERIAIS.NR_ALIQUOTA_TRIBUTOS_NF) ou, sem ela, a do NCM (TBL_MATERIAIS_NCM), sobre o
    ''' VL_TOTAL do item. Grava NR_ALIQUOTA_TRIBUTOS_NF e VL_TRIBUTOS_NF no item e soma a nota. No método
    ''' por item (Nr_Metodo_Gerar_Obs_Lei_Transparencia 0) o texto do valor vai às informações adicionais
    ''' do item, se ainda não estiver nelas nem em Ds_Obs. Sem padrão configurado nada é feito.
    ''' </summary>
    Public Sub Lei_Transparencia_Itens(ByVal Formulario As Form, ByVal Ds_Obs As String, ByVal Cod_Lancamento As Object, ByVal Cod_Item As Object)
        Try
            If Nr_Padrao_Lei_Transparencia = 0 Then Exit Sub
            If Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Cod_Item) Then Exit Sub

            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT ITENS.VL_TOTAL, ISNULL(ITENS.DS_INFO_ADICIONAL_NFE, '') AS DS_INFO_ADICIONAL_NFE, " &
                                                          "ISNULL(MATERIAIS.NR_ALIQUOTA_TRIBUTOS_NF, 0) AS AL_MATERIAL, ISNULL(NCM.NR_ALIQUOTA_TRIBUTOS_NF, 0) AS AL_NCM " &
                                                          "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS ITENS " &
                                                          "LEFT JOIN DBO.TBL_MATERIAIS MATERIAIS ON MATERIAIS.CD_MATERIAL = ITENS.CD_MATERIAL " &
                                                          "LEFT JOIN DBO.TBL_MATERIAIS_NCM NCM ON NCM.NR_NCM = MATERIAIS.CD_NCM " &
                                                          "WHERE ITENS.CD_LANCAMENTO = ? AND ITENS.CD_ITEM = ?", CLng(Cod_Lancamento), CLng(Cod_Item))
            If Tb.RecordCount = 0 Then
                Tb.Close()
                Exit Sub
            End If

            Dim Aliquota As Double = CDbl(Tb.Fields("AL_MATERIAL").Value)
            If Aliquota <= 0 Then Aliquota = CDbl(Tb.Fields("AL_NCM").Value)
            Dim Valor As Double = Math.Round(CDbl(If(IsDBNull(Tb.Fields("VL_TOTAL").Value), 0, Tb.Fields("VL_TOTAL").Value)) * Aliquota / 100, 2)
            Dim Info As String = CStr(Tb.Fields("DS_INFO_ADICIONAL_NFE").Value)
            Tb.Close()

            Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET NR_ALIQUOTA_TRIBUTOS_NF = ?, VL_TRIBUTOS_NF = ? WHERE CD_LANCAMENTO = ? AND CD_ITEM = ?",
                              Aliquota, Valor, CLng(Cod_Lancamento), CLng(Cod_Item))

            If Nr_Metodo_Gerar_Obs_Lei_Transparencia = 0 AndAlso Valor > 0 AndAlso
               Info.IndexOf("Valor Aproximado dos Tributos R$") < 0 AndAlso (If(Ds_Obs, "")).IndexOf("Valor Aproximado dos Tributos R$") < 0 Then
                Dim Texto As String = String.Format("Valor Aproximado dos Tributos R$ {0} ({1}%) Fonte: {2}", Format(Valor, "0.00").Replace(",", "."),
                                                    Format(Aliquota, "0.00").Replace(",", "."), If(Nr_Padrao_Lei_Transparencia = 1, "IBPT", "Propria"))
                Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = ? WHERE CD_LANCAMENTO = ? AND CD_ITEM = ?",
                                  Trim(Info & " " & Texto), CLng(Cod_Lancamento), CLng(Cod_Item))
            End If

            GravarMD5("CD_LANCAMENTO = " & CLng(Cod_Lancamento) & " AND CD_ITEM = " & CLng(Cod_Item), "TBL_NOTAS_FATURAMENTO_ITENS")
            Totaliza_Lei_Transparencia(CLng(Cod_Lancamento))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Valor aproximado dos tributos do item de serviço da nota de faturamento, pela alíquota do
    ''' serviço (TBL_SERVICOS.NR_ALIQUOTA_TRIBUTOS_NF) sobre o VL_TOTAL; grava no item e soma a nota.
    ''' </summary>
    Public Sub Lei_Transparencia_Servicos(ByVal Formulario As Form, ByVal Ds_Obs As String, ByVal Cod_Lancamento As Object, ByVal Cod_Item As Object)
        Try
            If Nr_Padrao_Lei_Transparencia = 0 Then Exit Sub
            If Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Cod_Item) Then Exit Sub

            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT ITENS.VL_TOTAL, ISNULL(SERVICOS.NR_ALIQUOTA_TRIBUTOS_NF, 0) AS AL_SERVICO " &
                                                          "FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS ITENS " &
                                                          "LEFT JOIN DBO.TBL_SERVICOS SERVICOS ON SERVICOS.CD_SERVICO = ITENS.CD_SERVICO " &
                                                          "WHERE ITENS.CD_LANCAMENTO = ? AND ITENS.CD_ITEM = ?", CLng(Cod_Lancamento), CLng(Cod_Item))
            If Tb.RecordCount = 0 Then
                Tb.Close()
                Exit Sub
            End If

            Dim Aliquota As Double = CDbl(Tb.Fields("AL_SERVICO").Value)
            Dim Valor As Double = Math.Round(CDbl(If(IsDBNull(Tb.Fields("VL_TOTAL").Value), 0, Tb.Fields("VL_TOTAL").Value)) * Aliquota / 100, 2)
            Tb.Close()

            Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET NR_ALIQUOTA_TRIBUTOS_NF = ?, VL_TRIBUTOS_NF = ? WHERE CD_LANCAMENTO = ? AND CD_ITEM = ?",
                              Aliquota, Valor, CLng(Cod_Lancamento), CLng(Cod_Item))
            Totaliza_Lei_Transparencia(CLng(Cod_Lancamento))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
        End Try
    End Sub

    ''' <summary>VL_TRIBUTOS_NF da nota: soma dos itens e serviços; NR_ALIQUOTA_TRIBUTOS_NF: essa soma sobre o total deles.</summary>
    Private Sub Totaliza_Lei_Transparencia(ByVal Cod_Lancamento As Long)
        Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(SUM(VL_TRIBUTOS_NF), 0) AS VL_TRIBUTOS, ISNULL(SUM(VL_TOTAL), 0) AS VL_TOTAL FROM (" &
                                                      "SELECT VL_TRIBUTOS_NF, VL_TOTAL FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ? UNION ALL " &
                                                      "SELECT VL_TRIBUTOS_NF, VL_TOTAL FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = ?) ITENS", Cod_Lancamento, Cod_Lancamento)
        Dim Tributos As Double = CDbl(Tb.Fields("VL_TRIBUTOS").Value)
        Dim Total As Double = CDbl(Tb.Fields("VL_TOTAL").Value)
        Tb.Close()
        Executar_Consulta("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_TRIBUTOS_NF = ?, NR_ALIQUOTA_TRIBUTOS_NF = ? WHERE CD_LANCAMENTO = ?",
                          Tributos, If(Total > 0, Math.Round(Tributos / Total * 100, 4), 0.0), Cod_Lancamento)
    End Sub

#End Region

#Region "UF E ALÍQUOTA DE ICMS DAS NOTAS GERADAS PELAS PENDÊNCIAS"

    ''' <summary>UF do cliente da nota de faturamento (SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO); vazio sem nota.</summary>
    Public Function Busca_UF_Cliente(ByVal Cd_Lancamento As Object) As String
        Return UF_Consulta("SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = ?", Cd_Lancamento)
    End Function

    ''' <summary>UF da filial da nota de faturamento (SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO); vazio sem nota.</summary>
    Public Function Busca_UF_Filial(ByVal Cd_Lancamento As Object) As String
        Return UF_Consulta("SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = ?", Cd_Lancamento)
    End Function

    ''' <summary>UF da filial (SEL_EMPRESAS_FILIAIS.DS_UF).</summary>
    Public Function Busca_UF_Filial(ByVal Formulario As Form, ByVal Cod_Filial As Object) As String
        Return UF_Consulta("SELECT DS_UF FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ?", Cod_Filial)
    End Function

    ''' <summary>UF da entidade da outra nota (SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA); vazio sem nota.</summary>
    Public Function Busca_UF_Cliente_Outras(ByVal Cd_Nota As Object) As String
        Return UF_Consulta("SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA WHERE CD_NOTA = ?", Cd_Nota)
    End Function

    ''' <summary>UF da filial da outra nota (SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA); vazio sem nota.</summary>
    Public Function Busca_UF_Filial_Outras(ByVal Cd_Nota As Object) As String
        Return UF_Consulta("SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA WHERE CD_NOTA = ?", Cd_Nota)
    End Function

    Private Function UF_Consulta(ByVal Sql As String, ByVal Codigo As Object) As String
        Try
            If Not IsNumeric(Codigo) Then Return ""
            Return Convert.ToString(Busca_Valor_Parametros(Sql, CLng(Codigo)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Alíquota de ICMS do produto na nota gerada (de faturamento, ou outra nota com X_OutrasNF): zero
    ''' quando a natureza (TBL_CME) não tributa o ICMS da entidade (X_ICMS_CONTRIBUINTE, ou
    ''' X_ICMS_NAO_CONTRIBUINTE para inscrição estadual ISENTO). Dentro da UF da filial vale a alíquota
    ''' do produto (AL_ICMS_DENTRO_UF) e, sem ela, a da UF da filial (AL_ICMS_DENTRO); fora dela, a da
    ''' UF da entidade (AL_ICMS_FORA).
    ''' </summary>
    Public Function Get_Aliquota_ICMS_Nota(ByVal Cod_Produto As Object, ByVal Cod_Lancamento As Object, ByVal Cod_CME As Object, Optional ByVal X_OutrasNF As Boolean = False) As String
        Try
            If Not IsNumeric(Cod_Produto) OrElse Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Cod_CME) Then Return "0"

            Dim Cod_Entidade As Object = If(X_OutrasNF,
                Busca_Valor_Parametros("SELECT CD_ENTIDADE FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = ?", CLng(Cod_Lancamento)),
                Busca_Valor_Parametros("SELECT CD_CLIENTE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento)))
            Dim Contribuinte As Boolean = Not IsNumeric(Cod_Entidade) OrElse
                Convert.ToString(Busca_Valor_Parametros("SELECT NR_IE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Entidade))) <> "ISENTO"

            Dim X_ICMS As Object = Busca_Valor_Parametros("SELECT " & If(Contribuinte, "X_ICMS_CONTRIBUINTE", "X_ICMS_NAO_CONTRIBUINTE") & " FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(Cod_CME))
            If X_ICMS Is Nothing OrElse Not CBool(X_ICMS) Then Return "0"

            Dim Aliquota As Object
            Dim UF_Entidade As String = If(X_OutrasNF, Busca_UF_Cliente_Outras(Cod_Lancamento), Busca_UF_Cliente(Cod_Lancamento))
            Dim UF_Filial As String = If(X_OutrasNF, Busca_UF_Filial_Outras(Cod_Lancamento), Busca_UF_Filial(Cod_Lancamento))
            If UF_Entidade = UF_Filial Then
                Aliquota = Busca_Valor_Parametros("SELECT AL_ICMS_DENTRO_UF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Cod_Produto))
                If Not IsNumeric(Aliquota) OrElse CDbl(Aliquota) <= 0 Then
                    Aliquota = If(X_OutrasNF,
                        Busca_Valor_Parametros("SELECT AL_ICMS_DENTRO FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA WHERE CD_NOTA = ?", CLng(Cod_Lancamento)),
                        Busca_Valor_Parametros("SELECT AL_ICMS_DENTRO FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento)))
                End If
            Else
                Aliquota = If(X_OutrasNF,
                    Busca_Valor_Parametros("SELECT AL_ICMS_FORA FROM DBO.SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA WHERE CD_NOTA = ?", CLng(Cod_Lancamento)),
                    Busca_Valor_Parametros("SELECT AL_ICMS_FORA FROM DBO.SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(Cod_Lancamento)))
            End If
            Return If(IsNumeric(Aliquota), CStr(Aliquota), "0")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return "0"
        End Try
    End Function

#End Region

#Region "GRADE DAS PESQUISAS"

    ''' <summary>
    ''' Com o Filtro Múltiplo marcado (btn_Adiciona_Filtro), o clique no cabeçalho de uma coluna da
    ''' pesquisa põe no painel de filtros o rótulo "lab_" e a caixa "txt_" dessa coluna, que
    ''' Filtro_Binding_Source_Pesquisa junta ao filtro; a coluna fica em Ds_Nome_Campo, Ds_Label_Campo e
    ''' Ds_Data_Type_Coluna_Grid. Desmarcar o botão tira os filtros (btn_Adiciona_Filtro_Click).
    ''' </summary>
    Private Sub dgv_Pesquisa_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        Try
            If btn_Adiciona_Filtro Is Nothing OrElse Not btn_Adiciona_Filtro.Checked OrElse pnl_Filtros_Pesquisa Is Nothing OrElse pnl_Filtros_Pesquisa.IsDisposed Then Exit Sub
            If e.ColumnIndex < 0 Then Exit Sub

            Dim Coluna As DataGridViewColumn = CType(sender, DataGridView).Columns(e.ColumnIndex)
            Ds_Nome_Campo = Coluna.Name
            Ds_Label_Campo = Coluna.HeaderText
            Ds_Data_Type_Coluna_Grid = If(Coluna.ValueType Is Nothing, "", Coluna.ValueType.Name)

            If pnl_Filtros_Pesquisa.Controls.ContainsKey("txt_" & Ds_Nome_Campo) Then
                pnl_Filtros_Pesquisa.Controls("txt_" & Ds_Nome_Campo).Focus()
                Exit Sub
            End If

            Dim Altura As Integer = If(txt_Texto_Pesquisa Is Nothing, 20, txt_Texto_Pesquisa.Height)
            Dim Esquerda As Integer = If(txt_Texto_Pesquisa Is Nothing, 6, txt_Texto_Pesquisa.Left)
            Dim Topo As Integer = pnl_Filtros_Pesquisa.Height
            pnl_Filtros_Pesquisa.Size = New Size(pnl_Filtros_Pesquisa.Width, pnl_Filtros_Pesquisa.Height + Altura * 2)

            Dim Rotulo As New Label With {.Name = "lab_" & Ds_Nome_Campo, .Text = Ds_Label_Campo & ":", .AutoSize = True, .Location = New Point(Esquerda, Topo + 3)}
            Dim Caixa As New TextBox With {.Name = "txt_" & Ds_Nome_Campo, .Width = If(txt_Texto_Pesquisa Is Nothing, 200, txt_Texto_Pesquisa.Width),
                                           .Location = New Point(Esquerda, Topo + Altura), .CharacterCasing = CharacterCasing.Upper}
            pnl_Filtros_Pesquisa.Controls.Add(Rotulo)
            pnl_Filtros_Pesquisa.Controls.Add(Caixa)
            Caixa.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>O Filtro Múltiplo começa desabilitado e é liberado quando a grade da pesquisa mostra linhas.</summary>
    Private Sub dgv_Pesquisa_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        If btn_Adiciona_Filtro IsNot Nothing AndAlso Not btn_Adiciona_Filtro.Enabled AndAlso e.RowIndex >= 0 Then btn_Adiciona_Filtro.Enabled = True
    End Sub

    ''' <summary>
    ''' Posição, largura e visibilidade das colunas da grade dgv_Pesquisa da tela de pesquisa, por
    ''' usuário (TBL_CONFIGURACOES_GRID_PESQUISAS, como Configura_Colunas_Pesquisa_XML): modo 0, antes de
    ''' abrir a tela, aplica o que foi salvo; modo 1, ao fechar, salva como o usuário deixou.
    ''' </summary>
    Public Sub Salvar_Localiza_Posicao_Coluna_Grid(ByVal Formulario As Form, ByVal Nr_Modo As Integer)
        Try
            If Formulario Is Nothing OrElse Formulario.IsDisposed Then Exit Sub
            Dim Grade As DataGridView = TryCast(Formulario.Controls("dgv_Pesquisa"), DataGridView)
            If Grade Is Nothing OrElse Grade.Columns.Count = 0 Then Exit Sub

            Dim Lista As New List(Of DataGridView) From {Grade}
            Dim Objeto As New SaveDataGridView
            Dim Registro As New ADODB.Recordset
            Registro.ActiveConnection = ConexaoBd.CnBanco
            Registro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Registro.Open("SELECT * FROM DBO.TBL_CONFIGURACOES_GRID_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Replace(Formulario.Name, "'", "''") & "') AND (DS_APLICACAO IS NULL) AND (CD_CODUSUARIO = " & Codigo_Usuario & ")",
                          , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Nr_Modo = 0 Then
                If Registro.RecordCount > 0 AndAlso Not IsDBNull(Registro.Fields("IM_CONFIGURACAO").Value) Then
                    Dim Dados As Byte() = Registro.Fields("IM_CONFIGURACAO").Value
                    Using MS As New System.IO.MemoryStream(Dados, 0, Dados.Length)
                        Objeto.Carregar(Lista, MS, False)
                    End Using
                End If
            Else
                Dim Xml As System.IO.MemoryStream = Objeto.Salvar(Lista, False, Nothing)
                If Xml IsNot Nothing Then
                    If Registro.RecordCount <= 0 Then
                        Registro.AddNew()
                        Registro.Fields("CD_CODUSUARIO").Value = Codigo_Usuario
                        Registro.Fields("DS_FORM_PESQUISA").Value = Formulario.Name
                    End If
                    Registro.Fields("NR_COLUNAS").Value = CDbl(Grade.Columns.Count)
                    Registro.Fields("IM_CONFIGURACAO").Value = Xml.ToArray()
                    Registro.Update()
                End If
            End If
            Registro.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

#End Region

#Region "ABERTURA DE TELAS SEM PERMISSÃO DE MÓDULO"

    ''' <summary>
    ''' Abre a tela filha no MDI como CentraMDIFilho, sem a conferência de permissão do módulo
    ''' (telas cujo acesso o chamador já decidiu, como as do Mivorio e-Doc).
    ''' </summary>
    Public Sub CentraMDIFilho_Sem_Verificacao(ByVal Form_Pai As Form, ByVal Form_Filho As Form)
        Try
            Set_Botao_Configura_Coluna_Grid(Form_Filho)
            Form_Filho.MdiParent = Form_Pai
            Form_Filho.AutoScroll = True
            Form_Filho.KeyPreview = True
            Form_Filho.WindowState = FormWindowState.Maximized
            Form_Filho.Show()
            Form_Filho.BringToFront()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

#End Region

#Region "NATUREZA DE ESTOQUE PADRÃO DO PRODUTO"

    ''' <summary>
    ''' Natureza de saída padrão do produto para o cliente (código e descrição, ByRef): a do material
    ''' na empresa (SEL_MATERIAIS_CME_EMPRESA), dentro ou fora da UF conforme Verifica_UF_Filial_Entidade;
    ''' sem ela, a das demais origens de Busca_Natureza(Cod_Produto). Sem natureza os dois ficam vazios.
    ''' </summary>
    Public Sub Busca_Natureza(ByRef Cod_Natureza As String, ByRef Ds_Natureza As String, ByVal Cod_Produto As Object, ByVal Cod_Cliente As Object)
        Try
            Cod_Natureza = ""
            Ds_Natureza = ""
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = ? AND CD_EMPRESA = ?",
                                                          CLng(Cod_Produto), Codigo_Empresa)
            If Tb.RecordCount > 0 Then
                Dim Dentro_UF As Boolean = IsNumeric(Cod_Cliente) AndAlso Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(Cod_Cliente))
                Dim Codigo As Object = Tb.Fields(If(Dentro_UF, "CD_CME_DUF", "CD_CME_FUF")).Value
                If IsNumeric(Codigo) Then
                    Cod_Natureza = CStr(Codigo)
                    Ds_Natureza = Convert.ToString(Tb.Fields(If(Dentro_UF, "DS_CME_DUF", "DS_CME_FUF")).Value)
                End If
            End If
            Tb.Close()

            If Cod_Natureza = "" Then
                Dim Padrao As String = Busca_Natureza(CStr(Cod_Produto))
                If IsNumeric(Padrao) Then
                    Cod_Natureza = Padrao
                    Ds_Natureza = Convert.ToString(Busca_Valor_Parametros("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ?", CLng(Padrao)))
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

#End Region

#Region "PRODUTOS DO FORNECEDOR (PESQUISA DE PRODUTOS)"

    ''' <summary>
    ''' Filtro da pesquisa de produtos pelo código do produto no fornecedor
    ''' (TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR): Nr_Metodo 0 começando pelo texto, senão contendo.
    ''' </summary>
    Public Sub Get_Produtos_Fornecedor(ByVal Formulario As Form, ByVal Nr_Metodo As Integer, ByVal Texto As String, ByRef Filtro As String)
        Dim Valor As String = Replace(Trim(If(Texto, "")), "'", "''")
        Filtro &= " AND (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL_FORNECEDOR LIKE '" &
                  If(Nr_Metodo = 0, "", "%") & Valor & "%'))"
    End Sub

#End Region

#Region "FLUXOGRAMA DE SITUAÇÕES DO ORÇAMENTO"

    ''' <summary>
    ''' Situação da etapa seguinte do fluxograma da empresa (TBL_EMPRESAS_FLUXOGRAMA_SITUACOES, item
    ''' atual + 1); sem etapa seguinte, a situação limite (a de pronto para faturar).
    ''' </summary>
    Public Function BuscarProximoStatusFluxograma(ByVal CodigoOrcamento As Long, ByVal CodigoItemStatusAtual As Long, ByVal CodigoStatusLimite As Long) As Long
        Try
            Dim Proximo As Object = Busca_Valor_Parametros("SELECT CD_STATUS FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = ? AND CD_ITEM = ?",
                                                           Codigo_Empresa, CodigoItemStatusAtual + 1)
            Return If(IsNumeric(Proximo), CLng(Proximo), CodigoStatusLimite)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return CodigoStatusLimite
        End Try
    End Function

    ''' <summary>
    ''' Primeira situação, entre a etapa atual (exclusive) e a etapa da situação de destino
    ''' (inclusive), que valida o limite de crédito (TBL_STATUS_ORDEM_SERVICO.X_VALIDA_LIMITE_CREDITO);
    ''' 0 quando nenhuma valida.
    ''' </summary>
    Public Function BuscarCodigoPrimeiroStatusValidaCredito(ByVal CodigoItemStatusAtual As Long, ByVal CodigoStatusDestino As Long) As Long
        Try
            Dim Status As Object = Busca_Valor_Parametros("SELECT TOP 1 FLUXO.CD_STATUS FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES FLUXO " &
                                                          "INNER JOIN DBO.TBL_STATUS_ORDEM_SERVICO STATUS ON STATUS.CD_STATUS = FLUXO.CD_STATUS " &
                                                          "WHERE FLUXO.CD_EMPRESA = ? AND FLUXO.CD_ITEM > ? AND STATUS.X_VALIDA_LIMITE_CREDITO = 1 " &
                                                          "AND FLUXO.CD_ITEM <= (SELECT MIN(DESTINO.CD_ITEM) FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES DESTINO WHERE DESTINO.CD_EMPRESA = ? AND DESTINO.CD_STATUS = ?) " &
                                                          "ORDER BY FLUXO.CD_ITEM",
                                                          Codigo_Empresa, CodigoItemStatusAtual, Codigo_Empresa, CodigoStatusDestino)
            Return If(IsNumeric(Status), CLng(Status), 0L)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

#End Region

#Region "Importação de Dados - Alíquota ISS"

    ''' <summary>
    ''' Before an invoice is generated from imported documents (orders of service, etc.), the ISS
    ''' rate of each imported service line of the current user (TMP_IMPORTAR_LANCAMENTOS with
    ''' X_SERVICO = 1) is looked up again for the invoice's customer with Get_Aliquota_ISS
    ''' (product, city, entity, branch rate, in that order) and written to AL_ISS.
    ''' </summary>
    Public Sub Atualizar_Aliquota_ISS_Importacao_Dados(ByVal Cod_Cliente As Object)
        If Not IsNumeric(Cod_Cliente) Then Exit Sub

        Dim linhas As ADODB.Recordset = Nothing
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Alíquotas de ISS dos Serviços."
            Application.DoEvents()

            linhas = Executar_Consulta("SELECT DISTINCT CD_MATERIAL FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = ? AND X_SERVICO = 1 AND CD_MATERIAL IS NOT NULL", CLng(Codigo_Usuario))
            Dim materiais As New List(Of Long)
            Do While Not linhas.EOF
                materiais.Add(CLng(linhas.Fields("CD_MATERIAL").Value))
                linhas.MoveNext()
            Loop
            linhas.Close()

            For Each material As Long In materiais
                ' Get_Aliquota_ISS writes the rate into the Text of the control it receives.
                Dim portador As New Control
                Get_Aliquota_ISS(portador, CStr(material), CStr(Cod_Cliente))
                Dim aliquota As Double = If(IsNumeric(portador.Text), CDbl(portador.Text), 0)

                Dim comando As New ADODB.Command
                comando.ActiveConnection = ConexaoBd.CnBanco
                comando.CommandType = ADODB.CommandTypeEnum.adCmdText
                comando.CommandText = "UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET AL_ISS = ? WHERE CD_USUARIO = ? AND X_SERVICO = 1 AND CD_MATERIAL = ?"
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, aliquota))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(material)))
                comando.Execute()
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        Finally
            If linhas IsNot Nothing AndAlso linhas.State = ADODB.ObjectStateEnum.adStateOpen Then linhas.Close()
            frm_Principal.st_Status.Text = "Pronto."
        End Try
    End Sub

#End Region

#Region "Formas de Pagamento Autorizadas da Entidade"

    ''' <summary>
    ''' Authorises a payment method for an entity (TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS, next
    ''' item number) and then the methods linked to it. A method the entity already has is not
    ''' added twice. Used when a new customer takes the company's default group of methods.
    ''' </summary>
    Public Sub Insere_Formas_Pagamento_Autorizadas(ByVal Cd_Forma_Pagamento As Object, ByVal Cd_Entidade As Object)
        If Not IsNumeric(Cd_Forma_Pagamento) OrElse Not IsNumeric(Cd_Entidade) Then Exit Sub

        Inserir_Forma_Pagamento_Autorizada(CLng(Cd_Entidade), CLng(Cd_Forma_Pagamento), Nothing)
        Insere_Formas_Pagamento_Vinculadas(Cd_Forma_Pagamento, Cd_Entidade)
    End Sub

    ''' <summary>
    ''' The methods linked to a payment method (TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA) are
    ''' authorised for the entity too, each row keeping in CD_FORMA_PAGAMENTO_VINCULADA the method it
    ''' came from, so that removing that method removes them with it.
    ''' </summary>
    Public Sub Insere_Formas_Pagamento_Vinculadas(ByVal Cd_Forma_Pagamento As Object, ByVal Cd_Entidade As Object)
        If Not IsNumeric(Cd_Forma_Pagamento) OrElse Not IsNumeric(Cd_Entidade) Then Exit Sub

        Dim vinculadas As ADODB.Recordset = Executar_Consulta("SELECT CD_FORMA_PAGAMENTO_VINCULADA FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE CD_FORMA_PAGAMENTO = ? ORDER BY CD_ITEM", CLng(Cd_Forma_Pagamento))
        Dim codigos As New List(Of Long)
        Do While Not vinculadas.EOF
            If IsNumeric(vinculadas.Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value) Then codigos.Add(CLng(vinculadas.Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value))
            vinculadas.MoveNext()
        Loop
        vinculadas.Close()

        For Each codigo As Long In codigos
            Inserir_Forma_Pagamento_Autorizada(CLng(Cd_Entidade), codigo, CLng(Cd_Forma_Pagamento))
        Next
    End Sub

    Private Sub Inserir_Forma_Pagamento_Autorizada(ByVal codigoEntidade As Long, ByVal codigoFormaPagamento As Long, ByVal codigoVinculante As Long?)
        Dim existente As ADODB.Recordset = Executar_Consulta("SELECT TOP 1 CD_ID FROM DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_ENTIDADE = ? AND CD_FORMA_PAGAMENTO = ?", codigoEntidade, codigoFormaPagamento)
        Dim jaAutorizada As Boolean = Not existente.EOF
        existente.Close()
        If jaAutorizada Then Exit Sub

        Dim item As Long = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "CD_ENTIDADE = " & codigoEntidade)

        Dim comando As New ADODB.Command
        comando.ActiveConnection = ConexaoBd.CnBanco
        comando.CommandType = ADODB.CommandTypeEnum.adCmdText
        comando.CommandText = "INSERT INTO DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS (CD_ENTIDADE, CD_ITEM, CD_FORMA_PAGAMENTO, CD_FORMA_PAGAMENTO_VINCULADA, X_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_ATUALIZACAO) " &
                              "VALUES (?, ?, ?, ?, 0, ?, ?, ?)"
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(codigoEntidade)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(item)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(codigoFormaPagamento)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, If(codigoVinculante.HasValue, CObj(CInt(codigoVinculante.Value)), DBNull.Value)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
        comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adDBTimeStamp, ADODB.ParameterDirectionEnum.adParamInput, 0, Busca_DataHora_Servidor(4)))
        comando.Execute()
    End Sub

#End Region

#Region "Programas Adicionais"

    ''' <summary>
    ''' Opens the additional (external) program registered for the form: the TBL_FORMULARIOS row
    ''' of origin 2 whose DS_NOMEFORM is the form's name (frm_Programas_Externos registers them)
    ''' names in DS_ENDERECO_FORMULARIO the screen that Get_Programa_Externo opens. The row is
    ''' read into the recordset given. True when the form is such a program.
    ''' </summary>
    Public Function Verifica_Programa_Adicional(ByVal X_Abrir_Tela As Boolean, ByRef rs_Form As ADODB.Recordset, ByVal Formulario As Form) As Boolean
        Try
            If Formulario Is Nothing OrElse String.IsNullOrEmpty(Formulario.Name) Then Return False

            Dim comando As New ADODB.Command
            comando.ActiveConnection = ConexaoBd.CnBanco
            comando.CommandType = ADODB.CommandTypeEnum.adCmdText
            comando.CommandText = "SELECT DS_FORMULARIO, DS_NOMEFORM, DS_ENDERECO_FORMULARIO FROM DBO.TBL_FORMULARIOS " &
                                  "WHERE CD_ORIGEM_FORMULARIO = 2 AND DS_NOMEFORM = ? AND DS_ENDERECO_FORMULARIO IS NOT NULL"
            comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Formulario.Name.Length), Formulario.Name))

            If rs_Form Is Nothing Then rs_Form = New ADODB.Recordset
            If rs_Form.State = ADODB.ObjectStateEnum.adStateOpen Then rs_Form.Close()
            rs_Form.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs_Form.Open(comando, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            If rs_Form.EOF Then Return False

            Dim endereco As String = Trim(Convert.ToString(rs_Form.Fields("DS_ENDERECO_FORMULARIO").Value))
            If endereco = "" Then Return False

            Get_Programa_Externo(endereco, X_Abrir_Tela)
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End Try
    End Function

#End Region

#Region "DANFE - Envio por E-mail"

    ''' <summary>
    ''' After a DANFE is sent to the printer (frm_Chamou "frm_Notas_Faturamento_Danfe" or
    ''' "frm_Outras_Notas_Danfe"), offers to e-mail the document to the recipient, as the other
    ''' printing flows do; frm_Email takes the note from the same frm_Chamou.
    ''' </summary>
    Public Sub Enviar_Email_Danfe()
        Try
            If MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

#End Region

End Module
