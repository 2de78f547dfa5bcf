' Imports a barcode-collector text file into the open transfer request and checks whether a
' transfer invoice may be generated. Collector lines are first staged per user in a temporary
' grouping table, summed per code, matched to active materials available to the current branch,
' and then written as new request items numbered upward from the request's current item number.
' The validation function runs a fixed chain of checks and ends with the user's confirmation. The
' last routine copies the request's items into a per-user temporary import table. Every step
' shares the CnBanco connection and the Codigo_Usuario, Codigo_Filial and Codigo_Empresa values,
' and each temporary table is cleared for this user before it is filled.
Imports System.IO
Imports ADODB

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Variáveis"
#End Region

    Private Sub Importar_Produtos_Coletor(ByVal Ds_Arquivo As String)
        Try

            If Not System.IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação do Coletor não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo do Coletor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Busca_MaxItem gives the starting item number for this request; when it returns
            ' nothing numeric, numbering starts at 1. Item stays a String, and the later Item + 1
            ' adds numerically, so "3" becomes 4.
            Dim Item As String = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO = " & lbl_Cod.Text)
            If Not IsNumeric(Item) Then
                Item = 1
            End If

            Dim Codigo_Barras As String = ""
            Dim Quantidade As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Rst_Materiais As New ADODB.Recordset
            Dim Rst_Coletor As New ADODB.Recordset
            Dim Rst_Solicitacao_Itens As New ADODB.Recordset

            Dim Comando As String = ""
            With Rst_Materiais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Rst_Coletor
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Rst_Solicitacao_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' ReadLine returns Nothing at the end of the stream, so the loop reads the first line
            ' here and each following line at the bottom of the loop.
            Using Arquivo_Texto As StreamReader = System.IO.File.OpenText(Ds_Arquivo)

            Dim Data_Do_Arquivo_Texto As String = Arquivo_Texto.ReadLine

            ' Clears only this user's staged rows, so the grouping below sees this file alone and
            ' other users' imports are not touched.
            CnBanco.Execute(" DELETE FROM DBO.TMP_COMPRAS_SOLICITACAO_ITENS_AGRUPAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Arr() As String

            Do While Not Data_Do_Arquivo_Texto Is Nothing
                ' Two line layouts are accepted. "code,quantity" has a dot decimal that is turned
                ' into a comma before CDbl, so "7891234567890,2.5" gives 2.5 under a comma-decimal
                ' culture. Otherwise the layout is fixed-width.
                If Data_Do_Arquivo_Texto.Contains(",") Then
                    Arr = Split(Data_Do_Arquivo_Texto, ",")
                    Codigo_Barras = Arr(0)
                    Quantidade = Arr(1)

                    Quantidade = CDbl(Replace(Quantidade, ".", ","))

                Else
                    ' The first 4 characters hold the quantity with spaces removed, and the next
                    ' 13 hold the code, so "  127891234567890" gives quantity "12" and code
                    ' "7891234567890".
                    Quantidade = Replace(Mid(Data_Do_Arquivo_Texto, 1, 4), " ", "")
                    Codigo_Barras = Mid(Data_Do_Arquivo_Texto, 5, 13)
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                System.Windows.Forms.Application.DoEvents()

                ' Str always writes a period as the decimal separator whatever the culture, so the
                ' SQL number literal stays valid. Single quotes in the code are doubled so they
                ' stay inside the string literal.
                CnBanco.Execute("INSERT INTO dbo.TMP_COMPRAS_SOLICITACAO_ITENS_AGRUPAMENTO  " & _
                                "(   CD_USUARIO,               CD_MATERIAL,         NR_QUANTIDADE )" & _
                                "VALUES                                                     " & _
                                "(" & Codigo_Usuario & ", '" & Replace(Codigo_Barras, "'", "''") & "'," & Str(CDbl(Quantidade)) & ")")

                Codigo_Barras = ""
                Data_Do_Arquivo_Texto = Arquivo_Texto.ReadLine
            Loop
            End Using

            Try
            With Rst_Coletor
                If .State = 1 Then .Close()
                ' GROUP BY merges repeated scans of the same code into one quantity, so lines with
                ' 2 and 3 for one code produce a single item of 5.
                Comando = "SELECT CD_USUARIO, CD_MATERIAL, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " & _
                      "FROM DBO.TMP_COMPRAS_SOLICITACAO_ITENS_AGRUPAMENTO WHERE CD_USUARIO = " & Codigo_Usuario & _
                      " GROUP BY CD_USUARIO, CD_MATERIAL "
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Coletor, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF
                        Codigo_Barras = Rst_Coletor.Fields("CD_MATERIAL").Value
                        Quantidade = Rst_Coletor.Fields("NR_QUANTIDADE").Value

                        With Rst_Materiais
                            If .State = 1 Then .Close()
                            ' A collector code can match the numeric material code (only when it
                            ' is all digits, through Filtro_Codigo_Material), the barcode, the
                            ' identification code, or the extra clause from
                            ' Get_Materiais_Codigo_Identificacao. The material must be active and
                            ' either have no branch, equal the branch, or list it in a semicolon
                            ' list at the start, middle or end. For example "2;5;7" matches branch
                            ' 5 through '%;5;%'.
                            Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE " & _
                                      "(" & Filtro_Codigo_Material(Codigo_Barras) & " OR CD_CODBARRA = '" & Replace(Codigo_Barras, "'", "''") & "' OR CD_IDENTIFICACAO = '" & Replace(Codigo_Barras, "'", "''") & "'" & _
                                      Get_Materiais_Codigo_Identificacao(Codigo_Barras, False, False) & ")" & _
                                      " AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" & _
                                      " OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" & _
                                      " OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Materiais, Comando)
                            Comando = String.Empty
                            If .RecordCount > 0 Then
                                ' Only the first matching material is used, and Codigo_Barras now
                                ' holds its material code instead of the scanned code.
                                Codigo_Barras = .Fields("CD_MATERIAL").Value

                                If Not IsNumeric(Quantidade) Then
                                    Quantidade = 0
                                End If
                                ' Only material codes of at most 9 characters that are numeric get
                                ' written. Other rows are skipped without a message.
                                If Len(Codigo_Barras) <= 9 Then
                                    If IsNumeric(Codigo_Barras) Then

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Produto na Solicitação de Transferência " & Codigo_Barras & "."
                                        System.Windows.Forms.Application.DoEvents()

                                        With Rst_Solicitacao_Itens
                                            If .State = 1 Then .Close()
                                            Comando = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & _
                                                      " ) AND (CD_ITEM = " & Item & ")"
                                            ' Opened directly with a pessimistic lock because the
                                            ' recordset has to accept AddNew and Update. It is not
                                            ' opened through Abrir_RecordSet like the read-only
                                            ' queries.
                                            .Open(Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                            Comando = String.Empty

                                            ' A row is added only when this request has no item
                                            ' with the current number, so an existing item with
                                            ' that number is never overwritten.
                                            If .RecordCount <= 0 Then
                                                .AddNew()
                                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                                .Fields("CD_SOLICITACAO").Value = lbl_Cod.Text
                                                .Fields("CD_ITEM").Value = Item
                                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                                .Fields("CD_MATERIAL").Value = Rst_Materiais.Fields("CD_MATERIAL").Value
                                                .Fields("DS_MATERIAL").Value = Rst_Materiais.Fields("DS_MATERIAL").Value
                                                .Fields("DS_UNIDADE").Value = Rst_Materiais.Fields("DS_ABREVIATURA").Value
                                                .Fields("NR_QUANTIDADE").Value = CDbl(Quantidade)
                                                ' The warehouse column is filled only when warehouse
                                                ' control is on. It takes the default warehouse when
                                                ' that is numeric and Null otherwise.
                                                If Usa_Controle_por_Almoxarifado = 1 Then
                                                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                                                        .Fields("CD_ALMOXARIFADO").Value = Cod_Almoxarifado_Padrao
                                                    Else
                                                        .Fields("CD_ALMOXARIFADO").Value = System.DBNull.Value
                                                    End If
                                                End If
                                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                                .Update()
                                            End If
                                        End With
                                    End If
                                End If
                            End If
                        End With
                        ' The item number advances for every grouped row, including rows that were
                        ' skipped or already existed, so skipped codes leave gaps in the
                        ' numbering.
                        Item = Item + 1
                        .MoveNext()
                    Loop
                End If
            End With
            Finally
                ' The collector recordset is closed even when a step above throws. The other two
                ' recordsets are closed only on the normal path below.
                Call Fechar_Recordset(Rst_Coletor)
            End Try

            If Rst_Materiais.State = 1 Then Rst_Materiais.Close()

            If Rst_Solicitacao_Itens.State = 1 Then Rst_Solicitacao_Itens.Close()

            Rst_Materiais = Nothing

            Call Loading_Fim(False)
            ' Reloads the item grid so the newly written items appear before the success message.
            Carrega_Grid_Itens()

            MsgBox("Importação Executada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Every failure in the import is reported through Trata_Erros, together with this
            ' method's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the CD_MATERIAL part of the material search. An empty or non-digit code becomes the
    ''' always-false "1 = 0", so the OR with the barcode and identification columns still works.
    ''' Only digit strings reach the SQL as a numeric comparison, so "00123" gives "CD_MATERIAL =
    ''' 00123" and "ABC-1" gives "1 = 0".
    ''' </summary>
    Private Shared Function Filtro_Codigo_Material(ByVal Codigo As String) As String
        Dim Valor As String = Trim(Codigo)
        If Valor = "" Then Return "1 = 0"
        For Each C As Char In Valor
            If C < "0"c OrElse C > "9"c Then Return "1 = 0"
        Next
        Return "CD_MATERIAL = " & Valor
    End Function

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            ' frm_Nome is set to this form's name before the multiple-deletion form opens, and the
            ' item grid is reloaded after that call returns.
            frm_Nome = Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            Carrega_Grid_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after all checks pass and the user confirms. Each check either returns
    ''' False or throws an exception with a message, and the outer Catch shows that message and
    ''' returns False.
    ''' </summary>
    Private Function ValidarGeracaoOutrasNotas()

        If IsNumeric(txt_Codigo.Text) = False Then Return False

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Dim Rst As New ADODB.Recordset
        Try

            ' The request must have status "3" before it can be invoiced.
            If Not ed_Status.Text.Equals("3") Then
                Throw New Exception("Finalize a solicitação para prosseguir.")
            End If

            ' A request already linked to an emitted invoice is refused. retornarValorConsulta
            ' returns the default 0 when no note exists.
            Dim CD_NOTA As Long = retornarValorConsulta(Of Long)(String.Format("SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE CD_SOLICITACAO = {0}", txt_Codigo.Text), 0, False)

            If CD_NOTA > 0 Then
                Throw New Exception(String.Format("Solicitação jáfFaturada no lançamento nr: {0}", CD_NOTA))
            End If

            ' Only the request's own origin branch may invoice it.
            If Not txt_Filial.Text.Equals(Codigo_Filial.ToString()) Then
                Throw New Exception("Apenas a filial de origem tem permissão para faturar.")
            End If

            Dim Codigo_Carteira As String = ""
            Dim Codigo_Forma As String = ""
            Dim Codigo_Documento As String = ""

            Dim Comando As String = String.Format("SELECT CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 AND CD_EMPRESA = {0}", Codigo_Empresa)

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Try

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)
                ' Only the first transfer document type for the company is read. Its wallet and
                ' payment form are kept only when numeric, which the checks below require.
                If Rst.RecordCount > 0 Then
                    Codigo_Documento = Rst.Fields("CD_TIPODOCUMENTO").Value
                    If IsNumeric(Rst.Fields("CD_CARTEIRA").Value) Then Codigo_Carteira = Rst.Fields("CD_CARTEIRA").Value
                    If IsNumeric(Rst.Fields("CD_FORMA_PAGAMENTO").Value) Then Codigo_Forma = Rst.Fields("CD_FORMA_PAGAMENTO").Value

                End If

            Catch ex As Exception
                ' A failure in this query is reported through Trata_Erros instead of the outer
                ' message box and ends the validation with False.
                Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
                Return False
            End Try

            If Not IsNumeric(Codigo_Documento) Then
                Throw New Exception(String.Format("Nenhum Tipo de Documento de transferência localizado!{0}Verifique as configurações!{1}[Menu / Faturamento / Cadastros / Tipo de Documento]", vbCrLf, vbCrLf))
            End If

            If Not IsNumeric(Codigo_Carteira) Then
                Throw New Exception(String.Format("Carteira não configurada para o Tipo de Documento de Transferência!{0}Verifique as configurações!{1}Tipo de Documento: {2}{3}[Menu / Faturamento / Cadastros / Tipo de Documento]", vbCrLf, vbCrLf, Codigo_Documento, vbCrLf))
            End If

            If Not IsNumeric(Codigo_Forma) Then
                Throw New Exception(String.Format("Forma de Pagamento não configurada para Tipo de Documento de Transferência!{0}Verifique as configurações!{1}Tipo de Documento: {2}{3}[Menu / Faturamento / Cadastros / Tipo de Documento]", vbCrLf, vbCrLf, Codigo_Documento, vbCrLf))
            End If

            ' When product conference is required and the request is not yet conferred, the user
            ' may open the conference form. The flag is queried again afterwards, and the process
            ' is aborted if the request is still not conferred.
            If X_Conferencia Then

                Dim Sql As String = String.Format("SELECT X_CONFERIDO FROM TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = {0}", txt_Codigo.Text)

                If Not retornarValorConsulta(Of Boolean)(Sql, False, False) Then

                    ' DefaultButton2 makes "No" the default answer, so pressing Enter declines
                    ' opening the conference form.
                    If MsgBox(String.Format("Produtos da solicitação de transferência não conferidos!{0}Realizar conferência dos produtos agora?", vbCrLf), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) <> MsgBoxResult.Yes Then
                        Return False
                    End If

                    frm_Nome = Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos)
                    frm_Nome = ""

                    If Not retornarValorConsulta(Of Boolean)(Sql, False, False) Then
                        Throw New Exception(String.Format("Não foi realizada a conferência de produtos da solicitação atual!{0}Processo não pode continuar.", vbCrLf))
                    End If

                End If

            End If

            If dgv_Detalhamento.RowCount > 0 Then

                ' For each grid row the material record is loaded, and a lot-controlled material
                ' with an empty DS_LOTE stops validation with a warning naming the item.
                For i As Integer = 0 To dgv_Detalhamento.RowCount - 1

                    Dim rst2 As New ADODB.Recordset
                    Try
                    With rst2
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Comando = String.Format("SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst2, Comando)

                        If .Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True And dgv_Detalhamento.Rows(i).Cells("DS_LOTE").Value.ToString = "" Then
                            MessageBox.Show("O item " & .Fields("CD_MATERIAL").Value & " - '" & .Fields("DS_MATERIAL").Value & "'" & vbNewLine & "está configurado para controle de lote, porém está sem Lote informado.", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                    End With
                    Finally
                        ' The per-row recordset is closed on every exit from the row check,
                        ' including the early Return False.
                        Call Fechar_Recordset(rst2)
                    End Try
                Next
            End If

            ' The final result is the user's answer, and "No" is the default button.
            Return MsgBox(String.Format("Confirma Gerar Nota Fiscal de Transferência da Solicitação Nr:  {0}?", txt_Codigo.Text), CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes

        Catch ex As Exception
            MsgBox(String.Format("{0}", ex.Message), CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, MsgBoxStyle), My.Application.Info.Title)
            Return False

        Finally
            ' Runs on every return path, including the early Return False statements, so the
            ' document-type recordset is always closed.
            If Rst.State = 1 Then Rst.Close()
            Rst = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Refills this user's temporary import table with the request's items in one INSERT...SELECT
    ''' statement.
    ''' </summary>
    Private Sub CarregarSolicitacaoItensImportar()
        Dim Cod_CME As Long
        Dim Cod_Solicitacao As String
        Dim Desc_CME As String
        Dim Sql As System.Text.StringBuilder

        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

        System.Windows.Forms.Application.DoEvents()

        CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {0}", Codigo_Usuario))

        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

        System.Windows.Forms.Application.DoEvents()

        ' The CME comes from the company's transfer document type and is 0 when none is found. Its
        ' description is then looked up and is empty when that lookup finds nothing.
        Cod_CME = retornarValorConsulta(Of Long)(String.Format("SELECT CD_CME FROM TBL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 AND CD_EMPRESA = {0}", Codigo_Empresa), 0, False)

        Cod_Solicitacao = txt_Codigo.Text

        Desc_CME = retornarValorConsulta(Of String)(String.Format("SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0}", Cod_CME), "", False)

        Sql = New System.Text.StringBuilder()

        Sql.Append("INSERT INTO TMP_IMPORTAR_LANCAMENTOS ( ")
        Sql.Append("           CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, ")
        Sql.Append("           CD_CME, DS_CME, DS_UNIDADE, CD_USUARIO, ")
        Sql.Append("           CD_ALMOXARIFADO, NR_QUANTIDADE, ")
        Sql.Append("           VL_UNITARIO, VL_TOTAL, CD_IMPORTACAO, CD_LOTE ")
        Sql.Append("       ) ")
        Sql.Append("SELECT CD_SOLICITACAO, CD_ITEM, CD_MATERIAL, DS_MATERIAL_CADASTRO, ")
        ' The same CME, description and user are written on every copied row, and quotes in the
        ' description are doubled for the SQL literal.
        Sql.Append(String.Format("      {0}, '{1}', DS_UNIDADE, {2}, ", Cod_CME, Replace(Desc_CME, "'", "''"), Codigo_Usuario))
        ' The default warehouse is used when it is not blank, and otherwise the column is written
        ' as SQL NULL.
        Sql.Append(String.Format("      {0}, NR_QUANTIDADE, ", IIf(Trim(Cod_Almoxarifado_Padrao) <> "", Cod_Almoxarifado_Padrao, "NULL")))
        ' The unit value is VL_VENDA, and the total is VL_VENDA times quantity, so 3 units at 10
        ' give 30. The request number fills both CD_LANCAMENTO and CD_IMPORTACAO.
        Sql.Append("       VL_VENDA, VL_VENDA * NR_QUANTIDADE, CD_SOLICITACAO, CD_LOTE ")
        Sql.Append("  FROM SEL_COMPRAS_SOLICITACAO_ITENS ")
        Sql.Append(String.Format("WHERE CD_SOLICITACAO = {0} ", Cod_Solicitacao))

        CnBanco.Execute(Sql.ToString)

    End Sub

End Class
