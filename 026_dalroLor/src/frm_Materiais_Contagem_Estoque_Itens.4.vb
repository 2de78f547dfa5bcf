' Loads and prepares one item of a stock count on this form. Localizar reads the item picked in a
' search (Variaveis.Codigo_Pesquisado) from a database view, filtered by the count code held on
' the parent form frm_Materiais_Contagem_Estoque. It then fills the controls and refreshes labels,
' grid and buttons. Novo resets the form for a new entry, and Carrega_Dados_Cabecalho copies the
' parent's header into it. The two configuration routines store company and branch settings in
' form-level fields that other members read. Two helper functions query serial-number records and
' check whether a material needs armament or serial control, and every method sends its exceptions
' to Procedures.Trata_Erros with the method name appended.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas.Bibliotecas
Imports System.Linq

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

#Region " Funções e Sub Rotinas "
    ''' <summary>
    ''' Executa busca dos números de série do item
    ''' </summary>
    Private Function RetornarNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque.ContagemEstoqueItemNumeroSerie)
        ' Each string code is converted with CDbl, and only records matching all three codes are
        ' returned. If conversion or the query fails, the error is reported and the function ends
        ' without a Return, so the caller receives Nothing instead of a list.
        Try

            ' Example: codes "15", "302" and "4" select records with CodigoLancamento 15,
            ' CodigoMaterial 302 and CodigoItemContagemEstoque 4.
            Return _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque.ContagemEstoqueItemNumeroSerie)(Function(x) x.CodigoLancamento = CDbl(codigoLancamento) _
                                                                                                                        And x.CodigoMaterial = CDbl(codigoMaterial) _
                                                                                                                        And x.CodigoItemContagemEstoque = CDbl(codigoItem)).ToList()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name,
                                        Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Executa validação se item do lançamento possui o CONTROLE ARMAMENTO definido
    ''' </summary>
    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Try
            ' Returning Nothing from a Boolean function yields False, so a blank code means no
            ' control is required.
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return Nothing
            End If

            ' CLng raises an error on non-numeric text; the Catch reports it and the function then
            ' returns its default, False.
            Dim material = MaterialRepositorio.BuscarMaterial(CLng(codigoMaterial))

            ' Either flag is enough: armament control set to Possui, or serial-number control
            ' switched on.
            Return material.ControleArmamento = TipoControleArmamento.Possui OrElse material.UsarControleNumeroSerie = True
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza Do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Localizar()
        Try
            ' Zero means no item was chosen in the search, so nothing is loaded.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            Call Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)
            Dim SQL As String
            With TbRequisicaoItens
                ' The recordset is reused across lookups, so it is closed when open (ADO state 1)
                ' before the new query is opened.
                If .State = 1 Then .Close()
                ' Val turns a blank or non-numeric parent code into 0. Example: parent code "37"
                ' and searched item 5 give CD_LANCAMENTO = 37 AND CD_ITEM = 5.
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE (CD_LANCAMENTO = " & CStr(Val(frm_Materiais_Contagem_Estoque.lbl_Cod.Text)) & ") AND (CD_ITEM = " & CStr(Variaveis.Codigo_Pesquisado) & ")"
                .Open(SQL, System.Reflection.Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The search code is cleared right after the query, so a later call without a new
                ' search exits at the first check.
                Variaveis.Codigo_Pesquisado = 0
                SQL = String.Empty
                ' With no matching row, the loading indicator is closed and the controls keep
                ' whatever Type_Cast left in them.
                If .RecordCount <= 0 Then
                    Call Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                ' Each column is copied only when it is numeric, a date or not null, so a null
                ' column leaves its control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_LOTE").Value) Then txt_Lote.Text = .Fields("CD_LOTE").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then lbl_NrQuantidade_Convertida.Text = .Fields("NR_QUANTIDADE_CONVERTIDA").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_CONTAGEM").Value) Then txt_NrQuantidade_Contagem.Text = .Fields("NR_QUANTIDADE_CONTAGEM").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_ESTOQUE").Value) Then ed_NrQuantidade.Text = .Fields("NR_QUANTIDADE_ESTOQUE").Value
                If IsNumeric(.Fields("NR_ESTOQUE_ATUAL").Value) Then ed_NrEstoque_Atual.Text = .Fields("NR_ESTOQUE_ATUAL").Value
                If IsNumeric(.Fields("VL_CUSTO").Value) Then txt_VlCusto.Text = .Fields("VL_CUSTO").Value
                If IsNumeric(.Fields("CD_UNIDADE_CONVERSAO").Value) Then txt_Unidade_Conversao.Text = .Fields("CD_UNIDADE_CONVERSAO").Value
                ' The factor goes into a form field rather than a control, and it must be read
                ' before the conversion-unit label is built below.
                If IsNumeric(.Fields("NR_FATOR_CONVERSAO").Value) Then Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_LOTE").Value) Then lbl_Lote.Text = .Fields("DS_LOTE").Value
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If Not IsDBNull(.Fields("DS_UNIDADE_CONVERSAO").Value) Then
                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE_CONVERSAO").Value
                    ' Example: unit "CX" with factor 12 shows "CX  (Fator de Conversão: 12)".
                    lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                End If
            End With
            ' Labels and the grid are refreshed only after every field is filled, and the buttons
            ' are then set to mode 4.
            Call Carrega_Label_Valores()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try

            ' No item can be added while the parent count's status is 2. Empty status text makes
            ' CDbl raise an error, which the Catch reports.
            If CDbl(frm_Materiais_Contagem_Estoque.ed_Status.Text) = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' Command 0 goes through the New button: it stops if that button is disabled. When
            ' Edit is disabled, it offers to save the current record with Gravar(0) before
            ' clearing.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            ' Command 2 also closes the item recordset, so no earlier row stays open.
            If Comando = 2 Then
                If TbRequisicaoItens.State = 1 Then TbRequisicaoItens.Close()
            End If
            ' Every command that gets this far ends by clearing and formatting the fields and
            ' setting the buttons to mode 1.
            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ' Code, emission date and user are copied from the parent form, so the header shows
            ' the count this item belongs to.
            ed_Lancamento.Text = frm_Materiais_Contagem_Estoque.lbl_Cod.Text
            ed_DtEmissao.Text = frm_Materiais_Contagem_Estoque.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Materiais_Contagem_Estoque.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()
            Dim RsAux As New ADODB.Recordset
            Dim SQL As String = ""
            With RsAux
                .ActiveConnection = CnBanco
                ' A client-side cursor lets the whole result be read locally and makes RecordCount
                ' usable.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Only the lot and warehouse flags are used here, even though the cost flag is
                ' selected too.
                SQL = "SELECT " &
                      "X_VLCUSTO_REQUISICAO, X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO " &
                      "FROM DBO.TBL_EMPRESAS " &
                      "WHERE CD_EMPRESA = " & CStr(Variaveis.Codigo_Empresa)
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                Me.Name,
                                                0,
                                                RsAux,
                                                SQL)
                SQL = String.Empty
                ' The Boolean flags are stored as 1 or 0. If the company row is missing, reading
                ' the fields raises an error that is reported, and both settings keep their
                ' previous values.
                If .Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If
                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If
                .Close()
            End With
            RsAux = Nothing
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim RsAux As New ADODB.Recordset
            Dim SQL As String = ""
            With RsAux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Branch settings are looked up by the parent form's branch code (Val gives 0 when
                ' it is blank) together with the current company.
                SQL = "SELECT " &
                      "NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                      "CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " &
                      "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                      "WHERE CD_FILIAL = " & CStr(Val(frm_Materiais_Contagem_Estoque.ed_Filial.Text)) &
                      " AND CD_EMPRESA = " & CStr(Variaveis.Codigo_Empresa)
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                Me.Name,
                                                0,
                                                RsAux,
                                                SQL)
                SQL = String.Empty
                ' A missing branch row sets both decimal counts to 2. A row whose values are not
                ' numeric keeps the previous field values.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' Example: 3 decimals sets the format "n3" on the three quantity columns. Zero
                ' leaves the grid's designed formats in place.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE_CONTAGEM").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                    dgv_Detalhamento.Columns("NR_QUANTIDADE_ESTOQUE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                    dgv_Detalhamento.Columns("NR_ESTOQUE_ATUAL").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                ' The default warehouse is taken only from an existing row with a numeric code;
                ' its description is copied without a null check.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                    Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If
                .Close()
                RsAux = Nothing
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
