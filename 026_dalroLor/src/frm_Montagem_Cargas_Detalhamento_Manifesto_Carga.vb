' Collects the series, three cities and driver for a cargo manifest and, on confirmation, builds
' the manifest from the load held in Codigo_Pesquisado. Every input field follows one pattern:
' GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes each character through
' Numeros, the Cd_Campo_Pesq key or a button opens a shared lookup form after setting frm_Nome,
' and Validating looks the code up and marks or clears an error on frm_Principal.ErrorProvider.
' The confirm handler stops while any mark remains and then checks every document in the load.
' Only if all checks pass does it write one header row and one row per invoice, inside a single
' transaction on CnBanco. CnBanco, Codigo_Pesquisado, Codigo_Usuario, Codigo_Empresa,
' Codigo_Filial, frm_Nome and txt_DescCampo are shared state not declared in this form.
Imports ADODB

Public Class frm_Montagem_Cargas_Detalhamento_Manifesto_Carga

    Private Sub frm_Montagem_Cargas_Detalhamento_Manifesto_Carga_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frm_Montagem_Cargas_Detalhamento_Manifesto_Carga_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Hands each form-level key press to the shared Enter_Tab helper together with this form.
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frm_Montagem_Cargas_Detalhamento_Manifesto_Carga_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Call Carrega_Configuracoes_Formulario(Me)
            Call Habilita_Campo(1, Me)

            ' The series box receives focus once the form helpers above have configured the
            ' controls.
            txt_SerieNF.Focus()

            ' The emission time is prefilled from Busca_DataHora_Servidor rather than the local
            ' clock and then normalised by Format_Hora. When Format_Hora returns False the box
            ' falls back to 00:00:00, so the header insert still receives a time value.
            txt_HrEmissao.Text = CStr(Busca_DataHora_Servidor(3))
            If Not Format_Hora(txt_HrEmissao, txt_HrEmissao.Text) Then
                txt_HrEmissao.Text = "00:00:00"
            End If
        Catch ex As Exception
            ' Each handler reports failures through Trata_Erros, passing the message, the handler
            ' name taken by reflection and the form name.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmd_Confirmar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Confirmar.Click
        ' Becomes True only after BeginTrans has run, and goes back to False after CommitTrans.
        ' The Catch block reads it to decide whether a rollback is needed.
        Dim bTransacao As Boolean = False
        Try

            Call Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_PREVENDA_ABRIR", "TBL_CONFIGURACOES_PDV_PRE_VENDA", " CD_FILIAL = " & Codigo_Filial, "", "")

            ' These checks only add marks for fields whose text is not numeric; they never clear a
            ' mark. A mark left earlier by a Validating handler, such as a code that was not
            ' found, therefore also blocks the save.
            If IsNumeric(txt_SerieNF.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série do MFD-e é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Cidade.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Cidade_Inicial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Inicial, "Código da Cidade Inicial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Cidade_Final.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Final, "Código da Cidade Final é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Motorista.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Código do Motorista é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider inspects the marks on this form, so the save stops if any
            ' field still carries one, whether it came from the checks above or from its own
            ' Validating handler. Focus then moves to a marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The totals are kept as text and rebuilt on every row. The two counters only ever
            ' hold 0 or 1; they decide whether the matching message text starts fresh or gets
            ' another number appended.
            Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String
            Dim nQtdeErrosCarga As Integer = 0
            Dim nCargaErro As String = ""
            Dim nQtdeErrosStatusNfe As Integer = 0
            Dim nNotaStatusErro As String = ""
            Dim nValor As String = "0,00"
            Dim nPeso As String = "0,00"
            Dim nMDFe As String
            Dim Rst_MDFe As ADODB.Recordset
            Dim Rst_MDFe_NMF As ADODB.Recordset
            Dim xItem As Integer

            ' A client-side cursor makes RecordCount return the real row count that the If below
            ' depends on.
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Gathers every document attached to the load from three views. UNION drops rows that
            ' are identical in all five columns, so a document listed identically by two views is
            ' added to the value and weight totals only once.
            Sql = "SELECT DS_ORIGEM, CD_LANCAMENTO, CD_CARGA, VL_TOTAL, NR_PESO_BRUTO " & _
                  "FROM DBO.SEL_CARGAS_NF_FATURAMENTO " & _
                  "WHERE CD_CARGA = " & Codigo_Pesquisado & " " & _
                  "UNION " & _
                  "SELECT DS_ORIGEM, CD_LANCAMENTO, CD_CARGA, VL_TOTAL, NR_PESO_BRUTO " & _
                  "FROM DBO.SEL_CARGAS_NF_EMITIDAS " & _
                  "WHERE CD_CARGA = " & Codigo_Pesquisado & " " & _
                  "UNION " & _
                  "SELECT DS_ORIGEM, CD_LANCAMENTO, CD_CARGA, VL_TOTAL, NR_PESO_BRUTO " & _
                  "FROM DBO.SEL_CARGAS_PEDIDOS_NOTAS_VINCULADAS " & _
                  "WHERE CD_CARGA = " & Codigo_Pesquisado

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

            ' Sql is cleared after each query and rebuilt before the next one.
            Sql = vbNullString

            ' A load with no documents skips the loop, records no error and leaves both totals at
            ' "0,00".
            If Rst.RecordCount > 0 Then
                While Not Rst.EOF
                    ' Any row whose origin is not NFV marks the load as invalid. Every row carries
                    ' the same CD_CARGA, so the number is appended once per such row: two non-NFV
                    ' rows on load 15 give "Carga Nro: 15 , 15".
                    If Rst("DS_ORIGEM").Value <> "NFV" Then
                        If nQtdeErrosCarga = 0 Then
                            nCargaErro = "Carga Nro: " & Rst("CD_CARGA").Value
                            nQtdeErrosCarga = 1
                        Else
                            nCargaErro = nCargaErro & " , " & Rst("CD_CARGA").Value
                        End If
                    End If

                    ' Totals take in every row, valid or not, because they are used only when no
                    ' error was found. The addition converts the text back to a number and adds
                    ' the row's value, and CStr stores the sum as text again. Starting from "0,00"
                    ' with rows of 100 and 50,5, the total ends as "150,5" under a comma-decimal
                    ' culture.
                    nValor = CStr(nValor + Rst("VL_TOTAL").Value)
                    nPeso = CStr(nPeso + Rst("NR_PESO_BRUTO").Value)

                    ' A fresh recordset per document holds that document's invoice status rows and
                    ' is closed before the outer loop advances.
                    Dim Rst_NFV As ADODB.Recordset = New ADODB.RecordsetClass

                    With Rst_NFV
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    With Rst_NFV
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        If .State = 1 Then .Close()

                        ' Looks up the invoice status for the current document's CD_LANCAMENTO. A
                        ' document with no row in this view is not flagged by this check.
                        Sql = "SELECT CD_STATUS_NFE_RETORNO, CD_LANCAMENTO " & _
                              "FROM SEL_NOTAS_FATURAMENTO " & _
                              "WHERE (CD_LANCAMENTO = " & Rst("CD_LANCAMENTO").Value & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_NFV, Sql)

                        Sql = vbNullString

                        If .RecordCount > 0 Then
                            While Not Rst_NFV.EOF
                                ' Only status 100 is accepted, in line with the "Autorizado"
                                ' wording of the message built later. A NULL status is flagged
                                ' exactly like a wrong one. Each flagged row appends the document
                                ' number, so one document with two bad rows appears twice in the
                                ' list.
                                If Not IsDBNull(Rst_NFV("CD_STATUS_NFE_RETORNO").Value) Then
                                    If Rst_NFV("CD_STATUS_NFE_RETORNO").Value <> 100 Then
                                        If nQtdeErrosStatusNfe = 0 Then
                                            nNotaStatusErro = "Lançamento Nro: " & Rst("CD_LANCAMENTO").Value
                                            nQtdeErrosStatusNfe = 1
                                        Else
                                            nNotaStatusErro = nNotaStatusErro & " , " & Rst("CD_LANCAMENTO").Value
                                        End If
                                    End If
                                ElseIf nQtdeErrosStatusNfe = 0 Then
                                    nNotaStatusErro = "Lançamento Nro: " & Rst("CD_LANCAMENTO").Value
                                    nQtdeErrosStatusNfe = 1
                                Else
                                    nNotaStatusErro = nNotaStatusErro & " , " & Rst("CD_LANCAMENTO").Value
                                End If
                                Rst_NFV.MoveNext()
                            End While
                        End If

                        Rst_NFV.Close()
                        Rst_NFV = Nothing
                    End With
                    Rst.MoveNext()
                End While
            End If

            ' All checks have run and this recordset is closed before any write is attempted.
            Rst.Close()
            Rst = Nothing

            ' Any failure stops here, before a transaction is opened, so nothing has been written.
            ' The message lists the origin problem first and the status problem second, each
            ' followed by its numbers.
            If nQtdeErrosCarga > 0 Or nQtdeErrosStatusNfe > 0 Then
                Dim nMsgCarga As String = ""

                nMsgCarga = "Manifesto de Carga Não Realizado." + vbCrLf + vbCrLf

                If nQtdeErrosCarga > 0 Then
                    nMsgCarga = nMsgCarga + "Existem Cargas Com Origem Diferente de Nota Fiscal de Venda." + vbCrLf + nCargaErro + vbCrLf + vbCrLf
                End If

                If nQtdeErrosStatusNfe > 0 Then
                    nMsgCarga = nMsgCarga + "Existem Notas de Venda Com Status Diferente de Autorizado." + vbCrLf + nNotaStatusErro
                End If

                MsgBox(nMsgCarga, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                ' The form is disposed instead of staying open, so it must be opened again once
                ' the load has been corrected.
                MyBase.Dispose()

                Exit Sub
            End If

            nMDFe = ""

            ' DoEvents lets the status bar repaint before the inserts, which run on the UI thread
            ' and would otherwise leave the old text showing.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Manifesto de Carga."
            System.Windows.Forms.Application.DoEvents()

            ' A total that is not numeric becomes zero here, so the CDbl calls in the header
            ' insert do not throw on it.
            If IsNumeric(nValor) = False Then
                nValor = "0,00"
            End If

            If IsNumeric(nPeso) = False Then
                nPeso = "0,00"
            End If

            Rst_MDFe = New ADODB.RecordsetClass

            With Rst_MDFe
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Rst_MDFe
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' The header takes its vehicle and plate from the load record itself, and only the
                ' first returned row is read.
                Sql = "SELECT CD_VEICULO, NR_PLACA FROM SEL_CARGAS WHERE (CD_CARGA = " & Codigo_Pesquisado & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_MDFe, Sql)

                Sql = vbNullString

                ' The header insert and the transaction happen only when the load row exists and
                ' its CD_VEICULO is not NULL.
                If Rst_MDFe.RecordCount > 0 Then
                    If Not IsDBNull(Rst_MDFe("CD_VEICULO").Value) Then
                        ' The transaction starts just before the first write and covers the header
                        ' and every note row. If any insert fails, the Catch block rolls all of
                        ' them back.
                        CnBanco.BeginTrans()
                        bTransacao = True

                        Dim Rst_Transportes_Manifesto_Carga As New ADODB.RecordsetClass

                        With Rst_Transportes_Manifesto_Carga
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        With Rst_Transportes_Manifesto_Carga
                            If .State = 1 Then .Close()

                            ' Filtering on manifesto 0 opens the table with its full column set
                            ' and, unless a row with that key exists, no data. The result is a
                            ' dynamic, pessimistic recordset on which AddNew followed by Update
                            ' writes a single new row.
                            Sql = "SELECT * " & _
                                  "FROM DBO.TBL_TRANSPORTES_MANIFESTO_CARGA " & _
                                  "WHERE (CD_MANIFESTO = 0" & " )"

                            .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            Sql = vbNullString

                            .AddNew()

                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                            .Fields("CD_FILIAL").Value = Codigo_Filial
                            .Fields("CD_CARGA").Value = Codigo_Pesquisado
                            ' Fixed status and emitter-type codes are written as given. The text
                            ' box values are stored as typed, already confirmed numeric by the
                            ' checks at the top of this handler.
                            .Fields("CD_STATUS").Value = "1"
                            .Fields("NR_TIPO_EMITENTE").Value = "2"
                            .Fields("CD_SERIE_NF").Value = txt_SerieNF.Text
                            .Fields("CD_CIDADE").Value = txt_Cidade.Text
                            .Fields("CD_CIDADE_INICIAL").Value = txt_Cidade_Inicial.Text
                            .Fields("CD_CIDADE_FINAL").Value = txt_Cidade_Final.Text
                            .Fields("CD_VEICULO").Value = Rst_MDFe("CD_VEICULO").Value
                            .Fields("NR_PLACA").Value = Rst_MDFe("NR_PLACA").Value

                            ' Creation, update and emission dates come from
                            ' Busca_DataHora_Servidor, while the emission time comes from the text
                            ' box the user can edit.
                            .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            .Fields("DT_EMISSAO").Value = Busca_DataHora_Servidor(1)
                            .Fields("HR_EMISSAO").Value = txt_HrEmissao.Text
                            .Fields("CD_MOTORISTA").Value = txt_Motorista.Text
                            ' CDbl turns the comma-decimal text into a number and Replace swaps
                            ' the decimal comma for a dot, so "1234,5" is written as 1234.5.
                            .Fields("VL_CARGA").Value = Replace(CStr(CDbl(nValor)), ",", ".")
                            .Fields("NR_PESO_BRUTO_TOTAL").Value = Replace(CStr(CDbl(nPeso)), ",", ".")
                            ' DS_OBS records the load that produced this manifesto.
                            .Fields("DS_OBS").Value = "Manifesto de Carga Gerado a Partir da Carga Nro.: " + CStr(Codigo_Pesquisado)

                            ' Update writes the header row through the lock taken when this
                            ' recordset was opened.
                            .Update()
                        End With

                        Rst_Transportes_Manifesto_Carga.Close()
                    Else
                        ' This path runs before BeginTrans, so there is nothing to undo. The
                        ' recordset is closed and the form shut before the handler returns.
                        MsgBox("Veículo Não Informado." + vbCrLf + "É Necessário Informar o Veículo no" + vbCrLf + "Cadastro da Carga Para Gerar Manifesto.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "MIVORIO EMPRESARIAL")
                        Rst_MDFe.Close()
                        Me.Close()
                        Exit Sub
                    End If
                End If

                ' Reached on the insert path and when the load row is missing. The path for a
                ' missing vehicle closes the recordset itself before returning.
                Rst_MDFe.Close()
                Rst_MDFe = Nothing
            End With

            ' Read after the header Update and inside the same transaction. Its value becomes
            ' CD_MANIFESTO on every note row, tying those rows to the header just written.
            nMDFe = CStr(Busca_Identity("TBL_TRANSPORTES_MANIFESTO_CARGA"))

            Rst_MDFe_NMF = New ADODB.RecordsetClass

            With Rst_MDFe_NMF
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Item numbers start at 1 and run across the whole manifesto, not per document.
                xItem = 1
            End With

            With Rst_MDFe_NMF
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' UNION ALL keeps duplicates, so a CD_LANCAMENTO returned by both views is
                ' processed twice and produces two note rows with different item numbers.
                Sql = "SELECT CD_LANCAMENTO " & _
                      "FROM DBO.SEL_CARGAS_NOTAS_FISCAIS " & _
                      "WHERE (CD_CARGA = " & Codigo_Pesquisado & ") " & _
                      "UNION ALL " & _
                      "SELECT CD_LANCAMENTO " & _
                      "FROM DBO.SEL_CARGAS_PEDIDOS_NOTAS_VINCULADAS " & _
                      "WHERE (CD_CARGA = " & Codigo_Pesquisado & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_MDFe_NMF, Sql)

                Sql = vbNullString

                If .RecordCount > 0 Then
                    While Not Rst_MDFe_NMF.EOF
                        Dim Rst_MDFe_NMF_NFV As ADODB.Recordset = New ADODB.RecordsetClass

                        With Rst_MDFe_NMF_NFV
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        With Rst_MDFe_NMF_NFV
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            If .State = 1 Then .Close()

                            ' Fetches the full invoice data for the document. Each row found
                            ' becomes one note row, and a document with no row here adds nothing
                            ' to the manifesto.
                            Sql = "SELECT * " & _
                                  "FROM SEL_NOTAS_FATURAMENTO " & _
                                  "WHERE (CD_LANCAMENTO = " & Rst_MDFe_NMF("CD_LANCAMENTO").Value & ")"

                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_MDFe_NMF_NFV, Sql)

                            Sql = vbNullString

                            If .RecordCount > 0 Then
                                While Not Rst_MDFe_NMF_NFV.EOF
                                    ' Values are spliced into the statement text. Numeric columns
                                    ' go in bare; text columns are wrapped in quotes with any
                                    ' single quote doubled, so the value stays inside its literal.
                                    ' Decimal values have their comma replaced by a dot, and
                                    ' DT_EMISSAO is parsed by SQL Server using style 103
                                    ' (dd/mm/yyyy). Both audit dates use the server's GETDATE().
                                    ' Appending an empty string before Replace turns a NULL field
                                    ' into empty text.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_TRANSPORTES_MANIFESTO_CARGA_NOTAS_FISCAIS " & _
                                                    "(CD_MANIFESTO, " & _
                                                    "CD_ITEM, " & _
                                                    "CD_ORIGEM, " & _
                                                    "CD_LANCAMENTO, " & _
                                                    "CD_SERIE, " & _
                                                    "CD_CIDADE_DESCARREGAMENTO, " & _
                                                    "CD_ESTADO_DESTINATARIO, " & _
                                                    "CD_USUARIO, " & _
                                                    "CD_USUARIOAT, " & _
                                                    "DS_ENTIDADE, " & _
                                                    "DS_LOCAL, " & _
                                                    "DS_UF, " & _
                                                    "DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, " & _
                                                    "NR_DOCUMENTO, " & _
                                                    "NR_CHAVE_NFE, " & _
                                                    "NR_CPFCNPJ, " & _
                                                    "VL_PRODUTOS, " & _
                                                    "VL_TOTAL, " & _
                                                    "CD_SINTEGRA, " & _
                                                    "DS_DESTINATARIO, " & _
                                                    "NR_CPFCNPJ_DESTINATARIO, " & _
                                                    "X_TIPO_DOCUMENTO) " & _
                                                    "VALUES " & _
                                                    "(" & nMDFe & "," & xItem & ",0," & "" & _
                                                    "" & Rst_MDFe_NMF_NFV("CD_LANCAMENTO").Value & "," & _
                                                    "" & Rst_MDFe_NMF_NFV("NR_SERIE_DANFE").Value & "," & _
                                                    "" & Rst_MDFe_NMF_NFV("CD_CIDADE_CLIENTE").Value & "," & _
                                                    "" & Rst_MDFe_NMF_NFV("CD_ESTADO_CLIENTE").Value & "," & _
                                                    "" & Codigo_Usuario & ", " & _
                                                    "" & Codigo_Usuario & ",'" & _
                                                    "" & Replace(Rst_MDFe_NMF_NFV("DS_ENTIDADE_FILIAL").Value & "", "'", "''") & "','" & _
                                                    "" & Replace(Rst_MDFe_NMF_NFV("DS_CIDADE_CLIENTE").Value & "", "'", "''") & "','" & _
                                                    "" & Replace(Rst_MDFe_NMF_NFV("DS_UF_CLIENTE").Value & "", "'", "''") & "', GETDATE(), " & _
                                                    "  GETDATE(), " & _
                                                    "  CONVERT(DATETIME,'" & Rst_MDFe_NMF_NFV("DT_EMISSAO").Value & "',103)," & _
                                                    "" & Rst_MDFe_NMF_NFV("NR_DOCUMENTO").Value & ",'" & _
                                                    "" & Rst_MDFe_NMF_NFV("NR_CHAVE_NFE").Value & "','" & _
                                                    "" & Rst_MDFe_NMF_NFV("NR_CPFCNPJ_FILIAL").Value & "'," & _
                                                    "" & Replace(CStr(Rst_MDFe_NMF_NFV("VL_PRODUTOS").Value), ",", ".") & "," & _
                                                    "" & Replace(CStr(Rst_MDFe_NMF_NFV("VL_TOTAL").Value), ",", ".") & "," & _
                                                    "" & Rst_MDFe_NMF_NFV("CD_SINTEGRA").Value & ",'" & _
                                                    "" & Replace(Rst_MDFe_NMF_NFV("DS_CLIENTE").Value & "", "'", "''") & "','" & _
                                                    "" & Rst_MDFe_NMF_NFV("NR_CPFCNPJ_CLIENTE").Value & "'," & "1" & _
                                                    ")")

                                    ' A load with document A (one invoice row) and document B (two
                                    ' rows) yields items 1, 2 and 3.
                                    xItem = xItem + 1

                                    Rst_MDFe_NMF_NFV.MoveNext()
                                End While
                            End If

                            ' Each per-document recordset is closed and released before the outer
                            ' loop moves to the next document.
                            Rst_MDFe_NMF_NFV.Close()
                            Rst_MDFe_NMF_NFV = Nothing
                        End With

                        Rst_MDFe_NMF.MoveNext()
                    End While
                End If

                xItem = 0

                Rst_MDFe_NMF.Close()
                Rst_MDFe_NMF = Nothing

                ' Commits only after every note row is inserted. Clearing the flag keeps the Catch
                ' block from calling Transacao_Cancelar on a transaction that is already
                ' committed, should a later step throw.
                If bTransacao Then
                    CnBanco.CommitTrans()
                    bTransacao = False
                End If

                ' The form closes before the confirmation appears. The message shows the number
                ' read by Busca_Identity after the header insert.
                Me.Close()
            End With

            MsgBox("Manisfesto de Carga Nr.: " & nMDFe & " Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' A failure after BeginTrans undoes the header and the note rows through
            ' Transacao_Cancelar before the error is reported.
            If bTransacao Then Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmb_Cancelar.Click
        ' Clears the shared txt_DescCampo value that the city and driver Validating handlers
        ' compare against, then closes without saving anything.
        txt_DescCampo = ""
        Me.Close()
    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_SerieNF.GotFocus
        ' ComFocus receives this form, the field, a prompt text and a final numeric argument, and
        ' SemFocus undoes it when focus leaves. Every input field uses the same pair.
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' what reaches the box is whatever Numeros lets through. The city and driver fields use
        ' the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' The key stored in Cd_Campo_Pesq opens the same lookup as the button beside the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            ' An empty series marks an error but leaves e.Cancel False, so focus can still leave
            ' the field. The confirm handler nevertheless refuses to save.
            If txt_SerieNF.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série do Manifesto Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_SerieNF.Text = ""

            Else

                ' Text that is not numeric clears the label and marks the field without querying
                ' the database.
                If IsNumeric(txt_SerieNF.Text) = True Then

                    ' DoEvents repaints the status text before the query runs.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série do Manifesto."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Filial_Serie_NF As ADODB.Recordset = New ADODB.RecordsetClass
                    Dim Sql As String

                    With Rst_Filial_Serie_NF
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The series must belong to the current company, be positive and have species
                    ' MDF or MDFE. A series of any other species is reported as not found.
                    Sql = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                          "WHERE (CD_SERIE > 0) AND (CD_SERIE = ?) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (DS_ESPECIE_NF = 'MDF' OR DS_ESPECIE_NF = 'MDFE')"

                    Dim Cmd_Serie As New ADODB.Command With {.ActiveConnection = CnBanco, .CommandText = Sql}
                    ' CLng converts the text for the adBigInt parameter. A number too large for
                    ' Long raises an exception, which the Catch block passes to Trata_Erros.
                    Cmd_Serie.Parameters.Append(Cmd_Serie.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(txt_SerieNF.Text)))
                    Rst_Filial_Serie_NF.Open(Cmd_Serie, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Sql = vbNullString

                    ' When the series is not found, e.Cancel keeps focus in the box until it is
                    ' corrected. When it is found, the label shows DS_SERIE and Provider_Erro
                    ' receives an empty message for the field.
                    If Rst_Filial_Serie_NF.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = Rst_Filial_Serie_NF("DS_SERIE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst_Filial_Serie_NF.Close()
                    Rst_Filial_Serie_NF = Nothing

                Else
                    lbl_SerieNF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série do Manifesto Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(sender As System.Object, e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            ' frm_Nome is set before the lookup opens. Here it holds the form name alone, while
            ' the city and driver buttons append a suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade.GotFocus
        Call ComFocus(Me, txt_Cidade, "Código da Cidade da Prestação.", 1)
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub

    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try
            ' An empty code marks an error without cancelling. Text equal to txt_DescCampo skips
            ' the lookup and leaves any existing mark and label untouched.
            If txt_Cidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Cidade.Text = txt_DescCampo Then

            Else

                If IsNumeric(txt_Cidade.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Cidade As ADODB.Recordset
                    Dim Sql As String

                    ' The query goes through Abrir_Consulta_Parametros. CDbl makes the code a
                    ' Double, so it is bound as adDouble.
                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?"

                    Rst_Cidade = Abrir_Consulta_Parametros(Sql, CDbl(txt_Cidade.Text))

                    Sql = vbNullString

                    ' When the city is not found, e.Cancel keeps focus in the box. On success the
                    ' label shows DS_CIDADE and DS_UF joined by a slash.
                    If Rst_Cidade.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cidade.Text = Rst_Cidade("DS_CIDADE").Value & "/" & Rst_Cidade("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst_Cidade.Close()

                Else
                    lbl_Cidade.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cidade.Click
        Try
            ' The _ManifestoCarga suffix sets this button apart from the initial and final city
            ' buttons, which open the same frm_PesqCidade with their own suffixes.
            frm_Nome = Me.Name & "_ManifestoCarga"
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade_Inicial.GotFocus
        Call ComFocus(Me, txt_Cidade_Inicial, "Código da Cidade Inicial da Prestação.", 1)
    End Sub

    Private Sub txt_Cidade_Inicial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Inicial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Inicial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade_Inicial.LostFocus
        Call SemFocus(Me, txt_Cidade_Inicial, 1)
    End Sub

    Private Sub txt_Cidade_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Inicial.Validating
        Try
            ' Applies the same rules as the service-city field to the initial city box and its
            ' label.
            If txt_Cidade_Inicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Inicial, "Código da Cidade Inicial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Cidade_Inicial.Text = txt_DescCampo Then

            Else

                If IsNumeric(txt_Cidade_Inicial.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Inicial."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Cidade_Inicial As ADODB.Recordset
                    Dim Sql As String

                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?"

                    Rst_Cidade_Inicial = Abrir_Consulta_Parametros(Sql, CDbl(txt_Cidade_Inicial.Text))

                    Sql = vbNullString

                    If Rst_Cidade_Inicial.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Inicial, "Nenhuma Cidade com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cidade_Inicial.Text = Rst_Cidade_Inicial("DS_CIDADE").Value & "/" & Rst_Cidade_Inicial("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Inicial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst_Cidade_Inicial.Close()

                Else
                    lbl_Cidade_Inicial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Inicial, "Código da Cidade Inicial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Inicial_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Cidade_Inicial.Click
        Try
            ' The _ManifestoCarga_Inicial suffix tells this request apart from the other two city
            ' lookups.
            frm_Nome = Me.Name & "_ManifestoCarga_Inicial"
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Final_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cidade_Final.Click
        Try
            ' The _ManifestoCarga_Final suffix tells this request apart from the other two city
            ' lookups.
            frm_Nome = Me.Name & "_ManifestoCarga_Final"
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade_Final.GotFocus
        Call ComFocus(Me, txt_Cidade_Final, "Código da Cidade Final da Prestação.", 1)
    End Sub

    Private Sub txt_Cidade_Final_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Final.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Final_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade_Final.LostFocus
        Call SemFocus(Me, txt_Cidade_Final, 1)
    End Sub

    Private Sub txt_Cidade_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Final.Validating
        Try
            ' Applies the same rules as the service-city field to the final city box and its
            ' label.
            If txt_Cidade_Final.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Final, "Código da Cidade Final é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Cidade_Final.Text = txt_DescCampo Then

            Else

                If IsNumeric(txt_Cidade_Final.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Final."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Cidade_Final As ADODB.Recordset
                    Dim Sql As String

                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = ?"

                    Rst_Cidade_Final = Abrir_Consulta_Parametros(Sql, CDbl(txt_Cidade_Final.Text))

                    Sql = vbNullString

                    If Rst_Cidade_Final.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Final, "Nenhuma Cidade com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cidade_Final.Text = Rst_Cidade_Final("DS_CIDADE").Value & "/" & Rst_Cidade_Final("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Final, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst_Cidade_Final.Close()

                Else
                    lbl_Cidade_Final.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Final, "Código da Cidade Final é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motorista_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Motorista.GotFocus
        ' The driver field passes 0 as the last ComFocus argument where the other fields pass 1.
        Call ComFocus(Me, txt_Motorista, "Código do Motorista.", 0)
    End Sub

    Private Sub txt_Motorista_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Motorista.LostFocus
        Call SemFocus(Me, txt_Motorista, 1)
    End Sub

    Private Sub txt_Motorista_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Motorista.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Motorista_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motorista_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Motorista.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Motorista_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motorista.Validating
        Try
            ' Empty input clears the driver label as well as marking the error, without
            ' cancelling.
            If txt_Motorista.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Código do Motorista é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_Motorista.Text = ""
            ElseIf txt_Motorista.Text = txt_DescCampo Then

            Else

                If IsNumeric(txt_Motorista.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motorista."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Rst_Motorista As ADODB.Recordset
                    Dim Sql As String

                    ' The typed text matches either the entity code or the CPF/CNPJ after
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO is applied, so one box accepts both. The two ?
                    ' placeholders receive the value first as a Double and then as a String.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, CD_CIDADE, DS_CIDADE, DS_UF " & _
                          "FROM DBO.SEL_ENTIDADES " & _
                          "WHERE (CD_ENTIDADE = ? OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = ?)"

                    ' If several entities match, only the first returned row is read.
                    Rst_Motorista = Abrir_Consulta_Parametros(Sql, CDbl(txt_Motorista.Text), txt_Motorista.Text)

                    Sql = vbNullString

                    If Rst_Motorista.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Nenhum Registro Com Este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' A match found by document number is replaced by the entity code, so the
                        ' header insert stores the code. The driver's city also overwrites
                        ' txt_Cidade and its label, replacing any city typed there earlier.
                        txt_Motorista.Text = Rst_Motorista("CD_ENTIDADE").Value
                        lbl_Motorista.Text = Rst_Motorista("DS_ENTIDADE").Value
                        txt_Cidade.Text = Rst_Motorista("CD_CIDADE").Value
                        lbl_Cidade.Text = Rst_Motorista("DS_CIDADE").Value & "/" & Rst_Motorista("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst_Motorista.Close()
                    Rst_Motorista = Nothing

                Else
                    lbl_Motorista.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Código do Motorista é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Motorista_Click(sender As System.Object, e As System.EventArgs) Handles btn_Motorista.Click
        Try
            frm_Nome = Me.Name & "_Motorista"
            ' Opens the entity lookup with an empty second argument, unlike the series and city
            ' lookups.
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As System.Object, e As System.EventArgs)
        Try
            frm_Chamou = Me.Name

            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a text command whose ? placeholders are filled in order from Valores. It opens the
    ''' command on CnBanco and returns the open recordset, which the caller must close.
    ''' </summary>
    Private Function Abrir_Consulta_Parametros(ByVal Sql As String, ByVal ParamArray Valores() As Object) As ADODB.Recordset
        Dim Cmd As ADODB.Command = New ADODB.CommandClass
        Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass

        Cmd.ActiveConnection = CnBanco
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.CommandText = Sql

        For Each Valor As Object In Valores
            If TypeOf Valor Is String Then
                ' Strings are bound as adVarWChar sized to their length. Math.Max gives an empty
                ' string a size of 1, because a variable-length parameter needs a positive size.
                ' Every other value, including integers, is bound as adDouble with size 0.
                Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(CStr(Valor)), 1), Valor))
            Else
                Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Valor))
            End If
        Next

        ' A client-side cursor keeps RecordCount reliable, and every caller checks it before
        ' reading fields.
        Rst.CursorLocation = CursorLocationEnum.adUseClient
        Rst.Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        Return Rst
    End Function

End Class
