' Turns a billed incoming invoice into service orders, one order per invoice item, and removes an
' entry's GNRE data together with its payable titles. It also drives a few field behaviours of the
' form. Both database routines use the shared ConexaoBd.CnBanco connection, commit with
' Procedures.Transacao_Finalizar, and on an exception try Transacao_Cancelar before reporting
' through Trata_Erros. Progress is written to the main form's status bar, and Application.DoEvents
' lets it repaint during long loops. The entry is identified by lbl_Cod.Text throughout.
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only for a numeric entry code with status 2 or 99. Validation and the user's
    ''' confirmation all happen before the transaction opens, so those early exits leave nothing to
    ''' roll back. Once the transaction starts, each item of the entry becomes its own order: a
    ''' header copied from the entry view, then that single item, then the order total procedure.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico_Individual()
        Try
            ' An empty or non-numeric code would produce broken SQL below, so the routine stops
            ' without a message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' ed_Status.Text is compared with numbers through implicit conversion. The button
            ' handler lets only 2 through, while this check also accepts 99.
            If ed_Status.Text = 2 Or ed_Status.Text = 99 Then
                ' With zero items there is nothing to copy, so the user is warned and no
                ' transaction is started.
                If Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                    MsgBox("Nenhum Item Lançado!" & vbNewLine & "Impossível Gerar a Ordem de Serviço.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Dim rst = New ADODB.Recordset
                Dim sSql As String
                Dim Ds_Codigo_OS_Gerada As String = "", cd_Ordem As Long = 0
                Dim cd_tipo_atendimento As String, cd_status_situacao As String

                ' DoEvents lets the status text repaint before the queries below hold the UI
                ' thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The duplicate check is keyed on txt_Codigo rather than lbl_Cod. Long.Parse
                ' throws on a non-numeric value, which lands in the catch block, where
                ' Transacao_Cancelar is still tried even though no transaction was opened.
                sSql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_NOTA_ENTRADA = " & Long.Parse(Me.txt_Codigo.Text)
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, sSql)

                sSql = String.Empty

                Dim ordemsExistente As String
                ' The client-side cursor makes RecordCount a real count. For existing orders 10
                ' and 11 the loop builds ": 10 : 11 ", which is appended to the warning, and the
                ' routine stops so the note gets no further orders from here.
                If rst.RecordCount > 0 Then
                    ordemsExistente = ""
                    While Not rst.EOF
                        ordemsExistente = ordemsExistente & ": " & rst.Fields("CD_ORDEM").Value & " "
                        rst.MoveNext()
                    End While

                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbNewLine & "Código da Ordem de Serviço: " & ordemsExistente, vbExclamation, My.Application.Info.Title)
                    rst.Close()
                    Exit Sub
                End If
                rst.Close()
                rst = Nothing

                ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the
                ' generation.
                If MsgBox("Confirma Geração da Ordem de Serviço Individual?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                cd_Ordem = 0

                Ds_Codigo_OS_Gerada = ""

                ' Both configuration values are read for this branch from
                ' TBL_CONFIGURACOES_COMPRAS. They go unquoted into the header INSERT, which is why
                ' each must pass IsNumeric first.
                Dim cd_Filial As Long = Long.Parse(txt_Filial.Text)

                cd_tipo_atendimento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                    "CD_TIPO_ATENDIMENTO",
                                                    "TBL_CONFIGURACOES_COMPRAS",
                                                    "CD_FILIAL = " & cd_Filial, "", "")

                If Not IsNumeric(cd_tipo_atendimento) Then
                    MsgBox("Tipo de Atendimento não definido nas Configurações!" & vbNewLine & "Verifique Configurações de Compra.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                cd_status_situacao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                                    "CD_STATUS_SITUACAO",
                                                    "TBL_CONFIGURACOES_COMPRAS",
                                                    "CD_FILIAL = " & cd_Filial, "", "")

                If Not IsNumeric(cd_status_situacao) Then
                    MsgBox("Situação de Status não definido nas Configurações!" & vbNewLine & "Verifique Configurações de Compra.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' From here on, every statement runs between Transacao_Iniciar and
                ' Transacao_Finalizar. If Transacao_Iniciar reports failure, nothing is written.
                If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF Entrada."
                Application.DoEvents()

                Dim rst_itens = New ADODB.RecordsetClass
                Dim rst_itens_Aux = New ADODB.RecordsetClass

                With rst_itens_Aux
                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF Entrada."
                Application.DoEvents()

                With rst_itens
                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                sSql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_UNITARIO, VL_TOTAL " &
                        "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                        "WHERE CD_ENTRADA = " & lbl_Cod.Text
                ' The item list is read once, before any insert, so the orders created inside the
                ' loop do not change the rows being walked.
                rst_itens.Open(sSql,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                sSql = String.Empty
                ' If the view returns no rows, the loop is skipped, the empty transaction is
                ' committed and the success message shows an empty code list.
                If rst_itens.RecordCount > 0 Then
                    ' Each row read copies the source item with that row's CD_ITEM, so item codes
                    ' may have gaps. Only CD_ITEM is read from rst_itens.
                    Dim itemOS As Long = 1

                    While Not rst_itens.EOF

                        frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS Individual."
                        Application.DoEvents()

                        ' INSERT ... SELECT copies the entry's header row, putting the supplier
                        ' into the client columns. CD_ORIGEM_DADOS and CD_STATUS are fixed
                        ' literals, and the user code fills both user columns. DT_LANCAMENTO is
                        ' the login server date as quoted yyMMdd text. Every iteration inserts a
                        ' full copy, so VL_TOTAL and NR_ITENS are those of the whole invoice at
                        ' insert time.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(" &
                                                        "CD_EMPRESA, CD_FILIAL, CD_USUARIO,                 " & _
                                                        "CD_USUARIOAT,        " & _
                                                        "CD_ORIGEM_DADOS, CD_STATUS, DT_CADASTRO, DT_ATUALIZACAO, DT_ENTREGA,                    " & _
                                                         "CD_CLIENTE,    " & _
                                                         "CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO,                    " & _
                                                         "DS_CLIENTE,    " & _
                                                         "DS_OBS, NR_TELEFONE,            " & _
                                                         "VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO_ENTRADA, CD_NOTA_ENTRADA,     " & _
                                                         "DT_LANCAMENTO,                                        " & _
                                                         "CD_TIPO_ATENDIMENTO,         " & _
                                                         "CD_STATUS_SITUACAO, " & _
                                                         "VL_COTACAO)" & _
                                                "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & _
                                                               "   CD_EMPRESA, CD_FILIAL, " & Variaveis.Codigo_Usuario & " , " & Variaveis.Codigo_Usuario & ", " & _
                                                               "16,              " & _
                                                               "1,         " & _
                                                               "GETDATE(),   " & _
                                                               "GETDATE(),      " & _
                                                               "CONVERT(DATE, GETDATE(), 102), " & _
                                                               "CD_FORNECEDOR, " & _
                                                               "CD_CARTEIRA, CD_FORMA_PAGAMENTO, CONVERT(DATE, GETDATE(), 102), " & _
                                                               "DS_FORNECEDOR, " & _
                                                               "DS_OBS, NR_TELEFONE_FORNECEDOR, " & _
                                                               "VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO,         " & _
                                                               "CD_ENTRADA ,     " & _
                                                               "'" & Format(CDate(Variaveis.Dt_Servidor_Login), "yyMMdd") & "', " &
                                                               cd_tipo_atendimento & "," &
                                                               cd_status_situacao & "," & _
                                                               "   ISNULL(VL_COTACAO, 1)" & _
                                                         " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA " & _
                                                         "WHERE CD_ENTRADA = " & lbl_Cod.Text)

                        ' Busca_Identity is called right after the header insert so it returns the
                        ' code of the order just created. That code then keys the item insert, the
                        ' total procedure and both GravarMD5 calls.
                        cd_Ordem = Funcoes.Busca_Identity("TBL_ORDEM_SERVICO")

                        Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", cd_Ordem), "TBL_ORDEM_SERVICO", "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF Entrada."
                        Application.DoEvents()

                        ' The REGINSERIR trigger is switched off only around the single item
                        ' insert and switched back on right after it. If that insert throws, the
                        ' enable statement is skipped and only the catch block runs.
                        ConexaoBd.CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_ITENS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGINSERIR")

                        ' Copies the one source item matched by the current CD_ITEM into the new
                        ' order, always as item 1 with technician 1. Missing currency values
                        ' default to 1 through ISNULL.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(" &
                                                    "   CD_ORDEM,             " & _
                                                    "CD_USUARIO,             " & _
                                                    "CD_USUARIOAT,        " & _
                                                    "CD_ITEM, CD_MATERIAL, " & _
                                                    "DS_MATERIAL, DS_UNIDADE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, " & _
                                                    "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_TECNICO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" +
                                            "SELECT " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        " & _
                                                        cd_Ordem & ",  " & _
                                                        Variaveis.Codigo_Usuario & ", " & _
                                                        Variaveis.Codigo_Usuario & ", " & _
                                                        " 1,       " & _
                                                    "CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, " & _
                                                    "DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, " & _
                                                    "VL_TOTAL, 1         , " &
                                                    "ISNULL(VL_UNITARIO_MOEDA, 1), " &
                                                    "ISNULL(VL_TOTAL_MOEDA, 1)    " &
                                            " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                            "WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM = " & rst_itens.Fields("CD_ITEM").Value)
                        ConexaoBd.CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_ITENS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGINSERIR")
                        ' The procedure runs after the item exists, so it sees the order's only
                        ' item. The item hash is written only after this call.
                        ConexaoBd.CnBanco.Execute("SP_TOTAL_ORDEM_SERVICO " & cd_Ordem)

                        Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", cd_Ordem), "TBL_ORDEM_SERVICO_ITENS", "")

                        ' Builds the list shown at the end; for example, orders 101, 102 and 103
                        ' give "101 - 102 - 103".
                        If Trim(Ds_Codigo_OS_Gerada) = "" Then
                            Ds_Codigo_OS_Gerada = cd_Ordem
                        Else
                            Ds_Codigo_OS_Gerada = Ds_Codigo_OS_Gerada & " - " & cd_Ordem
                        End If

                        itemOS += 1

                        rst_itens.MoveNext()
                    End While
                End If
                rst_itens.Close()
                rst_itens = Nothing

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' The commit happens before the success message. If Transacao_Finalizar fails, the
                ' routine exits without showing it.
                If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub

                MsgBox("ORDEM DE SERVIÇOS GERADA COM SUCESSO!" & vbNewLine & "Código da Ordem de Serviço: " & Ds_Codigo_OS_Gerada, vbInformation, My.Application.Info.Title)
            End If

        Catch ex As Exception

            ' The inner Try stops a failure during cancelling from hiding the original error,
            ' which is still reported below.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch Exx As Exception

            End Try

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gate for the button: only status 2 may generate orders. The refusal text passes through
    ''' CorrigirMensagemConformeRamoAtividade before display.
    ''' </summary>
    Private Sub btn_Gerar_Ordem_Servico_Individual_Click(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Ordem_Servico_Individual.Click

        Try
            If ed_Status.Text <> 2 Then
                MsgBox(Procedures.CorrigirMensagemConformeRamoAtividade("Nota de Entrada não está faturada para gerar Ordem de Serviço Individual."), vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Gerar_Ordem_Servico_Individual()

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the order routine, the transaction opens before any query. Every step below,
    ''' including the item updates, falls under the same Transacao_Cancelar on error. The steps are:
    ''' zero the ST guide and operation cost on each item of the entry; then, when a GNRE row
    ''' exists, delete its payable parcels, the payable title, the GNRE link and the entry's
    ''' complementary entries.
    ''' </summary>
    Private Sub Cancela_GNRE_Complementar()

        Try
            If Not Procedures.Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando GNRE."
            Application.DoEvents()

            Dim rst_GNRE As ADODB.Recordset, rst_Financeiro As ADODB.Recordset, rst_Complementares As ADODB.Recordset, rst_Financeiro_Parcelas As ADODB.Recordset
            Dim sSql As String = ""

            rst_GNRE = New ADODB.Recordset
            rst_Financeiro = New ADODB.Recordset
            rst_Complementares = New ADODB.Recordset
            rst_Financeiro_Parcelas = New ADODB.Recordset

            With rst_Complementares
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            sSql = "SELECT CD_ID FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & lbl_Cod.Text
            ' The zeroing runs for every item whether or not a GNRE exists, with one UPDATE per
            ' CD_ID.
            rst_Complementares.Open(sSql,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            sSql = String.Empty
            If rst_Complementares.RecordCount > 0 Then
                While Not rst_Complementares.EOF
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor ST Guia/Custo Operação."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET " &
                                              "VL_ST_GUIA = 0, " &
                                              "VL_CUSTO_OPERACAO = 0 " &
                                              "WHERE (CD_ID = " & rst_Complementares.Fields("CD_ID").Value & ")")

                    rst_Complementares.MoveNext()
                End While
            End If

            With rst_GNRE
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' State 1 is adStateOpen. Closing first lets the object be reopened, though here
                ' it was just created.
                If .State = 1 Then .Close()
            End With


            sSql = "SELECT CD_GNRE, CD_ENTRADA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE " & _
                              "WHERE CD_ENTRADA = " & lbl_Cod.Text
            rst_GNRE.Open(sSql,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            sSql = String.Empty
            ' Only the current row is used: when one entry has several GNRE rows, the first is
            ' processed and the others stay.
            If rst_GNRE.RecordCount > 0 Then
                With rst_Financeiro
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                sSql = "SELECT CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " & _
                                  "WHERE CD_GNRE = " & rst_GNRE.Fields("CD_GNRE").Value
                rst_Financeiro.Open(sSql,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                sSql = String.Empty
                ' Only the first payable title returned for that GNRE is handled.
                If rst_Financeiro.RecordCount > 0 Then

                    With rst_Financeiro_Parcelas
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        If .State = 1 Then .Close()
                    End With
                    sSql = "SELECT CD_LANCAMENTO, NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                           "WHERE CD_LANCAMENTO = " & rst_Financeiro.Fields("CD_LANCAMENTO").Value
                    rst_Financeiro_Parcelas.Open(sSql,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    sSql = String.Empty
                    ' Parcels are deleted before their title, one call per CD_LANCAMENTO and
                    ' NR_PARCELA pair, so no parcel row is left referring to a removed title.
                    If rst_Financeiro_Parcelas.RecordCount > 0 Then
                        While Not rst_Financeiro_Parcelas.EOF
                            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Lancçamento Título APagar Parcelas ."
                            Application.DoEvents()

                            Procedures.Deleta_Dados("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS",
                                                    "(CD_LANCAMENTO = " & rst_Financeiro_Parcelas.Fields("CD_LANCAMENTO").Value & ") AND " &
                                                    "(NR_PARCELA = " & rst_Financeiro_Parcelas.Fields("NR_PARCELA").Value & ")")

                            rst_Financeiro_Parcelas.MoveNext()
                        End While
                    End If

                    rst_Financeiro_Parcelas.Close()
                    rst_Financeiro_Parcelas = Nothing
                    frm_Principal.st_Status.Text = "Aguarde... Excluíndo Lançamento Título APagar."
                    Application.DoEvents()

                    ' The title delete matches company and branch as well as the launch code,
                    ' using the values read from the title row.
                    Procedures.Deleta_Dados("TBL_FINANCEIRO_TITULOS_APAGAR",
                                            "(CD_LANCAMENTO = " & rst_Financeiro.Fields("CD_LANCAMENTO").Value & ") AND " &
                                            "(CD_EMPRESA = " & rst_Financeiro.Fields("CD_EMPRESA").Value & ") AND " &
                                            "(CD_FILIAL = " & rst_Financeiro.Fields("CD_FILIAL").Value & ")")
                End If

                rst_Financeiro.Close()
                rst_Financeiro = Nothing

                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Lançamento GNRE."
                Application.DoEvents()

                Procedures.Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE",
                                        "(CD_ENTRADA = " & rst_GNRE.Fields("CD_ENTRADA").Value & ") AND " &
                                        "(CD_GNRE = " & rst_GNRE.Fields("CD_GNRE").Value & ")")
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamentos Complementares."
                Application.DoEvents()

                ' Complementary entries are removed only inside the GNRE branch. With no GNRE they
                ' are left in place, yet the success message is still shown.
                ConexaoBd.CnBanco.Execute("DELETE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES WHERE CD_ENTRADA = " & lbl_Cod.Text)
            End If

            ' Both remaining recordsets are closed before the commit.
            rst_GNRE.Close()
            rst_GNRE = Nothing

            rst_Complementares.Close()
            rst_Complementares = Nothing

            If Not Procedures.Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            MsgBox("GNRE Excluída Com Sucesso!", vbInformation, My.Application.Info.Title)

        Catch ex As Exception

            Try
                Procedures.Transacao_Cancelar(Me)
            Catch ex_Net As Exception
            End Try

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                                        Me.Name,
                                        Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The CT-e type combo is usable only when the trimmed species text equals "CTE" exactly, so
    ''' "cte" leaves it disabled. The back colour is ButtonFace when enabled and Window when
    ''' disabled.
    ''' </summary>
    Private Sub Habilita_Desabilita_Campo_Nr_Tipo_CTe()
        If Trim(txt_Especie.Text) = "CTE" Then
            Me.cmb_Tipo_CTe.Enabled = True
            Me.lab_Tipo_CTe.Enabled = True
            Me.cmb_Tipo_CTe.BackColor = System.Drawing.SystemColors.ButtonFace
        Else
            Me.cmb_Tipo_CTe.Enabled = False
            Me.lab_Tipo_CTe.Enabled = False
            Me.cmb_Tipo_CTe.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub lbl_Fornecedor_Destino_Click(sender As Object, e As EventArgs) Handles lbl_Fornecedor_Destino.Click

    End Sub

    Private Sub lab_Fornecedor_Destino_Click(sender As Object, e As EventArgs) Handles lab_Fornecedor_Destino.Click

    End Sub

    Private Sub txt_Fornecedor_Destino_TextChanged(sender As Object, e As EventArgs) Handles txt_Fornecedor_Destino.TextChanged

    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is set to the form name plus "_Tabela_Contabil" before Centra_Pesquisa
    ''' shows the search form, so the assignment must come first.
    ''' </summary>
    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Tabela_Contabil"
            Procedures.Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_NotaFiscal_Entrada", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
               Me.Name,
               Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' ComFocus and SemFocus are paired with the same last argument 1. The label text is passed
    ''' only on focus.
    ''' </summary>
    Private Sub txt_TabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.GotFocus
        Procedures.ComFocus(Me, Me.txt_TabelaContabil, "Tabela Contábil.", 1)
    End Sub


    Private Sub txt_TabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.LostFocus
        Procedures.SemFocus(Me, Me.txt_TabelaContabil, 1)
    End Sub

    Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        ' The key code goes through Funcoes.Numeros, and the code it returns replaces the typed
        ' character. Whatever that function maps a key to is what reaches the box.
        e.KeyChar = System.Convert.ToChar(Funcoes.Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' button, passing sender and the KeyEventArgs on unchanged.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_TabelaContabil_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
               Me.Name,
               Nothing)
        End Try
    End Sub

End Class
