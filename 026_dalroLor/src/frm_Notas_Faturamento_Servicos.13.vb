' Handles the service-item entry of a billing note: choosing a service, then pricing it,
' converting it to a foreign currency, and filling in commission, ISS rate, discounts and seller.
' After a service search, btn_Produto_Click refreshes the dependent fields in a fixed order: price
' table, unit price, cost-centre and account labels, currency quote, commission, ISS rate, then
' any special client condition. The toolbar buttons only send the key bound to each action, so the
' form's keyboard handling does the actual work. Shared state includes _NomeTelaChamou and
' frm_Nome, which record the calling screen and route search results, and
' _condicaoEspecialServicoAnterior, which carries discount state from one service to the next.
' Most Validating handlers stop early when the field holds Variaveis.txt_DescCampo.
#Region " Imports "

Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports nMivorio.Tools

#End Region

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

#Region " Codigo "

    ''' <summary>
    ''' No Handles clause is attached here. Order matters: the special condition near the end may
    ''' overwrite the unit price computed from the price table, so it must run last.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)

        Try

            ' The calling screen is recorded only the first time. frm_Nome is then pointed at this
            ' form so the search result comes back here. _NomeTelaChamou later decides which
            ' parent form supplies the client and payment form.
            If _NomeTelaChamou = "" Then _NomeTelaChamou = frm_Nome
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos")

            ' The nature code and tax rates are loaded automatically only while the CME field is
            ' not editable.
            If Not txt_CME.Enabled Then

                Busca_Natureza()
                Get_Aliquota_Impostos()

            End If

            ' The labels are cleared so Get_Tabela_Preco fills them fresh, because
            ' lbl_Tabela_Preco.Text is an input to the branch price lookup below.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Get_Tabela_Preco()

            Dim neoDescontoEspecial
            Dim intCodCliente As Integer
            Dim intFrPagto As Integer

            ' The unit price is recomputed from the service, the current price, the price table
            ' and the header's payment form and emission date.
            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Servico.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, Me.Dados_Cabecalho.Cod_Forma_Pagamento.Text, Me.Dados_Cabecalho.Dt_Emissao.Text)

            ' The Validating handler is re-run with a throwaway CancelEventArgs to refresh the
            ' cost-centre data for the new service. Its Cancel result is ignored.
            If IsNumeric(txt_Centro_Custo_Venda.Text) Then

                Dim c As New System.ComponentModel.CancelEventArgs
                txt_Centro_Custo_Venda_Validating(Me, c)

            End If

            ' The management-account data is refreshed in the same way. Cancel is ignored here
            ' too.
            If IsNumeric(txt_Conta_Gerencial_Saida.Text) Then

                Dim c As New System.ComponentModel.CancelEventArgs
                txt_Conta_Gerencial_Saida_Validating(Me, c)

            End If

            ' Takes the newest positive quote for the currency (TOP 1 ordered by DT_COTACAO DESC).
            ' The standard note form is checked first, then the NFSe form, and nothing changes if
            ' neither form has a numeric currency code.
            If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Then

                txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Notas_Faturamento.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")

            ElseIf IsNumeric(frm_Notas_Faturamento_NFSe.txt_Moeda.Text) Then

                txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Notas_Faturamento_NFSe.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")

            End If

            txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, True)

            ' The ISS rate is filled last among the lookups, through BuscarAliquotaIss's fallback
            ' chain.
            txt_AliquotaISS.Text = BuscarAliquotaIss()

            ' When the form's Tag is "True", the cubic-metre calculator opens without maximizing
            ' and the fields are reformatted afterwards.
            If Me.Tag = "True" Then

                Variaveis.frm_Nome = Name
                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Formata_Campos()

            End If

            ' Any caller name other than "frm_Notas_Faturamento" reads from the NFSe form.
            ' Assigning the text to an Integer throws on empty or non-numeric text, which ends in
            ' Trata_Erros.
            intCodCliente = If(_NomeTelaChamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.txt_Cliente.Text, frm_Notas_Faturamento_NFSe.txt_Cliente.Text)
            intFrPagto = If(_NomeTelaChamou = "frm_Notas_Faturamento", frm_Notas_Faturamento.txt_FrPagto.Text, frm_Notas_Faturamento_NFSe.txt_FrPagto.Text)
            neoDescontoEspecial = BuscarCondicaoEspecial(intCodCliente, intFrPagto, txt_Servico.Text.ToInt)
            ' A special condition sets the discount percent and, when VL_VENDA > 0, replaces the
            ' unit price. The discount value is unit × quantity × percent / 100, so 50 × 2 × 10 /
            ' 100 = 10. The flag lets the next service without a condition reset both discounts to
            ' 0. If the previous service had no condition either, a manually typed discount is
            ' kept.
            If (Not neoDescontoEspecial Is Nothing) Then
                txt_PrDesconto.Text = neoDescontoEspecial.PR_DESCONTO
                If neoDescontoEspecial.VL_VENDA > 0 Then
                    txt_VlUnitario.Text = neoDescontoEspecial.VL_VENDA
                End If
                txt_VlDesconto.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text * CDbl(neoDescontoEspecial.PR_DESCONTO)) / 100
                _condicaoEspecialServicoAnterior = True
            ElseIf (_condicaoEspecialServicoAnterior) Then
                _condicaoEspecialServicoAnterior = False
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
            End If

            Formata_Campos()


        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

    ''' <summary>
    ''' Busca a aliquota do Iss
    ''' </summary>
    Private Function BuscarAliquotaIss() As String
        Dim strAliquotaIss = "", intCodCidade As Integer
        ' The rate is taken from the first source that returns text: the service for the branch,
        ' then AL_ISS on the material, then AL_ISS of the branch's city. The decimal point becomes
        ' a comma, so "2.5" is returned as "2,5". If every source is empty, "" is returned.
        strAliquotaIss = BuscarAliquotaIssServicoFilial(txt_Servico.Text.ToInt()).Replace(".", ",")
        If (strAliquotaIss = "") Then
            strAliquotaIss = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "AL_ISS", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Servico.Text.ToInt()).Replace(".", ",")
        End If
        If (strAliquotaIss = "") Then
            ' Finds the city of the current company and branch by joining branches to their
            ' entity. The String result is converted implicitly into the Integer used in the city
            ' filter.
            intCodCidade = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT CD_CIDADE FROM TBL_EMPRESAS_FILIAIS INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_EMPRESAS_FILIAIS.CD_ENTIDADE WHERE CD_EMPRESA = {0} AND TBL_EMPRESAS_FILIAIS.CD_FILIAL = {1}", Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))
            strAliquotaIss = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Name, "AL_ISS", "TBL_ENDERECO_CIDADES", "CD_CIDADE = " & intCodCidade).Replace(".", ",")
        End If

        Return strAliquotaIss

    End Function 'BuscarAliquotaIss

