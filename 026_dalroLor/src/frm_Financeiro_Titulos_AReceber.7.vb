' Receivables-title form code that looks up a sale point's buyer, resets the form for a new entry,
' copies a saved title, formats value fields, checks for duplicate documents, tests for
' settlements and prints a duplicate. Every query runs through ADODB on the shared connection
' ConexaoBd.CnBanco, with SQL built by joining text from the form's controls. Progress is shown in
' frm_Principal's status bar, with DoEvents repainting it, and every exception goes to
' Trata_Erros. Copiar_Registro and Verif_Duplicidade both put a launch code in the shared
' Codigo_Pesquisado just before they call Localizar.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports TituloReceber = Mivorio.Empresarial.BD.Tabelas.TituloReceber

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the buyer code and name from the buyer entity linked to the given sale point (TBL_PDV
    ''' joined to TBL_ENTIDADES), and shows the buyer panel only when the stored buyer code is
    ''' numeric.
    ''' </summary>
    Private Sub Get_Comprador(ByVal Cod_PDV As String)
        Try
            ' Cod_PDV is joined into the WHERE clause without quotes, so only numeric input goes
            ' on. Other input returns quietly and leaves the status bar as it was.
            If Not IsNumeric(Cod_PDV) Then
                Exit Sub
            End If

            Dim TbBusca As New ADODB.Recordset
            Dim Ds_SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Vericando Entidade Compradora."
            System.Windows.Forms.Application.DoEvents()

            With TbBusca
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                Ds_SQL = "SELECT dbo.TBL_PDV.CD_ENTIDADE_COMPRADORA, dbo.TBL_ENTIDADES.DS_ENTIDADE AS DS_ENTIDADE_COMPRADORA " &
                            "FROM dbo.TBL_PDV INNER JOIN " &
                                "dbo.TBL_ENTIDADES ON dbo.TBL_PDV.CD_ENTIDADE_COMPRADORA = dbo.TBL_ENTIDADES.CD_ENTIDADE " &
                            "WHERE (dbo.TBL_PDV.CD_PDV = " & Cod_PDV & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Ds_SQL)
                Ds_SQL = String.Empty

                ' When no sale point matches, the buyer fields and panel visibility stay as they
                ' were.
                If .RecordCount > 0 Then
                    ' A null or non-numeric buyer code hides the panel but does not clear
                    ' ed_Comprador or lbl_Comprador.
                    If IsNumeric(.Fields("CD_ENTIDADE_COMPRADORA").Value) Then
                        Me.ed_Comprador.Text = .Fields("CD_ENTIDADE_COMPRADORA").Value
                        Me.lbl_Comprador.Text = .Fields("DS_ENTIDADE_COMPRADORA").Value
                        Me.pnl_Comprador.Visible = True
                        System.Windows.Forms.Application.DoEvents()
                    Else
                        Me.pnl_Comprador.Visible = False
                    End If
                End If

                .Close()
            End With
            TbBusca = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new record. Comando 0 is the user path and may offer to save first.
    ''' Comando 2 closes the open title recordset. Any other value skips both checks and goes
    ''' straight to the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                ' A disabled New button stops the whole reset. This return also skips setting the
                ' status back to "Pronto.".
                If Not Me.btn_Novo.Enabled Then Exit Sub
                ' Editing counts as disabled while a record is being typed, so only then is the
                ' user asked to save through Gravar(0) before the fields are reset.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbTitulos_AReceber.State = 1 Then TbTitulos_AReceber.Close()
            End If

            ' The reset steps run in this order: Type_Cast on the form, then value formatting,
            ' then the button state for mode 1.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Clones the loaded title under a new launch code. It copies the header, then each
    ''' installment, and, when X_Copiar_Desdobro_Copiar_Registro is set, the cost breakdown rows of
    ''' both. It then loads the copy.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' Both permission checks must pass before anything is read or written. Either one
            ' failing ends the copy with no message from here.
            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub
            End If

            ' The emission date for the copy comes from the source launch's accounting-period
            ' rule. It is worked out before the user confirms, so a failure here stops the copy
            ' before any prompt.
            Dim DataLancamento = New LancamentoServico(Of TituloReceber)(RepositorioBaseEmpresarial.ObterInstancia,
                CInt(lbl_Cod.Text)).RetornarDataEmissaoConformePeriodoContabil()

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            System.Windows.Forms.Application.DoEvents()

            With ConexaoBd.CnBanco
                ' String.Format fills only the two dates, both as yyyyMMdd. The source key is
                ' appended after the formatted text. CD_ORIGEM_DADOS is fixed at 1 for every copy,
                ' and both user columns take the current user.
                .Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                        "(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_PORTADOR, " &
                        "CD_CONTA_CREDITO, CD_CONTA_DEBITO, " &
                        "CD_USUARIO, CD_USUARIOAT, " &
                        "DT_EMISSAO, " &
                        "DT_LANCAMENTO, " &
                        "DS_OBS, DS_REFERENTE, DS_ESPECIE, NR_DOCUMENTO, VL_TITULO, CD_HISTORICO, CD_MOEDA, VL_COTACAO, VL_TITULO_MOEDA, CD_ORIGEM_DADOS, CD_VENDEDOR, CD_AVALISTA, NR_CONTRATO, CD_CONTA_GERENCIAL, CD_TABELA_CONTABIL, DT_COMPETENCIA)" &
                            "SELECT " &
                                                                                "CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_PORTADOR, " &
                                                                                "CD_CONTA_CREDITO, CD_CONTA_DEBITO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                                                                String.Format("CAST('{0}' AS DATE), " &
                                                                                "CAST('{1}' AS DATE), " & "DS_OBS, DS_REFERENTE, DS_ESPECIE, NR_DOCUMENTO, VL_TITULO, CD_HISTORICO, CD_MOEDA, VL_COTACAO, VL_TITULO_MOEDA, 1              , CD_VENDEDOR, CD_AVALISTA, NR_CONTRATO, CD_CONTA_GERENCIAL, CD_TABELA_CONTABIL, DT_COMPETENCIA " &
                                                                                "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                                                "WHERE (CD_LANCAMENTO = ",
                                                                                        DataLancamento.ToString("yyyyMMdd"),
                                                                                        DataLancamento.ToString("yyyyMMdd")) & lbl_Cod.Text & ")")
                ' The new header's identity is read right after its INSERT, and every child row
                ' copied below points at this new code instead of the source code in lbl_Cod.
                Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_TITULOS_ARECEBER")

                ' The header's cost breakdown rows are those with CD_ORIGEM 4. They are re-keyed
                ' to the new launch, take the current user and get GETDATE() for both audit dates.
                If X_Copiar_Desdobro_Copiar_Registro Then
                    frm_Principal.st_Status.Text = "Aguarde... Copiando Desdobramento de Custos do Cabeçalho."
                    System.Windows.Forms.Application.DoEvents()

                    With ConexaoBd.CnBanco
                        .Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS " &
                                    "( CD_LANCAMENTO,            CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO,     CD_USUARIO,           CD_USUARIOAT,        CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                "SELECT                                                                                                                                 " & Codigo_Pesquisado & ", CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, " & Codigo_Usuario & "," & Codigo_Usuario & ", CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA " &
                                "FROM SEL_CUSTOS_DESDOBRADOS " &
                                "WHERE CD_ORIGEM = 4 AND CD_LANCAMENTO = " & lbl_Cod.Text)
                    End With
                End If

                'Refazendo Parcelas
                Dim TbBusca As New ADODB.Recordset
                Dim Ds_SQL As String

                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Vericando Parcelas."
                    System.Windows.Forms.Application.DoEvents()

                    If .State = 1 Then .Close()
                    ' Only the source's installment IDs are read here. Each row is then copied by
                    ' its own INSERT...SELECT.
                    Ds_SQL = "SELECT CD_ID FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Ds_SQL)
                    Ds_SQL = String.Empty

                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Copiando Parcelas."
                            System.Windows.Forms.Application.DoEvents()

                            With ConexaoBd.CnBanco
                                ' All installment values, including VL_SALDO and NR_ATRASO, are
                                ' copied as they stand. Only the launch code and the two user
                                ' columns change.
                                .Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                    "(CD_LANCAMENTO,         NR_PARCELA,     CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO, DT_PROROGACAO, CD_CARTEIRA, VL_PARCELA, VL_SALDO, NR_ATRASO, VL_PARCELA_MOEDA, DS_PARCELA_EXTENSO, DS_INTERVALOS_VENCIMENTOS)" &
                                "SELECT                                                " & Codigo_Pesquisado & ", NR_PARCELA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_VENCIMENTO, DT_PROROGACAO, CD_CARTEIRA, VL_PARCELA, VL_SALDO, NR_ATRASO, VL_PARCELA_MOEDA, DS_PARCELA_EXTENSO, DS_INTERVALOS_VENCIMENTOS " &
                                "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                "WHERE (CD_ID = " & TbBusca.Fields("CD_ID").Value & ")")
                            End With

                            .MoveNext()
                        Loop

                        ' Installment cost rows (CD_ORIGEM 15) are copied only when the source has
                        ' at least one installment, since this sits inside the RecordCount check.
                        If X_Copiar_Desdobro_Copiar_Registro Then
                            frm_Principal.st_Status.Text = "Aguarde... Copiando Desdobramento de Custos das Parcelas."
                            System.Windows.Forms.Application.DoEvents()

                            With ConexaoBd.CnBanco
                                .Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS " &
                                            "( CD_LANCAMENTO,            CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO,     CD_USUARIO,           CD_USUARIOAT,        CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                    "SELECT                                                                                                                                 " & Codigo_Pesquisado & ", CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, " & Codigo_Usuario & "," & Codigo_Usuario & ", CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA " &
                                    "FROM SEL_CUSTOS_DESDOBRADOS " &
                                    "WHERE CD_ORIGEM = 15 AND CD_LANCAMENTO = " & lbl_Cod.Text)
                            End With
                        End If
                    End If
                    .Close()
                End With
                TbBusca = Nothing
            End With

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Localizar runs with Codigo_Pesquisado still holding the new identity, so the form
            ' moves to the copy.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the three value boxes into display format. Non-numeric text becomes 0 first, so the
    ''' Format calls below always get a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_VlTitulo.Text) Then txt_VlTitulo.Text = 0
            If Not IsNumeric(txt_VlTitulo_Moeda.Text) Then txt_VlTitulo_Moeda.Text = 0
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0

            ' Both title values use the "Standard" named format: thousands separators and two
            ' decimals in the current culture.
            txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
            txt_VlTitulo_Moeda.Text = Format(txt_VlTitulo_Moeda.Text, "Standard")
            ' The exchange rate keeps four decimals. For example, 5.2 shows as 5.2000 under a
            ' culture with a dot decimal separator.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Looks for another title with the same client, document number and species. If one exists, it
    ''' offers to open it.
    ''' </summary>
    Private Sub Verif_Duplicidade()
        Try
            ' The check needs a numeric client and a numeric document. The species is not checked
            ' here.
            If Not IsNumeric(txt_Cliente.Text) Or Not IsNumeric(txt_Documento.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            System.Windows.Forms.Application.DoEvents()

            Dim TbBusca As New ADODB.Recordset
            Dim Ds_SQL As String
            With TbBusca
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The client code goes in raw because it was checked as numeric. Document and
                ' species have single quotes doubled so they stay inside their SQL literals. An
                ' empty species matches only titles stored with an empty species.
                Ds_SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                         "WHERE (CD_CLIENTE = " & txt_Cliente.Text & ") AND (NR_DOCUMENTO = '" & Replace(txt_Documento.Text, "'", "''") & "') AND (DS_ESPECIE = '" & Replace(txt_Especie.Text, "'", "''") & "')"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Ds_SQL)
                Ds_SQL = String.Empty
                If .RecordCount > 0 Then
                    ' DefaultButton2 makes No the default answer. Answering No returns without
                    ' resetting the status text.
                    If MsgBox("REGISTRO DUPLICADO!" & vbCr & "Deseja Visualizar o Lançamento?", MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then .Close() : Exit Sub
                    If txt_Codigo.Enabled Then txt_Codigo.Focus()

                    ' When several titles match, only the first row returned is opened.
                    Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                    Call Localizar()
                Else
                    .Close()
                    TbBusca = Nothing
                    Exit Sub
                End If
                .Close()
            End With
            TbBusca = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the loaded launch has at least one row in the settlements table. A
    ''' non-numeric lbl_Cod or an error falls through to the Boolean default, False.
    ''' </summary>
    Private Function Get_Baixa() As Boolean
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Dim TbBusca As New ADODB.Recordset
                Dim Ds_SQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
                System.Windows.Forms.Application.DoEvents()

                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Ds_SQL = "SELECT COUNT(*) AS TOTAL FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " &
                             "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Ds_SQL)
                    Ds_SQL = String.Empty

                    ' COUNT(*) always gives exactly one row, so TOTAL is read without checking
                    ' RecordCount.
                    If .Fields("TOTAL").Value > 0 Then
                        .Close()
                        Return True
                    Else
                        .Close()
                        Return False
                    End If
                End With
                TbBusca = Nothing
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Prints the duplicate for a saved title whose portfolio allows it. It first opens the print
    ''' settings form, then builds the installment data, then runs the report.
    ''' </summary>
    Private Sub Relatorio_Duplicata()
        Try
            If Not IsNumeric(txt_Documento.Text) Or Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Lançamento Atual ainda não foi Salvo. Processo não pode ser Realizado.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Carteira."
            System.Windows.Forms.Application.DoEvents()

            Dim TbTemp As New ADODB.Recordset
            Dim Ds_SQL As String
            With TbTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' CLng raises an error on a non-numeric portfolio code. Trata_Erros then handles
                ' it and no report is made.
                Ds_SQL = "SELECT X_DUPLICATA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                         "WHERE (CD_CARTEIRA = " & CLng(txt_Carteira.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, Ds_SQL)
                Ds_SQL = String.Empty

                If .Fields("X_DUPLICATA").Value = False Then
                    MsgBox("Não é Permitida a Impressão de Duplicata para a Carteira:" & Chr(13) & _
                        Trim(txt_Carteira.Text) & " - " & Me.lbl_Carteira.Text, MsgBoxStyle.Critical, My.Application.Info.Title)
                    .Close()
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                .Close()
            End With
            TbTemp = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' frm_Chamou is set before the print settings form opens, and its value, this form's
            ' name plus "_Duplicata", is kept for whatever reads it later.
            frm_Chamou = Me.Name & "_Duplicata"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Call Gera_Parcelas_Duplicata()

            ' The report formula filters TMP_DUPLICATA on both this launch code and the current
            ' user code. Gera_Parcelas_Duplicata has already run just above, before the report
            ' call.
            Ds_Formula_Relatorio = "{TMP_DUPLICATA.CD_LANCAMENTO} = " & lbl_Cod.Text & " AND {TMP_DUPLICATA.CD_USUARIO} = " & Codigo_Usuario
            Call Centra_Relatorio("rel_Duplicata.lay", "DUPLICATA.", "Duplicata", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
