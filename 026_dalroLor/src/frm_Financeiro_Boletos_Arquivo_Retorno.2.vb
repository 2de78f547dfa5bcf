' This partial form code reverses boleto settlements that a bank return file created, and decides
' whether a return occurrence may settle a title. Excluir_Registro walks the selected rows of
' dgv_Titulos, deletes their return-file settlements and temporary return rows through CnBanco,
' then reloads the grid via Carrega_Grid. The three Validar* functions check one grid row each.
' They either match fixed code lists or look up the row's bank return code with the RetornarSql*
' builders and pass it to IsTipoOcorrenciaPermiteBaixa. All SQL is filtered by the shared
' Codigo_Usuario, and every failure is routed to Trata_Erros with the method name.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Financeiro.Cadastros
Imports nMivorio.Tools
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each button takes a fixed index from frm_Principal.img_Menus. If an index is out of range,
    ''' the exception skips the remaining assignments, so later buttons keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Importar_Retorno.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Selecionar_Titulos_Estornar.Image = frm_Principal.img_Menus.Images(119)
            Me.btn_SituacaoTitulos.Image = frm_Principal.img_Menus.Images(86)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the permission row for this form and the current user from the shared TbPermissoes
    ''' recordset. Only when all three flags (include, delete, alter) are False does it append " -
    ''' SOMENTE LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty
            ' Only the first record returned is tested.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Reverses return-file settlements for the selected grid rows. A row qualifies only when it is
    ''' selected, X_LOCALIZADO is "Sim" and VL_SALDO is zero or less, meaning the title was already
    ''' fully paid. For example, a row with balance 0.00 is processed, while one with 15.50 is
    ''' skipped silently.
    ''' </summary>
    Private Sub Excluir_Registro()
        Dim TbAuxiliar As ADODB.Recordset
        Dim TbAuxiliar2 As ADODB.Recordset
        Dim Sql As String
        Dim Estornado As Boolean

        Try
            ' An empty grid exits before any recordset is created.
            If dgv_Titulos.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Título."
            Application.DoEvents()

            TbAuxiliar = New ADODB.Recordset

            TbAuxiliar2 = New ADODB.Recordset

            Sql = ""
            Estornado = False

            With TbAuxiliar
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbAuxiliar2
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The two recordsets are reused for every qualifying row, which is why each one is
            ' closed before it is reopened.
            For i As Integer = 0 To dgv_Titulos.RowCount - 1
                If dgv_Titulos.Rows(i).Selected = True AndAlso dgv_Titulos.Rows(i).Cells("X_LOCALIZADO").Value = "Sim" Then
                    With TbAuxiliar
                        If CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value) <= 0.0 Then

                            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                            Sql = "SELECT CD_LANCAMENTO, NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ")"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAuxiliar, Sql)
                            Sql = String.Empty

                            ' The parcel must still exist in the receivables table; otherwise the
                            ' row is ignored.
                            If .RecordCount > 0 Then

                                With TbAuxiliar2
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                                    ' This loads every settlement item of the parcel, including
                                    ' ones not made by a return file.
                                    Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_ITEM FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & TbAuxiliar.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & TbAuxiliar.Fields("NR_PARCELA").Value & ")"
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAuxiliar2, Sql)
                                    Sql = String.Empty

                                    If .RecordCount > 0 Then
                                        Dim Removidos As Integer = 0
                                        While .EOF = False
                                            frm_Principal.st_Status.Text = "Aguarde... Estorno Baixa Título Lançamento Nr.: " & TbAuxiliar2.Fields("CD_LANCAMENTO").Value & " Parcela.: " & TbAuxiliar2.Fields("NR_PARCELA").Value
                                            Application.DoEvents()

                                            Dim Afetados As Object = Nothing
                                            ' Each item is deleted individually, but the extra
                                            ' X_BAIXADO_RETORNO_BOLETO = 1 condition leaves manual
                                            ' settlements in place, which then add 0 to Removidos.
                                            ' Afetados receives the affected-row count from ADO.
                                            CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (X_BAIXADO_RETORNO_BOLETO = 1) AND (CD_LANCAMENTO = " & TbAuxiliar2.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & TbAuxiliar2.Fields("NR_PARCELA").Value & ") AND (CD_ITEM = " & TbAuxiliar2.Fields("CD_ITEM").Value & ")", Afetados)
                                            Removidos += CInt(Afetados)

                                            .MoveNext()
                                        End While
                                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento Temporário."
                                        Application.DoEvents()

                                        ' The temporary return row is removed only when at least
                                        ' one settlement from the return file was deleted. Otherwise
                                        ' it stays in the grid. It is scoped to the current user
                                        ' so other users' imports are untouched.
                                        If Removidos > 0 Then
                                            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE (CD_RETORNO = " & dgv_Titulos.Rows(i).Cells("CD_RETORNO").Value & ") AND (CD_USUARIO = " & Codigo_Usuario & ")")

                                            Estornado = True
                                        End If
                                    End If

                                End With
                            End If
                        End If

                    End With
                End If
            Next

            ' Both recordsets are closed only if open and then released, whether or not any row
            ' was processed.
            With TbAuxiliar2
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close() : TbAuxiliar2 = Nothing
                Else
                    TbAuxiliar2 = Nothing
                End If
            End With

            With TbAuxiliar
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close() : TbAuxiliar = Nothing
                Else
                    TbAuxiliar = Nothing
                End If
            End With

            ' The grid is reloaded only after at least one reversal; otherwise the user is told
            ' nothing was reversed and the grid stays as it was.
            If Estornado Then
                MsgBox("Título Estornado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Call Carrega_Grid()
            Else
                MsgBox("Nenhum Título Estornado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the query for the bank number and CNAB layout of the agreement typed in txt_Convenio.
    ''' Val reads leading digits and yields 0 for non-numeric text, so "12abc" queries agreement 12
    ''' and an empty box queries 0.
    ''' </summary>
    Private Function RetornarSqlPesquisaInformacoesConvenio() As String
        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT NR_TIPO_BOLETO as NumeroBanco, ")
        sql.AppendLine("       NR_CNAB_RETORNO as CNAB ")
        sql.AppendLine("FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS")
        sql.AppendLine(String.Format("WHERE CD_CONVENIO = {0}", CLng(Val(txt_Convenio.Text))))

        Return sql.ToString()
    End Function
    ''' <summary>
    ''' Fetches the bank return code of one temporary return row, identified by CD_RETORNO and
    ''' restricted to the current user. The Santander check uses this lookup.
    ''' </summary>
    Private Function RetornarSqlPesquisaCodigoRetornoBanco(codigoRetorno As Integer) As String
        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT CD_RETORNO_BANCO AS CodigoRetornoBanco")
        sql.AppendLine("FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO")
        sql.AppendLine(String.Format("WHERE CD_USUARIO = {0}", Codigo_Usuario))
        sql.AppendLine(String.Format("  AND CD_RETORNO = {0}", codigoRetorno))

        Return sql.ToString()
    End Function
    ''' <summary>
    ''' Fetches the bank return code by launch and parcel instead of by return id, for the current
    ''' user. The BB CNAB240 check uses this lookup.
    ''' </summary>
    Private Function RetornarSqlPesquisaMotivoOcorrencia(codigoLancamento As Integer, numeroParcela As Integer) As String
        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT CD_RETORNO_BANCO ")
        sql.AppendLine("FROM TMP_FINANCEIRO_BOLETOS_RETORNO")
        sql.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0} AND", codigoLancamento))
        sql.AppendLine(String.Format("      NR_PARCELA = {0} AND", numeroParcela))
        sql.AppendLine(String.Format("      CD_USUARIO = {0} ", Codigo_Usuario))

        Return sql.ToString
    End Function
    ''' <summary>
    ''' Tests a BB CNAB400 row against two fixed pairings: a motive from the first list with an
    ''' identifier in {09,10,20}, or a motive from the second list with an identifier in
    ''' {05,06,07,08,15,46}. For example, motive "15" with identifier "09" paints the row yellow and
    ''' returns True. Motive "02" with identifier "09" returns False, because "02" only pairs with
    ''' the second identifier group.
    ''' </summary>
    Private Function ValidarBancoDoBrasilCnab400(contador As Integer, retornoMotiv As String, retornoIdent As String) As Boolean
        Dim motivosOcorrencia00() As String = {"00", "15", "18", "19", "31", "32", "33", "34", "46", "47", "51", "90"}
        Dim motivosOcorrencia01() As String = {"01", "02", "03", "04", "05", "07", "09", "10", "11"}
        Dim identTipoOcorrencia10() As String = {"09", "10", "20"}
        Dim identTipoOcorrencia20() As String = {"05", "06", "07", "08", "15", "46"}

        If (Funcoes.Contains(retornoMotiv, motivosOcorrencia00) AndAlso Funcoes.Contains(retornoIdent, identTipoOcorrencia10)) OrElse (Funcoes.Contains(retornoMotiv, motivosOcorrencia01) AndAlso Funcoes.Contains(retornoIdent, identTipoOcorrencia20)) Then
            dgv_Titulos.Rows(contador).DefaultCellStyle.BackColor = Color.Yellow
            Return True
        End If

        Return False
    End Function
    Private Function ValidarBancoSantanderCnab400(contador As Integer) As Boolean
        ' The row's CD_RETORNO selects the temporary return record whose bank code is checked
        ' against bank "033".
        Dim codigoOcorrencia = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(RetornarSqlPesquisaCodigoRetornoBanco(dgv_Titulos.Rows(contador).Cells("CD_RETORNO").Value))
        Return IsTipoOcorrenciaPermiteBaixa(codigoOcorrencia, "033")
    End Function
    Private Function ValidarBancoDoBrasilCnab240(contador As Integer) As Boolean
        ' The code is looked up by the row's launch and parcel and checked against bank "001".
        Dim codigoOcorrencia = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(RetornarSqlPesquisaMotivoOcorrencia(dgv_Titulos.Rows(contador).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(contador).Cells("NR_PARCELA").Value))
        Return IsTipoOcorrenciaPermiteBaixa(codigoOcorrencia, "001")
    End Function
    ''' <summary>
    ''' Looks up the bank and the registered occurrence for the code and bank number. An
    ''' unregistered occurrence shows a message pointing to the occurrences registration screen. A
    ''' registered one that forbids settlement shows a different message; the two messages cannot
    ''' both appear.
    ''' </summary>
    Private Function IsTipoOcorrenciaPermiteBaixa(codigoOcorrencia As Integer, numeroBanco As String) As Boolean
        Dim bacen = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Bacen)($"NR_BANCO = {numeroBanco.ToInt}")
        Dim ocorrencia = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of FinanceiroBoletosOcorrencias)($"CD_OCORRENCIA = {codigoOcorrencia} AND NR_BANCO = {numeroBanco.ToInt}")
        If IsNothing(ocorrencia) Then
            MsgBoxExclamation($"Ocorrência '{codigoOcorrencia}', do '{bacen?.DescricaoBanco}' de retorno de remessa, não cadastrada!" & vbNewLine &
                                "Acesse: Financeiro -> Cadastros -> Convênios - Ocorrências, para cadastrar!")
        End If

        If Not IsNothing(ocorrencia) AndAlso Not ocorrencia.IsBaixarTitulo Then
            MsgBoxExclamation($"A ocorrência '{codigoOcorrencia}' " & _
                        $"cadastrada para '{bacen?.DescricaoBanco}' não permite a baixa do título!")
        End If

        ' A missing occurrence yields Nothing from the null-conditional, which falls back to
        ' False, so unregistered codes never allow settlement.
        Return If(ocorrencia?.IsBaixarTitulo, False)
    End Function
End Class
