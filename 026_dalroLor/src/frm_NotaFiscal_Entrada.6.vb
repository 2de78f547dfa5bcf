' Loads one purchase-entry record, chosen by the search code in Codigo_Pesquisado, from the
' SEL_COMPRAS_NOTAFISCAL_ENTRADA view into the form's controls and its Lancamento object.
' Localizar reads the row through the form's shared TbNFEntrada recordset, then copies codes,
' texts, dates, values and lookup descriptions into text boxes and labels. Finally it refreshes
' totals, button state and linked purchase orders. The search code must be set before each call,
' because a successful query resets it to zero.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities.Faturamento

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form
#Region "Declaração de Variaveis - Locais"
#End Region

#Region "Propriedades Privadas"

#End Region

#Region "Funçoes/Rotinas de Controle"
#Region "INICIAIS"

#End Region
#End Region

#Region "Funçoes/Rotinas de Grids"

#End Region

#Region "Funçoes/Rotinas de Combos"

#End Region

#Region "Funçoes/Rotinas de Apoio"
#Region "Locais"
    ''' <summary>
    ''' Copies each column only when it passes a numeric, date or not-null test, so a column that
    ''' fails its test leaves the control with the text of the previously shown record rather than
    ''' clearing it. Any exception stops the load at that point; controls filled before the failure
    ''' keep their new values, and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no record has been picked, so nothing is queried or changed.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Type_Cast(Me)

            If TbNFEntrada Is Nothing Then Exit Sub

            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            ' rs refers to the same recordset object as TbNFEntrada, so closing and reopening it
            ' here also changes what the rest of the form sees through TbNFEntrada.
            Dim rs As ADODB.Recordset = TbNFEntrada
            Dim Strsql As String = ""

            ' A state of 1 is the ADO open state; the recordset must be closed before Open can run
            ' another query on it.
            If rs.State = 1 Then rs.Close()
            Loading_Principal(True)
            ' The search code is put into the SQL as a number, so the query returns at most the
            ' rows whose CD_ENTRADA equals that value.
            Strsql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = " & Codigo_Pesquisado & ")"

            ' No connection is passed, so the call uses the connection already attached to the
            ' recordset; 2 and 2 are the ADO dynamic cursor and pessimistic lock values.
            rs.Open(Strsql, , 2, 2)

            ' Cleared right after the query, so a repeat call without a new search exits at the
            ' zero check above.
            Codigo_Pesquisado = 0
            Strsql = String.Empty

            ' When no row comes back, only the buttons, the loading indicator and the status bar
            ' are reset. The controls keep whatever they showed before.
            If rs.RecordCount <= 0 Then
                Loading_Principal(False)
                Controla_Botoes(4)
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            ' Lancamento keeps the key columns of the loaded record (entry, company, branch and
            ' supplier codes) for use outside the text boxes.
            Lancamento = New NotaCompra.NotaCompra With
                         {
                             .Codigo = rs.Fields("CD_ENTRADA").Value,
                             .CodigoEmpresa = rs.Fields("CD_EMPRESA").Value,
                             .CodigoFilial = rs.Fields("CD_FILIAL").Value,
                             .CodigoEntidade = rs.Fields("CD_FORNECEDOR").Value
                         }

            ' The entry code goes to both the editable box and the header label.
            If IsNumeric(rs.Fields("CD_ENTRADA").Value) = True Then
                txt_Codigo.Text = rs.Fields("CD_ENTRADA").Value
            End If

            If IsNumeric(rs.Fields("CD_ENTRADA").Value) = True Then
                lbl_Cod.Text = rs.Fields("CD_ENTRADA").Value
            End If

            If IsNumeric(rs.Fields("CD_FILIAL").Value) = True Then
                txt_Filial.Text = rs.Fields("CD_FILIAL").Value
            End If

            If IsNumeric(rs.Fields("CD_STATUS").Value) = True Then
                ed_Status.Text = rs.Fields("CD_STATUS").Value
            End If

            If IsNumeric(rs.Fields("CD_FORNECEDOR").Value) = True Then
                txt_Fornecedor.Text = rs.Fields("CD_FORNECEDOR").Value
            End If
            If IsNumeric(rs.Fields("CD_CARTEIRA").Value) = True Then
                txt_Carteira.Text = rs.Fields("CD_CARTEIRA").Value
            End If
            If IsNumeric(rs.Fields("CD_FORMA_PAGAMENTO").Value) = True Then
                txt_FrPagto.Text = rs.Fields("CD_FORMA_PAGAMENTO").Value
            End If
            If IsNumeric(rs.Fields("CD_SINTEGRA").Value) = True Then
                txt_Sintegra.Text = rs.Fields("CD_SINTEGRA").Value
            End If
            If IsNumeric(rs.Fields("CD_TRANSPORTADOR").Value) = True Then
                txt_Transportador.Text = rs.Fields("CD_TRANSPORTADOR").Value
            End If
            ' Unlike the other codes, a non-numeric order code clears the box, but the not-null
            ' test further down can fill it again. For example, a value of "ABC" is cleared here
            ' and then written back there, while a null leaves the box empty.
            If IsNumeric(rs.Fields("CD_ORDEM_COMPRA").Value) = True Then
                txt_Ordem_Compra.Text = rs.Fields("CD_ORDEM_COMPRA").Value
            Else
                txt_Ordem_Compra.Text = String.Empty
            End If
            If IsNumeric(rs.Fields("CD_LISTA_SERVICO").Value) = True Then
                txt_Lista_Servico.Text = rs.Fields("CD_LISTA_SERVICO").Value
            End If
            If IsNumeric(rs.Fields("CD_MENSAGEM").Value) = True Then
                txt_OBSSped.Text = rs.Fields("CD_MENSAGEM").Value
            End If
            If IsNumeric(rs.Fields("CD_FRETE").Value) = True Then
                txt_Frete.Text = rs.Fields("CD_FRETE").Value
            End If
            ' The access-key column goes through the same numeric test as the codes, so it is
            ' copied only when IsNumeric accepts its whole value.
            If IsNumeric(rs.Fields("NR_CHAVE_NFE").Value) = True Then
                txt_NFE.Text = rs.Fields("NR_CHAVE_NFE").Value
            End If
            If IsNumeric(rs.Fields("CD_MOEDA").Value) = True Then
                txt_Moeda.Text = rs.Fields("CD_MOEDA").Value
            End If
            If IsNumeric(rs.Fields("CD_FORNECEDOR_DESTINO_FRETE").Value) = True Then
                txt_Fornecedor_Destino.Text = rs.Fields("CD_FORNECEDOR_DESTINO_FRETE").Value
            End If
            If IsNumeric(rs.Fields("CD_PORTADOR").Value) = True Then
                txt_Portador.Text = rs.Fields("CD_PORTADOR").Value
            End If

            ' These text columns are tested only for null, so an empty string from the database
            ' does replace the old text.
            If Not IsDBNull(rs.Fields("NR_ORDEM_CARREGAMENTO").Value) Then
                txt_NrOrdemCarregamento.Text = rs.Fields("NR_ORDEM_CARREGAMENTO").Value
            End If

            If Not IsDBNull(rs.Fields("CD_ORDEM_COMPRA").Value) Then
                txt_Ordem_Compra.Text = rs.Fields("CD_ORDEM_COMPRA").Value
            End If

            If Not IsDBNull(rs.Fields("NR_DOCUMENTO").Value) Then
                txt_Documento.Text = rs.Fields("NR_DOCUMENTO").Value
            End If

            If Not IsDBNull(rs.Fields("DS_ESPECIE").Value) Then
                txt_Especie.Text = rs.Fields("DS_ESPECIE").Value
            End If

            If Not IsDBNull(rs.Fields("DS_SERIE").Value) Then
                txt_Serie.Text = rs.Fields("DS_SERIE").Value
            End If

            If Not IsDBNull(rs.Fields("DS_SUBSERIE").Value) Then
                txt_SubSerie.Text = rs.Fields("DS_SUBSERIE").Value
            End If

            If Not IsDBNull(rs.Fields("DS_OBS").Value) Then
                txt_OBS.Text = rs.Fields("DS_OBS").Value
            End If

            If Not IsDBNull(rs.Fields("NR_PLACA").Value) Then
                txt_Placa.Text = rs.Fields("NR_PLACA").Value
            End If

            ' Dates are copied only when IsDate accepts the value, and they are shown in their
            ' default string form.
            If IsDate(rs.Fields("DT_ENTRADA").Value) Then
                txt_DtEntrada.Text = rs.Fields("DT_ENTRADA").Value
            End If

            If IsDate(rs.Fields("DT_EMISSAO").Value) Then
                txt_DtEmissao.Text = rs.Fields("DT_EMISSAO").Value
            End If

            If IsDate(rs.Fields("DT_RECEBIMENTO_NF").Value) Then
                txt_DtRecebimento.Text = rs.Fields("DT_RECEBIMENTO_NF").Value
            End If

            If IsDate(rs.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = rs.Fields("DT_CADASTRO").Value
            End If

            If IsDate(rs.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = rs.Fields("DT_ATUALIZACAO").Value
            End If

            If IsDate(rs.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = rs.Fields("DT_CADASTRO").Value
            End If

            If IsDate(rs.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = rs.Fields("DT_ATUALIZACAO").Value
            End If

            ' The column value is used directly as the list position, so it must be a valid index
            ' into the combo's items. The enable/disable routine runs afterwards so that it sees
            ' the new selection.
            cmb_Tipo_CTe.SelectedIndex = rs.Fields("NR_TIPO_CTE").Value
            Habilita_Desabilita_Campo_Nr_Tipo_CTe()

            ' The raw origin column, which may be DBNull, is passed on, while the form field below
            ' stores 0 in place of null.
            Set_Informacoes_Extras(Me, rs.Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

            If Not IsDBNull(rs.Fields("CD_ORIGEM_DADOS").Value) Then
                Cd_Origem_Dados = rs.Fields("CD_ORIGEM_DADOS").Value
            Else
                Cd_Origem_Dados = 0
            End If

            ' Monetary, rate, weight and quantity values are written as plain text, with no
            ' formatting applied here.
            If IsNumeric(rs.Fields("VL_COTACAO").Value) = True Then
                txt_VlCotacao.Text = rs.Fields("VL_COTACAO").Value
            End If

            If IsNumeric(rs.Fields("VL_FRETEAP").Value) = True Then
                txt_VlFrete_Conhecimento.Text = rs.Fields("VL_FRETEAP").Value
            End If

            If IsNumeric(rs.Fields("AL_ICMS_FRETEAP").Value) = True Then
                txt_AliquotaICMS_Conhecimento_Frete.Text = rs.Fields("AL_ICMS_FRETEAP").Value
            End If

            If IsNumeric(rs.Fields("VL_FRETENF").Value) = True Then
                txt_VlFrete_NF.Text = rs.Fields("VL_FRETENF").Value
            End If

            If IsNumeric(rs.Fields("VL_SEGURO").Value) = True Then
                txt_VlSeguro.Text = rs.Fields("VL_SEGURO").Value
            End If

            If IsNumeric(rs.Fields("VL_OUTRAS").Value) = True Then
                txt_VlOutras.Text = rs.Fields("VL_OUTRAS").Value
            End If

            If IsNumeric(rs.Fields("VL_OUTRAS_DESPESAS").Value) = True Then
                txt_VlOutras_Despesas.Text = rs.Fields("VL_OUTRAS_DESPESAS").Value
            End If

            If IsNumeric(rs.Fields("VL_DESCONTO").Value) = True Then
                txt_VlDesconto.Text = rs.Fields("VL_DESCONTO").Value
            End If

            If IsNumeric(rs.Fields("NR_PESO_LIQUIDO").Value) = True Then
                txt_NrPeso_Liquido.Text = rs.Fields("NR_PESO_LIQUIDO").Value
            End If

            If IsNumeric(rs.Fields("NR_PESO_BRUTO").Value) = True Then
                txt_NrPeso_Bruto.Text = rs.Fields("NR_PESO_BRUTO").Value
            End If

            If IsNumeric(rs.Fields("NR_QUANTIDADE").Value) = True Then
                txt_QtdeVolumes.Text = rs.Fields("NR_QUANTIDADE").Value
            End If

            If IsNumeric(rs.Fields("CD_CIDADE_ORIGEM").Value) = True Then
                txtMunicipioOrigem.Text = rs.Fields("CD_CIDADE_ORIGEM").Value
            End If

            If IsNumeric(rs.Fields("CD_CIDADE_DESTINO").Value) = True Then
                txtMunicipioDestino.Text = rs.Fields("CD_CIDADE_DESTINO").Value
            End If

            ' The code and its description are tested separately, so one can be updated while the
            ' other keeps its old text.
            If Not IsDBNull(rs.Fields("CD_TABELA_CONTABIL").Value) Then
                txt_TabelaContabil.Text = rs.Fields("CD_TABELA_CONTABIL").Value
            End If
            If Not IsDBNull(rs.Fields("DS_TABELA_CONTABIL").Value) Then
                lbl_TabelaContabil.Text = rs.Fields("DS_TABELA_CONTABIL").Value
            End If

            If Not IsDBNull(rs.Fields("CD_OBRA").Value) Then
                txt_Obra.Text = rs.Fields("CD_OBRA").Value
            End If
            If Not IsDBNull(rs.Fields("DS_OBRA").Value) Then
                lbl_Obra.Text = rs.Fields("DS_OBRA").Value
            End If

            ' The choice is made from the text box, not the column, so it depends on CD_SINTEGRA
            ' having been copied above. When that column was not numeric, the earlier record's
            ' code decides. Only the texts "8" and "57" enable the button; every other text
            ' disables it.
            Select Case txt_Sintegra.Text
                Case "8", "57"
                    btn_NF_Conhecimento_Frete.Enabled = True
                Case Else
                    btn_NF_Conhecimento_Frete.Enabled = False
            End Select

            ' A second status message with DoEvents marks the start of the lookup-description
            ' phase.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(rs.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = rs.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(rs.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = rs.Fields("DS_LOGINAT").Value
            End If

            If Not IsDBNull(rs.Fields("DS_FORNECEDOR").Value) Then
                ' Only the supplier name is tested for null; the tax-ID, state registration, city
                ' and state columns are joined onto it as they are.
                lbl_Fornecedor.Text = rs.Fields("DS_FORNECEDOR").Value & "  CNPJ: " & rs.Fields("NR_CPFCNPJ_FORNECEDOR").Value & "  INSC. ESTADUAL: " & rs.Fields("NR_IE_FORNECEDOR").Value & "  -  " & rs.Fields("DS_CIDADE_FORNECEDOR").Value & "/" & rs.Fields("DS_UF_FORNECEDOR").Value
            End If

            If Not IsDBNull(rs.Fields("DS_FILIAL").Value) Then
                lbl_Filial.Text = rs.Fields("DS_FILIAL").Value
            End If

            If Not IsDBNull(rs.Fields("DS_CARTEIRA").Value) Then
                lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
            End If

            If Not IsDBNull(rs.Fields("DS_FORMA_PAGAMENTO").Value) Then
                lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
            End If

            If Not IsDBNull(rs.Fields("DS_SINTEGRA").Value) Then
                lbl_Sintegra.Text = rs.Fields("DS_SINTEGRA").Value
            End If

            If Not IsDBNull(rs.Fields("DS_TRANSPORTADOR").Value) Then
                lbl_Transportador.Text = rs.Fields("DS_TRANSPORTADOR").Value
            End If

            If Not IsDBNull(rs.Fields("DS_LISTA_SERVICO").Value) Then
                lbl_Lista_Servico.Text = rs.Fields("DS_LISTA_SERVICO").Value
            End If

            If Not IsDBNull(rs.Fields("DS_MENSAGEM").Value) Then
                lbl_OBSSped.Text = rs.Fields("DS_MENSAGEM").Value
            End If

            If Not IsDBNull(rs.Fields("DS_FRETE").Value) Then
                lbl_Frete.Text = rs.Fields("DS_FRETE").Value
            End If

            If Not IsDBNull(rs.Fields("DS_FORNECEDOR_DESTINO_FRETE").Value) Then
                lbl_Fornecedor_Destino.Text = rs.Fields("DS_FORNECEDOR_DESTINO_FRETE").Value
            End If

            If Not IsDBNull(rs.Fields("DS_STATUS").Value) Then
                lbl_Status.Text = rs.Fields("DS_STATUS").Value
            End If

            If Not IsDBNull(rs.Fields("DS_MOEDA").Value) Then
                lbl_Moeda.Text = rs.Fields("DS_MOEDA").Value
            End If

            If Not IsDBNull(rs.Fields("DS_PORTADOR").Value) Then
                lbl_Portador.Text = rs.Fields("DS_PORTADOR").Value
            End If

            If Not IsDBNull(rs.Fields("DS_CIDADE_ORIGEM").Value) Then
                lblMunicipioOrigem.Text = rs.Fields("DS_CIDADE_ORIGEM").Value
            End If

            If Not IsDBNull(rs.Fields("DS_CIDADE_DESTINO").Value) Then
                lblMunicipioDestino.Text = rs.Fields("DS_CIDADE_DESTINO").Value
            End If

            ' The two return-invoice codes are set only when present and are otherwise left as
            ' they were.
            If Not IsDBNull(rs.Fields("CD_NOTA_FATURAMENTO_DEVOLUCAO").Value) Then
                Cod_Nota_Faturamento_Devolucao = rs.Fields("CD_NOTA_FATURAMENTO_DEVOLUCAO").Value
            End If

            If Not IsDBNull(rs.Fields("CD_NOTA_EMITIDA_DEVOLUCAO").Value) Then
                Cod_Nota_Emitida_Devolucao = rs.Fields("CD_NOTA_EMITIDA_DEVOLUCAO").Value
            End If

            ' Unlike the other fields, this box is always assigned, and a null clears it to an
            ' empty string.
            txt_notaLiquidacao.Text = If(Not IsDBNull(rs.Fields("NR_NOTA_LIQUIDACAO").Value), rs.Fields("NR_NOTA_LIQUIDACAO").Value, "")

            Loading_Principal(False)
            ' The active control's text is kept in txt_DescCampo only when neither frm_Chamou nor
            ' frm_Nome equals "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            ' These calls run only after every field is filled, so the totals, button mode 4 (the
            ' same mode used for an empty result) and the linked-order check all see the loaded
            ' record.
            Carrega_Totais_NF()
            Controla_Botoes(4)
            VerificarOrdensCompraVinculadas(False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name is added through reflection so that the error report shows where the
            ' failure happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

End Class
