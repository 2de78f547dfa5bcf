' Prepares the service-invoice billing form for a new record, fills in a customer's default
' billing data, and normalises the numeric fields. Novo may offer to save through Gravar, may
' close the invoice recordset, then calls Type_Cast, Formata_Campos and Controla_Botoes in that
' order. Get_Dados_Padrao_Cliente first reads the customer view and the indicating seller's name,
' then loads delivery and configuration defaults that override earlier values. It then checks
' which payment form and wallet the customer is authorised for, formats the fields, and copies
' four entity values into the stored invoice. Every step writes progress text to frm_Principal's
' status bar.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Design.Enums

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando picks the path. 0 is the interactive path that checks the buttons and may prompt to
    ''' save. 2 closes TbNotaFaturamento first. Any other value goes straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            'Faturamento
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the work below holds the UI thread.
            Application.DoEvents()
            '
            If Comando = 0 Then
                ' Returns quietly when New is disabled, so a shortcut or repeated call cannot
                ' reset the form while that button is off.
                If Not btn_Novo.Enabled Then Exit Sub
                ' The save prompt appears only while Edit is disabled. Gravar(0) runs only on Yes;
                ' on No the reset below goes ahead without saving.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            '
            If Comando = 2 Then
                ' State 1 is ADO's open state, so the recordset is closed only if it is actually
                ' open.
                If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.Close()
            End If
            '
            Call Type_Cast(Me)
            ' Formata_Campos runs after Type_Cast, so any numeric field left non-numeric is turned
            ' into 0 and then formatted.
            Call Formata_Campos()
            Call Controla_Botoes(1)
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            ' On an error the "Pronto." reset is skipped, so the status bar keeps the "Aguarde"
            ' text while Trata_Erros reports the message with this method's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exits before any query when txt_Cliente is not numeric, because that text is placed straight
    ''' into the WHERE clauses below.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()

        ' Declared outside Try so the Finally block can still close whichever recordset an
        ' exception left open.
        Dim TbCliente As ADODB.Recordset = Nothing
        Dim TbEntidade As ADODB.Recordset = Nothing
        Try

            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            'Cliente
            TbCliente = New ADODB.Recordset

            'Select do Cliente
            Dim Select1 As String

            With TbCliente
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' checks below depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Select1 = "SELECT CD_VENDEDOR_INDICADOR, CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS_NF, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS, CD_TRANSPORTADOR, PR_DESCONTO_FINANCEIRO, " &
                      "X_DESCONTA_RETENCAO_TOTAL_NF, PR_DESCONTO_FINANCEIRO, CD_MOEDA FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE  = " & txt_Cliente.Text

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbCliente, Select1)
            Select1 = String.Empty
            'Cliente

            If TbCliente.RecordCount > 0 Then

                ' The observation text changes only when the view has a non-null value; otherwise
                ' whatever txt_OBS held stays.
                If Not IsDBNull(TbCliente("DS_OBS_NF").Value) Then txt_OBS.Text = TbCliente("DS_OBS_NF").Value

                'Carteira
                If IsNumeric(TbCliente("CD_CARTEIRA").Value) Then
                    ' The wallet is accepted only when ValidarCarteira returns more than 0, and
                    ' the error icon is then cleared. An invalid or non-numeric code empties both
                    ' the code and the label.
                    If ValidarCarteira(CInt(TbCliente("CD_CARTEIRA").Value)) > 0 Then
                        txt_Carteira.Text = TbCliente("CD_CARTEIRA").Value
                        lbl_Carteira.Text = TbCliente("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                Else
                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""
                End If

                'Forma de Pagamento
                If IsNumeric(TbCliente("CD_FORMA_PAGAMENTO").Value) Then
                    ' Payment form follows the same rule as the wallet: it is kept only if
                    ' ValidarFormaDePagamento returns more than 0, otherwise both fields are
                    ' cleared.
                    If ValidarFormaDePagamento(CInt(TbCliente("CD_FORMA_PAGAMENTO").Value)) > 0 Then
                        txt_FrPagto.Text = TbCliente("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = TbCliente("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                Else
                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""
                End If

                'OBS.: Do Cliente
                If Not IsDBNull(TbCliente("DS_OBS").Value) Then MsgBox(TbCliente("DS_OBS").Value, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                'Moeda
                If Not IsDBNull(TbCliente("CD_MOEDA").Value) Then
                    If IsNumeric(TbCliente("CD_MOEDA").Value) Then
                        txt_Moeda.Text = TbCliente("CD_MOEDA").Value
                        ' Calls the currency Validating handler directly with a fresh
                        ' CancelEventArgs, so the same checks as a user edit run. Any Cancel it
                        ' sets is not read here.
                        Dim e As New System.ComponentModel.CancelEventArgs
                        Call txt_Moeda_Validating(Me, e)
                    End If
                End If

                'Vendedor_Indicador
                If IsNumeric(TbCliente("CD_VENDEDOR_INDICADOR").Value) Then

                    ' The seller code is shown first, then its name is looked up in TBL_ENTIDADES.
                    ' The label is blanked when no row or a null name comes back.
                    txt_Vendedor_Indicador_Venda.Text = TbCliente("CD_VENDEDOR_INDICADOR").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    '
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                    Application.DoEvents()
                    '
                    'VENDEDOR_INDICADOR
                    TbEntidade = New ADODB.Recordset

                    With TbEntidade
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    '
                    Select1 = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"
                    '
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, Select1)
                    Select1 = String.Empty
                    If TbEntidade.RecordCount > 0 AndAlso Not IsDBNull(TbEntidade("DS_ENTIDADE").Value) Then
                        lbl_Vendedor_Indicador_Venda.Text = TbEntidade("DS_ENTIDADE").Value
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = ""
                    End If
                    'VENDEDOR_INDICADOR
                    '
                    TbEntidade.Close()
                    ' Releasing the reference lets the Finally check skip this recordset.
                    TbEntidade = Nothing
                Else
                    lbl_Vendedor_Indicador_Venda.Text = ""
                End If

            End If

            ' Closed here on the normal path; Finally covers the exception path.
            TbCliente.Close()
            TbCliente = Nothing

            'Dados Padrao Entidade Entrega
            Call Get_Endereco_Entrega(txt_Cliente.Text, Me)

            Dim ds As New DataSet

            'Configuracao Padrao
            ds = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            ' If the configuration query returns no tables or no rows, the values taken from the
            ' customer view stay as they are.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then

                    ' Configuration values override the customer view without calling
                    ' ValidarCarteira again. For example, if the view gives wallet 3 and the
                    ' configuration gives 5, the form ends with 5 and the configuration's
                    ' description.
                    If IsNumeric(ds.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then
                        txt_Carteira.Text = ds.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = ds.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString
                    End If

                    If IsNumeric(ds.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then
                        txt_FrPagto.Text = ds.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = ds.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString
                    End If

                    ' Price table and currency come only from the configuration; the customer view
                    ' does not fill the price table.
                    If IsNumeric(ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then
                        txt_Tabela_Preco.Text = ds.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = ds.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString
                    End If

                    If IsNumeric(ds.Tables(0).Rows(0).Item("CD_MOEDA").ToString) Then
                        txt_Moeda.Text = ds.Tables(0).Rows(0).Item("CD_MOEDA").ToString
                        lbl_Moeda.Text = ds.Tables(0).Rows(0).Item("DS_MOEDA").ToString
                    End If

                End If
            End If

            ' Next, each authorisation helper receives the code textbox and the current label
            ' text, and its return value replaces the label for this customer.
            ds = Nothing

            'Verifica se a Forma de Pagamento é autorizada para o Cliente Informado
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)

            'Verifica se a Carteira é autorizada para o Cliente Informado
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

            ' Formatting runs after all defaults are set, so fields left empty become formatted
            ' zeros.
            Call Formata_Campos()

            ' Runs last and writes to the database, but only when the invoice already has a
            ' numeric code.
            CarregarDefaultsEntidadeInformacoesExterior()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Closes only recordsets still open (State 1), which happens when an exception skipped
            ' the normal Close calls.
            If TbEntidade IsNot Nothing AndAlso TbEntidade.State = 1 Then TbEntidade.Close()
            If TbCliente IsNot Nothing AndAlso TbCliente.State = 1 Then TbCliente.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Needs both a numeric invoice code and a numeric customer code, so it does nothing for an
    ''' unsaved invoice. It also exits silently if either record is not found.
    ''' </summary>
    Private Sub CarregarDefaultsEntidadeInformacoesExterior()

        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

        Dim entidade As Mivorio.Empresarial.BD.Tabelas.Entidade
        entidade = _contexto.BuscarUmRegistro(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = txt_Cliente.Text)
        If entidade Is Nothing Then Exit Sub

        Dim notafiscalServico As NotaFiscal
        notafiscalServico = _contexto.BuscarUmRegistro(Of NotaFiscal)(Function(x) x.Codigo = lbl_Cod.Text)
        If notafiscalServico Is Nothing Then Exit Sub

        ' Copies the four service-provision numbers from the customer entity onto the stored
        ' invoice.
        notafiscalServico.NumeroModoPrestacao = entidade.NumeroModoPrestacao
        notafiscalServico.NumeroVinculoPrestacao = entidade.NumeroVinculoPrestacao
        notafiscalServico.NumeroTipoFomentoPrestador = entidade.NumeroTipoFomentoPrestador
        notafiscalServico.NumeroTipoFomentoTomador = entidade.NumeroTipoFomentoTomador

        ' Atualizar saves the invoice straight away, separately from the form's Gravar path.
        _contexto.Atualizar(notafiscalServico)

    End Sub

    ''' <summary>
    ''' Works in two passes. First every numeric field that does not hold a number is set to 0, then
    ''' the values are reformatted, so the later CDbl and Format calls always get numeric text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            'CAMPOS NUMERICOS NULOS OU VAZIOS
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            ' ed_NrItens is only zero-filled and never passed to Format, so the item count stays a
            ' plain integer.
            If Not IsNumeric(ed_NrItens.Text) Then ed_NrItens.Text = 0
            If Not IsNumeric(ed_VlServicos.Text) Then ed_VlServicos.Text = 0
            If Not IsNumeric(ed_VlRetencoes.Text) Then ed_VlRetencoes.Text = 0
            If Not IsNumeric(ed_VlRetencoes_Produtos.Text) Then ed_VlRetencoes_Produtos.Text = 0
            If Not IsNumeric(ed_VlTotalNF.Text) Then ed_VlTotalNF.Text = 0
            If Not IsNumeric(ed_VlTotal_Descontos.Text) Then ed_VlTotal_Descontos.Text = 0
            If Not IsNumeric(ed_VlTotal_Materiais_Contrato.Text) Then ed_VlTotal_Materiais_Contrato.Text = 0
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0

            'REFORMA TRIBUTÁRIA
            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then ed_ValorBaseImpostoSeletivo.Text = 0
            ' The tax-reform base and tax fields get the same zero-fill as the monetary fields
            ' above.
            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then ed_ValorImpostoSeletivo.Text = 0
            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then ed_ValorBaseIbsCbs.Text = 0
            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then ed_ValorIbsMunicipal.Text = 0

            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then ed_ValorIbsEstadual.Text = 0
            If Not IsNumeric(ed_ValorCbs.Text) Then ed_ValorCbs.Text = 0

            'CAMPOS NUMERICOS NULOS OU VAZIOS

            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")

            'MONETÁRIOS FORMATADOS TRATANDO PONTO E VIRGULA INGLÊS - 26.1.0
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            ' "Standard" gives grouping and two decimals under the current culture. For example,
            ' 1234.5 shows as 1,234.50 in an English culture and 1.234,50 in a Portuguese one.
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")
            ed_VlRetencoes.Text = Format(ed_VlRetencoes.Text, "Standard")
            ed_VlRetencoes_Produtos.Text = Format(ed_VlRetencoes_Produtos.Text, "Standard")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            ed_VlTotal_Descontos.Text = Format(ed_VlTotal_Descontos.Text, "Standard")
            ed_VlTotal_Materiais_Contrato.Text = Format(ed_VlTotal_Materiais_Contrato.Text, "Standard")

            'REFORMA TRIBUTÁRIA
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ' Reformatting an already formatted value parses it in the same culture, so calling
            ' this routine again gives the same text.
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
            'MONETÁRIOS FORMATADOS TRATANDO PONTO E VIRGULA INGLÊS - 26.1.0

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' An exception here leaves the status bar on the "Formatando" message, and fields not
            ' yet reached keep their unformatted text.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
