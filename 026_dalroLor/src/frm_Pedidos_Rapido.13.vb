' Three helpers of the quick-order form, each reporting progress in frm_Principal's status bar and
' calling Application.DoEvents so the message shows before the database work starts. One fills a
' consumption-rule formula with the material's measurements and has the database evaluate it.
' Another compares the order total with the branch's minimum, which can differ for companies and
' individuals, and may ask for an authorization. The last fills the exchange-rate box with the
' currency's latest positive quotation. Errors in any of them go to Trata_Erros rather than to the
' caller.
Imports ADODB

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Private Function Get_Regra_Consumo_Sem_Tabela(Cod_Material As String, Ds_Regra As String, Nr_Quantidade As String) As String
        Dim Rec_Consulta As New Recordset
        Dim Rec_Consulta_1 As Recordset = Nothing
        Try
            ' Held as strings because they are spliced straight into the formula text. Each starts
            ' as "0", so a material with no row in SEL_MATERIAIS still yields a formula the
            ' database can evaluate.
            Dim Nr_Largura_Peso_Produto As String = 0
            Dim Nr_Altura_Peso_Produto As String = 0
            Dim Nr_Indice_Calculo_Peso_Produto As String = 0
            Dim Nr_Comprimento_Produto As String = 0
            Dim Nr_Densidade_Produto As String = 0
            Dim Nr_Espessura_Produto As String = 0
            Dim Nr_Indice_Produto As String = 0
            Dim Nr_Quantidade_Tabela As String = 0
            Dim Nr_Altura_Item As String = 0
            Dim Nr_Largura_Item As String = 0

            Dim Sql As String = String.Empty
            With Rec_Consulta
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT NR_LARGURA, NR_ALTURA, NR_INDICE_CALCULO_QUANTIDADE_PESO, NR_COMPRIMENTO, NR_DENSIDADE, NR_ESPESSURA, NR_INDICE " _
                    & "FROM DBO.SEL_MATERIAIS " _
                    & "WHERE (CD_MATERIAL = " & Val(Cod_Material) & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Consulta, Sql) : Sql = String.Empty

                If .RecordCount > 0 Then
                    Nr_Largura_Peso_Produto = !NR_LARGURA.Value
                    Nr_Altura_Peso_Produto = !NR_ALTURA.Value
                    Nr_Indice_Calculo_Peso_Produto = !NR_INDICE_CALCULO_QUANTIDADE_PESO.Value
                    Nr_Comprimento_Produto = !NR_COMPRIMENTO.Value
                    Nr_Densidade_Produto = !NR_DENSIDADE.Value
                    Nr_Espessura_Produto = !NR_ESPESSURA.Value
                    Nr_Indice_Produto = !NR_INDICE.Value
                End If
                .Close()
            End With
            Rec_Consulta = Nothing

            ' Nothing in this method assigns these three locals, so their placeholders are always
            ' replaced by "0".
            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Quantidade_Tabela)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Altura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Largura_Item)

            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Largura_Peso_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Altura_Peso_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Calculo_Peso_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Densidade_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Espessura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Indice_Produto)

            '* Tratamentos
            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            Application.DoEvents()

            Rec_Consulta_1 = New Recordset
            With Rec_Consulta_1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Each comma becomes a dot so a decimal comma in a spliced value reads as a
                ' decimal point in SQL.
                Sql = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Consulta_1, Sql) : Sql = String.Empty

                If .RecordCount > 0 Then
                    ' The computed value overwrites the parameter, which is then returned as the
                    ' result.
                    Nr_Quantidade = !NR_CALCULO.Value
                End If
                .Close()
            End With
            Rec_Consulta_1 = Nothing
            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade

        Catch ex As Exception
            ' Both recordsets are passed here because the failure may come before Rec_Consulta_1
            ' has been created.
            Fechar_Recordset(Rec_Consulta)
            Fechar_Recordset(Rec_Consulta_1)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Get_Regra_Consumo_Sem_Tabela = Nr_Quantidade
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the order may be issued: the total is zero or less, the branch has no row
    ''' in TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS, the total reaches the minimum, or a below-minimum
    ''' order is authorized. Returns False when the user declines or the authorization is not
    ''' granted. After an exception the function reaches its end without a Return, so it gives the
    ''' Boolean default False.
    ''' </summary>
    Private Function Verifica_Minimo_Pedido() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Filial Usa Valor Mínimo para Pedidos."
            Application.DoEvents()

            If CDbl(ed_VlTotalNF.Text) > 0 _
            AndAlso Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Val(ed_Filial.Text)) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Mínimo para Emissão do Pedido."
                Application.DoEvents()

                Dim CPF_ = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "NR_CPFCNPJ",
                                                    "TBL_ENTIDADES",
                                                    "CD_ENTIDADE = " & Val(txt_Cliente.Text),
                                                    "",
                                                    "")

                Dim Vl_Minimo_Pedido = ""
                ' The minimum is chosen from the length of the client's document number: a
                ' formatted CNPJ such as 00.000.000/0000-00 has 18 characters and uses the PJ
                ' minimum, while a formatted CPF has 14 and uses the PF minimum.
                If Len(CPF_) >= 18 Then
                    Vl_Minimo_Pedido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "VL_MINIMO_PEDIDO_PJ",
                                                    "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                                    "CD_FILIAL = " & Val(ed_Filial.Text),
                                                    "",
                                                    "")
                Else
                    Vl_Minimo_Pedido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "VL_MINIMO_PEDIDO_PF",
                                                    "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                                    "CD_FILIAL = " & Val(ed_Filial.Text),
                                                    "",
                                                    "")
                End If
                If CDbl(ed_VlTotalNF.Text) < CDbl(Vl_Minimo_Pedido) Then
                    If MsgBox("Valor do Pedido Abaixo do Mínimo Permitido!" & vbNewLine & vbNewLine &
                               "DESEJA AUTORIZAR EMISSÃO DO PEDIDO?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        ' frm_Chamou is set before the authorization form opens, and the outcome
                        ' is read from X_Autorizou_Credito once that call returns.
                        frm_Chamou = Me.Name & "_Valor_Minimo"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Fills txt_VlCotacao for the selected currency. It stops without changes unless the currency
    ''' code is numeric and the emission date parses as a date.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' Busca_Count checks first that a positive quotation exists; the fetch then orders by
            ' DT_COTACAO descending and takes TOP 1, which is the newest quotation.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "VL_COTACAO",
                                                    "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                    "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text,
                                                    "TOP 1 VL_COTACAO",
                                                    " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive quotation on record, the rate is 1, written with the comma
                ' decimal form the form uses.
                txt_VlCotacao.Text = "1,0000"
            End If
            ' Runs again so the rate just written is formatted like the other fields.
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