#End Region

#Region " Botoes "

    ''' <summary>
    ''' Each toolbar button sends the key configured for its action, wrapped in braces as SendKeys
    ''' expects for named keys. The button and the shortcut therefore share one code path.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Set_Registro_Bloqueado is called on the note header before the cancel key is sent, so the
    ''' header's lock state is updated before the form reacts to the key.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            Set_Registro_Bloqueado(True, 0, TbNotaFaturamentoCabecalho, Me)
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The exit path updates the header lock in the same way before the exit key is sent.
            Set_Registro_Bloqueado(True, 0, TbNotaFaturamentoCabecalho, Me)
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

#End Region

#Region " txt_VlUnitario - Valor Unitário "


    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus

        ComFocus(Me, txt_VlUnitario, "Valor Unitário.")

    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress

        ' NumerosD receives the typed character and the control's current text. The character it
        ' returns replaces the keystroke.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlUnitario.KeyDown

        Try

            ' The price-table search can open only once a numeric service code has been entered.
            If Not IsNumeric(txt_Servico.Text) Then Exit Sub

            If e.KeyCode = Cd_Campo_Pesq Then btn_TabelaPreco_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus

        SemFocus(Me, txt_VlUnitario)

    End Sub

    ''' <summary>
    ''' No Handles clause is attached here. X_Autorizou_Credito is reset every time the price is
    ''' validated, so an earlier credit authorization does not carry over to a new price.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            X_Autorizou_Credito = False

            ' The comparison converts the text implicitly, so non-numeric text throws and goes to
            ' Trata_Erros. A value of zero or less leaves any existing error mark in place.
            If txt_VlUnitario.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "")
            End If

            ' The parent form's price table is copied into the label only while
            ' Get_Valor_Minimo_Venda runs. The labels are cleared right after, matching the state
            ' btn_Produto_Click expects.
            If IsNumeric(frm_Notas_Faturamento.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Notas_Faturamento.txt_Tabela_Preco.Text
            End If

            Get_Valor_Minimo_Venda(True)
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

#End Region

#Region " txt_NrQuantidade - Quantidade "

    ''' <summary>
    ''' The handler is empty, so the quantity field shows no focus hint, unlike its LostFocus
    ''' counterpart.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus

    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus

        SemFocus(Me, txt_NrQuantidade)

    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try

            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' As with the unit price, a positive quantity clears the error mark and non-numeric
            ' text throws into Trata_Erros.
            If txt_NrQuantidade.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "")
            End If

            ' With a percentage discount, the value discount follows the total: a total of 200 at
            ' 5% gives 10. If the total is not positive, both discount fields are zeroed instead.
            If txt_PrDesconto.Text > 0 Then
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)

                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0

                End If

                Formata_Campos()

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

