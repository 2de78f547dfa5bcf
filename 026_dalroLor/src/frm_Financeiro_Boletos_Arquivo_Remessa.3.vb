' Marks the current user's selected remittance rows as sent, writes each entity's advance balance
' onto those rows, aligns the title grid's column headers and normalises the value-range filter
' boxes. All the data work reads the temporary table TMP_FINANCEIRO_BOLETOS_REMESSA, filtered by
' Codigo_Usuario, so users do not touch each other's rows. Recordsets are opened on the shared
' connection ConexaoBd.CnBanco through Abrir_RecordSet. Progress shows on the main form's status
' bar, and any exception goes to Trata_Erros along with the method name.
Imports System.Reflection
Imports System.Text
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes two passes over this user's rows that have X_BAIXAR = 1. The first flags every such
    ''' parcel X_GEROU_REMESSA with the user and server time. The second flags the parcels and
    ''' write-offs whose occurrence flags ask for a remittance occurrence.
    ''' </summary>
    Private Sub Atualiza_Titulos_Gerados()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Titulos Gerados."
            ' Lets the status text repaint before the blocking queries run on the UI thread.
            Application.DoEvents()

            Dim rsTitulos As New Recordset
            Dim Cmd As String = ""

            rsTitulos.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the check
            ' below depends on.
            rsTitulos.CursorLocation = CursorLocationEnum.adUseClient

            Cmd = "SELECT CD_LANCAMENTO, NR_PARCELA FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                  "WHERE (CD_USUARIO = " & Codigo_Usuario & ") And (X_BAIXAR = 1)"

            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rsTitulos, Cmd)
            Cmd = String.Empty

            If (rsTitulos.RecordCount > 0) Then
                Do While Not rsTitulos.EOF
                    ' Issues one UPDATE per row, keyed by CD_LANCAMENTO and NR_PARCELA. There is
                    ' no surrounding transaction, so an error partway through leaves earlier
                    ' parcels flagged and jumps to the Catch.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GEROU_REMESSA = 1, CD_USUARIO_GEROU_REMESSA = " & _
                                              Codigo_Usuario & ", DT_GERACAO_REMESSA = GETDATE() WHERE CD_LANCAMENTO = " & rsTitulos.Fields("CD_LANCAMENTO").Value & _
                                              " And NR_PARCELA = " & rsTitulos.Fields("NR_PARCELA").Value)

                    rsTitulos.MoveNext()
                Loop
            End If
            rsTitulos.Close()
            rsTitulos = Nothing
            'Integra Ocorrencia Boleto
            ' -- A rotina de gerar a remessa de ocorrências (descrição) de boletos só é cumprida caso você selecione baixar esse registro.
            Dim rsOCorrenciaBoleto As New Recordset
            rsOCorrenciaBoleto.ActiveConnection = ConexaoBd.CnBanco
            rsOCorrenciaBoleto.CursorLocation = CursorLocationEnum.adUseClient

            Dim cmdOcorrencia As New Text.StringBuilder
            cmdOcorrencia.AppendLine("SELECT TMP_FINANCEIRO_BOLETOS_REMESSA.CD_LANCAMENTO, TMP_FINANCEIRO_BOLETOS_REMESSA.NR_PARCELA, TMP_FINANCEIRO_BOLETOS_REMESSA.X_GERAR_OCORRENCIA_BAIXA, X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, ")
            cmdOcorrencia.AppendLine("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ID ")
            cmdOcorrencia.AppendLine("FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA ")
            ' The join matches on CD_LANCAMENTO only. A launch with several write-offs yields one
            ' row per write-off, and a launch with none yields one row whose CD_ID is Null.
            cmdOcorrencia.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ON TMP_FINANCEIRO_BOLETOS_REMESSA.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO")
            cmdOcorrencia.AppendLine($"WHERE (TMP_FINANCEIRO_BOLETOS_REMESSA.CD_USUARIO = {Variaveis.Codigo_Usuario}) ")
            cmdOcorrencia.AppendLine($"AND (X_BAIXAR = 1) ")
            cmdOcorrencia.AppendLine($"AND (TMP_FINANCEIRO_BOLETOS_REMESSA.X_GERAR_OCORRENCIA_BAIXA = 1 OR X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1)")

            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rsOCorrenciaBoleto, cmdOcorrencia.ToString)
            Cmd = String.Empty
            If rsOCorrenciaBoleto.RecordCount > 0 Then
                Do While Not rsOCorrenciaBoleto.EOF
                    ' Both flags are tested independently, so a row with both set gets both
                    ' updates. Repeated rows from the join just rewrite the same parcel values.
                    If CBool(rsOCorrenciaBoleto.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) Then

                        ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GEROU_REMESSA_OCORRENCIA = 1, CD_USUARIO_GEROU_REMESSA = {Codigo_Usuario}, DT_GERACAO_REMESSA = GETDATE() WHERE CD_LANCAMENTO = {rsOCorrenciaBoleto.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {rsOCorrenciaBoleto.Fields("NR_PARCELA").Value}")
                    End If
                    If CBool(rsOCorrenciaBoleto.Fields("X_GERAR_OCORRENCIA_BAIXA").Value) Then

                        ' CD_ID narrows the update to the write-off row that this join produced,
                        ' not every write-off of the parcel.
                        ConexaoBd.CnBanco.Execute($"UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET X_GEROU_REMESSA_OCORRENCIA_BAIXAS = 1 WHERE CD_LANCAMENTO = {rsOCorrenciaBoleto.Fields("CD_LANCAMENTO").Value} AND NR_PARCELA = {rsOCorrenciaBoleto.Fields("NR_PARCELA").Value} AND CD_ID = {rsOCorrenciaBoleto.Fields("CD_ID").Value}")

                    End If
                    rsOCorrenciaBoleto.MoveNext()
                Loop
            End If
            rsOCorrenciaBoleto.Close()
            rsOCorrenciaBoleto = Nothing

            frm_Principal.st_Status.Text = "Pronto. Titulos Atualizados com Sucesso."

        Catch ex As Exception
            ' The status bar is not reset here, so after an error it keeps the last "Aguarde..."
            ' text.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For each distinct entity among this user's remittance rows, computes the advance balance
    ''' (entries minus exits) for the current company and stores it in VL_ADIANTAMENTO on that
    ''' entity's rows. For example, entries of 1000 and exits of 250 give 750.
    ''' </summary>
    Private Sub Atualiza_Valor_Adiantamento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Adiantamento."
            Application.DoEvents()

            Dim Cmd As String
            Dim rsTitulos As New Recordset

            With rsTitulos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd = "SELECT CD_ENTIDADE FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                      "WHERE (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_ENTIDADE"
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rsTitulos, Cmd)
                Cmd = String.Empty
                If .RecordCount > 0 Then
                    Dim rsAdiantamento As New Recordset
                    rsAdiantamento.ActiveConnection = ConexaoBd.CnBanco
                    rsAdiantamento.CursorLocation = CursorLocationEnum.adUseClient

                    ' The balance is held as a String, so the numeric field value passes through a
                    ' culture-dependent conversion. This is why CDbl and the comma replacement are
                    ' used before building the SQL.
                    Dim Vl_Saldo_Pagamento As String = 0
                    Dim Vl_Desconto2 As String = 0
                    Dim Vl_Acrescimo As String = 0
                    Do While Not .EOF
                        ' Reset for every entity. The aggregate query always returns one row, and
                        ' ISNULL turns missing sums into 0, so an entity with no advances is
                        ' written as 0.
                        Vl_Saldo_Pagamento = 0
                        Vl_Desconto2 = 0
                        Vl_Acrescimo = 0

                        With rsAdiantamento
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos."
                            Application.DoEvents()
                            ' State 1 is adStateOpen. The same recordset is reused for every
                            ' entity, so the previous entity's result must be closed before
                            ' reopening.
                            If .State = 1 Then
                                .Close()
                            End If
                            ' Only advances with X_ADTO_CLIENTE = 1 and the current Codigo_Empresa
                            ' count toward the balance.
                            Cmd = "SELECT ISNULL(SUM(VL_ENTRADA),0) - ISNULL(SUM(VL_SAIDA),0) AS VL_SADO " & _
                                  "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & _
                                  "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") And (CD_ENTIDADE = " & rsTitulos.Fields("CD_ENTIDADE").Value & ") And (X_ADTO_CLIENTE = 1)"
                            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rsAdiantamento, Cmd)
                            Cmd = String.Empty
                            If .RecordCount > 0 Then
                                Vl_Saldo_Pagamento = .Fields("VL_SADO").Value
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Valor Saldo Adiantamento."
                            Application.DoEvents()

                            ' Each entity's balance is written onto its remittance rows. The
                            ' update filters by CD_ENTIDADE and CD_USUARIO, so it reaches only this
                            ' user's rows for that entity. The decimal comma is turned into a point for the SQL
                            ' literal, e.g. 380,5 becomes 380.5.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_BOLETOS_REMESSA SET VL_ADIANTAMENTO = " & _
                                                            Replace(CDbl(Vl_Saldo_Pagamento), ",", ".") & " WHERE CD_ENTIDADE = " & _
                                                            rsTitulos.Fields("CD_ENTIDADE").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                        End With
                        .MoveNext()
                    Loop
                    ' Runs once after the loop; the inner recordset is only created when at least
                    ' one entity exists.
                    Fechar_Recordset(rsAdiantamento)
                    rsAdiantamento = Nothing
                End If
                .Close()
                rsTitulos = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment by column name: money columns to the right, the entity name to the
    ''' left, everything else centred. A name missing from the grid returns Nothing, and the
    ''' resulting exception skips the remaining lines, including the AutoGenerateColumns setting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With dgv_Titulos
                .Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("NR_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("NR_NOSSO_NUMERO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("X_BAIXAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DT_GERACAO_REMESSA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' With auto-generation off, later DataSource bindings show only the grid's
                ' predefined columns instead of adding one per source field.
                .AutoGenerateColumns = False
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Puts both value-range text boxes into a consistent numeric display so later code can read
    ''' them as numbers.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any non-numeric entry, including an empty box, is replaced by 0 before formatting.
            If Not IsNumeric(txt_VlInicial.Text) Then
                txt_VlInicial.Text = 0
            End If
            If Not IsNumeric(txt_VlFinal.Text) Then
                txt_VlFinal.Text = 0
            End If

            ' The named format "Standard" shows thousands separators and two decimal places, using
            ' the current culture's separators.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
