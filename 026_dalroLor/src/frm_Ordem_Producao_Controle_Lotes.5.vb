' Turns the quotation open in frm_Orcamentos into a production order inside one database
' transaction. GerarOrdemProducaoOrigemOrcamento inserts the order header, reads its new identity
' and adds one produced-product row per row of the form's source table. When the company flag asks
' for it, it also adds consumption rows from the user's technical-sheet view. It then commits and
' opens the new order in frm_Ordem_Producao. Every insert goes through Executar_Comando, which
' binds positional ? markers on CnBanco in the order the values are passed.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Filters
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile
Imports System.Data.Linq.SqlClient
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports EntidadesSefaz = Mivorio.Empresarial.Entities.EntidadesSefaz
Imports Primitivas = Mivorio.Empresarial.Entities.Primitives

Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

#Region "Rotinas Dos Botões da Tela"

#Region "BD Dados"

    ''' <summary>
    ''' Runs in four stages: header insert, produced products, optional consumptions, then commit
    ''' and reopen. A failure at any point before the commit goes to the Catch, which cancels the
    ''' transaction. Any work not yet committed is therefore left to Transacao_Cancelar to undo.
    ''' </summary>
    Private Sub GerarOrdemProducaoOrigemOrcamento()
        Dim RsOrc_PP As ADODB.Recordset = Nothing
        Try
            ' The transaction must be open before the first insert so the header and its child
            ' rows are committed or cancelled together; if it cannot be started, nothing is
            ' written.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            ' Each status text is followed by Application.DoEvents so the status bar repaints
            ' during the long loop; this also lets other queued window messages run
            ' mid-transaction.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            Application.DoEvents()

            'GRAVAR OP VINDO DE ORCAMENTO
            Dim Cn As ADODB.Connection = CnBanco
            Dim SQL As String

            SQL = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO (    CD_USUARIO, " &
                  "                                      CD_USUARIOAT, " &
                  "                                      CD_EMPRESA, " &
                  "                                      CD_FILIAL, " &
                  "                                      CD_ORIGEM_DADOS, " &
                  "                                      CD_STATUS, " &
                  "                                      CD_CLIENTE, " &
                  "                                      CD_ORCAMENTO, " &
                  "                                      DS_OBS, " &
                  "                                      DT_ENTREGA, " &
                  "                                      DT_ENTRADA, " &
                  "                                      DT_CADASTRO, " &
                  "                                      DT_ATUALIZACAO)" &
                  "VALUES                             (" & Codigo_Usuario & ", " &
                  "                                     " & Codigo_Usuario & ", " &
                  "                                     " & Codigo_Empresa & ", " &
                  "                                     " & Codigo_Filial & ", " &
                  "                                     18, " &
                  "                                     1, " &
                  "                                     ?, " &
                  "                                     ?, " &
                  "                                     ?, " &
                  "                                     ?, " &
                  "                                     ?, " &
                  "                                      GETDATE(), " &
                  "                                      GETDATE())"

            ' The five values fill the five ? markers in order: client, quotation code, remark,
            ' delivery date and entry date. Both dates are the quotation's delivery date with the
            ' time removed. The remark is the quotation remark, a space and the import tag; with
            ' remark "URGENTE" and code 57 it becomes "URGENTE IMPORTADO ORCAMENTO NR. 57", and
            ' with a blank remark only the tag.
            Executar_Comando(SQL,
                             CLng(frm_Orcamentos.txt_Cliente.Text),
                             CLng(frm_Orcamentos.lbl_Cod.Text),
                             IIf(Trim(frm_Orcamentos.txt_OBS.Text) = "", "", frm_Orcamentos.txt_OBS.Text & " ") & "IMPORTADO ORCAMENTO NR. " & frm_Orcamentos.lbl_Cod.Text,
                             CDate(frm_Orcamentos.txt_DtEntrega.Text).Date,
                             CDate(frm_Orcamentos.txt_DtEntrega.Text).Date)
            ' The new order code is kept as a string because it is concatenated straight into the
            ' later INSERT and WHERE texts. It is also shown in the final message.
            Dim CD_ENTRADA As String = Busca_Identity("TBL_ORDEM_PRODUCAO")

            ' Everything that creates child rows depends on a numeric identity. When it is not
            ' numeric, the method skips to the commit and still reports success with that value.
            If IsNumeric(CD_ENTRADA) Then

                'GERAR PRODUTOS PRODUZIDOS ORIGEM ORCAMENTO
                RsOrc_PP = New ADODB.Recordset
                With RsOrc_PP
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                ' The source rows come from the form-level NomeTabela, CampoCodigoLancamento and
                ' CodigoLancamento, joined into the SQL text as they stand. Their values decide
                ' which quotation lines become produced products.
                SQL = "SELECT * " +
                      "FROM DBO." + NomeTabela +
                      " WHERE " + CampoCodigoLancamento + " = " + CodigoLancamento
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsOrc_PP, SQL)

                SQL = String.Empty
                ' With no source rows the order would have no products. The recordset is closed
                ' and the transaction cancelled, so the header insert is not committed, and the
                ' method exits without a message.
                If RsOrc_PP.RecordCount > 0 Then
                    ' X is the item sequence for produced products within this order. Three source
                    ' rows give CD_ITEM 1, 2 and 3, in the order the recordset returns them.
                    Dim X As Long = 1
                    Do While Not RsOrc_PP.EOF

                        Dim Cn_OrcP As ADODB.Connection = CnBanco
                        Dim SQL_OrcP As String

                        SQL_OrcP = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (" &
                                   "                                                    CD_ENTRADA, " &
                                   "                                                    CD_MATERIAL, " &
                                   "                                                    CD_ITEM, " &
                                   "                                                    CD_ALMOXARIFADO, " &
                                   "                                                    CD_LOTE, " &
                                   "                                                    CD_USUARIO, " &
                                   "                                                    CD_USUARIOAT, " &
                                   "                                                    DS_MATERIAL, " &
                                   "                                                    DS_UNIDADE, " &
                                   "                                                    NR_QUANTIDADE_PRODUZIDA, " &
                                   "                                                    NR_QUANTIDADE_SOLICITADA, " &
                                   "                                                    DT_CADASTRO, " &
                                   "                                                    DT_ATUALIZACAO)" &
                                   "VALUES                                              (" & CD_ENTRADA & ", " &
                                                                                         "?, " &
                                                                                         X.ToString & ", " &
                                                                                         "?,  " &
                                                                                         "?, " &
                                                                                         Codigo_Usuario & ", " &
                                                                                         Codigo_Usuario & ", " &
                                                                                         "?, " &
                                                                                         "?, " &
                                                                                         "?, " &
                                                                                         "?, " &
                                                                                         "                                                    GETDATE(), " &
                                                                                         "                                                    GETDATE())"

                        ' The seven values fill the seven ? markers in column order. The source
                        ' NR_QUANTIDADE is written as both the produced and the requested
                        ' quantity. Description and unit get & "" so a database null becomes an
                        ' empty string and is sent as text rather than as NULL.
                        Executar_Comando(SQL_OrcP,
                                         RsOrc_PP.Fields("CD_MATERIAL").Value,
                                         RsOrc_PP.Fields("CD_ALMOXARIFADO").Value,
                                         RsOrc_PP.Fields("CD_LOTE").Value,
                                         RsOrc_PP.Fields("DS_MATERIAL").Value & "",
                                         RsOrc_PP.Fields("DS_UNIDADE").Value & "",
                                         CDbl(RsOrc_PP.Fields("NR_QUANTIDADE").Value),
                                         CDbl(RsOrc_PP.Fields("NR_QUANTIDADE").Value))

                        ' The question is asked once per source row, inside the open transaction.
                        ' Each Yes adds aggregated costs for that row's material only.
                        If MsgBox("Gerar Custos Agregados?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call GravarCustosAgregadosAutomatico(CD_ENTRADA, RsOrc_PP.Fields("CD_MATERIAL").Value)
                        End If

                        X = X + 1

                        RsOrc_PP.MoveNext()
                    Loop
                Else
                    ' Closing here matters because the normal close further down is never reached
                    ' on this path.
                    RsOrc_PP.Close()
                    Transacao_Cancelar(Me)
                    Exit Sub
                End If

                RsOrc_PP.Close()
                RsOrc_PP = Nothing
                RsOrc_PP = Nothing

                'GERA VERIFICACAO OP E CONSUMOS NGA
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
                Application.DoEvents()

                ' The consumption stage runs only when the company's X_GERA_MSG_CONSUMO_OP field
                ' evaluates to True for Codigo_Empresa. Otherwise the order is committed with
                ' produced products only.
                If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "") = True Then

                    Dim PP_C_CD_MATERIAL As String = ""
                    Dim PP_C_NR_QUANTIDADE_PRODUZIDA As String = ""
                    Dim PP_C_CD_ITEM As String = ""
                    Dim Funcao_Regra_Tabela As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                    Application.DoEvents()

                    'PRODUTO PRODUZIDO - VERIFICA SE TEM QUANTIDADE
                    Dim RsPPC As New ADODB.Recordset
                    With RsPPC
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                    End With

                    ' The produced products are read back from the table just filled rather than
                    ' from the source recordset. This gives the CD_ITEM values that were actually
                    ' assigned to each product.
                    SQL = "SELECT CD_MATERIAL, " +
                          "       CD_ITEM, " +
                          "       NR_QUANTIDADE_PRODUZIDA " +
                          "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " +
                          "WHERE CD_ENTRADA = " + CD_ENTRADA

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsPPC, SQL)

                    SQL = String.Empty
                    If RsPPC.RecordCount > 0 Then

                        Do While Not RsPPC.EOF

                            PP_C_CD_MATERIAL = RsPPC.Fields("CD_MATERIAL").Value
                            PP_C_NR_QUANTIDADE_PRODUZIDA = RsPPC.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                            PP_C_CD_ITEM = RsPPC.Fields("CD_ITEM").Value

                            ' Rows whose material code is not numeric are skipped. The code is
                            ' later concatenated into SQL text unquoted.
                            If IsNumeric(PP_C_CD_MATERIAL) Then

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                Application.DoEvents()

                                'PEGAR PRODUTOS DE CONSUMO DA FICHA TECNICA
                                Dim RsFT As New ADODB.Recordset
                                With RsFT
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = 3
                                End With

                                ' The consumption list comes from the view
                                ' SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES. It is filtered by the
                                ' produced material and by Codigo_Usuario, so only the current
                                ' user's rows are used.
                                SQL = "SELECT * FROM DBO.SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_MATERIAL_PRODUZIDO = " & PP_C_CD_MATERIAL & " AND CD_USUARIO = " & Codigo_Usuario
                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsFT, SQL)

                                SQL = String.Empty
                                ' The consumption item number continues from what is already
                                ' stored for this produced item. If two consumption rows already
                                ' exist for CD_ITEM 1, new rows start at 3 and rise by one per
                                ' view row.
                                If RsFT.RecordCount > 0 Then

                                    'PEGA ULTIMO ELEMENTO DO ITEM (PP)
                                    Dim Codigo_Item As Long = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO",
                                                                      "CD_ENTRADA  = " + CD_ENTRADA + " AND " +
                                                                      "CD_ITEM_PRODUZIDO = " + PP_C_CD_ITEM) + 1

                                    RsFT.MoveFirst()
                                    Do While Not RsFT.EOF

                                        ' The technical-sheet quantity is looked up per pair of
                                        ' produced material and consumed material. It is held as a
                                        ' string and converted with CDbl only when inserted.
                                        Funcao_Regra_Tabela = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                                                                 Me.Name,
                                                                                 "NR_QUANTIDADE",
                                                                                 "TBL_MATERIAIS_FICHA_TECNICA",
                                                                                 "CD_MATERIAL = " & PP_C_CD_MATERIAL & " AND " &
                                                                                 "CD_MATERIAL_FICHA_TECNICA = " & RsFT.Fields("CD_MATERIAL_CONSUMO").Value,
                                                                                 "",
                                                                                 "")

                                        ' When the lookup yields an empty string, a quantity of 1
                                        ' is used, so CDbl later receives "1" instead of failing
                                        ' on an empty value.
                                        If Funcao_Regra_Tabela = "" Then
                                            Funcao_Regra_Tabela = 1
                                        End If

                                        ' A non-null DS_REGRA_TABELA overrides the technical-sheet
                                        ' quantity. The result of Get_Regra_Consumo_Sem_Tabela is
                                        ' computed from the consumed material, the rule and the
                                        ' produced quantity read above.
                                        If IsDBNull(RsFT.Fields("DS_REGRA_TABELA").Value) = False Then
                                            Funcao_Regra_Tabela = Get_Regra_Consumo_Sem_Tabela(RsFT.Fields("CD_MATERIAL_CONSUMO").Value,
                                                                                           RsFT.Fields("DS_REGRA_TABELA").Value,
                                                                                           PP_C_NR_QUANTIDADE_PRODUZIDA)
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & RsFT.Fields("CD_MATERIAL_CONSUMO").Value
                                        Application.DoEvents()

                                        'PEGA CUSTO MEDIO DO PRODUTO DE CONSUMO
                                        Dim VL_CUSTO_MEDIO As String = Replace(Busca_CustoMedio(RsFT.Fields("CD_MATERIAL_CONSUMO").Value, Codigo_Filial), ",", ".")

                                        'SE USAR CONTROLE ALMOXARIFADO
                                        Dim CD_ALMOXARIFADO As String = ""
                                        ' The warehouse is filled only when
                                        ' X_Usa_Controle_Almoxarifado is on. Otherwise it stays
                                        ' empty and the insert stores NULL for it.
                                        If X_Usa_Controle_Almoxarifado Then
                                            CD_ALMOXARIFADO = IIf(IsDBNull(RsFT.Fields("CD_ALMOXARIFADO").Value), String.Empty, RsFT.Fields("CD_ALMOXARIFADO").Value)
                                        End If

                                        frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & RsFT.Fields("CD_MATERIAL_CONSUMO").Value
                                        Application.DoEvents()

                                        'GRAVA CONSUMOS DE ACORDO COM OS ITEMS DA TMP
                                        Dim Cn_OrcC As ADODB.Connection = CnBanco
                                        Dim SQL_OrcC As String

                                        SQL_OrcC = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA, " &
                                                   "                                                CD_MATERIAL, " &
                                                   "                                                CD_ITEM," &
                                                   "                                                CD_ITEM_PRODUZIDO, " &
                                                   "                                                CD_LOTE, " &
                                                   "                                                CD_USUARIO, " &
                                                   "                                                CD_USUARIOAT, " &
                                                   "                                                DS_MATERIAL, " &
                                                   "                                                DS_UNIDADE, " &
                                                   "                                                VL_CUSTO_MEDIO, " &
                                                   "                                                NR_QUANTIDADE_FT, " &
                                                   "                                                VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                   "                                                NR_QUANTIDADE_APONTADA, " &
                                                   "                                                VL_CUSTO_TOTAL_QUANTIDADE_APONTADA , CD_ALMOXARIFADO)" &
                                                   "VALUES                                     (" & CD_ENTRADA & ", " &
                                                                                                    "?, " &
                                                                                                    Codigo_Item.ToString & ", " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    Codigo_Usuario & ", " &
                                                                                                    Codigo_Usuario & ", " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    "?, " &
                                                                                                    "? , " &
                                                                                                    "?)"

                                        ' The eleven values fill the eleven ? markers in column
                                        ' order. A lot of "0" is stored as NULL. The average cost
                                        ' goes in as text with a dot as decimal separator, because
                                        ' Executar_Comando binds strings as text. The pointed
                                        ' total is VL_CUSTO times NR_QUANTIDADE; for example, 2.5
                                        ' × 4 gives 10.
                                        Executar_Comando(SQL_OrcC,
                                                         RsFT.Fields("CD_MATERIAL_CONSUMO").Value,
                                                         PP_C_CD_ITEM,
                                                         IIf(RsFT.Fields("CD_LOTE").Value = "0", DBNull.Value, RsFT.Fields("CD_LOTE").Value),
                                                         RsFT.Fields("DS_MATERIAL").Value & "",
                                                         RsFT.Fields("DS_UNIDADE").Value & "",
                                                         Replace(VL_CUSTO_MEDIO, ",", "."),
                                                         CDbl(Funcao_Regra_Tabela),
                                                         CDbl(RsFT.Fields("VL_CUSTO").Value),
                                                         RsFT.Fields("NR_QUANTIDADE").Value,
                                                         CDbl(RsFT.Fields("VL_CUSTO").Value * CDbl(RsFT.Fields("NR_QUANTIDADE").Value)),
                                                         IIf(Trim(CD_ALMOXARIFADO) = "", DBNull.Value, RsFT.Fields("CD_ALMOXARIFADO").Value))

                                        ' The counter advances after each insert, so consumption
                                        ' items stay consecutive within one produced item.
                                        Codigo_Item = Codigo_Item + 1

                                        RsFT.MoveNext()
                                    Loop
                                End If
                                RsFT.Close()
                                RsFT = Nothing
                                RsFT = Nothing
                            End If
                            RsPPC.MoveNext()
                        Loop
                    Else
                        PP_C_CD_MATERIAL = ""
                        PP_C_NR_QUANTIDADE_PRODUZIDA = ""
                        PP_C_CD_ITEM = ""
                    End If
                    RsPPC.Close()
                    RsPPC = Nothing
                    RsPPC = Nothing

                    'VERIFICA CONSUMOS
                    If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO",
                                   "CD_ENTRADA  = " + CD_ENTRADA) <= 0 Then
                        ' This is only a warning. The order is still committed even when no
                        ' consumption rows were created.
                        MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", vbExclamation, My.Application.Info.Title)
                    End If
                End If
            End If

            ' If the commit fails, the method leaves quietly, without the success message and
            ' without opening the order.
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If

            ' The message shows CD_ENTRADA as returned by Busca_Identity, even on the path where
            ' it was not numeric.
            MsgBox("Ordem de Produção Gerado com Sucesso." & vbCrLf & "Código da Ordem de Produção: " & CD_ENTRADA, vbInformation, My.Application.Info.Title)

            'POSICIONA REGISTRO GERADO
            If IsNumeric(CD_ENTRADA) Then
                ' Codigo_Pesquisado and frm_Nome = "CHAMOU_CADASTRO" are set before the order form
                ' is opened, so that Centra_Pesquisa can read them.
                Codigo_Pesquisado = CD_ENTRADA
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    ' Any live instance of the order form is disposed first, so Centra_Pesquisa
                    ' gets a fresh form for the new code.
                    If Not frm_Ordem_Producao.IsDisposed Then
                        frm_Ordem_Producao.Dispose()
                    End If
                    Centra_Pesquisa(frm_Ordem_Producao, "", False, False)
                End If
            End If

            Exit Sub
        Catch ex As Exception
            ' The outer recordset is closed before the cancel, and the error text carries the
            ' method name from reflection. The inner recordsets RsPPC and RsFT are local to their
            ' blocks and are not closed here.
            Fechar_Recordset(RsOrc_PP)
            Transacao_Cancelar(Me)
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement on CnBanco, so it takes part in whatever transaction that connection
    ''' holds. Values are bound positionally: the nth argument fills the nth ? marker, so the caller
    ''' must pass them in the same order as the markers. Each parameter's ADO type is chosen from
    ''' the runtime type of its value, and the statement is executed without returning rows.
    ''' </summary>
    Private Sub Executar_Comando(ByVal SQL As String, ByVal ParamArray Valores() As Object)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = CnBanco
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.CommandText = SQL
        ' Values read from recordset fields arrive as whatever type ADO produced. The type checks
        ' below therefore decide the binding at run time, case by case.
        For Each Valor As Object In Valores
            Dim Parametro As ADODB.Parameter
            ' Nothing and DBNull are both bound as a null text parameter of size 1. This lets any
            ' column receive NULL without knowing its real type.
            If Valor Is Nothing OrElse IsDBNull(Valor) Then
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 1, DBNull.Value)
            ElseIf TypeOf Valor Is Date Then
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adDBTimeStamp, ParameterDirectionEnum.adParamInput, 0, Valor)
            ElseIf TypeOf Valor Is Byte OrElse TypeOf Valor Is Short OrElse TypeOf Valor Is Integer Then
                ' Byte, Short and Integer all become a 32-bit integer, while Long is kept apart as
                ' a 64-bit value.
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Valor))
            ElseIf TypeOf Valor Is Long Then
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, Valor)
            ElseIf TypeOf Valor Is Double OrElse TypeOf Valor Is Single OrElse TypeOf Valor Is Decimal Then
                ' Decimal is converted to Double here, so very precise decimal values can lose
                ' digits before they reach the database.
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(Valor))
            Else
                ' Anything else is sent as text through CStr. The size is at least 1 so an empty
                ' string still gets a valid parameter length, and a string such as "12.5" is bound
                ' as text, not as a number.
                Dim Texto As String = CStr(Valor)
                Parametro = Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Texto.Length), Texto)
            End If
            Cmd.Parameters.Append(Parametro)
        Next
        ' Execute runs with the parameters appended in loop order, which is the order of the ?
        ' markers.
        Cmd.Execute()
    End Sub

#End Region

#End Region

End Class
