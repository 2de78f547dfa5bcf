' Loads one purchase order into the form. It builds a SELECT on DBO.SEL_COMPRAS_ORDEM_COMPRA for
' the pending lookup code, adding an owner filter when the permissions record forbids viewing
' other users' entries. The result opens in the form-level ADODB recordset TbOrdemCompra, and each
' column is copied into a text box or label. Number columns are copied only when IsNumeric, text
' columns only when not DBNull, and dates only when IsDate, so a control whose column is null
' keeps whatever it showed before. Description labels, the department balance and the account
' description follow, then totals and button state are refreshed, with progress shown on the main
' status bar.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

#Region "Localizar"

    ''' <summary>
    ''' Codigo_Pesquisado is treated as a one-shot request: it is reset to 0 right after the query
    ''' opens, so calling Localizar again without setting it first exits at the first check.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no code is pending, so nothing is queried and the form is left as it is.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            Else

            End If

            Type_Cast(Me)

            ' Without a recordset object there is nowhere to open the query, so the method stops
            ' before touching the status bar or loading indicators.
            If TbOrdemCompra Is Nothing Then
                Exit Sub
            Else
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking database call that follows.
            Call Application.DoEvents()

            Loading_Inicia(False)

            With TbOrdemCompra

            End With

            ' State 1 is adStateOpen, and ADODB will not open a recordset that is already open, so
            ' a previous order is closed first.
            If TbOrdemCompra.State = 1 Then TbOrdemCompra.Close()

            Loading_Principal(True)

            ' For example, a pending code of 150 gives WHERE (CD_ORDEM_COMPRA = 150). If the user
            ' may not view others' entries and Codigo_Usuario is 7, the query gets AND (CD_USUARIO
            ' = 7), so another user's order returns zero rows, exactly as a missing one would.
            Dim Proc As String = String.Format(
                "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = {0})",
                Codigo_Pesquisado)

            If Not TbPermissoes.Fields("X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS").Value Then
                Proc += String.Format(" AND (CD_USUARIO = {0})", Codigo_Usuario)
            End If

            ' The dynamic cursor with pessimistic locking stays open after this method returns, so
            ' other code in the form works on this same row through TbOrdemCompra.
            TbOrdemCompra.Open(Proc,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' The reset only happens once Open has succeeded; if Open throws, control goes to the
            ' Catch and Codigo_Pesquisado keeps its value.
            Codigo_Pesquisado = 0
            Proc = String.Empty

            ' When no row comes back, the loading indicator is ended and buttons are set to mode
            ' 4, as on success, but no field on the form is changed.
            If TbOrdemCompra.RecordCount <= 0 Then
                Loading_Fim(False)
                Controla_Botoes(4)
                Exit Sub
            End If

            With TbOrdemCompra

                ' IsNumeric returns False for DBNull, so these guards skip null columns; the
                ' numeric values become Text through implicit conversion.
                If IsNumeric(.Fields("CD_ORDEM_COMPRA").Value) Then txt_Codigo.Text = .Fields("CD_ORDEM_COMPRA").Value
                If IsNumeric(.Fields("CD_ORDEM_COMPRA").Value) Then lbl_Cod.Text = .Fields("CD_ORDEM_COMPRA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_PRAZO_ENTREGA").Value) Then txt_PrEntrega.Text = .Fields("CD_PRAZO_ENTREGA").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value
                If IsNumeric(.Fields("CD_COTACAO").Value) Then txt_Cotacao.Text = .Fields("CD_COTACAO").Value

                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Veiculo.Text = .Fields("CD_VEICULO").Value

                If IsNumeric(.Fields("VL_FRETEAP").Value) Then txt_VlFrete_Conhecimento.Text = .Fields("VL_FRETEAP").Value
                If IsNumeric(.Fields("AL_ICMS_FRETEAP").Value) Then txt_AliquotaICMS_Conhecimento_Frete.Text = .Fields("AL_ICMS_FRETEAP").Value

                If IsNumeric(.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("NR_NOTA_FISCAL_COMPRA").Value) Then txt_Documento.Text = .Fields("NR_NOTA_FISCAL_COMPRA").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Frete.Text = .Fields("CD_FRETE").Value
                ' Whether the order has a department decides which state
                ' ValidarBotaoPermissoesDepartamento receives; the relationship block below calls
                ' it with True again when the department is present.
                If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then
                    txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value

                    ValidarBotaoPermissoesDepartamento(True)
                Else
                    ValidarBotaoPermissoesDepartamento(False)
                End If

                If IsNumeric(.Fields("CD_VEICULO_DOIS").Value) Then txt_Veiculo_Dois.Text = .Fields("CD_VEICULO_DOIS").Value
                If IsNumeric(.Fields("CD_VEICULO_TRES").Value) Then txt_Veiculo_Tres.Text = .Fields("CD_VEICULO_TRES").Value
                If IsNumeric(.Fields("CD_MOTORISTA").Value) Then txt_Motorista.Text = .Fields("CD_MOTORISTA").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value

                ' Free-text columns are copied whenever they are not null, including empty
                ' strings.
                If Not IsDBNull(.Fields("DS_IMPOSTOS").Value) Then txt_Impostos.Text = .Fields("DS_IMPOSTOS").Value
                If Not IsDBNull(.Fields("DS_ATENCAO").Value) Then txt_Atencao.Text = .Fields("DS_ATENCAO").Value
                If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                If Not IsDBNull(.Fields("DS_SOLICITANTE").Value) Then txt_Solicitante.Text = .Fields("DS_SOLICITANTE").Value
                If Not IsDBNull(.Fields("DS_COMPRADOR").Value) Then txt_Comprador.Text = .Fields("DS_COMPRADOR").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_ORDEM_TRABALHO").Value) Then txt_Ordem_Trabalho.Text = .Fields("DS_ORDEM_TRABALHO").Value

                If Not IsDBNull(.Fields("DS_NRO_CONTROLE").Value) Then txt_Nr_Controle.Text = .Fields("DS_NRO_CONTROLE").Value

                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value

                ' Dates go into the controls with the default date-to-string conversion; only the
                ' emission date below is forced to dd/MM/yyyy.
                If IsDate(.Fields("DT_RECEBIMENTO").Value) Then txt_DtRecebimento.Text = .Fields("DT_RECEBIMENTO").Value
                If IsDate(.Fields("DT_ENTREGA_PREVISTA").Value) Then txt_DtEntrega_Prevista.Text = .Fields("DT_ENTREGA_PREVISTA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_AUTORIZACAO").Value) Then lbl_DtAutorizacao.Text = .Fields("DT_AUTORIZACAO").Value
                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = Format(CDate(.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")

                ' CD_ORIGEM_DADOS is passed without a null or numeric check.
                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))


                ' The rejection controls are shown only when a rejecting user code exists. Inside
                ' that branch, the date and user name are written only when their columns are not
                ' null, otherwise the labels keep their earlier text.
                If IsNumeric(.Fields("CD_USUARIO_REPROVOU").Value) Then
                    ed_Usuario_Reprovacao.Visible = True
                    lbl_Usuario_Reprovacao.Visible = True
                    ed_DtReprovacao.Visible = True
                    lbl_DtReprovacao.Visible = True
                    If IsDate(.Fields("DT_REPROVACAO").Value) Then lbl_DtReprovacao.Text = .Fields("DT_REPROVACAO").Value
                    If Not IsDBNull(.Fields("DS_USUARIO_REPROVOU").Value) Then
                        lbl_Usuario_Reprovacao.Text = .Fields("DS_USUARIO_REPROVOU").Value
                    End If
                Else

                    ed_Usuario_Reprovacao.Visible = False
                    lbl_Usuario_Reprovacao.Visible = False
                    ed_DtReprovacao.Visible = False
                    lbl_DtReprovacao.Visible = False
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Call Application.DoEvents()

            With TbOrdemCompra
                'Relacionamentos -> Tabelas
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_LOGIN_AUTORIZOU").Value) Then lbl_Usuario_Autorizou.Text = .Fields("DS_LOGIN_AUTORIZOU").Value
                ' Only DS_ENTIDADE is checked for null; the CNPJ, state registration, city and
                ' state columns are concatenated as they come.
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_FORNECEDOR").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_FORNECEDOR").Value & "  -  " & .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                If Not IsDBNull(.Fields("DS_PRAZO_ENTREGA").Value) Then lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                If Not IsDBNull(.Fields("DS_FORNECEDOR_COTACAO").Value) Then lbl_Fornecedor_Cotacao.Text = .Fields("DS_FORNECEDOR_COTACAO").Value
                If Not IsDBNull(.Fields("CD_DEPARTAMENTO").Value) Then
                    ' The department code is converted to Int32 and the service returns its
                    ' description and balances. The available amount is appended only when
                    ' ValorSaldoDepartamento is above zero. For example, with ValorDisponivel
                    ' 250.5 and two decimal places, the label reads the description followed by "
                    ' - Saldo Disponível (250.50)", formatted in the current culture.
                    Dim DepartamentoSaldo As DadosDepartamentoSaldo = _departamentoServico.BuscarDepartamentoSaldoDisponivelPorId(Convert.ToInt32(.Fields("CD_DEPARTAMENTO").Value))

                    lbl_Departamento.Text = String.Format("{0}", DepartamentoSaldo.DescricaoDepartamento)

                    If DepartamentoSaldo.ValorSaldoDepartamento > 0 Then
                        lbl_Departamento.Text += String.Format(" - Saldo Disponível ({0})", FormatNumber(DepartamentoSaldo.ValorDisponivel, ObterNumeroCasasDecimaisValorUnitario()))
                    End If

                    ValidarBotaoPermissoesDepartamento(True)
                End If
                If Not IsDBNull(.Fields("DS_FRETE").Value) Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                ' A transporter name typed on the order takes precedence over the registered name;
                ' the registered one is used only when no typed name is stored. The vehicle and
                ' driver blocks below follow the same rule.
                If Not IsDBNull(.Fields("DS_TRANSPORTADOR_DIGITADO").Value) Then
                    txt_Transportador_Digitado.Text = .Fields("DS_TRANSPORTADOR_DIGITADO").Value
                ElseIf Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then
                    txt_Transportador_Digitado.Text = .Fields("DS_TRANSPORTADOR").Value
                End If

                If Not IsDBNull(.Fields("DS_VEICULO_DIGITADO").Value) Then
                    txt_Veciulo_Digitado.Text = .Fields("DS_VEICULO_DIGITADO").Value
                ElseIf Not IsDBNull(.Fields("DS_VEICULO").Value) Then
                    txt_Veciulo_Digitado.Text = .Fields("DS_VEICULO").Value
                End If

                If Not IsDBNull(.Fields("DS_VEICULO_DOIS_DIGITADO").Value) Then
                    txt_Veiculo_Dois_Digitado.Text = .Fields("DS_VEICULO_DOIS_DIGITADO").Value
                ElseIf Not IsDBNull(.Fields("DS_VEICULO_DOIS").Value) Then
                    txt_Veiculo_Dois_Digitado.Text = .Fields("DS_VEICULO_DOIS").Value
                End If

                If Not IsDBNull(.Fields("DS_VEICULO_TRES_DIGITADO").Value) Then
                    txt_Veiculo_Tres_Digitado.Text = .Fields("DS_VEICULO_TRES_DIGITADO").Value
                ElseIf Not IsDBNull(.Fields("DS_VEICULO_TRES").Value) Then
                    txt_Veiculo_Tres_Digitado.Text = .Fields("DS_VEICULO_TRES").Value
                End If

                If Not IsDBNull(.Fields("DS_MOTORISTA_DIGITADO").Value) Then
                    txt_Motorista_Digitado.Text = .Fields("DS_MOTORISTA_DIGITADO").Value
                ElseIf Not IsDBNull(.Fields("DS_MOTORISTA").Value) Then
                    txt_Motorista_Digitado.Text = .Fields("DS_MOTORISTA").Value
                End If

                ' The CNH is appended only if the text does not already contain " CNH: ", so a
                ' typed driver entry that already carries it is not doubled.
                If Not txt_Motorista_Digitado.Text.Contains(" CNH: ") Then
                    If Not IsDBNull(.Fields("NR_CNH").Value) Then
                        txt_Motorista_Digitado.Text = txt_Motorista_Digitado.Text & " CNH: " & .Fields("NR_CNH").Value
                    End If
                End If

                ' This reads the account code just written from CD_CONTA_CONTABIL and looks up its
                ' description, filtered by the current company.
                If IsNumeric(txt_Conta_Contabil.Text) Then
                    lbl_Conta_Contabil.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CONTA", "DBO.SEL_PLANO_CONTAS_AFI_OT", " CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If

                ' The rejection reason is handled only for status 5; for any other status,
                ' lbl_Motivo_Reprovado keeps its previous visibility and text.
                If .Fields("CD_STATUS").Value = 5 Then
                    If Not IsDBNull(.Fields("DS_MOTIVO_REPROVADO").Value) Then

                        lbl_Motivo_Reprovado.Text = .Fields("DS_MOTIVO_REPROVADO").Value
                        lbl_Motivo_Reprovado.Visible = True
                    Else
                        lbl_Motivo_Reprovado.Visible = False
                    End If
                End If

                ' This is the only field that is explicitly cleared to an empty string when its
                ' column is null, so a previous order's value cannot remain here.
                txt_NotaEmpenho.Text = If(Not IsDBNull(.Fields("NR_NOTA_EMPENHO").Value), .Fields("NR_NOTA_EMPENHO").Value, "")
            End With

            ' Totals are loaded only after every order field has been filled, and buttons are then
            ' set to mode 4, the same mode used when no row was found.
            Loading_Principal(False)
            Carrega_Totais_NF()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure is reported with the message and this method's name; the loading
            ' indicator and status text are left as they were when the error occurred.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
