' Supports a purchase-request items form in three ways: it checks a typed service-order number
' against the database and shows that order's client and issue date, it opens the service-order
' search form, and it loads tax rates into class-level values. BuscarAliquotaImpostos sets
' percentualPis and percentualCofins from the company's taxation code. BuscarAliquotaIcms sets
' aliquotaIcms from the product's in-state rate, or from the branch when the product has none.
' Each step writes its progress to a status bar, and every failure is routed to Trata_Erros.
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Compras_Solicitacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancels the focus change only when a numeric code matches no order with CD_STATUS = 1; for
    ''' example, an unknown "12" shows the error icon and keeps focus here. Non-numeric text clears
    ''' the label and the error instead.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and the label
            ' and error state stay as they were.
            If txt_Ordem_Servico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Ordem_Servico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim comando As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the zero-row
                    ' test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    comando = "SELECT " &
                                     "CD_CLIENTE, " &
                                     "DS_CLIENTE, " &
                                     "DT_EMISSAO " &
                              "FROM DBO.SEL_ORDEM_SERVICO " &
                              "WHERE " & _
                              "CD_ORDEM = " & txt_Ordem_Servico.Text & " AND " & _
                              "(CD_STATUS = 1) "

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, comando)

                    comando = String.Empty

                    ' Only the first returned row is read if several match.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins client name and issue date with a single space.
                        lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value & " " & .Fields("DT_EMISSAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rs = Nothing
            Else
                lbl_Ordem_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' An exception leaves e.Cancel unset, so focus is allowed to leave the box.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Servico_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ordem_Servico.Click
        Try
            ' The form name is stored in Variaveis.frm_Nome before the search form is opened.
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the PIS/COFINS pair by the company's CD_TRIBUTACAO. For example, "2" reads the
    ''' presumido columns, while any code other than 1 or 2, or a company with no TBL_IMPOSTOS row,
    ''' sets both percentages to 0.
    ''' </summary>
    Private Sub BuscarAliquotaImpostos()
        Try
            st_Status.Text = "Aguarde... Buscando Tipo Tributação Empresa"
            Application.DoEvents()

            Dim tipoTributacaoEmpresa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                                             Me.Name, _
                                                                             "CD_TRIBUTACAO", _
                                                                             "TBL_EMPRESAS", _
                                                                             "CD_EMPRESA = " & Codigo_Empresa, _
                                                                             "", _
                                                                             "")

            st_Status.Text = "Aguarde... Buscando Aliquotas Pis/Cofins"
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim comando As String

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                comando = "SELECT " &
                                 "PR_PIS_LUCRO_REAL, " &
                                 "PR_COFINS_LUCRO_REAL, " &
                                 "PR_PIS_PRESUMIDO, " &
                                 "PR_COFINS_PRESUMIDO " &
                          "FROM DBO.TBL_IMPOSTOS " & _
                          "WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, comando)

                comando = String.Empty

                ' Only the first row of TBL_IMPOSTOS for the company is used.
                If .RecordCount > 0 Then
                    ' The string code is compared numerically, so a stored "01" also matches 1.
                    If tipoTributacaoEmpresa = 1 Then ' LUCRO REAL
                        percentualPis = .Fields("PR_PIS_LUCRO_REAL").Value
                        percentualCofins = .Fields("PR_COFINS_LUCRO_REAL").Value
                    ElseIf tipoTributacaoEmpresa = 2 Then ' LUCRO PRESUMIDO
                        percentualPis = .Fields("PR_PIS_PRESUMIDO").Value
                        percentualCofins = .Fields("PR_COFINS_PRESUMIDO").Value
                    Else
                        percentualPis = 0
                        percentualCofins = 0
                    End If
                Else
                    percentualPis = 0
                    percentualCofins = 0
                End If

                .Close()
            End With

            ' If an exception occurs, the existing percentages are left unchanged.
            rs = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The product's own in-state ICMS rate wins when it is positive; otherwise the branch lookup
    ''' supplies it. Non-numeric product text exits early, leaving aliquotaIcms and the status bar
    ''' untouched.
    ''' </summary>
    Private Sub BuscarAliquotaIcms()
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If
            ' The branch's CD_ENTIDADE is fetched before the product check, so this lookup runs
            ' even when the product rate ends up being used.
            Dim codigoFilial As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                                    Me.Name, _
                                                                    "CD_ENTIDADE", _
                                                                    "TBL_EMPRESAS_FILIAIS", _
                                                                    "CD_FILIAL = " & Codigo_Filial, _
                                                                    "", _
                                                                    "")
            ' Text such as "1.5" passes IsNumeric but makes Convert.ToInt64 throw, which sends
            ' control to the Catch.
            Dim material = materialRepositorio.BuscarMaterial(Convert.ToInt64(txt_Produto.Text))
            If material.AliquotaIcmsDentroUf > 0 Then
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Produto."
                Application.DoEvents()
                aliquotaIcms = material.AliquotaIcmsDentroUf
            Else
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                Application.DoEvents()
                ' TryParse writes straight into aliquotaIcms. For example, "18" yields 18, while
                ' an empty or unparsable result yields 0 through both the out value and the If
                ' fallback.
                aliquotaIcms = If(Decimal.TryParse(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                      Me.Name,
                                                      "AL_ICMS_DENTRO",
                                                      "SEL_PESQUISA_UF_FILIAL_COMPRAS_COTACAO",
                                                      "CD_COTACAO = " & codigoFilial,
                                                      "",
                                                      ""), aliquotaIcms), aliquotaIcms, 0)
            End If
            ' This is reached only when no exception occurs; after a failure, fields are not
            ' reformatted and the status never becomes "Pronto.".
            Formata_Campos()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
