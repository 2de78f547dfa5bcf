' Copies a purchase entry invoice, fills supplier defaults, fetches a currency rate, and handles
' closing, keys and three toolbar buttons for the form. Copiar_Registro copies the source header
' and reads the new key into Codigo_Pesquisado. It then copies the item rows under that key, runs
' the tax procedure for each copied item and the totals procedure once, and calls Localizar. The
' Novo, Editar and Excluir buttons send their assigned keys, so a click and a keypress both end in
' the KeyDown handler. Closing the form releases the record lock, closes the shared recordsets
' TbNFEntrada, TbNFEntrada_Total and TbPermissoes, and zeroes two running totals.
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: the header row must exist before its items, because the items need the
    ''' header's new key. Item taxes are recalculated before the totals procedure runs. Each step
    ''' shows its progress in the main status bar.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try

            ' lbl_Cod holds the code of the loaded entry. An empty or non-numeric value means
            ' nothing is loaded. The code is also used by CInt and in the SQL below, so it is
            ' checked first.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Answering No leaves the database untouched. Nothing has run yet at this point.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' The service is built for the source entry only to get the emission date below. All
            ' copying is done with plain SQL on CnBanco.
            Dim entrada As New Mivorio.Empresarial.Negocios.Faturamento.LancamentoServico(Of Mivorio.Empresarial.Entities.Faturamento.NotaCompra.NotaCompra)(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))

            ' This date becomes the copy's DT_EMISSAO. It is sent as a yyyyMMdd literal, which
            ' SQL Server's CAST reads the same whatever the connection's date format. DT_ENTRADA is
            ' still copied unchanged from the source.
            Dim txt_DtEntrada As DateTime = entrada.RetornarDataEmissaoConformePeriodoContabil

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' DoEvents lets the status bar repaint before the long statement that follows blocks
            ' the UI thread.
            System.Windows.Forms.Application.DoEvents()

            'Cabeçalho
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA,     CD_USUARIO,             CD_USUARIOAT,        DT_EMISSAO,                                           DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_SERIE, DS_SUBSERIE, DS_OBS, NR_DOCUMENTO, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_OUTRAS_DESPESAS, VL_DESCONTO, CD_LISTA_SERVICO, CD_MENSAGEM, CD_FORNECEDOR_DESTINO_FRETE, CD_STATUS, CD_ORIGEM_DADOS, CD_TABELA_CONTABIL)" &
                                              "SELECT                                          CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CAST('" & txt_DtEntrada.ToString("yyyyMMdd") & "' AS DATE), DT_ENTRADA, GETDATE(),   GETDATE(),      DS_ESPECIE, DS_SERIE, DS_SUBSERIE, DS_OBS, 0,            VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_OUTRAS_DESPESAS, VL_DESCONTO, CD_LISTA_SERVICO, CD_MENSAGEM, CD_FORNECEDOR_DESTINO_FRETE, 1,         1              , CD_TABELA_CONTABIL " &
                                              "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")", System.Reflection.Missing.Value)
            ' Must run right after the header insert and before the item insert, since the items
            ' take this value as their CD_ENTRADA. In the copied header, NR_DOCUMENTO is 0 and
            ' both user columns are Codigo_Usuario. Both timestamps are GETDATE(), CD_STATUS and
            ' CD_ORIGEM_DADOS are 1, and the remaining columns come from the source row.
            Codigo_Pesquisado = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA")

            ' The item copy keeps each CD_ITEM and all tax and value columns. It swaps CD_ENTRADA
            ' for the new key and resets the users and timestamps. A source with no items inserts
            ' nothing, and the steps after it still run.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            System.Windows.Forms.Application.DoEvents()

            'Itens
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA,            CD_ITEM, CD_MATERIAL, CD_SITTRIBUTARIA, CD_CME,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, CD_UNIDADE_CONVERSAO,  DS_UNIDADE, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_CUSTO_COMPRA, VL_TOTAL, VL_TOTAL_COMPRA, AL_ICMS, AL_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, VL_BASE_ICMS, PR_REDUCAO, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTROS, VL_OUTRAS_DESPESAS, VL_DESCONTO, VL_CUSTO_OPERACAO, DS_NATUREZA, DS_CFOP, DT_CADASTRO, DT_ATUALIZACAO, CD_CONTA_CONTABIL, CD_HISTORICO, CD_LOTE, AL_PIS, AL_COFINS, VL_AJUSTE_BASE_ICMS, VL_AJUSTE_BASE_ICMS_SUBST, VL_AJUSTE_ICMS, VL_AJUSTE_ICMS_SUBST, VL_AJUSTE_BASE_IPI, VL_AJUSTE_IPI, PR_DESCONTO, VL_DESCONTO_ITEM, CD_ALMOXARIFADO,NR_QUANTIDADE_CONVERTIDA,NR_QUANTIDADE_REAL,VL_UNITARIO_CONVERTIDO, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, AL_CBS_REGULAR, VL_CBS_REGULAR, AL_DIFERIMENTO_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, AL_REDUCAO_CBS, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL )" &
                                              "SELECT                                            " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, CD_SITTRIBUTARIA, CD_CME, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_MATERIAL, CD_UNIDADE_CONVERSAO,  DS_UNIDADE, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_CUSTO_COMPRA, VL_TOTAL, VL_TOTAL_COMPRA, AL_ICMS, AL_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, VL_BASE_ICMS, PR_REDUCAO, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTROS, VL_OUTRAS_DESPESAS, VL_DESCONTO, VL_CUSTO_OPERACAO, DS_NATUREZA, DS_CFOP, GETDATE(),   GETDATE(),      CD_CONTA_CONTABIL, CD_HISTORICO, CD_LOTE, AL_PIS, AL_COFINS, VL_AJUSTE_BASE_ICMS, VL_AJUSTE_BASE_ICMS_SUBST, VL_AJUSTE_ICMS, VL_AJUSTE_ICMS_SUBST, VL_AJUSTE_BASE_IPI, VL_AJUSTE_IPI, PR_DESCONTO, VL_DESCONTO_ITEM, CD_ALMOXARIFADO,NR_QUANTIDADE_CONVERTIDA,NR_QUANTIDADE_REAL,VL_UNITARIO_CONVERTIDO, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, AL_CBS_REGULAR, VL_CBS_REGULAR, AL_DIFERIMENTO_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, AL_REDUCAO_CBS, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL " &
                                              "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")", System.Reflection.Missing.Value)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens."
            System.Windows.Forms.Application.DoEvents()

            ' Reads the items of the new entry, not the source, to get the keys the tax procedure
            ' needs.
            Dim TbItens As New ADODB.Recordset
            Dim sSql_Itens As String

            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a real RecordCount. A server-side forward-only cursor
                ' can report -1, which would skip the check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            sSql_Itens = "SELECT CD_CME, CD_ITEM, CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Codigo_Pesquisado

            '<-------ABRE A TABELA-------->
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, sSql_Itens)
            ' The query text is not needed once the recordset is open.
            sSql_Itens = String.Empty
            '<--------------------------------------->

            Try
                ' With zero copied items, the tax loop and its status message are skipped, but the
                ' totals procedure still runs.
                If TbItens.RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                    System.Windows.Forms.Application.DoEvents()

                    While Not TbItens.EOF
                        ' Arguments are positional: new entry code, item number, CME and material,
                        ' in that order. The procedure runs once per copied item.
                        ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & Codigo_Pesquisado & "," & TbItens.Fields("CD_ITEM").Value & "," & TbItens.Fields("CD_CME").Value & "," & TbItens.Fields("CD_MATERIAL").Value,
                                                      System.Reflection.Missing.Value)
                        TbItens.MoveNext()
                    End While
                End If
            Finally
                ' Runs even when a procedure call throws. The recordset is closed (State 1 is
                ' adStateOpen) before the exception reaches the outer Catch.
                If TbItens.State = 1 Then TbItens.Close()
                TbItens = Nothing
            End Try
            'Ajusta Valores Cabeçalho
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            System.Windows.Forms.Application.DoEvents()
            ' Runs once, after every copied item has had its taxes recalculated.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & Codigo_Pesquisado, System.Reflection.Missing.Value)
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Codigo_Pesquisado holds the copy's code when Localizar is called.
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure in the steps above ends here. The report includes the message and this
            ' method's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the payment, freight and carrier fields from the defaults stored for the supplier in
    ''' txt_Fornecedor. Without a numeric supplier code it returns silently and changes nothing. If
    ''' the supplier is not found, the fields are also left as they were.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Fornecedor()
        Try

            If Not IsNumeric(txt_Fornecedor.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            Dim TbForn As New ADODB.Recordset
            Dim sSql_Forn As String

            With TbForn
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' One row per supplier is expected, keyed by CD_ENTIDADE in SEL_FORNECEDORES.
            sSql_Forn = "SELECT CD_FRETE, " &
                        "CD_CARTEIRA, " &
                        "DS_CARTEIRA, " &
                        "CD_FORMA_PAGAMENTO, " &
                        "DS_FORMA_PAGAMENTO, " &
                        "DS_OBS, " &
                        "CD_TRANSPORTADOR " &
                        "FROM DBO.SEL_FORNECEDORES " &
                        "WHERE CD_ENTIDADE  = " & txt_Fornecedor.Text

            '<-------ABRE A TABELA-------->
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbForn, sSql_Forn)
            ' The query text is no longer needed once the recordset is open.
            sSql_Forn = String.Empty
            '<--------------------------------------->

            If TbForn.RecordCount > 0 Then

                'Carteira
                If IsNumeric(TbForn.Fields("CD_CARTEIRA").Value) Then
                    ' A stored carteira is used only when ValidarCarteira returns more than 0. For
                    ' example, a null CD_CARTEIRA fails IsNumeric, and a code the validator
                    ' rejects returns 0. Both cases clear the code and its description.
                    If ValidarCarteira(TbForn.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = TbForn.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = TbForn.Fields("DS_CARTEIRA").Value

                        ' An empty message clears any error mark left on the field, since it now
                        ' holds an accepted value.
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
                If IsNumeric(TbForn.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    ' Same rule as the carteira: the code is used only when
                    ' ValidarFormaDePagamento returns more than 0, and is cleared otherwise.
                    If ValidarFormaDePagamento(TbForn.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = TbForn.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = TbForn.Fields("DS_FORMA_PAGAMENTO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                Else
                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""
                End If

                'Frete 
                If IsNumeric(TbForn.Fields("CD_FRETE").Value) Then
                    ' A missing or non-numeric stored freight code falls back to 1.
                    txt_Frete.Text = TbForn.Fields("CD_FRETE").Value
                Else
                    txt_Frete.Text = 1
                End If

                'Transportador
                If IsNumeric(TbForn.Fields("CD_TRANSPORTADOR").Value) Then
                    txt_Transportador.Text = TbForn.Fields("CD_TRANSPORTADOR").Value
                    ' Calls the carrier's Validating handler directly, so the new code is checked
                    ' as if the user had left the field. When no carrier is stored, the current
                    ' value is kept.
                    txt_Transportador_Validating(Me, New System.ComponentModel.CancelEventArgs)
                End If

                'Define Tipo de Frete 
                txt_DescCampo = ""
                ' The freight validation runs last, after the carrier and freight code have been
                ' set above.
                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs)

            End If

            ' Closed only on the normal path. Reaching this line means the recordset was opened,
            ' whether or not a row was found.
            TbForn.Close()
            TbForn = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills txt_VlCotacao for the currency in txt_Moeda. It does nothing unless the currency code
    ''' is numeric and txt_DtEmissao holds a date.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try

            If Not IsNumeric(txt_Moeda.Text) Then
                Exit Sub
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Exit Sub
            End If

            ' Formata_Campos runs before the lookup and again after the rate is written.
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            System.Windows.Forms.Application.DoEvents()

            ' The count and the lookup cover only rates above zero; the lookup takes the newest
            ' DT_COTACAO first. For example, 5.10 on one day and 5.25 on a later day
            ' gives 5.25. The emission date only gates this lookup; the rate is not chosen by it.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & " ") > 0 Then
                ' Busca_Count has just shown that a positive rate exists, so this lookup has a row
                ' to return.
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "", "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive rate stored for the currency, the rate defaults to 1.
                txt_VlCotacao.Text = 1
            End If

            Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases what the form held, in order: the record lock first, then the recordsets, then the
    ''' form itself.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            'Libera Registro Bloqueado
            Set_Registro_Bloqueado(True, 0, TbNFEntrada, Me)

            ' State 1 is adStateOpen. Closed recordsets are only dropped.
            If TbNFEntrada.State = 1 Then TbNFEntrada.Close()
            TbNFEntrada = Nothing

            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' These running totals are reset so values from this session do not carry into a later
            ' use of the form.
            Vl_Desconto_Itens = 0
            Vl_Icms_Nao_Somar_Total_NF = 0

            ' Runs last, after the lock and recordsets have been released.
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured action keys (Cd_Novo, Cd_Salvar and the rest) to form actions. Each
    ''' action fires only when Shift is not held. Each branch ends with Exit Sub, so one keypress
    ''' triggers at most one action.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            '<NOVO>
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' After Novo, the code box gets focus only when it is enabled.
                Novo(0)
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If
            '<SALVAR>
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            '<PESQUISAR>
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a search, a user with X_ALTERAR rights is offered a save, but only when
                ' btn_Editar is disabled and Verifica_Localizar accepts lbl_Cod. The default
                ' answer is No, and declining clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' If any error mark remains on the form, the search is abandoned.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                ' frm_Nome is set before the search form opens, and Localizar runs after it
                ' returns.
                Centra_Pesquisa(frm_PesqNotaFiscal_Entrada, "frm_NotaFiscal_Entrada", False, False)
                Localizar()
                Exit Sub
            End If

            '<IMPRIMIR>
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            '<ALTERAR>
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            '<EXCLUIR>
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            '<CANCELAR>
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar runs, and only when that box is
                ' enabled.
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Cancelar()
                Exit Sub
            End If

            'INFORMAÇÃO DA TABELA
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Both the table and its SEL_ view are passed for the information display.
                Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "SEL_COMPRAS_NOTAFISCAL_ENTRADA")
                Exit Sub
            End If

            '<SAIR>
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing raises FormClosed, which does the cleanup above.
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every keypress on the form goes to Enter_Tab.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key assigned to Cd_Novo, so the click runs through the same KeyDown branch
            ' as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Same pattern: the Cd_Editar key is sent, and KeyDown calls Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            ' Same pattern: the Cd_Excluir key is sent, and KeyDown calls Excluir.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
