' Saves one fixed-value entry of a contract service from the form's fields and computes the amount
' that entry adds to the contract. Gravar validates the required fields, then checks that the sum
' already posted for the service plus the amount from CalcularValorAtual stays within the
' service's contracted total before writing anything. It writes through the ADO recordset
' TbContratos_Gestao_Valores_Variaveis, adding a row when lbl_Cod holds no code and updating the
' current row otherwise. It then recalculates the contract header value and reloads the form
' through Localizar; lbl_Cod decides insert versus update and receives the new key after an
' insert.
Imports System.Math
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every validation or balance failure returns before the recordset is touched. When
    ''' PermitirAdicionarNovoRegistroAposSalvar is True and X_Novo_Registro_Item is set, a
    ''' successful save ends by sending the key configured for Cd_Novo, so a blank entry follows.
    ''' </summary>
    Private Sub Gravar(ByVal PermitirAdicionarNovoRegistroAposSalvar As Boolean)
        Try

            Dim vlTotalServicoContrato As Decimal
            Dim vlaLancado As Decimal
            Dim vlJaLancado As Decimal

            ' Calls that arrive by a shortcut rather than by the button still honour the button's
            ' disabled state.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' The tab is only queued here; the DoEvents below processes it, so the focused control
            ' loses focus and its pending text is committed before the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'CAMPOS OBRIGATORIOS PARA VALIDAÇÃO

            If Not IsNumeric(txt_Servico.Text) Then
                ' Each failed check only marks its control on the shared ErrorProvider; all marks
                ' are reported together by the check that follows the last one.
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Servico,
                              "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Contrato.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Contrato,
                              "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_DtLancamento,
                              "Data do Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_DtFinal,
                              "Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_DtInicial,
                              "Data Início é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Validando o preço do contrato deste serviço com o PREÇOS LIMITES da tabela de valores fixos
            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)) Then
                MsgBox("Existem Campos que Ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Focus moves to a marked control so the user can correct it and save again.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The balance check runs only when the parent contract form holds a contract code;
            ' without one, saving goes ahead with no limit.
            If frm_Contratos_Gestao.txt_Codigo.Text <> "" Then
                'buscando o total do valor do servico no contrato
                vlTotalServicoContrato = _contratosServico.BuscarTotalPorContrato(frm_Contratos_Gestao.txt_Codigo.Text, txt_Servico.Text)

                'VALOR A SER LANÇADO  
                vlaLancado = CalcularValorAtual()

                'VALOR JA LANÇADO
                vlJaLancado = _contratosServico.BuscarValorTotalContratoValoresFixos(frm_Contratos_Gestao.txt_Codigo.Text, txt_Servico.Text)
                ' An entry being edited is already in that sum: its stored value gives way to the one being saved.
                If IsNumeric(lbl_Cod.Text) Then vlJaLancado -= CDec(Executar_Consulta("SELECT COALESCE(SUM(VL_VALOR), 0) FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_VALOR_FIXO = ? AND CD_CONTRATO = ? AND CD_SERVICO = ?",
                                                                          CLng(lbl_Cod.Text), CLng(frm_Contratos_Gestao.txt_Codigo.Text), CLng(txt_Servico.Text)).Fields(0).Value)

                ' A contracted total of zero means no limit is enforced. Example: total 1000,
                ' posted sum 700 including 200 from the entry being edited, new amount 600: 500 +
                ' 600 = 1100 exceeds 1000, so the save is refused.
                If vlTotalServicoContrato > 0 Then
                    If (vlJaLancado + vlaLancado) > vlTotalServicoContrato Then
                        ' Both amounts are rounded to two decimals and shown with thousands
                        ' grouping.
                        MsgBox(String.Format("Saldo Contratado insuficiente R$: {0} {1}Valor Lançado R$ {2} {3}Verifique seu Contrato",
                       Format(Math.Round(vlTotalServicoContrato, 2), "##,##0.00"), vbNewLine, Format(Math.Round(Math.Round(vlJaLancado + vlaLancado, 2), 2), "##,##0.00"), vbNewLine),
                        MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Formata_Campos()


            'passa o valor para o recordset, ele converte conforme o tipo do campo, no caso o campo é do SqlDbType.Money
            If Trim(lbl_Cod.Text) <> "" Then
                Dim vl_campos_antigos As String
                vl_campos_antigos = Trim(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, _
                                                            "", _
                                                            "VL_VALOR", _
                                                            "TBL_CONTRATOS_GESTAO_VALORES_FIXOS", _
                                                            "CD_VALOR_FIXO = " & lbl_Cod.Text & "", _
                                                            "",
                                                            ""))
            End If

            With TbContratos_Gestao_Valores_Variaveis
                Dim sSQL As String = ""

                ' Inserts need the recordset opened on a query that matches no row, since only
                ' AddNew is used on it. A closed recordset (State 0) is opened that way, and for a
                ' new entry an open one is closed and reopened the same way. When editing an open
                ' recordset, it is left on its current row, which Update then writes.
                If .State = Nothing Then
                    sSQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS " & _
                            "WHERE (CD_VALOR_FIXO = 0)"
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sSQL = String.Empty

                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    sSQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS " & _
                           "WHERE (CD_VALOR_FIXO = 0)"
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sSQL = String.Empty
                End If
                ' CD_USUARIO is set only when the row is created, while CD_USUARIOAT below is
                ' overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CONTRATO").Value = txt_Contrato.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                ' Money values pass through ConverterValorCasasDecimais with numeroCasasDecimais
                ' before being assigned; CDec throws on non-numeric text and the error reaches the
                ' Catch.
                .Fields("VL_VALOR").Value = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txt_VlUnitario.Text))
                .Fields("VL_CONVERTIDO").Value = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtValorConvertido.Text))
                ' DT_REAJUSTE is filled from the launch date field.
                .Fields("DT_REAJUSTE").Value = txt_DtLancamento.Text
                .Fields("DT_INICIO").Value = txt_DtInicial.Text
                .Fields("DT_FIM").Value = txt_DtFinal.Text
                .Fields("VL_TOTAL_SERVICO").Value = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtVlTotalServico.Text))

                If IsNumeric(txt_Servico.Text) Then
                    .Fields("CD_SERVICO").Value = txt_Servico.Text
                Else
                    .Fields("CD_SERVICO").Value = System.DBNull.Value
                End If


                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = System.DBNull.Value
                End If

                If Trim(txt_Complemento_Servico.Text) <> "" Then
                    .Fields("DS_COMPLEMENTO_SERVICO").Value = txt_Complemento_Servico.Text
                Else
                    .Fields("DS_COMPLEMENTO_SERVICO").Value = System.DBNull.Value
                End If

                ' Items 0 to 11 of clb_Periodo map in order to January through December, each
                ' stored as 1 when checked and 0 otherwise; the list must keep that order and at
                ' least twelve items, or GetItemChecked throws.
                If clb_Periodo.GetItemChecked(0) Then
                    .Fields("X_PERIODO_JANEIRO").Value = 1
                Else
                    .Fields("X_PERIODO_JANEIRO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(1) Then
                    .Fields("X_PERIODO_FEVEREIRO").Value = 1
                Else
                    .Fields("X_PERIODO_FEVEREIRO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(2) Then
                    .Fields("X_PERIODO_MARCO").Value = 1
                Else
                    .Fields("X_PERIODO_MARCO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(3) Then
                    .Fields("X_PERIODO_ABRIL").Value = 1
                Else
                    .Fields("X_PERIODO_ABRIL").Value = 0
                End If

                If clb_Periodo.GetItemChecked(4) Then
                    .Fields("X_PERIODO_MAIO").Value = 1
                Else
                    .Fields("X_PERIODO_MAIO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(5) Then
                    .Fields("X_PERIODO_JUNHO").Value = 1
                Else
                    .Fields("X_PERIODO_JUNHO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(6) Then
                    .Fields("X_PERIODO_JULHO").Value = 1
                Else
                    .Fields("X_PERIODO_JULHO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(7) Then
                    .Fields("X_PERIODO_AGOSTO").Value = 1
                Else
                    .Fields("X_PERIODO_AGOSTO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(8) Then
                    .Fields("X_PERIODO_SETEMBRO").Value = 1
                Else
                    .Fields("X_PERIODO_SETEMBRO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(9) Then
                    .Fields("X_PERIODO_OUTUBRO").Value = 1
                Else
                    .Fields("X_PERIODO_OUTUBRO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(10) Then
                    .Fields("X_PERIODO_NOVEMBRO").Value = 1
                Else
                    .Fields("X_PERIODO_NOVEMBRO").Value = 0
                End If

                If clb_Periodo.GetItemChecked(11) Then
                    .Fields("X_PERIODO_DEZEMBRO").Value = 1
                Else
                    .Fields("X_PERIODO_DEZEMBRO").Value = 0
                End If


                ' A blank auxiliary code leaves the column unassigned, so editing keeps any
                ' earlier value rather than clearing it.
                If Trim(txt_Codigo_Auxiliar.Text) <> "" Then
                    .Fields("DS_CODIGO_AUXILIAR").Value = txt_Codigo_Auxiliar.Text
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = System.DBNull.Value
                End If

                ' The update timestamp is taken from Busca_DataHora_Servidor instead of the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert the new CD_VALOR_FIXO is read back into lbl_Cod, so saving the same
            ' form again updates that row instead of adding another.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbContratos_Gestao_Valores_Variaveis.Fields("CD_VALOR_FIXO").Value
            End If

            Codigo_Pesquisado = lbl_Cod.Text

            ' The number of decimal places for contract totals comes from the billing
            ' configuration of the current company and branch.
            Dim NrCasasdecimaisTotalCont = Busca_Campo_Tabela("", "", "NR_PADRAO_VL_TOTAL_CONTRATOS", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            'recarregando o valor do contrato a partir da MODALIDADE VALOR
            If IsNumeric(txt_Contrato.Text) Then
                ' The contract header value is recalculated after every save because this entry
                ' changes it.
                _contratosServico.RecalcularValorContratoCabecalho(Convert.ToInt64(txt_Contrato.Text), CInt(NrCasasdecimaisTotalCont))
            End If

            ' Localizar reloads the form from the saved data, using Codigo_Pesquisado set above.
            Localizar()

            If X_Novo_Registro_Item Then
                If PermitirAdicionarNovoRegistroAposSalvar Then
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' When the recordset is open (State 1) and on a row, pending field changes are
            ' cancelled so a later save does not carry them over; the error is reported through
            ' Trata_Erros and not rethrown.
            If TbContratos_Gestao_Valores_Variaveis.State = 1 AndAlso Not TbContratos_Gestao_Valores_Variaveis.BOF AndAlso Not TbContratos_Gestao_Valores_Variaveis.EOF Then TbContratos_Gestao_Valores_Variaveis.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the amount this entry adds to the contract: months covered by the period times unit
    ''' value times quantity. Both dates and both numbers must already parse, which Gravar's
    ''' validation ensures for the dates.
    ''' </summary>
    Private Function CalcularValorAtual() As Decimal
        'calcular valor total 
        Dim quantidadeMeses As Integer

        ' Counts calendar months inclusively and ignores the day. Example: January 15 to March 10
        ' of one year gives 0 × 12 + (3 − 1) + 1 = 3; November to February of the next year gives
        ' 1 × 12 + (2 − 11) + 1 = 4. A final date in an earlier month than the initial one yields
        ' zero or a negative count.
        quantidadeMeses = (Convert.ToDateTime(txt_DtFinal.Text).Year - Convert.ToDateTime(txt_DtInicial.Text).Year) * 12 + _
                          (Convert.ToDateTime(txt_DtFinal.Text).Month - Convert.ToDateTime(txt_DtInicial.Text).Month) + 1

        ' The product is computed in Double and converted to Decimal on return. Example: 3 months
        ' × 100 × 2 units = 600.
        Return quantidadeMeses * CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)

    End Function

End Class
