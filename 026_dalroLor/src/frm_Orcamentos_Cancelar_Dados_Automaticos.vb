' Cancels, in cascade, the documents created automatically from a counter budget: the stock
' transfer request, the transfer invoice, the entry invoice linked to it and the sales invoice.
' When the form is shown, it reads the budget's link record and builds four Dados_Automaticos rows
' in a fixed order: 0 request, 1 transfer invoice, 2 entry invoice, 3 sales invoice. The
' Get_Dados_NF_* readers then fill the grid cells of those rows. The Gerar button runs
' Cancelar_Lancamentos_Cascata, which blocks on paid or grouped receivables, cancels each row by
' index and finally marks the budget cancelled. Both Documento_Cancela_* methods share the grid
' cells, Ds_Motivo and the global connection, and each writes a pipe-separated trace to TBL_LOG.
Imports System.IO
Imports ADODB
Imports System.Threading
Imports System.Text

Public Class frm_Orcamentos_Cancelar_Dados_Automaticos

    '6617 - Emitir NF Transferência

    Public Nr_Dias_Validade_Orcamento As String = 0

    Dim Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' Sits between Lista_Dados and the grid. Carregar_Grid points it at the list on every call,
    ''' and the cascade relies on the rows it exposes keeping the order in which the list was
    ''' filled.
    ''' </summary>
    Dim Bs_Pesquisa As New BindingSource

    ''' <summary>
    ''' Holds exactly four entries once Shown finds a link record, in the order request, transfer
    ''' invoice, entry invoice, sales invoice. Every method that addresses dgv_Pesquisa.Rows(0) to
    ''' Rows(3) depends on that order. Shown replaces it with a new empty list each time it runs.
    ''' </summary>
    Dim Lista_Dados As New List(Of Dados_Automaticos)

    ''' <summary>
    ''' Declared with upper bound 3, so it has four elements, indexes 0 to 3.
    ''' </summary>
    Dim Vetor_Falha_NFe(3) As String

    ''' <summary>
    ''' lbl_Cod and the text and label fields below point at controls of the calling form, not of
    ''' this one. Shown assigns them only when the caller is frm_Orcamentos_Balcao. lbl_Cod.Text is
    ''' the budget key used in the link query, in the final budget update and in both TBL_LOG
    ''' entries.
    ''' </summary>
    Dim lbl_Cod As System.Windows.Forms.Control

    Dim txt_Transportador As System.Windows.Forms.Control
    Dim txt_Carteira As System.Windows.Forms.Control
    Dim txt_FrPagto As System.Windows.Forms.Control
    Dim txt_Vendedor As System.Windows.Forms.Control
    Dim txt_Cliente As System.Windows.Forms.Control
    Dim txt_Vendedor_Indicador_Venda As System.Windows.Forms.Control
    Dim txt_Obra As System.Windows.Forms.Control
    Dim txt_VlOutras As System.Windows.Forms.Control
    Dim txt_VlFrete As System.Windows.Forms.Control
    Dim txt_Frete As System.Windows.Forms.Control
    Dim txt_DtEmissao As System.Windows.Forms.Control
    Dim txt_OBS As System.Windows.Forms.Control
    Dim txt_VlDesconto As System.Windows.Forms.Control
    Dim txt_DtVencimento As System.Windows.Forms.Control

    Dim lbl_Transportador As System.Windows.Forms.Control
    Dim lbl_Carteira As System.Windows.Forms.Control
    Dim lbl_FrPagto As System.Windows.Forms.Control
    Dim lbl_Vendedor As System.Windows.Forms.Control
    Dim lbl_Cliente As System.Windows.Forms.Control

    Dim ed_Status As System.Windows.Forms.Control
    Dim ed_VlTotalNF As System.Windows.Forms.Control

    ''' <summary>
    ''' Public flags that callers can set. Verifica_Origem sets X_Gerar_Outras to True for every
    ''' origin other than NFV and to False for NFV.
    ''' </summary>
    Public X_Gerar_Solicitacao As Boolean = False
    Public X_Gerar_NF_Outras As Boolean = False
    Public X_Gerar_NF_Compras As Boolean = False
    Public X_Gerar_NF_Faturamento As Boolean = False
    Public X_Gerar_Outras As Boolean = False
    ''' <summary>
    ''' Default to the sales invoice tables and key column. Verifica_Origem keeps these values for
    ''' origin NFV and switches all four to the emitted-note tables and CD_NOTA for any other
    ''' origin.
    ''' </summary>
    Dim Ds_Tabela_Parcela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_PARCELAS"
    Dim Ds_Tabela_Item_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_ITENS"
    Dim Ds_Tabela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO"
    Dim Ds_Campo_Gerar_NF As String = "CD_LANCAMENTO"

    ''' <summary>
    ''' Cancellation reason shared across the cascade. Each Documento_Cancela_* method overwrites it
    ''' with the xJust text read from the cancellation XML. Cancelar_Lancamentos_Cascata writes
    ''' whatever value it holds last into DS_OBS of the budget; the value is empty if neither method
    ''' reached the XML reading step.
    ''' </summary>
    Public Ds_Motivo As String = String.Empty

    Private Sub Carrega_Imagens()
        '*****************************************************************************************************
        '* Procedimento.........: Carrega_Imagens
        '*****************************************************************************************************
        Try

            ' Images are taken by index from the main form's shared list, so the same ImageList is
            ' assigned to the menu bar and the two buttons use positions 7 and 9 of it.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Formata_Campos()
        Try
           
            ' Only sets the status text and yields to the message loop so it repaints; no field is
            ' changed between the two status texts.
            st_Pesquisa.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            st_Pesquisa.Text = "Pronto."
           
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Alinha_Header()
        Try

            ' Centres the header of the button column that opens validation errors. The name must
            ' match the designer column that dgv_Pesquisa_CellContentClick tests.
            dgv_Pesquisa.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With automatic generation off, binding Lista_Dados in Carregar_Grid fills only the
            ' columns defined in the designer instead of adding one column per property. This runs
            ' in Load, before the first binding in Shown.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Cancelar_Dados_Automaticos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '*****************************************************************************************************
        '* Procedimento.........: frm_Orcamentos_Cancelar_Dados_Automaticos_FormClosed
        '* Objetivo.............: Desaloca os Objetos
        '* Parâmetros entrada...: Sender - Objeto que está sendo Finalizado (Formulário)
        '*                        e      - Evento de Finalização
        '* Parâmetros Saída.....: N/D 
        '*****************************************************************************************************

        Try

            ' Resets the global names that Shown and the cancellation methods write, leaving them
            ' empty after this form closes.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty


            Exit Sub


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub

    Private Sub frm_Orcamentos_Cancelar_Dados_Automaticos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '*****************************************************************************************************
        '* Procedimento.........: frm_Orcamentos_Cancelar_Dados_Automaticos_KeyDown
        '* Objetivo.............: Verifica qual tecla foi acionada
        '* Parâmetros entrada...: Sender - Objeto que está sendo Acessado (Formulário)
        '*                        e      - Evento associado ao Objeto
        '* Parâmetros Saída.....: N/D
        '*****************************************************************************************************
        Try

            '=== Sair ===
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                ' Closes only when the configured exit key is pressed without Shift. btn_Sair
                ' reaches this branch by sending that same key.
                e.Handled = False
                Me.Close()
            End If

            Exit Sub


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Orcamentos_Cancelar_Dados_Automaticos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '*****************************************************************************************************
        '* Procedimento.........: frm_Orcamentos_Cancelar_Dados_Automaticos_KeyPress
        '* Objetivo.............: System.Windows.Forms.Keys.Enter
        '*                        System.Windows.Forms.Keys.Escape
        '* Parâmetros entrada...: Sender - Objeto que está sendo Pressionado (Formulário)
        '*                        e      - Evento Associado ao Objeto
        '* Parâmetros Saída.....: N/D
        '*****************************************************************************************************
        Try

            ' Enter is handed to Procedures.Enter_Tab with the form and event args. Escape closes
            ' the form regardless of the configured exit key.
            Select Case Asc(e.KeyChar)
                Case Is = System.Windows.Forms.Keys.Enter
                    Call Procedures.Enter_Tab(Me, e)
                Case Is = System.Windows.Forms.Keys.Escape
                    Me.Close()
            End Select


            Exit Sub


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Orcamentos_Cancelar_Dados_Automaticos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '*****************************************************************************************************
        '* Procedimento.........: frm_Orcamentos_Cancelar_Dados_Automaticos_Load
        '* Objetivo.............: Startua o Objeto (Formulário) e suas propriedades, associando as sub-rotinas aos seus eventos.
        '* Parâmetros entrada...: Sender - Objeto que está sendo Startuado (Formulário)
        '*                        e      - Evento a ser Startuado
        '* Parâmetros Saída.....: N/D
        '*****************************************************************************************************

        Try

            ' Header alignment and the column-generation setting are applied before anything is
            ' bound; the grid is filled only later, in Shown.
            Call Alinha_Header()

            Call Carrega_Imagens()

            '*****************************************************************************************************
            '* Atribuí os valores e Scripts nos campos
            '*****************************************************************************************************

            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            '*****************************************************************************************************
            '* Inicializa os Combos e Campos
            '*****************************************************************************************************

            Call Formata_Campos()

            Exit Sub


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Data is loaded here rather than in Load, so the form is already visible while the link and
    ''' status queries run.
    ''' </summary>
    Private Sub frm_Orcamentos_Cancelar_Dados_Automaticos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '*****************************************************************************************************
        '* Procedimento.........: frm_Orcamentos_Cancelar_Dados_Automaticos_Shown
        '*****************************************************************************************************
        Try

            ' A client-side cursor makes RecordCount available right after Open; the RecordCount >
            ' 0 checks in this file rely on that.
            Dim Rs_Pesquisa As ADODB.Recordset
            Rs_Pesquisa = New ADODB.Recordset
            Rs_Pesquisa.ActiveConnection = ConexaoBd.CnBanco
            Rs_Pesquisa.CursorLocation = CursorLocationEnum.adUseClient

            ' Copies the global form name into frm_Chamou. The Select below uses it to decide
            ' which calling form supplies the control references.
            Variaveis.frm_Chamou = Variaveis.frm_Nome

            ' Only frm_Orcamentos_Balcao is handled. For any other caller lbl_Cod stays Nothing,
            ' so building the query below raises an exception, which Trata_Erros reports without
            ' loading the grid.
            Select Case Variaveis.frm_Chamou
                Case "frm_Orcamentos_Balcao"
                    lbl_Cod = frm_Orcamentos_Balcao.lbl_Cod

                    txt_Transportador = frm_Orcamentos_Balcao.txt_Transportador
                    txt_Carteira = frm_Orcamentos_Balcao.txt_Carteira
                    txt_FrPagto = frm_Orcamentos_Balcao.txt_FrPagto
                    txt_Vendedor = frm_Orcamentos_Balcao.txt_Vendedor
                    txt_Cliente = frm_Orcamentos_Balcao.txt_Cliente
                    txt_Vendedor_Indicador_Venda = frm_Orcamentos_Balcao.txt_Vendedor_Indicador_Venda
                    txt_Obra = frm_Orcamentos_Balcao.txtObraCabecalho
                    txt_VlOutras = frm_Orcamentos_Balcao.txt_VlOutras
                    txt_VlFrete = frm_Orcamentos_Balcao.txt_VlFrete
                    txt_Frete = frm_Orcamentos_Balcao.txt_Frete
                    txt_DtEmissao = frm_Orcamentos_Balcao.txt_DtEmissao
                    txt_OBS = frm_Orcamentos_Balcao.txt_OBS
                    txt_VlDesconto = frm_Orcamentos_Balcao.txt_VlDesconto
                    txt_DtVencimento = frm_Orcamentos_Balcao.txt_DtVencimento

                    lbl_Transportador = frm_Orcamentos_Balcao.lbl_Transportador
                    lbl_Carteira = frm_Orcamentos_Balcao.lbl_Carteira
                    lbl_FrPagto = frm_Orcamentos_Balcao.lbl_FrPagto
                    lbl_Vendedor = frm_Orcamentos_Balcao.lbl_Vendedor
                    lbl_Cliente = frm_Orcamentos_Balcao.txtNomeClienteTemp

                    ed_Status = frm_Orcamentos_Balcao.ed_Status
                    ed_VlTotalNF = frm_Orcamentos_Balcao.ed_VlTotalNF

                    '@@@@@ Validade Orçamento @@@@@
                    If IsNumeric(Variaveis.txt_DescCampo) Then
                        Nr_Dias_Validade_Orcamento = Variaveis.txt_DescCampo
                    End If
            End Select


            Dim Sql As String = String.Empty
            ' Starting from a new list means that reopening the form never appends a second set of
            ' four rows.
            Lista_Dados = New List(Of Dados_Automaticos)

            With Rs_Pesquisa
                ' The budget code is concatenated into the filter unquoted, so lbl_Cod.Text must
                ' hold a number; for example 1520 gives WHERE (CD_ORCAMENTO = 1520).
                Sql = "SELECT * FROM DBO.SEL_ORCAMENTO_VINCULO_CANCELAMENTO WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Sql = String.Empty

                ' Only the current, first link record is used. With no record nothing is added,
                ' the grid stays unbound and no message is shown.
                If .RecordCount > 0 Then

                    ' Codigo goes through CInt, so a NULL link code raises here and the remaining
                    ' rows are not added. The request row carries no document or key. Every row
                    ' starts with the literal status Faturado until the readers overwrite the
                    ' status cell.
                    Lista_Dados.Add(
                                New Dados_Automaticos With {
                                .Codigo = CInt(Rs_Pesquisa.Fields("CD_SOLICITACAO").Value),
                                .Descricao = "Solicitação de Transferência de Estoque",
                                .Status = "Faturado",
                                .Origem = "SOL"
                                          })


                    Lista_Dados.Add(
                                New Dados_Automaticos With {
                                .Codigo = CInt(Rs_Pesquisa.Fields("CD_LANCAMENTO_OUTRAS").Value),
                                .Documento = Rs_Pesquisa.Fields("NR_DOCUMENTO_OUTRAS").Value,
                                .ChaveNFe = Rs_Pesquisa.Fields("NR_CHAVE_NFE_OUTRAS").Value,
                                .Descricao = "Nota Fiscal de Transferência de Estoque",
                                .Status = "Faturado",
                                .Origem = "NFO"
                                          })

                    Lista_Dados.Add(
                                New Dados_Automaticos With {
                                .Codigo = CInt(Rs_Pesquisa.Fields("CD_LANCAMENTO_ENTRADA").Value),
                                .Documento = Rs_Pesquisa.Fields("NR_DOCUMENTO_ENTRADA").Value,
                                .ChaveNFe = Rs_Pesquisa.Fields("NR_CHAVE_NFE_ENTRADA").Value,
                                .Descricao = "Nota Fiscal de Entrada de Mercadoria",
                                .Status = "Faturado",
                                .Origem = "NFC"
                                          })

                    Lista_Dados.Add(
                                New Dados_Automaticos With {
                                .Codigo = CInt(Rs_Pesquisa.Fields("CD_LANCAMENTO_VENDA").Value),
                                .Documento = Rs_Pesquisa.Fields("NR_DOCUMENTO_VENDA").Value,
                                .ChaveNFe = Rs_Pesquisa.Fields("NR_CHAVE_NFE_VENDA").Value,
                                .Descricao = "Nota Fiscal de Faturamento",
                                .Status = "Faturado",
                                .Origem = "NFV"
                                          })

                    ' The grid is bound before the readers run because each Get_Dados method
                    ' writes into dgv_Pesquisa.Rows(0) to Rows(3), and those rows exist only once
                    ' Lista_Dados is bound.
                    Call Carregar_Grid()

                    ' Each reader receives the raw field value, which Visual Basic converts for
                    ' its String parameter and which is then concatenated into that reader's SQL
                    ' filter.
                    Get_Dados_NF_Solicitacao(Rs_Pesquisa.Fields("CD_SOLICITACAO").Value)

                    Get_Dados_NF_Outras(Rs_Pesquisa.Fields("CD_LANCAMENTO_OUTRAS").Value)

                    Get_Dados_NF_Compra(Rs_Pesquisa.Fields("CD_LANCAMENTO_ENTRADA").Value)
                    Get_Dados_NF_Faturamento(Rs_Pesquisa.Fields("CD_LANCAMENTO_VENDA").Value)

                    ' Rebinds the grid to Lista_Dados once all four readers have written their
                    ' cells.
                    Call Carregar_Grid()

                End If

            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '*****************************************************************************************************
        '* Procedimento.........: btn_Sair_Click
        '* Objetivo.............: Envia uma tecla ao formulário simulando o seu pressionamento
        '* Parâmetros entrada...: Sender - Objeto que está sendo clicado (Botão)
        '*                        e      - Evento Associado ao Objeto
        '* Parâmetros Saída.....: N/D
        '*****************************************************************************************************
        Try


            ' Wraps the description returned by Funcoes.Busca_Descricao_Tecla in braces as a
            ' SendKeys token. Closing therefore goes through the same KeyDown handling as the
            ' keyboard exit key.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub cmb_Gerar_Click(sender As Object, e As EventArgs) Handles cmb_Gerar.Click
        '*****************************************************************************************************
        '* Procedimento.........: cmb_Gerar_Click
        '*****************************************************************************************************
        Try

            ' All checks, confirmations and cancellation steps live in
            ' Cancelar_Lancamentos_Cascata; the button only starts it.
            Call Cancelar_Lancamentos_Cascata()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Carregar_Grid()

        Try

            '*****************************************************************************************************
            '* Pesquisa os Dados 
            '*****************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Procedures.Loading_Inicia(False)

            ' Reassigning the same list rebinds the grid. Lista_Dados is replaced only in Shown,
            ' so the row order stays request, transfer, entry, sale across every call.
            Bs_Pesquisa.DataSource = Lista_Dados
            Me.dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' Each call that leaves the grid empty shows this message; when there are rows, the
            ' grid takes focus instead.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr & _
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Call Procedures.Loading_Fim(False)

            ' Moves the binding position back to the first row, the request, after every rebind.
            Bs_Pesquisa.MoveFirst()

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the receivable launch codes linked to the sales invoice whose balance is zero, each
    ''' followed by a comma; for example, two matches give "305,318,". An empty string means there
    ''' are none and lets the cascade continue. A non-empty list also shows the blocking message
    ''' before it is returned.
    ''' </summary>
    Private Function verificaBaixasCancelemento(ByVal cod_LancamentoNF As String) As String
        Try

            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = ""
            Dim result As String = ""
            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' UNION merges the titles view and the cheques view and drops duplicate codes, so
                ' a launch present in both is listed once. The invoice code goes unquoted into
                ' both filters.
                Sql = "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & ") and VL_SALDO = 0 UNION " &
                      "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & ") and VL_SALDO = 0"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' Builds the list in recordset order. The trailing comma also appears in the
                    ' message text.
                    While Not .EOF

                        result &= Rs_Pesquisa.Fields("CD_LANCAMENTO").Value.ToString & ","

                        .MoveNext()

                    End While

                    MsgBox("ATENÇÃO! " & vbNewLine & vbNewLine &
                            "CANCELAMENTO NÃO PODE PROSSEGUIR É NECESSÁRIO INFORMAR O SETOR FINANCEIRO QUE O LANÇAMENTO A RECEBER " & result & " POSSUI BAIXA DE TÍTULO. PARA PROSSEGUIR É NECESSÁRIO REALIZAR O ESTORNO DA BAIXA/AGRUPAMENTO DE PARCELAS.", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

            Return result

        Catch ex As Exception
            ' Any error from Transacao_Cancelar is discarded, so the original exception still
            ' reaches Trata_Erros and the function still returns.
            Try
                '* Cancela a Transação
                Call Procedures.Transacao_Cancelar(Me)

            Catch

            End Try

            ' After an error the function returns "ERRO", so the caller's check stops the cascade.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            Return "ERRO"

        End Try
    End Function

    ''' <summary>
    ''' Same contract as verificaBaixasCancelemento, but it selects titles and cheques flagged
    ''' X_BOLETO_AGRUPADO = 1. An empty result means none; otherwise the comma-terminated codes are
    ''' shown and returned, and an error returns "ERRO".
    ''' </summary>
    Private Function verificaBoletoAgrupado(ByVal cod_LancamentoNF As String) As String
        Try


            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = ""
            Dim result As String = ""
            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & ") and X_BOLETO_AGRUPADO = 1 UNION " &
                      "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & ") and X_BOLETO_AGRUPADO = 1"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    While Not .EOF

                        result &= Rs_Pesquisa.Fields("CD_LANCAMENTO").Value.ToString & ","

                        .MoveNext()

                    End While

                    MsgBox("ATENÇÃO! " & vbNewLine & vbNewLine &
                        "CANCELAMENTO NÃO PODE PROSSEGUIR É NECESSÁRIO INFORMAR O SETOR FINANCEIRO QUE O LANÇAMENTO A RECEBER " & result & " POSSUI AGRUPAMENTO DE PARCELAS. PARA PROSSEGUIR É NECESSÁRIO REALIZAR O ESTORNO DA BAIXA/AGRUPAMENTO DE PARCELAS.", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

            Return result

        Catch ex As Exception
            Try
                '* Cancela a Transação
                Call Procedures.Transacao_Cancelar(Me)

            Catch

            End Try

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            Return "ERRO"

        End Try
    End Function

    ''' <summary>
    ''' Runs the cascade in a fixed order over the grid rows. A No answer leaves everything
    ''' untouched. Each later step reads its code from the CD_LANCAMENTO cell of its row, so the
    ''' grid must hold the four rows built in Shown.
    ''' </summary>
    Private Sub Cancelar_Lancamentos_Cascata()

        Try

            '====<Cancela Solicitação Transferência Gera NFE Outras>
            '=== 6600 - Cancela Lançamentos Emitir NF de Transferência 
            If MsgBox("Confirma Cancelar os Dados Automáticos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' The sales invoice code comes from row 3. It is passed as Object to the String
            ' parameter, so it is converted before being concatenated into the SQL of both checks.
            Dim cod_LancamentoNF As Object = Me.dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value

            ' Both financial checks run before anything is written, so a block here leaves the
            ' request, the notes and the budget unchanged.
            Dim Msg As String = verificaBaixasCancelemento(cod_LancamentoNF)
            If Msg <> "" Then
                Exit Sub
            End If

            Msg = verificaBoletoAgrupado(cod_LancamentoNF)
            If Msg <> "" Then
                Exit Sub
            End If

            ' Information only: after this message the cascade proceeds without a second
            ' confirmation.
            MsgBox("ATENÇÃO!" & vbNewLine & vbNewLine &
                   "OS LANÇAMENTOS FINANCEIROS/ADIANTAMENTOS GERADOS SERÃO EXCLUÍDOS." & vbNewLine &
                   "FAVOR AVISAR O DEPARTAMENTO FINANCEIRO O NÚMERO DAS NOTAS CANCELADAS PARA VERIFICAÇÃO.", MsgBoxStyle.Information, My.Application.Info.Title)

            dgv_Pesquisa.Rows(0).Selected = True
            Dim Msg_Erro As String = String.Empty
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()

            Dim Dt_Atual As String = Busca_DataHora_Servidor(4)
            ' Cancels the request row with a direct UPDATE on the shared connection, setting
            ' CD_STATUS = 4. This happens before any invoice is touched and outside the
            ' transactions opened later. Row 0 is then refreshed from the view.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 4 WHERE CD_SOLICITACAO =  " & Me.dgv_Pesquisa.Rows(0).Cells("CD_LANCAMENTO").Value)
            dgv_Pesquisa.Rows(0).Selected = False
            Call Get_Dados_NF_Solicitacao(dgv_Pesquisa.Rows(0).Cells("CD_LANCAMENTO").Value)

            Call Carregar_Grid()

            dgv_Pesquisa.Rows(1).Selected = True

            ' Cancels the transfer invoice. Documento_Cancela_Outras_Notas handles its own errors
            ' and early exits, so the cascade continues to the next step whatever the outcome.
            Call Documento_Cancela_Outras_Notas(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

            Call Get_Dados_NF_Outras(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

            dgv_Pesquisa.Rows(1).Selected = False

            ' There is no separate cancel call for the entry invoice. The transfer invoice
            ' cancellation deletes the linked entry, and this reader then marks row 2 CANCELADO
            ' when its lookup returns no row.
            Get_Dados_NF_Compra(dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value)

            Call Carregar_Grid()

            ' The sales invoice is cancelled last among the documents and also catches its own
            ' errors, so the budget update below runs even when this step stops early.
            Call Documento_Cancela_Nota_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)


            Get_Dados_NF_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)

            Call Carregar_Grid()

            ' Marks the budget with CD_STATUS = 4 and stores Ds_Motivo with each single quote
            ' doubled inside the literal. GravarMD5 then runs with the same CD_ORCAMENTO filter.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4, DS_OBS = '" & Replace(Ds_Motivo, "'", "''") & "' WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
            Call Procedures.GravarMD5("CD_ORCAMENTO = " & Me.lbl_Cod.Text, "TBL_ORCAMENTOS")

            Exit Sub

        Catch ex As Exception
            ' Errors from Transacao_Cancelar are ignored; Exit Try leaves the inner block so
            ' Trata_Erros still reports the original exception.
            Try
                '* Cancela a Transação
                Call Procedures.Transacao_Cancelar(Me)

            Catch
                Exit Try
            End Try

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Try

            ' Default text. The message style below is chosen by comparing against this exact
            ' string, so the two literals must stay equal.
            Dim Ds_Msg As String = "Nenhuma Falha de Validação!"

            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then

                ' Trim turns an empty or Nothing cell into "", so only a real error text replaces
                ' the default. The row is taken from CurrentRow, not from e.RowIndex.
                If Trim(dgv_Pesquisa.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value) <> "" Then
                    Ds_Msg = dgv_Pesquisa.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value
                End If

                MsgBox(Ds_Msg, IIf(Ds_Msg = "Nenhuma Falha de Validação!", MsgBoxStyle.Information, MsgBoxStyle.Exclamation), My.Application.Info.Title)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills row 0 from SEL_COMPRAS_SOLICITACAO. Status and branch come from the view, and the
    ''' document cell is set to the request code passed in.
    ''' </summary>
    Private Sub Get_Dados_NF_Solicitacao(Codigo As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_FILIAL, DS_STATUS FROM DBO.SEL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = " & Codigo & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                ' Resets the shared Codigo_Pesquisado global on every lookup, whether or not a row
                ' is found; the other three readers do the same.
                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty
                If .RecordCount > 0 Then

                    ' DS_STATUS and CD_FILIAL are copied without a DBNull test, unlike the
                    ' optional NFe fields in the other readers.
                    dgv_Pesquisa.Rows(0).Cells("DS_STATUS").Value = Rs_Pesquisa.Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(0).Cells("CD_FILIAL").Value = Rs_Pesquisa.Fields("CD_FILIAL").Value
                    dgv_Pesquisa.Rows(0).Cells("NR_DOCUMENTO").Value = Codigo

                End If

            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills row 1 from SEL_NOTAS_EMITIDAS, keyed by CD_NOTA. The NFe status code, key, status text
    ''' and document number are written only when not NULL, so a NULL keeps whatever the cell held
    ''' before.
    ''' </summary>
    Private Sub Get_Dados_NF_Outras(Codigo As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_FILIAL, CD_STATUS, DS_STATUS, CD_STATUS_NFE_RETORNO, DS_STATUS_NFE_RETORNO, NR_DOCUMENTO, NR_CHAVE_NFE  FROM DBO.SEL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & Codigo & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty
                If .RecordCount > 0 Then

                    dgv_Pesquisa.Rows(1).Cells("DS_STATUS").Value = Rs_Pesquisa.Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(1).Cells("CD_FILIAL").Value = Rs_Pesquisa.Fields("CD_FILIAL").Value
                    ' Documento_Cancela_Outras_Notas compares this cell with "100" before
                    ' cancelling and with 101 after the status query; this reader runs between
                    ' those two checks.
                    If Not IsDBNull(Rs_Pesquisa.Fields("CD_STATUS_NFE_RETORNO").Value) Then dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value = Rs_Pesquisa.Fields("CD_STATUS_NFE_RETORNO").Value
                    If Not IsDBNull(Rs_Pesquisa.Fields("NR_CHAVE_NFE").Value) Then dgv_Pesquisa.Rows(1).Cells("NR_CHAVE_NFE").Value = Rs_Pesquisa.Fields("NR_CHAVE_NFE").Value
                    If Not IsDBNull(Rs_Pesquisa.Fields("DS_STATUS_NFE_RETORNO").Value) Then dgv_Pesquisa.Rows(1).Cells("DS_STATUS_NFE").Value = Rs_Pesquisa.Fields("DS_STATUS_NFE_RETORNO").Value
                    If Not IsDBNull(Rs_Pesquisa.Fields("NR_DOCUMENTO").Value) Then dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value = Rs_Pesquisa.Fields("NR_DOCUMENTO").Value

                End If

            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills row 2 from SEL_COMPRAS_NOTAFISCAL_ENTRADA, keyed by CD_ENTRADA.
    ''' </summary>
    Private Sub Get_Dados_NF_Compra(Codigo As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_FILIAL, DS_STATUS, NR_DOCUMENTO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = " & Codigo & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty
                If .RecordCount > 0 Then

                    dgv_Pesquisa.Rows(2).Cells("DS_STATUS").Value = Rs_Pesquisa.Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(2).Cells("CD_FILIAL").Value = Rs_Pesquisa.Fields("CD_FILIAL").Value

                    If Not IsDBNull(Rs_Pesquisa.Fields("NR_DOCUMENTO").Value) Then
                        dgv_Pesquisa.Rows(2).Cells("NR_DOCUMENTO").Value = Rs_Pesquisa.Fields("NR_DOCUMENTO").Value
                    End If

                End If

                ' When no row is found, the status cell shows CANCELADO, while the branch and
                ' document cells keep their earlier values.
                If .RecordCount = 0 Then dgv_Pesquisa.Rows(2).Cells("DS_STATUS").Value = "CANCELADO"

            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills row 3 from SEL_NOTAS_FATURAMENTO, keyed by CD_LANCAMENTO, with the same NULL rule as
    ''' the transfer invoice reader. Documento_Cancela_Nota_Faturamento reads the key and NFe status
    ''' from these cells.
    ''' </summary>
    Private Sub Get_Dados_NF_Faturamento(Codigo As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim Rs_Pesquisa As New ADODB.Recordset
            Dim Sql As String = String.Empty

            With Rs_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_FILIAL, CD_STATUS, DS_STATUS, CD_STATUS_NFE_RETORNO, DS_STATUS_NFE_RETORNO, NR_DOCUMENTO, NR_CHAVE_NFE FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Codigo & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty
                If .RecordCount > 0 Then

                    dgv_Pesquisa.Rows(3).Cells("DS_STATUS").Value = Rs_Pesquisa.Fields("DS_STATUS").Value
                    dgv_Pesquisa.Rows(3).Cells("CD_FILIAL").Value = Rs_Pesquisa.Fields("CD_FILIAL").Value

                    If Not IsDBNull(Rs_Pesquisa.Fields("CD_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value = Rs_Pesquisa.Fields("CD_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(Rs_Pesquisa.Fields("DS_STATUS_NFE_RETORNO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("DS_STATUS_NFE").Value = Rs_Pesquisa.Fields("DS_STATUS_NFE_RETORNO").Value
                    End If
                    If Not IsDBNull(Rs_Pesquisa.Fields("NR_DOCUMENTO").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("NR_DOCUMENTO").Value = Rs_Pesquisa.Fields("NR_DOCUMENTO").Value
                    End If
                    If Not IsDBNull(Rs_Pesquisa.Fields("NR_CHAVE_NFE").Value) Then
                        dgv_Pesquisa.Rows(3).Cells("NR_CHAVE_NFE").Value = Rs_Pesquisa.Fields("NR_CHAVE_NFE").Value
                    End If

                End If

            End With

            Rs_Pesquisa.Close()
            Rs_Pesquisa = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the table set by origin. Only "NFV" keeps the sales invoice tables; any other value
    ''' selects TBL_NOTAS_EMITIDAS with key CD_NOTA and sets X_Gerar_Outras.
    ''' </summary>
    Private Sub Verifica_Origem(Origem As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Origem Lançamento."
            Application.DoEvents()

            If Origem = "NFV" Then
                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_FATURAMENTO_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_FATURAMENTO_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO"
                Ds_Campo_Gerar_NF = "CD_LANCAMENTO"
                X_Gerar_Outras = False
            Else
                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_EMITIDAS_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_EMITIDAS_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_EMITIDAS"
                Ds_Campo_Gerar_NF = "CD_NOTA"
                X_Gerar_Outras = True
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the transfer invoice in row 1. When its NFe status cell is "100", it calls the nfe
    ''' methods XML_Cancelamento_Evento, Assinar, ValidaXml, WS_Cancelamento_NFE_Evento and
    ''' WS_Consulta_NFE_3_10, and stops unless the refreshed status is 101. It then removes
    ''' financial titles, opens a transaction, records the cancellation, reverses stock, deletes
    ''' dependent rows and the linked entry invoice, and commits.
    ''' </summary>
    Private Sub Documento_Cancela_Outras_Notas(Cod_Lancamento As String)
        Dim TbPesquisa As ADODB.Recordset
        Dim Sql As String = String.Empty, DsCertificado As String
        Dim LogCancelarNotasCascata As New StringBuilder

        Try

            LogCancelarNotasCascata.Append("Documento_Cancela_Outras_Notas|")

            ' Shows the code being processed on this form and yields so the label repaints before
            ' the slower steps.
            lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento

            Application.DoEvents()

            ' Sets the shared caller name to this form before the nfe calls and again before
            ' Assinar; it stays set until FormClosed clears it.
            Variaveis.frm_Chamou = Me.Name

            LogCancelarNotasCascata.Append(String.Format("CD_STATUS_NFE{0}|", dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value))

            ' Any status value other than "100" skips the whole electronic block and goes straight
            ' to the database steps.
            If dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value = "100" Then

                Dim classe_nfe As New nfe

                '***********************************
                '* Obtem Nome Certificado
                '***********************************

                If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados = False Then

                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                        Variaveis.Ds_Nome_Certificado = classe_nfe.Busca_Nome_X509()
                        If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
                    End If
                End If

                ' DsCertificado receives the NFe key from the NR_CHAVE_NFE cell. It is passed as
                ' the key to every nfe call and forms the file name; for example, key K gives the
                ' app folder plus \NFe\Canceladas\K-ped-can.xml.
                DsCertificado = dgv_Pesquisa.Rows(1).Cells("NR_CHAVE_NFE").Value
                ' The third argument is 16 here and 17 in Documento_Cancela_Nota_Faturamento. The
                ' same value is passed to the send, the status query and
                ' Grava_XML_Cancelamento_Database for this note.
                Call classe_nfe.XML_Cancelamento_Evento(Cod_Lancamento, DsCertificado, 16)

                LogCancelarNotasCascata.Append("XML_Cancelamento_Evento|")

                ' Pauses 200 milliseconds on the UI thread before Assinar.
                Thread.Sleep(200)

                Variaveis.frm_Chamou = Me.Name

                ' A non-empty return from Assinar leads to validation and sending. An empty one
                ' skips both but, unlike the sales invoice path, still runs the status query
                ' below.
                If classe_nfe.Assinar(DsCertificado, "5", Variaveis.Ds_Nome_Certificado, "Canceladas") <> "" Then

                    ' The schema name is eventoCancNFe_v, then DS_VERSAO of the envEvento layout
                    ' row, then .xsd. A failed validation ends the method with no database change.
                    If Not classe_nfe.ValidaXml(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml",
                                                My.Application.Info.DirectoryPath & "\NFe\Schemas\eventoCancNFe_v" &
                                                Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_VERSAO", "SEL_NFE_LAYOUT",
                                                                           "DS_LAYOUT = 'envEvento'", "") & ".xsd") Then
                        Exit Sub
                    End If

                    classe_nfe.WS_Cancelamento_NFE_Evento(Variaveis.Ds_Nome_Certificado,
                                                          classe_nfe.WS_Endereco("RecepcaoEvento"), DsCertificado, 16)

                End If

                '***********************************
                '    Consulta Status NFE - 3.10
                '***********************************

                classe_nfe.WS_Consulta_NFE_3_10(Variaveis.Ds_Nome_Certificado,
                                                classe_nfe.WS_Endereco("NfeConsultaProtocolo"),
                                                DsCertificado,
                                                16,
                                                Variaveis.X_Recepcao_NFE_Eventos)

                LogCancelarNotasCascata.Append("WS_Consulta_NFE_2|")
                ' Re-reads row 1 from the database and rebinds, so the comparison below sees the
                ' status returned by the query, not the "100" read earlier.
                Call Get_Dados_NF_Outras(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

                Call Carregar_Grid()

                LogCancelarNotasCascata.Append(String.Format("CD_STATUS_NFE{0}|", dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value))

                ' Unless the refreshed status is 101, the method leaves here, before any financial
                ' or stock change, and the trace records the status that stopped it.
                If dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value <> 101 Then  '101 Nota Fiscal Cancelada
                    Exit Sub
                End If

                ' The XML is stored and the reason read only after status 101 has been confirmed.
                Call classe_nfe.Grava_XML_Cancelamento_Database(Cod_Lancamento, DsCertificado, My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml", 16)
                If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml") Then

                    ' Setting XmlResolver to Nothing stops the reader from resolving external
                    ' resources while it parses the file.
                    Dim leitor_cancelamento As New Xml.XmlTextReader(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml")
                    leitor_cancelamento.XmlResolver = Nothing

                    While leitor_cancelamento.Read()
                        ' Each xJust element found updates Ds_Motivo and DS_MOTIVO_CANCELAMENTO,
                        ' so with several elements the last one wins. ReadElementString advances
                        ' past the element.
                        If leitor_cancelamento.Name = "xJust" Then
                            Ds_Motivo = leitor_cancelamento.ReadElementString("xJust")
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo do Cancelamento ."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_MOTIVO_CANCELAMENTO = '" & Replace(Ds_Motivo, "'", "''") & "' WHERE CD_NOTA = " & Cod_Lancamento)
                            Call Procedures.GravarMD5("CD_NOTA = " & Cod_Lancamento, "TBL_NOTAS_EMITIDAS")
                        End If
                    End While
                    leitor_cancelamento.Close()
                End If
            End If

            TbPesquisa = New ADODB.Recordset
            With TbPesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                '===SQL Titulo a receber
                frm_Principal.st_Status.Text = "Aguarde... Verificando Financeiro - CR."
                Application.DoEvents()

                ' Payments are checked across every receivable of the invoice, and the DELETE below
                ' removes every receivable of the invoice. These deletes run before
                ' Transacao_Iniciar, so a later failure does not bring them back.
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_NOTA_EMITIDA = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , TbPesquisa, Sql)
                Sql = String.Empty
                ' When the note has no receivable, the whole block is skipped.
                If .RecordCount > 0 Then

                    Dim Rs_Pesquisa As New ADODB.Recordset
                    With Rs_Pesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO IN (SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_EMITIDA = " & Cod_Lancamento & "))"
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa, Sql)
                        Sql = String.Empty
                        ' Titles are removed only when none of them has a payment. Parcels are
                        ' deleted per launch code in the loop, then every title of the note in one
                        ' DELETE.
                        If .RecordCount = 0 Then
                            While Not TbPesquisa.EOF
                                Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", TbPesquisa.Fields("CD_LANCAMENTO").Value)
                                TbPesquisa.MoveNext()
                            End While
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_NOTA_EMITIDA = " & Cod_Lancamento & ")")
                        End If

                        ' When payments exist, nothing in this block has been deleted. Both
                        ' recordsets are closed and the method exits before Transacao_Iniciar.
                        If ((.RecordCount > 0)) Then
                            MsgBox("Atenção! Titulo já baixado pelo Financeiro Contas a Receber! Para Cancelar Cancele a Baixa do Titulo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
                            Application.DoEvents()
                            .Close()
                            TbPesquisa.Close()
                            Exit Sub
                        End If

                        .Close()
                        Rs_Pesquisa = Nothing
                    End With

                End If
                .Close()
                TbPesquisa = Nothing

                LogCancelarNotasCascata.Append("TbTituloAReceber|")
            End With

            '===
            '=== Verifica se o Titulo foi Baixado por Devolução 
            '===
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Titulo Baixado por Devolução."
            Application.DoEvents()
            Dim Nr_Documento As String = ""
            ' A second check through the payments view. A numeric NR_DOCUMENTO means a payment is
            ' linked to this note, and the method stops with that number in the message; any
            ' non-numeric answer continues.
            Nr_Documento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DOCUMENTO",
                                            "SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_NOTA_EMITIDA = " & Cod_Lancamento, "", "")
            If IsNumeric(Nr_Documento) Then
                MsgBox("Atenção! Titulo já baixado pelo Financeiro Contas a Receber! Para Cancelar Cancele a Baixa do Titulo." & vbNewLine &
                       "Título a Receber Número: " & Nr_Documento,
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            '===SQL Titulo a pagar
            Dim Rs_Pesquisa1 As New ADODB.Recordset, Rs_Pesquisa_2_1 As ADODB.Recordset
            With Rs_Pesquisa1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                frm_Principal.st_Status.Text = "Aguarde... Verificando Financeiro - CP."
                Application.DoEvents()

                ' Same rule as the receivables above, applied to payables created by the invoice.
                ' Every payable is checked and every one is deleted, and this also happens
                ' outside the transaction.
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_NOTA_EMITIDA = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa1, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then

                    Rs_Pesquisa_2_1 = New ADODB.Recordset
                    With Rs_Pesquisa_2_1
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO IN (SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_NOTA_EMITIDA = " & Cod_Lancamento & "))"
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_2_1, Sql)
                        Sql = String.Empty
                        ' Same split as for receivables: parcels per launch, then all payables of
                        ' the note, and only when no payment row exists.
                        If .RecordCount = 0 Then
                            While Not Rs_Pesquisa1.EOF
                                Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", Rs_Pesquisa1.Fields("CD_LANCAMENTO").Value)
                                Rs_Pesquisa1.MoveNext()
                            End While
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_NOTA_EMITIDA = " & Cod_Lancamento & ")")
                        End If
                        If ((.RecordCount > 0)) Then
                            MsgBox("Atenção! Titulo já baixado pelo Financeiro Contas a Pagar! Para Cancelar Cancele a Baixa do Titulo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
                            Application.DoEvents()
                            .Close()
                            Rs_Pesquisa1.Close()
                            Exit Sub
                        End If

                        .Close()
                        Rs_Pesquisa_2_1 = Nothing
                    End With

                End If
                .Close()
                Rs_Pesquisa1 = Nothing
            End With
            LogCancelarNotasCascata.Append("TbTituloAPagar|")

            '===
            '=== Verifica se o Documento NÂO FOI CANCELADO
            '===
            frm_Principal.st_Status.Text = "Aguarde... Verificando Documento."
            Application.DoEvents()
            ' If the transaction cannot start, the method ends here and the trace has no
            ' Transacao_Iniciar entry.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            LogCancelarNotasCascata.Append("Transacao_Iniciar|")

            Dim Rs_Notas_Canceladas As New ADODB.Recordset
            With Rs_Notas_Canceladas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Notas_Canceladas, Sql)

                Sql = String.Empty
                ' The first row's NR_DOCUMENTO decides. A positive number copies the note into
                ' TBL_NOTAS_CANCELADAS with CD_ORIGEM 1 and the current user code. A missing row
                ' makes this field access raise, which sends control to the handler that cancels
                ' the transaction.
                If Rs_Notas_Canceladas.Fields("NR_DOCUMENTO").Value > 0 Then
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_CANCELADAS " &
                                              "(CD_ORIGEM, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, " &
                                                "CD_USUARIO, NR_DOCUMENTO, DT_EMISSAO) " &
                                                "SELECT 1, CD_NOTA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, " & Codigo_Usuario & ", NR_DOCUMENTO, DT_EMISSAO " &
                                                "FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & Cod_Lancamento & ")")

                End If

                .Close()
                Rs_Notas_Canceladas = Nothing
            End With

            '===CANCELA LANÇAMENTO
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Documento."
            Application.DoEvents()
            ' The note gets CD_STATUS = 4, and GravarMD5 is called with the same CD_NOTA filter
            ' right after the update.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS = 4 WHERE (CD_NOTA = " & Cod_Lancamento & ")")
            Call Procedures.GravarMD5("CD_NOTA = " & Cod_Lancamento, "TBL_NOTAS_EMITIDAS")

            '===DELETAR PARCELAS
            frm_Principal.st_Status.Text = "Aguarde... Deletando Parcelamento."
            Application.DoEvents()
            Call Procedures.Deleta_RegTabela("TBL_NOTAS_EMITIDAS_PARCELAS", "CD_NOTA", Cod_Lancamento)

            '===SQL Estoque
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque."
            Application.DoEvents()
            Dim Rs_Pesquisa_3 As New ADODB.Recordset
            With Rs_Pesquisa_3
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Returns one row per item, joined to the document type for CD_OPERACAO, which
                ' selects how that item's stock is reversed below.
                Sql = "SELECT  dbo.TBL_NOTAS_EMITIDAS.CD_NOTA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ID, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ALMOXARIFADO, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_LOTE, " &
                    "dbo.TBL_NOTAS_EMITIDAS.DT_EMISSAO, dbo.TBL_NOTAS_EMITIDAS.CD_FILIAL, dbo.TBL_NOTAS_EMITIDAS.CD_EMPRESA, dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL, " &
                    "dbo.TBL_TIPO_DOCUMENTOS.CD_OPERACAO " &
                  "FROM    dbo.TBL_NOTAS_EMITIDAS " &
                                   "INNER JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA " &
                                   "INNER JOIN dbo.TBL_TIPO_DOCUMENTOS ON dbo.TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO = dbo.TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO " &
                  "WHERE(dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_3, Sql)
                Sql = String.Empty
                LogCancelarNotasCascata.Append(String.Format("TbEstoque_Calcula{0}|", Rs_Pesquisa_3.RecordCount))
                If Rs_Pesquisa_3.RecordCount > 0 Then

                    While Not Rs_Pesquisa_3.EOF
                        ' Operation 2 calls PROCEDURE_CALCULA_ESTOQUE with origin 43 and removes
                        ' the origin-43 kardex rows; operation 1 uses origin 2. Any other
                        ' operation touches no kardex and only recalculates lot and warehouse. The
                        ' deletes filter by launch and origin only, so the first item clears the
                        ' rows of the whole note.
                        If Rs_Pesquisa_3.Fields("CD_OPERACAO").Value = 2 Then
                            ' Arguments in order: company, origin, note, item id, the emission
                            ' date as a quoted yyMMdd string, branch and material.
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rs_Pesquisa_3.Fields("CD_EMPRESA").Value & ", 43," &
                                Rs_Pesquisa_3.Fields("CD_NOTA").Value & ", " & Rs_Pesquisa_3.Fields("CD_ID").Value & ", '" &
                                Format(Rs_Pesquisa_3.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rs_Pesquisa_3.Fields("CD_FILIAL").Value & ", " &
                                Rs_Pesquisa_3.Fields("CD_MATERIAL").Value)
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE         WHERE (CD_ORIGEM = 43) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO           WHERE (CD_ORIGEM = 43) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES   WHERE (CD_ORIGEM = 43) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO   WHERE (CD_ORIGEM = 43) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        End If
                        If Rs_Pesquisa_3.Fields("CD_OPERACAO").Value = 1 Then
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rs_Pesquisa_3.Fields("CD_EMPRESA").Value & ", 2," &
                                Rs_Pesquisa_3.Fields("CD_NOTA").Value & ", " & Rs_Pesquisa_3.Fields("CD_ID").Value & ", '" &
                                Format(Rs_Pesquisa_3.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rs_Pesquisa_3.Fields("CD_FILIAL").Value & ", " &
                                Rs_Pesquisa_3.Fields("CD_MATERIAL").Value)
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE         WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO           WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES   WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO   WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        End If
                        ' IsNumeric is False for a NULL lot or warehouse, so items without them
                        ' skip these recalculations.
                        If IsNumeric(Rs_Pesquisa_3.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rs_Pesquisa_3.Fields("CD_LOTE").Value &
                                                      ", " & Rs_Pesquisa_3.Fields("CD_MATERIAL").Value)
                        End If
                        If IsNumeric(Rs_Pesquisa_3.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & Rs_Pesquisa_3.Fields("CD_ALMOXARIFADO").Value &
                                                      ", " & Rs_Pesquisa_3.Fields("CD_MATERIAL").Value)
                        End If

                        ' Five trace entries per item. With note 812, operation 2, a NULL lot and
                        ' warehouse 3, this gives
                        ' CD_NOTA812|CD_LANCAMENTO812|CD_OPERACAO2|CD_LOTE|CD_ALMOXARIFADO3|.
                        LogCancelarNotasCascata.Append(String.Format("CD_NOTA{0}|", Rs_Pesquisa_3.Fields("CD_NOTA").Value))
                        LogCancelarNotasCascata.Append(String.Format("CD_LANCAMENTO{0}|", Cod_Lancamento))
                        LogCancelarNotasCascata.Append(String.Format("CD_OPERACAO{0}|", Rs_Pesquisa_3.Fields("CD_OPERACAO").Value))
                        LogCancelarNotasCascata.Append(String.Format("CD_LOTE{0}|", Rs_Pesquisa_3.Fields("CD_LOTE").Value))
                        LogCancelarNotasCascata.Append(String.Format("CD_ALMOXARIFADO{0}|", Rs_Pesquisa_3.Fields("CD_ALMOXARIFADO").Value))
                        Rs_Pesquisa_3.MoveNext()
                    End While
                End If

                .Close()
                Rs_Pesquisa_3 = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Contabilização do Lançamento."
            Application.DoEvents()
            ' Accounting entries of this launch are removed for origins 31 and 32 only.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 31")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 32")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Relacionados."
            Application.DoEvents()
            ' Delivery control, note messages and origin-7 cost splits of this note are removed
            ' inside the transaction.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTROLE_ENTREGAS        WHERE  CD_OUTRAS_NOTAS = " & Cod_Lancamento)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS WHERE  CD_NOTA         = " & Cod_Lancamento)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS       WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ") AND (CD_ORIGEM = 7)")

            frm_Principal.st_Status.Text = "Aguarde... Verificando Transferência de Adiantamento."
            Application.DoEvents()
            Dim Nr_Cod_Transferencia As String = ""
            ' The transfer code is read before Deleta_RegTabela below removes the transfer rows of
            ' this note. A numeric code first deletes the advances that point to it.
            Nr_Cod_Transferencia = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TRANSFERENCIA",
                                            "TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_NOTA = " & Cod_Lancamento, "")
            If IsNumeric(Nr_Cod_Transferencia) Then
                frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Transferência Adiantamentos."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & Nr_Cod_Transferencia)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Transferência Devolução Vinculadas."
            Application.DoEvents()
            Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_NOTA", Cod_Lancamento)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Ticket Agrícola."
            Application.DoEvents()
            Dim Nr_Ticket_Cereais As String = ""
            ' A numeric CD_CEREAIS on the note resets the linked ticket: NR_NFE is cleared and
            ' CD_STATUS is set to 4.
            Nr_Ticket_Cereais = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CEREAIS",
                                            "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento, "")
            If IsNumeric(Nr_Ticket_Cereais) Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Ticket Agrícola."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = NULL, CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & Nr_Ticket_Cereais & ")")
            End If

            '===Verifica NF Entrada Gerou Vinculada e Cancela junto
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Entrada Vinculada."
            Application.DoEvents()
            Dim Nr_Entrada As String = ""
            ' Looks for an entry invoice created from this note. A numeric code triggers its stock
            ' reversal and the deletion of all its rows inside the same transaction.
            Nr_Entrada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTRADA",
                                            "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_NOTA_EMITIDA = " & Cod_Lancamento, "")

            If IsNumeric(Nr_Entrada) Then

                '===Cancela Estoque
                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque - NF Entrada."
                Application.DoEvents()
                Dim Rs_Pesquisa_3_1s As New ADODB.Recordset
                With Rs_Pesquisa_3_1s
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, " &
                          "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, " &
                          "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, " &
                          "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO  " &
                          "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN " &
                               "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & Nr_Entrada & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_3_1s, Sql)
                    Sql = String.Empty

                    LogCancelarNotasCascata.Append(String.Format("TbEstoqueNF_Entrada{0}|", Rs_Pesquisa_3_1s.RecordCount))

                    If Rs_Pesquisa_3_1s.RecordCount > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque - NF Entrada."
                        Application.DoEvents()
                        While Not Rs_Pesquisa_3_1s.EOF
                            ' Stock is reversed with origin 1 and the entry date. As with the
                            ' note, the kardex deletes cover the whole entry on the first item.
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rs_Pesquisa_3_1s.Fields("CD_EMPRESA").Value & ", 1," & Nr_Entrada & ", " & Rs_Pesquisa_3_1s.Fields("CD_ID").Value & ", '" &
                                                      Format(Rs_Pesquisa_3_1s.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & Rs_Pesquisa_3_1s.Fields("CD_FILIAL").Value & ", " &
                                                      Rs_Pesquisa_3_1s.Fields("CD_MATERIAL").Value)
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  		        WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Nr_Entrada & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  		        WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Nr_Entrada & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES         WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Nr_Entrada & ")")
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO  WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Nr_Entrada & ")")
                            If IsNumeric(Rs_Pesquisa_3_1s.Fields("CD_LOTE").Value) Then
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rs_Pesquisa_3_1s.Fields("CD_LOTE").Value &
                                                          ", " & Rs_Pesquisa_3_1s.Fields("CD_MATERIAL").Value)
                            End If
                            If IsNumeric(Rs_Pesquisa_3_1s.Fields("CD_ALMOXARIFADO").Value) Then
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & Rs_Pesquisa_3_1s.Fields("CD_ALMOXARIFADO").Value &
                                                          ", " & Rs_Pesquisa_3_1s.Fields("CD_MATERIAL").Value)
                            End If

                            LogCancelarNotasCascata.Append(String.Format("CD_ID{0}|", Rs_Pesquisa_3_1s.Fields("CD_ID").Value))
                            LogCancelarNotasCascata.Append(String.Format("CD_LANCAMENTO{0}|", Nr_Entrada))
                            LogCancelarNotasCascata.Append(String.Format("CD_LOTE{0}|", Rs_Pesquisa_3_1s.Fields("CD_LOTE").Value))
                            LogCancelarNotasCascata.Append(String.Format("CD_ALMOXARIFADO{0}|", Rs_Pesquisa_3_1s.Fields("CD_ALMOXARIFADO").Value))
                            Rs_Pesquisa_3_1s.MoveNext()

                        End While

                    End If
                    .Close()
                    Rs_Pesquisa_3_1s = Nothing
                End With
                ' Child tables are deleted before the TBL_COMPRAS_NOTAFISCAL_ENTRADA header, which
                ' is removed last.
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", "CD_ENTRADA", Nr_Entrada)

                Dim Nr_Conferencia_Entrada As String = ""

                ' The conference code is read before its header row is deleted, because its items
                ' are keyed by that code. A non-numeric answer skips only the item delete.
                Nr_Conferencia_Entrada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONFERENCIA",
                                                            "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "CD_ENTRADA = " & Nr_Entrada, "")
                If IsNumeric(Nr_Conferencia_Entrada) Then
                    Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "CD_CONFERENCIA", Nr_Conferencia_Entrada)
                End If
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_INFORMACOES_IMPORTACAO", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NFE_REFERENCIADA", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "CD_ENTRADA", Nr_Entrada)
                Procedures.Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA", Nr_Entrada)

                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & Nr_Entrada)

            End If

            '===Finaliza Transação
            If Transacao_Finalizar(Me) = False Then Exit Sub
            ' Reached only when Transacao_Finalizar returned True; a False result leaves without
            ' this trace entry.
            LogCancelarNotasCascata.Append("Transacao_Finalizar|")

            Exit Sub

        Catch ex As Exception

            ' Any open transaction is cancelled in this handler. The error reaches the cascade only
            ' as a message, so the next step still runs.
            Try
                Call Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            ' The full exception text, including the stack trace, closes the trace so that TBL_LOG
            ' keeps it.
            LogCancelarNotasCascata.Append(String.Format("Exception:{0}", ex.ToString))

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        Finally

            Try

                ' Finally runs after every exit, whether normal, early or through the handler, and
                ' writes one TBL_LOG row: user 0, the budget code as key, this form's name and the
                ' trace with single quotes doubled. Any failure here is swallowed so it cannot
                ' replace the method's outcome.
                Dim SqlLog As String = "insert into TBL_LOG(CD_USUARIO, CD_CHAVE_TABELA, " &
                    "  CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG, " &
                    "   DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA) values " &
                    String.Format("(0,		   {0}, 0,			 '{1}',   '',          GETDATE(), '',       '{2}',	 '',				  '')", lbl_Cod.Text, Me.Name, LogCancelarNotasCascata.ToString.Replace("'", "''"))

                ConexaoBd.CnBanco.Execute(SqlLog)

            Catch
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Cancels the sales invoice in row 3 with the same structure as
    ''' Documento_Cancela_Outras_Notas. It differs in using event value 17, exiting when Assinar
    ''' returns empty, and opening the transaction before the financial titles are deleted, so the
    ''' title, GNRE, stock, cash and accounting deletes all belong to it.
    ''' </summary>
    Private Sub Documento_Cancela_Nota_Faturamento(Cod_Lancamento As String)
        Dim Sql As String
        Dim DsCertificado As String
        Dim LogCancelarNotasCascata As New StringBuilder

        Try

            LogCancelarNotasCascata.Append("Documento_Cancela_Nota_Faturamento|")

            lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento
            Application.DoEvents()
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            ' A non-numeric code, such as an empty row 3 cell, leaves before anything is read;
            ' Finally still logs the header entry.
            If Not IsNumeric(Cod_Lancamento) Then Exit Sub

            Variaveis.frm_Chamou = Me.Name

            ' The NFe key is read from row 3 before the status test, so it is set even when the
            ' electronic block is skipped.
            DsCertificado = dgv_Pesquisa.Rows(3).Cells("NR_CHAVE_NFE").Value
            LogCancelarNotasCascata.Append(String.Format("CD_STATUS_NFE{0}|", dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value))
            If dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value = "100" Then

                '***********************************
                '* Cancela Protocolo de Envio
                '***********************************
                Dim classe_nfe As New nfe

                '***********************************
                '* Obtem Nome Certificado
                '***********************************

                If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados = False Then

                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                        Variaveis.Ds_Nome_Certificado = classe_nfe.Busca_Nome_X509()
                        If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
                    End If

                End If

                classe_nfe.XML_Cancelamento_Evento(Cod_Lancamento, DsCertificado, 17)
                LogCancelarNotasCascata.Append("XML_Cancelamento_Evento|")
                Thread.Sleep(200)

                Variaveis.frm_Chamou = Me.Name
                ' An empty return from Assinar ends the method here with no database change.
                If classe_nfe.Assinar(DsCertificado, "5", Variaveis.Ds_Nome_Certificado, "Canceladas") <> "" Then

                    If Not classe_nfe.ValidaXml(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml",
                                            My.Application.Info.DirectoryPath & "\NFe\Schemas\eventoCancNFe_v" &
                                            Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_VERSAO", "SEL_NFE_LAYOUT",
                                                                       "DS_LAYOUT = 'envEvento'", "") & ".xsd") Then
                        Exit Sub
                    End If

                    classe_nfe.WS_Cancelamento_NFE_Evento(Variaveis.Ds_Nome_Certificado,
                                                          classe_nfe.WS_Endereco("RecepcaoEvento"),
                                                          DsCertificado,
                                                          17)

                Else
                    Exit Sub
                End If

                '***********************************
                '    Consulta Status NFE - 3.10
                '***********************************
                classe_nfe.WS_Consulta_NFE_3_10(Variaveis.Ds_Nome_Certificado,
                                                classe_nfe.WS_Endereco("NfeConsultaProtocolo"),
                                                DsCertificado,
                                                17,
                                                Variaveis.X_Recepcao_NFE_Eventos)
                LogCancelarNotasCascata.Append("WS_Consulta_NFE_2|")
                ' Reloads row 3 with the code passed in and rebinds, so the check below uses the
                ' status returned by the query.
                Get_Dados_NF_Faturamento(Cod_Lancamento)

                Call Carregar_Grid()

                LogCancelarNotasCascata.Append(String.Format("CD_STATUS_NFE{0}|", dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value))

                If dgv_Pesquisa.Rows(3).Cells("CD_STATUS_NFE").Value <> 101 Then  '101 Nota Fiscal Cancelada
                    Exit Sub
                End If

                Call classe_nfe.Grava_XML_Cancelamento_Database(Cod_Lancamento, DsCertificado, My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml", 17)

                If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml") Then

                    Dim leitor_cancelamento As New Xml.XmlTextReader(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & DsCertificado & "-ped-can.xml")
                    leitor_cancelamento.XmlResolver = Nothing

                    While leitor_cancelamento.Read()
                        If leitor_cancelamento.Name = "xJust" Then
                            Ds_Motivo = leitor_cancelamento.ReadElementString("xJust")
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo do Cancelamento ."
                            Application.DoEvents()
                            ' Every xJust updates DS_MOTIVO_CANCELAMENTO; GravarMD5 runs once
                            ' after the reader closes, not once per element.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_MOTIVO_CANCELAMENTO = '" & Replace(Ds_Motivo, "'", "''") & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento)
                        End If
                    End While
                    leitor_cancelamento.Close()
                    Call Procedures.GravarMD5("CD_LANCAMENTO = " & Cod_Lancamento, "TBL_NOTAS_FATURAMENTO")

                End If

            End If

            ' Opening the transaction here puts every delete below, the receivables included,
            ' under it.
            If Transacao_Iniciar(Me) = False Then Exit Sub
            LogCancelarNotasCascata.Append("Transacao_Iniciar|")

            '===
            '=== Verifica se é proveniente do Financeiro 
            '===
            Dim Rs_Pesquisa_2 As ADODB.Recordset, Rs_Pesquisa_2_1 As ADODB.Recordset
            Rs_Pesquisa_2 = New ADODB.Recordset
            With Rs_Pesquisa_2
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos a Receber."
                Application.DoEvents()
                ' Each receivable of the invoice is processed in turn. Its dependent rows are
                ' deleted and then the title itself.
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_2, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                  While Not Rs_Pesquisa_2.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Baixa Títulos a Receber."
                    Application.DoEvents()

                    Rs_Pesquisa_2_1 = New ADODB.Recordset
                    With Rs_Pesquisa_2_1
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Each payment returned is used for the dependent deletes. The second
                        ' delete then removes every payment of that installment, whatever its item.
                        Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_ITEM FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ")"
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_2_1, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                          Do While Not .EOF

                            ' For each payment row, credit-limit entries, customer advances with
                            ' X_ADTO_CLIENTE = 1 and origin-11 cost splits are deleted by that
                            ' payment's launch, item and parcel.
                            Procedures.Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "(CD_LANCAMENTO_CR = " &
                                                    Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM_BAIXA = " &
                                                    Rs_Pesquisa_2_1.Fields("CD_ITEM").Value & ") AND (NR_PARCELA_BAIXA = " &
                                                    Rs_Pesquisa_2_1.Fields("NR_PARCELA").Value & ")")

                            Procedures.Deleta_Dados("DBO.TBL_ENTIDADES_ADIANTAMENTOS", "(CD_LCTO_CR = " &
                                                    Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " &
                                                    Rs_Pesquisa_2_1.Fields("NR_PARCELA").Value & ") AND (CD_ITEM = " &
                                                    Rs_Pesquisa_2_1.Fields("CD_ITEM").Value & ") AND (X_ADTO_CLIENTE = 1)")

                            Procedures.Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " &
                                                    Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " &
                                                    Rs_Pesquisa_2_1.Fields("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " &
                                                    Rs_Pesquisa_2_1.Fields("CD_ITEM").Value & ") AND (CD_ORIGEM = 11)")

                            Procedures.Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " &
                                                    Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM = " &
                                                    Rs_Pesquisa_2_1.Fields("CD_ITEM").Value & ") AND (NR_PARCELA = " &
                                                    Rs_Pesquisa_2_1.Fields("NR_PARCELA").Value & ")")

                            Procedures.Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " &
                                                    Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " &
                                                    Rs_Pesquisa_2_1.Fields("NR_PARCELA").Value & ")")

                            .MoveNext()
                          Loop
                        End If

                        Rs_Pesquisa_2_1.Close()
                        Rs_Pesquisa_2_1 = Nothing
                    End With

                    ' Receipts, parcel history, agenda entries and parcels of the current title
                    ' are removed before the title itself.
                    Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                    Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO", "CD_LANCAMENTO", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                    Call Procedures.Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CR", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                    Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO ", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ")")
                    Rs_Pesquisa_2.MoveNext()
                  End While

                End If

                '=== Cancela Financeiro GNRE
                frm_Principal.st_Status.Text = "Aguarde... Buscando Código GNRE."
                Application.DoEvents()
                Dim Nr_GNRE As String = ""
                ' A numeric CD_GNRE linked to the note brings the GNRE receivables into the
                ' cancellation.
                Nr_GNRE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_GNRE", "TBL_NOTAS_FATURAMENTO_GNRE",
                                             "CD_LANCAMENTO = " & Cod_Lancamento, "")
                If IsNumeric(Nr_GNRE) Then

                    '=== Verifica se já foi BAIXADO
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Financeiro GNRE."
                    Application.DoEvents()

                    ' State 1 is adStateOpen. The receivables recordset is closed and reopened
                    ' with the GNRE query, which is possible because the loop above has already
                    ' finished with it.
                    If .State = 1 Then .Close()
                    Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_GNRE = " & Nr_GNRE & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_2, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then

                        Dim Rs_Pesquisa_3 As New ADODB.Recordset
                        With Rs_Pesquisa_3
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            ' The payment test uses only the current record, the first GNRE
                            ' receivable returned. The DELETE below then removes every receivable
                            ' with this CD_GNRE.
                            Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value & ")"
                            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_3, Sql)
                            Sql = String.Empty

                            If .RecordCount = 0 Then
                                '=== Exclui dados do Financeiro GNRE
                                frm_Principal.st_Status.Text = "Aguarde... Excluindo Financeiro GNRE."
                                Application.DoEvents()
                                Call Procedures.Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CR", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                                Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                                Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", Rs_Pesquisa_2.Fields("CD_LANCAMENTO").Value)
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_GNRE = " & Nr_GNRE & ")")
                            End If

                            ' When that receivable has payments, the transaction is cancelled
                            ' here, before the message, and the method exits with the GNRE row
                            ' kept.
                            If ((.RecordCount > 0)) Then
                                Call Procedures.Transacao_Cancelar(Me)
                                MsgBox("Atenção! Titulo já baixado pelo Financeiro da GNRE! Para Cancelar Cancele a Baixa do Titulo da GNRE.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
                                Application.DoEvents()
                                .Close()
                                Rs_Pesquisa_2.Close()
                                Exit Sub
                            End If
                            .Close()

                            Rs_Pesquisa_3 = Nothing
                        End With

                    End If

                    '=== Exlui Dados GNRE
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo GNRE."
                    Application.DoEvents()
                    ' Reached when no GNRE receivable exists or none was blocked; the GNRE row
                    ' itself is then deleted.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_GNRE WHERE (CD_GNRE = " & Nr_GNRE & ")")
                End If

                .Close()
                Rs_Pesquisa_2 = Nothing
                LogCancelarNotasCascata.Append("TbTituloAReceber|")
            End With

            '===
            '=== Verifica se o Documento NÂO FOI CANCELADO
            '===
            frm_Principal.st_Status.Text = "Aguarde... Verificando Documento."
            Application.DoEvents()

            Dim Rs_Notas_Canceladas As New ADODB.Recordset
            With Rs_Notas_Canceladas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Notas_Canceladas, Sql)

                Sql = String.Empty
                ' The same copy into TBL_NOTAS_CANCELADAS, with CD_CLIENTE as the entity and
                ' origin value 1, made only when the note has a positive document number.
                If Rs_Notas_Canceladas.Fields("NR_DOCUMENTO").Value > 0 Then

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_CANCELADAS " &
                                              "(CD_ORIGEM, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_USUARIO, " &
                                                "NR_DOCUMENTO, DT_EMISSAO) " &
                                                "SELECT 1, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, " & Codigo_Usuario & ", NR_DOCUMENTO, DT_EMISSAO " &
                                                "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")


                End If

                .Close()
                Rs_Notas_Canceladas = Nothing

            End With

            '===CANCELA LANÇAMENTO
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Documento."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")
            Call Procedures.GravarMD5("CD_LANCAMENTO = " & Cod_Lancamento, "TBL_NOTAS_FATURAMENTO")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque."
            Application.DoEvents()

            Dim Rs_Pesquisa_1 As New ADODB.Recordset
            With Rs_Pesquisa_1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ALMOXARIFADO, " &
                    "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LOTE, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, " &
                    "DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN " &
                         "DBO.TBL_NOTAS_FATURAMENTO_ITENS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " &
                    "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_1, Sql)
                Sql = String.Empty

                LogCancelarNotasCascata.Append(String.Format("TbEstoque_Calcula{0}|", Rs_Pesquisa_1.RecordCount))

                If Rs_Pesquisa_1.RecordCount > 0 Then

                    While Not Rs_Pesquisa_1.EOF
                        ' Every item is reversed with origin 41, without the operation test used
                        ' for transfer notes. The kardex deletes again cover the whole launch on
                        ' the first item.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rs_Pesquisa_1.Fields("CD_EMPRESA").Value & ", 41," &
                                Rs_Pesquisa_1.Fields("CD_LANCAMENTO").Value & ", " & Rs_Pesquisa_1.Fields("CD_ID").Value & ", '" &
                                Format(Rs_Pesquisa_1.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rs_Pesquisa_1.Fields("CD_FILIAL").Value & ", " &
                                Rs_Pesquisa_1.Fields("CD_MATERIAL").Value)
                        ConexaoBd.CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_CUSTO  			  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  			  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES  	  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                        If IsNumeric(Rs_Pesquisa_1.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rs_Pesquisa_1.Fields("CD_LOTE").Value & ", " & Rs_Pesquisa_1.Fields("CD_MATERIAL").Value)
                        End If
                        If IsNumeric(Rs_Pesquisa_1.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & Rs_Pesquisa_1.Fields("CD_ALMOXARIFADO").Value & ", " & Rs_Pesquisa_1.Fields("CD_MATERIAL").Value)
                        End If

                        ' The launch appears twice per item in the trace, once from the row and
                        ' once from the parameter.
                        LogCancelarNotasCascata.Append(String.Format("CD_LANCAMENTO{0}|", Rs_Pesquisa_1.Fields("CD_LANCAMENTO").Value))
                        LogCancelarNotasCascata.Append(String.Format("CD_LANCAMENTO{0}|", Cod_Lancamento))
                        LogCancelarNotasCascata.Append(String.Format("CD_LOTE{0}|", Rs_Pesquisa_1.Fields("CD_LOTE").Value))
                        LogCancelarNotasCascata.Append(String.Format("CD_ALMOXARIFADO{0}|", Rs_Pesquisa_1.Fields("CD_ALMOXARIFADO").Value))
                        Rs_Pesquisa_1.MoveNext()

                    End While

                End If

                .Close()
                Rs_Pesquisa_1 = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento Caixa."
            Application.DoEvents()
            '===Pesquisar Lançamento Caixa
            Dim Rs_Pesquisa_4 As New ADODB.Recordset
            With Rs_Pesquisa_4
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, , Rs_Pesquisa_4, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' For each daily cash entry of the note, its origin-3 accounting rows are
                    ' deleted first and then the entry itself.
                    While Not Rs_Pesquisa_4.EOF
                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Lançamento Contábil - Caixa."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Rs_Pesquisa_4.Fields("CD_LANCAMENTO").Value & " AND CD_ORIGEM = 3")

                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Caixa."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = " & Rs_Pesquisa_4.Fields("CD_LANCAMENTO").Value)
                        Rs_Pesquisa_4.MoveNext()

                    End While
                End If

                .Close()
                Rs_Pesquisa_4 = Nothing
            End With
            LogCancelarNotasCascata.Append("TbCaixaDiario|")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Contabilização do Lançamento."
            Application.DoEvents()
            ' The note's own accounting entries are deleted with origin 1.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 1")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Relacionados."
            Application.DoEvents()
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTROLE_ENTREGAS WHERE CD_NOTA_FATURAMENTO = " & Cod_Lancamento)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 2")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & Cod_Lancamento)
            ' Credit-limit rows are also removed by the invoice key, in addition to the
            ' per-payment deletes above.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento)

            Dim Nr_Ticket_Cereais As String = ""
            Nr_Ticket_Cereais = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CEREAIS",
                                                "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "")
            If IsNumeric(Nr_Ticket_Cereais) Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = NULL, CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & Nr_Ticket_Cereais & ")")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Itens Pedido Parcial."
            Application.DoEvents()
            ' Partial-order items billed by this note are flagged X_CANCELADO = 1 rather than
            ' deleted.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_FATURAMENTO SET X_CANCELADO = 1 WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento)

            '===FINALIZA TRANSACAO
            If Transacao_Finalizar(Me) = False Then Exit Sub

            ' Runs after Transacao_Finalizar, so this delete is not part of the transaction. It
            ' happens only when the global rule flag is True.
            If Variaveis.X_Regra_Pis_Cofins_CSLL = True Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Retenção Pis/Cofins/Csll."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO WHERE CD_LANCAMENTO = " & Cod_Lancamento)

            End If

        Exit Sub

        Catch ex As Exception

            Try
                Call Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            ' The exception text closes the trace before Finally writes it.
            LogCancelarNotasCascata.Append(String.Format("Exception:{0}", ex.ToString))

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        Finally

            Try

                ' Same TBL_LOG write as for the transfer note and keyed by the budget code, so
                ' both traces of one cascade share CD_CHAVE_TABELA.
                Dim SqlLog As String = "insert into TBL_LOG(CD_USUARIO, CD_CHAVE_TABELA, " &
                    "  CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG, " &
                    "   DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA) values " &
                    String.Format("(0,		   {0}, 0,			 '{1}',   '',          GETDATE(), '',       '{2}',	 '',				  '')", lbl_Cod.Text, Me.Name, LogCancelarNotasCascata.ToString.Replace("'", "''"))

                ConexaoBd.CnBanco.Execute(SqlLog)

            Catch

            End Try

        End Try

    End Sub

End Class