#End Region

#Region " ed_VlTotal - Valor Total "

    ''' <summary>
    ''' These total-field handlers carry no Handles clauses, so they run only where they are wired
    ''' up or called directly.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)

        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.")

    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)

        SemFocus(Me, ed_VlTotal)

    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            If ed_VlTotal.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

#End Region

#Region " txt_Vendedor - Vendedor "

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.")
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros is called without the current text, unlike the NumerosD filters on the decimal
        ' fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)


        End Try

    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        ' The balance label and tooltip are refreshed before any check, including for an empty
        ' code.
        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Dim rec_Recordset As ADODB.Recordset = Nothing

        Try

            Dim str_Comando_SQL As String

            ' An empty code shows an error but leaves Cancel unset, so focus can still leave the
            ' field. Non-numeric text behaves the same way after the seller label is cleared.
            If txt_Vendedor.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")
                Exit Sub

            End If

            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                rec_Recordset = New ADODB.Recordset
                With rec_Recordset

                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets RecordCount report the real row count, which the
                    ' not-found check relies on.
                    .CursorLocation = 3 ' adUseClient

                    ' A seller must have X_VENDEDOR = 1 and either no branch list or a semicolon
                    ' list containing the branch. For branch 3, "3", "3;5", "1;3;5" and "1;3" all
                    ' match. Get_Filtro_Entidade_Filial adds further conditions.
                    str_Comando_SQL = "SELECT DS_ENTIDADE, PR_COMISSAO_SERV FROM DBO.TBL_ENTIDADES " &
                                      "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" &
                                      " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "'" &
                                      " OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%'" &
                                      " OR DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%'" &
                                      " OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rec_Recordset, str_Comando_SQL)

                    str_Comando_SQL = String.Empty

                    ' Only an unknown code cancels validation and keeps focus on the field.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.")
                        e.Cancel = True

                    Else

                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        ' A zero service commission leaves the current commission in
                        ' txt_PrComissao unchanged.
                        If CDbl(.Fields("PR_COMISSAO_SERV").Value) > 0 Then
                            txt_PrComissao.Text = .Fields("PR_COMISSAO_SERV").Value
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "")

                    End If

                    .Close()

                End With

                rec_Recordset = Nothing

            Else

                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.")

            End If

        Catch ex As Exception
            ' State 1 means open in ADO, so the recordset is closed only if the failure came after
            ' it opened.
            If rec_Recordset IsNot Nothing AndAlso rec_Recordset.State = 1 Then rec_Recordset.Close()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click

        Try

            ' frm_Nome routes the selected seller back to this form. The search caption is set
            ' before the search is shown.
            frm_Nome = Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

#End Region

#Region " txt_VlUnitario_Moeda - Valor Unitário em Moeda "

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.GotFocus

        ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.")

    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.LostFocus

        SemFocus(Me, txt_VlUnitario_Moeda)

    End Sub

    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating

        Try

            If txt_VlUnitario_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then

                ' The local unit price is the foreign value times Vl_Ultima_Cotacao, so 10 × 5,2 =
                ' 52. Non-numeric text leaves txt_VlUnitario unchanged, but the fields are still
                ' reformatted.
                txt_VlUnitario.Text = txt_VlUnitario_Moeda.Text * Vl_Ultima_Cotacao
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "")

            End If

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name)

        End Try

    End Sub

#End Region

#Region " txt_CME - Codigo da cme"

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus

        ComFocus(Me, txt_CME, "Código da Natureza.")
        ' When the field has no numeric code on entry, Busca_Natureza fills it in before the user
        ' types.
        If Not IsNumeric(txt_CME.Text) Then
            Busca_Natureza()
        End If

    End Sub


    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus

        SemFocus(Me, txt_CME)

    End Sub
#End Region

End Class
