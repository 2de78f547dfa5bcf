' Turns the management contract loaded on the form into service invoices, saving them inside one
' database transaction. Gerar_Nota checks the form, then rebuilds the current user's rows in a
' temporary table from the contract's fixed values and the entity's variable values. It reads the
' default billing series and asks for confirmation, showing the grand total. It then walks the
' temporary rows in order of entity and service list. Each change of either opens a new invoice
' header, whose items are created by Gerar_Servicos_Nota. Each pass links contracts to invoices,
' marks contracts as invoiced and refreshes totals and MD5 values.
Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method returns quietly when no contract is loaded. It returns with a message on a
    ''' validation error, a missing series, a declined confirmation or a missing seller. Once the
    ''' transaction has started, any exception is rolled back in the Catch block.
    ''' </summary>
    Private Sub Gerar_Nota()

        Try

            ' lbl_Cod holds the loaded contract code and is put straight into the SQL filter
            ' below, so a non-numeric value ends the method before anything is touched.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' These checks only flag the fields on the shared ErrorProvider. The actual stop
            ' happens in the Verifica_ErrorProvider check below, which also catches errors flagged
            ' earlier by other field validations on this form.
            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Código da Carteira é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "O Código da Forma de Pagamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim St_Where, St_Where_Variaveis As String

            ' The contract filter applies to fixed values. Variable values are filtered by the
            ' entity typed on the form, so they can come from any contract of that entity.
            St_Where = "(CD_CONTRATO >= 0) AND " &
                        "(CD_CONTRATO = " & lbl_Cod.Text & ")"

            St_Where_Variaveis = "(CD_VALOR_VARIAVEL >= 0) AND " &
                                        "(CD_ENTIDADE = " & CLng(txt_Entidade.Text) & ")"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only this user's temporary rows are cleared, so several users can prepare invoices
            ' at the same time without removing each other's work.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Valores Fixos."
            Application.DoEvents()
            ' Fixed values fall back to the contract-level service list, service and description
            ' when the item has none (zero or NULL). The fixed amount is stored as the unit price
            ' and multiplied by quantity. For example, quantity 2 with VL_TOTAL 150 gives
            ' VL_UNITARIO 150 and VL_TOTAL 300. X_GERAR is set to 1, so every row starts selected
            ' for invoicing.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO " &
                                      "(CD_CONTRATO, " &
                                      "CD_USUARIO, " &
                                      "DS_ORIGEM, " &
                                      "X_GERAR, " &
                                      "DT_INICIO, " &
                                      "DT_FIM, " &
                                      "CD_ENTIDADE, " &
                                      "DS_ENTIDADE, " &
                                      "CD_LISTA_SERVICO, " &
                                      "CD_SERVICO, " &
                                      "DS_SERVICO, " &
                                      "DS_OBS, " &
                                      "NR_QUANTIDADE, " &
                                      "VL_UNITARIO, " &
                                      "VL_TOTAL, " &
                                      "CD_VALOR_FIXO)" &
                                      "SELECT " &
                                      "CD_CONTRATO, " & Variaveis.Codigo_Usuario & ", " &
                                      "'FIXO', " & " " &
                                      "1, " &
                                      "DT_INICIO_FIXO, " &
                                      "DT_FIM_FIXO, " &
                                      "CD_ENTIDADE, " &
                                      "DS_ENTIDADE, " &
                                      "CASE WHEN CD_LISTA_SERVICO > 0 THEN CD_LISTA_SERVICO ELSE CD_LISTA_SERVICO_CONTRATO END, " &
                                      "CASE WHEN CD_SERVICO > 0 THEN CD_SERVICO ELSE CD_SERVICO_CONTRATO END, " &
                                      "CASE WHEN DS_SERVICO IS NOT NULL THEN DS_SERVICO ELSE DS_SERVICO_CONTRATO END, " &
                                      "DS_OBS, " &
                                      "NR_QUANTIDADE, " &
                                      "VL_TOTAL, " &
                                      "NR_QUANTIDADE * VL_TOTAL, " &
                                      "CD_VALOR_FIXO " &
                                      "FROM DBO.SEL_CONTRATOS_GESTAO_GERAR_NF " &
                                      "WHERE (" & St_Where & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Valores Variáveis."
            Application.DoEvents()
            ' Variable values keep their own unit price, and the line total is quantity times unit
            ' price. For example, 3 × 40 gives 120. DS_ORIGEM tells these rows apart from the
            ' fixed ones, and the source key goes into CD_VALOR_VARIAVEL instead of CD_VALOR_FIXO.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO " &
                                      "(CD_CONTRATO, " &
                                      "CD_USUARIO, " &
                                      "DS_ORIGEM, " &
                                      "X_GERAR, " &
                                      "DT_INICIO, " &
                                      "DT_FIM, " &
                                      "CD_ENTIDADE, " &
                                      "DS_ENTIDADE, " &
                                      "CD_LISTA_SERVICO, " &
                                      "CD_SERVICO, " &
                                      "DS_SERVICO, " &
                                      "DS_OBS, " &
                                      "NR_QUANTIDADE, " &
                                      "VL_UNITARIO, " &
                                      "VL_TOTAL, " &
                                      "CD_VALOR_VARIAVEL)" &
                                      "SELECT " &
                                      "CD_CONTRATO, " & Variaveis.Codigo_Usuario & ", " &
                                      "'VARIAVEL', " & " " &
                                      "1, " &
                                      "DT_INICIO, " &
                                      "DT_FIM, " &
                                      "CD_ENTIDADE, " &
                                      "DS_ENTIDADE, " &
                                      "CD_LISTA_SERVICO, " &
                                      "CD_SERVICO, " &
                                      "DS_SERVICO, " &
                                      "DS_OBS, " &
                                      "NR_QUANTIDADE, " &
                                      "VL_UNITARIO, " &
                                      "NR_QUANTIDADE * VL_UNITARIO, " &
                                      "CD_VALOR_VARIAVEL " &
                                      "FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                                      "WHERE (" & St_Where_Variaveis & ")")

            ' The three "contador" variables remember the entity and service list of the previous
            ' row. A difference from the current row starts a new invoice. Contador_Entidade
            ' starts at 0, and the break code uses that value to tell the first row from the
            ' others.
            Dim Contador_Entidade As Long = 0
            Dim Contador_Servico As Long = 0
            Dim contador_Lista_Servico As Long = 0
            Dim condicao_contador As String = 0
            Dim St_Obs_Titulo As String = ""
            Dim Cod_Titulo As Long = 0
            Dim St_Retorno As String = ""
            Dim St_Nota_Fiscal_Gerada As String = ""
            Dim St_Where_Pesquisa As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual Servidor."
            Application.DoEvents()
            ' The result of this first server time call is discarded and only the call itself is
            ' needed. The second call supplies the DT_ATUALIZACAO value written on every invoice
            ' header created below.
            Call Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data para Atualização."
            Application.DoEvents()
            Dim Dt_Atualizacao As Date = Busca_DataHora_Servidor(4)

            ' The sum uses the same filter as the recordset opened later: selected rows with a
            ' positive quantity that belong to this user. As a result, the total shown for
            ' confirmation matches the rows that will actually be invoiced.
            Dim VL_TOTAL_APOS_AGRUPAR_ITENS As String = Sum_Campo_Tabela("VL_TOTAL", "SRE_TMP_CONTRATOS_GESTAO", "(CD_CONTRATO >= 0) AND (X_GERAR = 1)  AND (NR_QUANTIDADE > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")
            ' The "Standard" format shows the sum with two decimals and digit grouping under the
            ' current culture, for the confirmation message only. The numeric values stay in the
            ' table.
            VL_TOTAL_APOS_AGRUPAR_ITENS = Format(CDbl(VL_TOTAL_APOS_AGRUPAR_ITENS), "Standard")

            'Carrega Configurações de Faturamento
            Dim Rst_CF As DataSet = Get_Configuracoes_Faturamento()
            ' The settings are copied into variables declared outside this method. If the settings
            ' query returns no row, they keep whatever value they already had, so the series check
            ' below may pass or fail on a value left over from earlier.
            If (Rst_CF.Tables.Count > 0) Then
                If Rst_CF.Tables(0).Rows.Count > 0 Then
                    Cod_CME_Nota = Rst_CF.Tables(0).Rows(0).Item("CD_CME_PADRAO_CONTRATO").ToString
                    Ds_CME_Nota = Rst_CF.Tables(0).Rows(0).Item("DS_CME_PADRAO_CONTRATO").ToString
                    Cod_Serie_NF = Rst_CF.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_CONTRATO").ToString
                    X_Exportar_OBS_Contrato = CBool(Rst_CF.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_CONTRATO").ToString)
                End If
            End If

            ' Every invoice header takes CD_SERIE_NF from this value, so without a numeric series
            ' the method stops before any transaction is opened.
            If Not IsNumeric(Cod_Serie_NF) Then
                Call MsgBox("NENHUMA SÉRIE PADRÃO DE CONTRATOS CONFIGURADA!" & vbNewLine &
                            "VERIFIQUE AS CONFIGURAÇÕES DE FATURAMENTO." & vbNewLine &
                            "[MENU / FATURAMENTO / CONFIGURAÇÕES].", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Confirmação de Agrupamento
            If MsgBox("Confirma Agrupamento? " & vbNewLine &
                      "Valor Total: " & VL_TOTAL_APOS_AGRUPAR_ITENS, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                ' The dialog's default button is No, so pressing Enter by accident cancels.
                ' Nothing has been written outside the temporary table at this point.
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."

            Application.DoEvents()
            Dim Rst_Contratos As New ADODB.Recordset
            With Rst_Contratos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The sort order is required by the grouping logic. Rows of the same entity and
                ' service list must be next to each other, otherwise the same group would open
                ' several invoices. The recordset uses a client cursor, so RecordCount is reliable
                ' here.
                St_Where_Pesquisa = "SELECT * " &
                                    "FROM DBO.SRE_TMP_CONTRATOS_GESTAO " &
                                    "WHERE (CD_CONTRATO >= 0) AND (X_GERAR = 1)  AND (NR_QUANTIDADE > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") " &
                                    "ORDER BY CD_ENTIDADE, CD_LISTA_SERVICO, CD_SERVICO"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Contratos, St_Where_Pesquisa)
                St_Where_Pesquisa = String.Empty

                ' The seller is read from the first row only, and that one value is used for every
                ' invoice created in this run.
                If (.RecordCount > 0) Then
                    'VERIFICA SE NÃO EXISTE VENDEDOR
                    If Not IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                        Call MsgBox("VENDEDOR DEVE SER INFORMADO NO CADASTRO DA ENTIDADE!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        .Close()
                        Rst_Contratos = Nothing
                        Exit Sub
                    End If

                    Cod_Vendedor = .Fields("CD_VENDEDOR").Value

                    ' When Transacao_Iniciar fails, the method stops before any permanent record
                    ' is written.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    ' This one recordset is reused for every invoice header. It is closed and
                    ' reopened each time a new header is created.
                    Dim Rst_Grava_titulo As New ADODB.Recordset
                    With Rst_Grava_titulo
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' Holds the observation text built for the current invoice header. It is reset
                    ' before each new header is built.
                    Dim St_OBS As String = ""

                    ' Each row marked X_GERAR is processed in turn.
                    Do While Not .EOF
                        If .Fields("X_GERAR").Value = True Then

                            'Quebra no Cliente
                            If (Contador_Entidade <> 0) AndAlso ((Contador_Entidade <> txt_Entidade.Text) Or (contador_Lista_Servico <> .Fields("CD_LISTA_SERVICO").Value)) Then
                                ' This block runs on a group change after the first row. It
                                ' appends the list of contract numbers collected for the previous
                                ' invoice to that invoice's DS_OBS and recomputes its MD5. The
                                ' invoice for the last group is finished after the loop, because
                                ' no further change happens for it.
                                If Cod_Titulo > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações da OS " & Cod_Titulo & " Gerada."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + '" & St_Obs_Titulo & "' WHERE (CD_LANCAMENTO = " & Cod_Titulo & ")")

                                    'Grava MD5
                                    Call GravarMD5($"CD_LANCAMENTO = {Cod_Titulo}", "TBL_NOTAS_FATURAMENTO", "")

                                    St_Obs_Titulo = String.Empty
                                End If
                            End If

                            'Monta String Com Códigos dos Contratos
                            If Trim(St_Obs_Titulo) = "" Then
                                ' St_Obs_Titulo collects each distinct contract of the current
                                ' invoice. Replacing spaces with ";" makes every number sit
                                ' between separators. For example, " Contrato Nr.: 12;" becomes
                                ' ";Contrato;Nr.:;12;", so ";12;" is found while ";5;" is not, and
                                ' 5 is then appended as " Contrato Nr.: 12;5;".
                                St_Obs_Titulo = " Contrato Nr.: " & .Fields("CD_CONTRATO").Value & ";"
                            ElseIf St_Obs_Titulo.Replace(" ", ";").IndexOf(";" & .Fields("CD_CONTRATO").Value & ";") < 0 Then
                                St_Obs_Titulo = St_Obs_Titulo & .Fields("CD_CONTRATO").Value & ";"
                                ' Only the second and later contracts of a group reach this point,
                                ' and Cod_Titulo already holds that group's invoice. The first
                                ' contract of a group starts the list in the branch above, and its
                                ' link is written after the header is saved.
                                If CDbl(.Fields("CD_CONTRATO").Value) > 0 Then
                                    Executar_Consulta("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS(CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO) VALUES (?, ?)", CLng(.Fields("CD_CONTRATO").Value), Cod_Titulo)
                                End If
                            End If

                            ' A new invoice header is created on the first row and whenever the
                            ' service list or the entity changes. The entity is taken from
                            ' txt_Entidade, not from the row.
                            If (Contador_Entidade <> txt_Entidade.Text) Or (contador_Lista_Servico <> .Fields("CD_LISTA_SERVICO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                Application.DoEvents()

                                With Rst_Grava_titulo
                                    If .State = 1 Then .Close()
                                    ' This recordset is opened with a pessimistic lock only so
                                    ' that AddNew can insert a header row through it. The row's
                                    ' key is read back afterwards with Busca_Identity.
                                    St_Where_Pesquisa = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                                    .Open(St_Where_Pesquisa, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                    St_Where_Pesquisa = String.Empty

                                    .AddNew()
                                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    .Fields("CD_CLIENTE").Value = txt_Entidade.Text
                                    .Fields("DT_EMISSAO").Value = Variaveis.Dt_Servidor_Login
                                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                                    ' The freight setting comes from the current temporary row,
                                    ' falling back to the value 1 when that row has none.
                                    If IsNumeric(Rst_Contratos.Fields("CD_FRETE").Value) Then
                                        .Fields("CD_FRETE").Value = Rst_Contratos.Fields("CD_FRETE").Value
                                    Else
                                        .Fields("CD_FRETE").Value = 1  'Sem Frete
                                    End If

                                    .Fields("CD_SERIE_NF").Value = Cod_Serie_NF
                                    .Fields("CD_STATUS").Value = 1  'VENDA OU SERVIÇO FIXO

                                    '----------------------------------------
                                    'concatena observacoes da tela com as dos contratos
                                    St_OBS = String.Empty
                                    ' The observation is built from up to three parts joined by
                                    ' single spaces: the text typed on the form, the contract's
                                    ' DS_OBS_NF and, only when the billing setting allows it, the
                                    ' row's DS_OBS. For example, "A" and "B" give "A B". Blank or
                                    ' NULL parts are skipped.
                                    If Trim(txt_OBS.Text) <> "" Then
                                        St_OBS = txt_OBS.Text
                                    End If

                                    'obs de contratos
                                    If Not IsDBNull(Rst_Contratos.Fields("DS_OBS_NF").Value) Then
                                        If Trim(CStr(Rst_Contratos.Fields("DS_OBS_NF").Value)) <> "" Then
                                            If Trim(St_OBS) <> "" Then
                                                St_OBS = St_OBS & " " & Rst_Contratos.Fields("DS_OBS_NF").Value
                                            Else
                                                St_OBS = CStr(Rst_Contratos.Fields("DS_OBS_NF").Value)
                                            End If
                                        End If
                                    End If

                                    If X_Exportar_OBS_Contrato AndAlso Not IsDBNull(Rst_Contratos.Fields("DS_OBS").Value) Then
                                        If Trim(CStr(Rst_Contratos.Fields("DS_OBS").Value)) <> "" Then
                                            If Trim(St_OBS) <> "" Then
                                                St_OBS = St_OBS & " " & Rst_Contratos.Fields("DS_OBS").Value
                                            Else
                                                St_OBS = CStr(Rst_Contratos.Fields("DS_OBS").Value)
                                            End If
                                        End If
                                    End If

                                    ' DS_OBS is left untouched when every part is blank. The later
                                    ' updates append the contract list to the column's existing
                                    ' value.
                                    If Trim(St_OBS) <> "" Then .Fields("DS_OBS").Value = St_OBS
                                    '----------------------------------------

                                    .Fields("DT_ATUALIZACAO").Value = Dt_Atualizacao
                                    .Update()

                                    ' Cod_Titulo is updated here and then used for the item
                                    ' generation, the contract link, the totals and the MD5. It
                                    ' also stays the "current invoice" for the following rows of
                                    ' the same group and for the final update after the loop.
                                    Cod_Titulo = Busca_Identity("TBL_NOTAS_FATURAMENTO")
                                    'Grava o MD5 com o CD_NOTA
                                    Call GravarMD5($"CD_LANCAMENTO = {Cod_Titulo}", "TBL_NOTAS_FATURAMENTO", "")

                                    ' The summary keeps up to the first 15 characters of the
                                    ' entity name for each invoice. St_Retorno collects the
                                    ' invoice codes, each one preceded by "#".
                                    St_Nota_Fiscal_Gerada = St_Nota_Fiscal_Gerada & "Nota Fiscal Gerada: " & Cod_Titulo & " Entidade: " & Mid(Rst_Contratos.Fields("DS_ENTIDADE").Value, 1, 15) & vbNewLine
                                    St_Retorno = St_Retorno & "#" & Cod_Titulo

                                    'Gera Serviço
                                    Call Gerar_Servicos_Nota(Cod_Titulo, txt_Entidade.Text, Rst_Contratos.Fields("CD_LISTA_SERVICO").Value)

                                    ' After Gerar_Servicos_Nota has created the items for this
                                    ' entity and service list, the first contract of the group is
                                    ' linked to the new invoice. Rows with contract code zero or
                                    ' less are never linked.
                                    If CDbl(Rst_Contratos.Fields("CD_CONTRATO").Value) > 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Vinculados Contrato/NF."
                                        Application.DoEvents()
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS(CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO) VALUES (" & Rst_Contratos.Fields("CD_CONTRATO").Value & ", " & Cod_Titulo & ")")

                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Total NF."
                                    Application.DoEvents()
                                    ' The stored procedure totals the invoice after its items
                                    ' exist. The MD5 is then written again because the header
                                    ' changed after its first hash.
                                    ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Cod_Titulo)

                                    'Grava o MD5 com o CD_NOTA
                                    Call GravarMD5($"CD_LANCAMENTO = {Cod_Titulo}", "TBL_NOTAS_FATURAMENTO", "")

                                End With
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código OS - " & .Fields("CD_CONTRATO").Value & "."
                            Application.DoEvents()
                            ' The contract is marked as invoiced on every processed row, even when
                            ' the row did not open a new header.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO SET DT_FATURADO = GETDATE(), X_FATURADO = 1 WHERE (CD_CONTRATO = " & .Fields("CD_CONTRATO").Value & ")")

                            'Renumera o Contador Para Quebrar o Título
                            Contador_Entidade = txt_Entidade.Text
                            ' The current row's values are saved so that the next row can detect a
                            ' group change. Contador_Servico is stored but is never part of the
                            ' break condition.
                            Contador_Servico = .Fields("CD_SERVICO").Value
                            contador_Lista_Servico = .Fields("CD_LISTA_SERVICO").Value

                        End If

                        .MoveNext()

                    Loop

                    ' The commit covers every header, item, link and contract update made in the
                    ' loop. If it fails, the method ends without showing the summary.
                    If Not Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If

                Else
                    Call MsgBox("NENHUM INFORMAÇÃO DE CONTRATOS LOCALIZADOS!" & vbNewLine & "VERIFIQUE VALORES FIXOS/VARIÁVEIS.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If
            End With

            'Atualiza Nota Fiscal
            If Trim(St_Nota_Fiscal_Gerada) <> "" Then
                ' Removes the last character of the accumulated summary text before it is shown.
                St_Nota_Fiscal_Gerada = Mid(St_Nota_Fiscal_Gerada, 1, Len(St_Nota_Fiscal_Gerada) - 1)

                ' This finishes the invoice of the last group. The contract list collected for it
                ' is appended here, because the break code inside the loop never runs for the
                ' final group.
                If Cod_Titulo > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações da Nota Fiscal."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + '" & St_Obs_Titulo & "' WHERE (CD_LANCAMENTO = " & Cod_Titulo & ")")

                    'Grava MD5
                    Call GravarMD5($"CD_LANCAMENTO = {Cod_Titulo}", "TBL_NOTAS_FATURAMENTO", "")

                    St_Obs_Titulo = String.Empty
                End If

                MsgBox("Notas Fiscais de Serviços Geradas com Sucesso!" & vbNewLine & vbNewLine & St_Nota_Fiscal_Gerada, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                ' Open invoice screens are disposed so that the screen called next starts fresh
                ' and shows the invoice code placed in Codigo_Pesquisado.
                If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
                If Not frm_Notas_Faturamento_NFSe.IsDisposed Then frm_Notas_Faturamento_NFSe.Dispose()

                'Variaveis do Relacionamento
                Variaveis.Codigo_Pesquisado = Cod_Titulo
                ' Codigo_Pesquisado gets the last invoice generated, and frm_Nome marks the call
                ' as coming from another screen before Get_Tela_Padrao is invoked.
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                Get_Tela_Padrao(2)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' This second cleanup deletes only this user's temporary rows flagged X_FATURADO. It
            ' runs on every path that reaches this point, including when no contract rows were
            ' found.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE X_FATURADO = 1 AND CD_USUARIO = " & Variaveis.Codigo_Usuario)

        Catch ex As Exception
            ' Errors from the rollback are ignored so that the original exception message is the
            ' one reported through Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex2 As Exception

            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
