' Fills the service-order form's commercial defaults from the client code typed in txt_Cliente. It
' first reads the client's default row from SEL_CLIENTES and copies each code, with its
' description, into its text box and label pair, but only after the code passes its own check; it
' also looks up the names of the seller and the indicating seller. Busca_Forma_Carteira_Padrao
' then runs, followed by the entity-level settings from Get_Configuracoes_Padrao_Entidade, and
' last the payment-form and carteira authorization for the client. Because of this order, values
' set by later steps replace earlier ones. Any exception stops the remaining steps and goes to
' Trata_Erros.
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    Private Sub Get_Dados_Padrao_Cliente()
        Try
            ' The client code is joined unquoted into the WHERE clause below, so only numeric text
            ' may go on to any query; any other input leaves the form unchanged.
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                ' With a client-side cursor, ADO fills RecordCount with the real row count, which
                ' the RecordCount > 0 test below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim Ssql As String
            Ssql = "SELECT " &
                "CD_VENDEDOR_INDICADOR, " &
                "CD_FRETE, " &
                "CD_MOEDA, " &
                "CD_TABELA_PRECO," &
                "DS_TABELA_PRECO, " &
                "DS_MOEDA, " &
                "CD_CARTEIRA, " &
                "DS_CARTEIRA, " &
                "NR_DDD, " &
                "NR_TELEFONE, " &
                "DS_OBS_NF, " &
                "CD_FORMA_PAGAMENTO, " &
                "DS_FORMA_PAGAMENTO, " &
                "DS_OBS, " &
                "CD_TRANSPORTADOR, " &
                "CD_TRANSPORTADOR_REDESPACHO, " &
                "X_DESCONTA_RETENCAO_TOTAL_NF, " &
                "CD_VENDEDOR, " &
                "X_ATIVO " &
                "FROM DBO.SEL_CLIENTES " &
                "WHERE CD_ENTIDADE  = " & txt_Cliente.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Ssql)
            Ssql = String.Empty

            ' With no client row, every per-field step is skipped, but the default lookup, entity
            ' settings and authorization further down still run.
            If Rst.RecordCount > 0 Then

                If Not IsDBNull(Rst.Fields("CD_TABELA_PRECO").Value) Then
                    ' The client's price table is copied only when TBL_TABELA_PRECOS marks it
                    ' active; an inactive table clears both fields. A null CD_TABELA_PRECO leaves
                    ' whatever the form already had.
                    If retornarValorConsulta(Of Boolean)($"SELECT X_ATIVO FROM TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = {Rst.Fields("CD_TABELA_PRECO").Value}", False, False) Then
                        txt_Tabela_Preco.Text = Rst.Fields("CD_TABELA_PRECO").Value
                        lbl_Tabela_Preco.Text = Rst.Fields("DS_TABELA_PRECO").Value
                    Else
                        txt_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco.Text = ""
                    End If
                End If

                ' A numeric currency clears its error icon; any other value blanks both the
                ' currency code and the quotation.
                If IsNumeric(Rst.Fields("CD_MOEDA").Value) Then
                    txt_Moeda.Text = Rst.Fields("CD_MOEDA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Moeda.Text = ""
                    txt_VlCotacao.Text = ""
                End If

                ' The client's invoice note is copied only when this setting is on; a null note
                ' keeps the current text.
                If X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS Then
                    If Not IsDBNull(Rst.Fields("DS_OBS_NF").Value) Then
                        txt_OBS.Text = Rst.Fields("DS_OBS_NF").Value
                    End If
                End If

                If Not IsDBNull(Rst.Fields("NR_TELEFONE").Value) Then
                    txt_NrTelefone.Text = Rst.Fields("NR_TELEFONE").Value
                End If

                ' Stores the client's active flag in the form-level ClienteAtivo.
                ClienteAtivo = Rst.Fields("X_ATIVO").Value

                If IsNumeric(Rst.Fields("CD_CARTEIRA").Value) Then
                    ' The carteira is kept only when ValidarCarteira returns more than zero; a
                    ' zero result or a non-numeric code clears both the code and its label.
                    If ValidarCarteira(Rst.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = Rst.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = Rst.Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                Else
                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""
                End If

                If IsNumeric(Rst.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    ' Same rule as the carteira: the payment form is kept only when
                    ' ValidarFormaDePagamento returns a positive value, otherwise both the code
                    ' and its label are cleared.
                    If ValidarFormaDePagamento(Rst.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = Rst.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = Rst.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                Else
                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""
                End If

                If IsNumeric(Rst.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                    ' The redespacho carrier is held in a form field with no text box, and becomes
                    ' an empty string when the column is not numeric.
                    Cd_Transportador_Redespacho = Rst.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                Else
                    Cd_Transportador_Redespacho = String.Empty
                End If

                If IsNumeric(Rst.Fields("CD_VENDEDOR").Value) Then
                    txt_Vendedor.Text = Rst.Fields("CD_VENDEDOR").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    ' Looks up the seller's name in TBL_ENTIDADES. If no row comes back,
                    ' lbl_Vendedor keeps its old text; a non-numeric seller code also clears only
                    ' the text box.
                    Dim Rst_Vendedor As New ADODB.Recordset
                    With Rst_Vendedor
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    Ssql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, Ssql)
                    Ssql = String.Empty
                    If Rst_Vendedor.RecordCount > 0 Then
                        lbl_Vendedor.Text = Rst_Vendedor.Fields("DS_ENTIDADE").Value
                    End If
                    Rst_Vendedor.Close() : Rst_Vendedor = Nothing
                Else
                    txt_Vendedor.Text = ""
                End If

                If Not IsDBNull(Rst.Fields("DS_OBS").Value) Then
                    ' A client note is shown as a modal message box, which pauses the fill until
                    ' the user closes it.
                    MsgBox(Rst.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                End If

                If Not IsDBNull(Rst.Fields("DS_MOEDA").Value) Then
                    lbl_Moeda.Text = Rst.Fields("DS_MOEDA").Value
                Else
                    lbl_Moeda.Text = ""
                End If

                ' The quotation is fetched only once a currency code is in place; a non-numeric
                ' currency was blanked above, so it is skipped then.
                If Trim(txt_Moeda.Text) <> "" Then
                    Get_Cotacao_Moeda()
                End If

                ' Unlike the seller, the indicating seller's label is cleared both when the code
                ' is not numeric and when no entity row is found.
                If IsNumeric(Rst.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                    txt_Vendedor_Indicador_Venda.Text = Rst.Fields("CD_VENDEDOR_INDICADOR").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                    Application.DoEvents()
                    Dim Rst_Vendedor_Indicador As New ADODB.Recordset
                    With Rst_Vendedor_Indicador
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    End With

                    Ssql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor_Indicador, Ssql)
                    Ssql = String.Empty
                    If Rst_Vendedor_Indicador.RecordCount > 0 Then
                        lbl_Vendedor_Indicador_Venda.Text = Rst_Vendedor_Indicador.Fields("DS_ENTIDADE").Value
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = ""
                    End If
                    Rst_Vendedor_Indicador.Close()
                    Rst_Vendedor_Indicador = Nothing
                Else
                    lbl_Vendedor_Indicador_Venda.Text = ""
                End If

                txt_DescCampo = ""

            End If

            ' Runs whether or not a client row was found, and before the entity settings, so those
            ' settings can replace what it sets.
            Busca_Forma_Carteira_Padrao()

            Rst.Close()
            Rst = Nothing
            Dim Ds_Cliente As DataSet = New DataSet

            ' Only the first row of the first table is read. Each value is applied only when its
            ' ToString is numeric, so DBNull or empty keeps the earlier value. Example: a DBNull
            ' CD_CARTEIRA gives "", IsNumeric fails, and the carteira from SEL_CLIENTES stays.
            Ds_Cliente = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If Ds_Cliente.Tables.Count > 0 Then
                If Ds_Cliente.Tables(0).Rows.Count > 0 Then
                    If IsNumeric(Ds_Cliente.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then
                        txt_Carteira.Text = Ds_Cliente.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = Ds_Cliente.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(Ds_Cliente.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then
                        txt_FrPagto.Text = Ds_Cliente.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = Ds_Cliente.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                    End If

                    If IsNumeric(Ds_Cliente.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString) Then
                        txt_Vendedor.Text = Ds_Cliente.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString
                        lbl_Vendedor.Text = Ds_Cliente.Tables(0).Rows(0).Item("DS_VENDEDOR").ToString
                    End If

                    If IsNumeric(Ds_Cliente.Tables(0).Rows(0).Item("CD_MOEDA").ToString) Then
                        txt_Moeda.Text = Ds_Cliente.Tables(0).Rows(0).Item("CD_MOEDA").ToString
                        lbl_Moeda.Text = Ds_Cliente.Tables(0).Rows(0).Item("DS_MOEDA").ToString
                        ' The quotation is fetched again because this entity setting may have just
                        ' changed the currency.
                        Get_Cotacao_Moeda()
                    End If

                    If IsNumeric(Ds_Cliente.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                        txt_Tabela_Preco.Text = Ds_Cliente.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = Ds_Cliente.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                    End If
                End If
            End If

            Ds_Cliente = Nothing

            ' Both authorization calls run last so they see the final codes; each takes the text
            ' box and current label and returns the label text to show.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception
            ' The error text includes this method's name, and the steps after the failing line do
            ' not run.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
