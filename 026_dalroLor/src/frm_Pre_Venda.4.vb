' Manages a pre-venda record held in DBO.TBL_PDV_PRE_VENDA. It resets the form for a new entry and
' reformats its money fields, and it reloads header totals from the database. It checks a seller's
' access to the current branch, fills payment defaults from the chosen client and copies the
' loaded record with its items in one transaction. Carrega_Totais_NF and Novo both finish through
' Formata_Campos, so the value boxes only ever show numbers. The client lookup fills
' Cd_Transportador_Redespacho and ClienteAtivo, and the seller lookup fills Cd_Almoxarifado; other
' code reads these fields.
Imports ADODB

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

#Region "Declarações"

    ''' <summary>
    ''' Reused by Carrega_Totais_NF, which closes it if open and reopens it on each call, so it only
    ''' ever holds one header row.
    ''' </summary>
    Private TbNFEntrada_Total As New ADODB.Recordset
    ''' <summary>
    ''' Set by Get_Dados_Padrao_Cliente to the client's redespacho carrier code, or to an empty
    ''' string when that column is not numeric; left unchanged when the client row is not found.
    ''' </summary>
    Private Cd_Transportador_Redespacho As String
    ''' <summary>
    ''' Cleared on every non-empty seller lookup and set only when the seller is found with a
    ''' numeric CD_ALMOXARIFADO; an empty seller code exits before the reset, so the previous value
    ''' survives.
    ''' </summary>
    Private Cd_Almoxarifado As String
    ''' <summary>
    ''' Stored as text; Formata_Campos turns Nothing or any non-numeric content into "0", since
    ''' IsNumeric(Nothing) is False.
    ''' </summary>
    Private Pr_Maximo_Desconto_Usuario As String
    Private Pr_Desconto As String
    ''' <summary>
    ''' Copied from X_ATIVO of the client row; keeps its earlier value when the client lookup finds
    ''' no row.
    ''' </summary>
    Private ClienteAtivo As Boolean

#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Comando 0 is the button path, which may ask to save first; Comando 2 also closes
    ''' TbNFEntrada; any other value only resets the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the slower work below blocks the UI
            ' thread.
            Application.DoEvents()
            If Comando = 0 Then
                'Entrada pelo Botão
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Because of AndAlso the save prompt appears only while btn_Editar is disabled;
                ' answering Yes runs Gravar(0) before the reset.
                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbNFEntrada.State = ADODB.ObjectStateEnum.adStateOpen Then TbNFEntrada.Close()
            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            ' Set after Formata_Campos, so the box shows the plain integer text "0" rather than
            ' the "Standard" form "0.00".
            ed_VlProdutos.Text = 0
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every routine here reports through Trata_Erros with the running method's name
            ' appended, so the message identifies where it failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            ' Non-numeric text becomes 0 first so the Format calls below receive a number;
            ' ed_NrItens is only defaulted and never formatted.
            If Not IsNumeric(ed_NrItens.Text) Then
                ed_NrItens.Text = 0
            End If
            If Not IsNumeric(ed_VlTotalNF.Text) Then
                ed_VlTotalNF.Text = 0
            End If
            If Not IsNumeric(ed_VlDesconto_Itens.Text) Then
                ed_VlDesconto_Itens.Text = 0
            End If
            If Not IsNumeric(ed_VlProdutos.Text) Then
                ed_VlProdutos.Text = 0
            End If
            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If
            If Not IsNumeric(ed_VlTotal_Descontos.Text) Then
                ed_VlTotal_Descontos.Text = 0
            End If
            ' These two fields are strings; assigning the integer 0 stores "0".
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then
                Pr_Maximo_Desconto_Usuario = 0
            End If
            If Not IsNumeric(Pr_Desconto) Then
                Pr_Desconto = 0
            End If
            ' "Standard" adds thousands separators and two decimals using the current culture,
            ' e.g. 1234.5 becomes 1,234.50 on an en-US system.
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            ed_VlTotal_Descontos.Text = Format(ed_VlTotal_Descontos.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_NF()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim Sql As String
            With TbNFEntrada_Total
                ' The shared recordset may still be open from an earlier call, and opening an open
                ' recordset fails.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' ISNULL turns empty columns into 0 so the CDbl conversions below never meet
                ' DBNull; lbl_Cod.Text is pasted into the WHERE clause and must hold the numeric
                ' record code.
                Sql = "SELECT ISNULL(NR_ITENS, 0) AS NR_ITENS, " & _
                "ISNULL(VL_DESCONTO, 0) AS VL_DESCONTO, " & _
                "ISNULL(VL_DESCONTO_ITEM, 0) AS VL_DESCONTO_ITEM, " & _
                "ISNULL(VL_TOTAL, 0) AS VL_TOTAL FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & Me.lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbNFEntrada_Total, Sql)
                Sql = String.Empty
            End With
            With TbNFEntrada_Total
                .Requery()
                ' If no row matches the code, reading Fields at EOF raises an error, which goes to
                ' Trata_Erros and skips Loading_Fim.
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITEM").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
                ' The products box shows the gross VL_TOTAL before either discount.
                ed_VlProdutos.Text = .Fields("VL_TOTAL").Value
                ed_VlDesconto_Itens.Text = CDbl(.Fields("VL_DESCONTO_ITEM").Value)
                ' Net value is gross minus header discount minus item discounts; for VL_TOTAL 100,
                ' VL_DESCONTO 5 and VL_DESCONTO_ITEM 3 the note total is 92 and the total
                ' discounts box shows 8.
                ed_VlTotalNF.Text = CDbl(.Fields("VL_TOTAL").Value) - CDbl(.Fields("VL_DESCONTO").Value) - CDbl(.Fields("VL_DESCONTO_ITEM").Value)
                ed_VlTotal_Descontos.Text = CDbl(.Fields("VL_DESCONTO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)
            End With
            ' Reformats the raw numbers written above into the "Standard" display form.
            Formata_Campos()
            Loading_Fim(False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Dados_Vendedor()
        Try
            ' An empty code flags the box, clears the seller name and returns before
            ' Cd_Almoxarifado is reset.
            If txt_Vendedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If
            Cd_Almoxarifado = ""
            ' Only numeric codes reach the query, which also keeps non-numeric text out of the
            ' concatenated SQL; non-numeric codes get the same message as an empty one.
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                Dim TbVendedores As New ADODB.Recordset, Sql As String
                With TbVendedores
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The entity must be flagged as a seller and either have no branch list or
                    ' list Codigo_Filial in its semicolon-separated DS_FILIAIS_ACESSO; with branch
                    ' 3, "3", "3;7", "1;3;7" and "1;3" match, while "13;7" does not.
                    Sql = "SELECT CD_ALMOXARIFADO FROM DBO.TBL_ENTIDADES " & _
                    "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " " & _
                    "AND X_VENDEDOR = 1 " & _
                    "AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbVendedores, Sql)
                    Sql = String.Empty
                    ' On a match only the error icon is cleared and Cd_Almoxarifado set;
                    ' lbl_Vendedor is not filled here.
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            Cd_Almoxarifado = .Fields("CD_ALMOXARIFADO").Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Vendedor.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Vendedor Não Encontrado ou Sem Acesso à Filial.", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbVendedores = Nothing
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Dados_Padrao_Cliente()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()
            Dim TbCliente As New ADODB.Recordset, Sql As String
            With TbCliente
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' CLng raises on a non-numeric client code, so the whole routine ends in
                ' Trata_Erros unless txt_Cliente holds a number.
                Sql = "SELECT CD_FRETE, " & _
                "CD_CARTEIRA, " & _
                "DS_CARTEIRA, " & _
                "CD_FORMA_PAGAMENTO, " & _
                "DS_FORMA_PAGAMENTO, " & _
                "CD_TRANSPORTADOR, " & _
                "CD_TRANSPORTADOR_REDESPACHO, " & _
                "CD_VENDEDOR, " & _
                "DS_OBS, " & _
                "X_ATIVO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & CLng(txt_Cliente.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCliente, Sql)
                Sql = String.Empty
                ' When the client is not found nothing on the form changes, including ClienteAtivo
                ' and the redespacho code.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                        Cd_Transportador_Redespacho = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                    Else
                        Cd_Transportador_Redespacho = String.Empty
                    End If
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        ' The client's default portfolio is kept only when ValidarCarteira returns
                        ' a positive count; otherwise code and description are cleared.
                        If ValidarCarteira(CInt(.Fields("CD_CARTEIRA").Value)) > 0 Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                            lbl_Carteira.Text = ""
                        End If
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        ' Same rule for the payment method: accepted only when
                        ' ValidarFormaDePagamento returns more than zero.
                        If ValidarFormaDePagamento(CInt(.Fields("CD_FORMA_PAGAMENTO").Value)) > 0 Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                            lbl_FrPagto.Text = ""
                        End If
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                    If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                        ' The client's default seller replaces the seller code, and a second query
                        ' fetches its name; if that name lookup finds nothing, lbl_Vendedor keeps
                        ' its old text.
                        txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        Dim Tb_Vendedor As New ADODB.Recordset
                        With Tb_Vendedor
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Vendedor, Sql)
                            Sql = String.Empty
                            If .RecordCount > 0 Then
                                lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            End If
                            .Close()
                        End With
                        Tb_Vendedor = Nothing
                    Else
                        ' Only the code is cleared here; lbl_Vendedor is left as it was.
                        txt_Vendedor.Text = ""
                    End If
                    ' A client note is shown to the operator as a message box whenever the column
                    ' is not NULL.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    ClienteAtivo = CBool(.Fields("X_ATIVO").Value)
                End If
                .Close()
            End With
            TbCliente = Nothing

            ' Per-entity defaults then override the client values for portfolio, payment method
            ' and seller, each only when its code is numeric; these overrides do not go through
            ' ValidarCarteira or ValidarFormaDePagamento.
            Dim dsConfig As New DataSet
            dsConfig = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If dsConfig.Tables.Count > 0 Then
                If dsConfig.Tables(0).Rows.Count > 0 Then
                    If IsNumeric(dsConfig.Tables(0).Rows(0)("CD_CARTEIRA").ToString) Then
                        txt_Carteira.Text = dsConfig.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = dsConfig.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(dsConfig.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) Then
                        txt_FrPagto.Text = dsConfig.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = dsConfig.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                    End If

                    If IsNumeric(dsConfig.Tables(0).Rows(0)("CD_VENDEDOR").ToString) Then
                        txt_Vendedor.Text = dsConfig.Tables(0).Rows(0)("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = dsConfig.Tables(0).Rows(0)("DS_VENDEDOR").ToString
                    End If
                End If
            End If
            dsConfig = Nothing

            ' Final step for both fields: the description labels are replaced by the text the
            ' authorization helpers return for this client.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' X_Usa_Desconto_Valor becomes True when the payment method has at least one row in
            ' the discounts table; it is left unchanged when no numeric payment method is set.
            If IsNumeric(txt_FrPagto.Text) Then
                If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                    X_Usa_Desconto_Valor = True
                Else
                    X_Usa_Desconto_Valor = False
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Copiar_Registro()
        ' Declared outside Try so the Catch block can close it after a failure.
        Dim Tb_Itens As ADODB.Recordset = Nothing
        Try
            ' Copying needs a loaded record, a client accepted by Get_Entidade_Inativa and the
            ' operator's confirmation, checked in that order before any transaction starts.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If Not Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) Then
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' All inserts below run inside this transaction; if it cannot start, nothing is
            ' copied.
            If Transacao_Iniciar(Me) = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()
            With CnBanco
                ' INSERT ... SELECT duplicates the header on the server, replacing both user
                ' columns with Codigo_Usuario, status with 1 and the creation and update dates
                ' with GETDATE(), while keeping DT_EMISSAO and the discount.
                Dim Sql As String = "INSERT INTO DBO.TBL_PDV_PRE_VENDA " & _
                "(CD_VENDEDOR,     " & _
                "CD_USUARIO,             " & _
                "CD_USUARIOAT,       " & _
                "CD_IMPRESSORA, " & _
                "CD_CLIENTE, " & _
                "CD_CARTEIRA, " & _
                "CD_FORMA_PAGAMENTO, " & _
                "CD_STATUS, " & _
                "DT_EMISSAO, " & _
                "DT_CADASTRO, " & _
                "DT_ATUALIZACAO, " & _
                "DS_OBSERVACOES, " & _
                "VL_DESCONTO, " & _
                "CD_EMPRESA, " & _
                "CD_FILIAL)" & _
                "SELECT                             " & _
                "CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & _
                "CD_IMPRESSORA, " & _
                "CD_CLIENTE, " & _
                "CD_CARTEIRA, " & _
                "CD_FORMA_PAGAMENTO, " & _
                "1,         " & _
                "DT_EMISSAO, " & _
                "GETDATE(),   " & _
                "GETDATE(),      " & _
                "DS_OBSERVACOES, " & _
                "VL_DESCONTO, " & _
                "CD_EMPRESA, " & _
                "CD_FILIAL " & _
                    "FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ")"
                .Execute(Sql)
                ' The new header's identity must be read right after its insert, because every
                ' copied item and the totals procedure refer to it.
                Codigo_Pesquisado = Busca_Identity("TBL_PDV_PRE_VENDA")
                'Copia os Itens
                Tb_Itens = New ADODB.Recordset
                With Tb_Itens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
                    Application.DoEvents()
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    ' Source items are read once and each row drives one INSERT ... SELECT for its
                    ' CD_ITEM, so N source items give N copies with the same item numbers and
                    ' dates; with no items only the header is copied.
                    Sql = "SELECT * FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = " & lbl_Cod.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Itens, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            CnBanco.Execute("INSERT INTO DBO.TBL_PDV_PRE_VENDA_ITENS " & _
                            "(CD_PRE_VENDA,          " & _
                            "CD_ITEM, " & _
                            "CD_PRODUTO, " & _
                            "CD_TABELA_PRECO,     " & _
                            "CD_USUARIO,             " & _
                            "CD_USUARIOAT,       " & _
                            "DT_CADASTRO, " & _
                            "DT_ATUALIZACAO, " & _
                            "NR_QUANTIDADE, " & _
                            "VL_UNITARIO, " & _
                            "VL_TOTAL, " & _
                            "PR_DESCONTO, " & _
                            "VL_DESCONTO, " & _
                            "DS_MOTIVO_VL_UNITARIO, " & _
                            "VL_DESCONTO_RATEADO)" & _
                            "SELECT                               " & _
                            "" & Codigo_Pesquisado & ", " & _
                            "CD_ITEM, " & _
                            "CD_PRODUTO, " & _
                            "CD_TABELA_PRECO, " & _
                            "" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & _
                            "DT_CADASTRO, " & _
                            "DT_ATUALIZACAO, " & _
                            "NR_QUANTIDADE, " & _
                            "VL_UNITARIO, " & _
                            "VL_TOTAL, " & _
                            "PR_DESCONTO, " & _
                            "VL_DESCONTO, " & _
                            "DS_MOTIVO_VL_UNITARIO, " & _
                            "VL_DESCONTO_RATEADO " & _
                                "FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                            .MoveNext()
                        Loop
                    End If
                End With
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
                Application.DoEvents()
                ' The totals procedure runs for the new code only after all items exist, so the
                ' copied header's totals come from the copied items.
                CnBanco.Execute("SP_TOTAL_PRE_VENDA " & Codigo_Pesquisado)

                Tb_Itens.Close()
                Tb_Itens = Nothing
            End With

            ' If the commit reports failure the routine returns without the success message and
            ' without reloading.
            If Transacao_Finalizar(Me) = False Then Exit Sub
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Localizar runs after the commit.
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback sits in its own Try so a failure while cancelling cannot hide the
            ' original error passed to Trata_Erros.
            Fechar_Recordset(Tb_Itens)
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
