' Shared helpers that work on the global connection CnBanco and the current company and branch
' codes. They pick a product's unit value from a configured price source, hash text with MD5,
' collect checked grid rows, copy main-form state into a Conexao, check an entity's active flag,
' export a stored invoice XML to disk and open it, load per-UF markup rules, and test for a bank
' collection agreement. The database helpers build SQL text, read it through a client-side ADODB
' recordset, and send exceptions to Trata_Erros. After an error each one returns a default value
' instead of throwing.
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography

Imports ADODB
Imports jalneMex

Partial Public Module Funcoes


    ''' <summary>
    ''' Returns Vl_Venda_Cadastro unchanged unless a configured source gives a value. The source is
    ''' NR_CONFIGURACAO_VALOR_UNITARIO for the current company and branch, and its number 0 to 6
    ''' picks the column that is read.
    ''' </summary>
    Public Function Busca_Valor_Unitario(Cod_Produto As String, Vl_Venda_Cadastro As String, Ds_Operacao As String, Optional Dt_Emissao As String = Nothing) As String

        ' This default comes back on a non-numeric product code, an unknown configuration number,
        ' a query with no rows, or any exception.
        Dim Vl_Retorno As String = Vl_Venda_Cadastro
        Dim Rs_Busca As New ADODB.Recordset

        Try
            If Not IsNumeric(Cod_Produto) Then Return Vl_Retorno

            Dim Ds_Sql As String = ""
            Dim Nr_Tipo_Valor_Unitario As String = ""

            Nr_Tipo_Valor_Unitario = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "NR_CONFIGURACAO_VALOR_UNITARIO", "TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' A missing or non-numeric configuration falls back to 0, which reads VL_VENDA from
            ' the stock view.
            If Not IsNumeric(Nr_Tipo_Valor_Unitario) Then Nr_Tipo_Valor_Unitario = 0
            With Rs_Busca
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio."
            Application.DoEvents()
            ' The string is converted for each Case, so "3" matches Case 3. Cases 0 to 2 filter
            ' the stock view by branch, and 3 to 5 read TBL_MATERIAIS without a branch filter.
            ' Case 6 takes the most recent kardex cost row, the one with the highest CD_CONTADOR
            ' for this company, branch and material.
            Select Case Nr_Tipo_Valor_Unitario
                Case 0
                    Ds_Sql = "SELECT VL_VENDA           AS VL_VENDA " &
                            "FROM DBO.SEL_MATERIAIS_ESTOQUE " &
                            " WHERE (CD_MATERIAL = " & Cod_Produto & ")" &
                            " AND (CD_FILIAL = " & Codigo_Filial & ")"
                Case 1
                    Ds_Sql = "SELECT VL_CUSTO_MEDIO     AS VL_VENDA " &
                            "FROM DBO.SEL_MATERIAIS_ESTOQUE " &
                            " WHERE (CD_MATERIAL = " & Cod_Produto & ")" &
                            " AND (CD_FILIAL = " & Codigo_Filial & ")"
                Case 2
                    Ds_Sql = "SELECT VL_ULTIMA_COMPRA   AS VL_VENDA " &
                           "FROM DBO.SEL_MATERIAIS_ESTOQUE " &
                           " WHERE (CD_MATERIAL = " & Cod_Produto & ")" &
                           " AND (CD_FILIAL = " & Codigo_Filial & ")"
                Case 3
                    Ds_Sql = "SELECT VL_CUSTO_REPOSICAO AS VL_VENDA " &
                           "FROM DBO.TBL_MATERIAIS " &
                           "WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                Case 4
                    Ds_Sql = "SELECT VL_CUSTO_GERENCIAL AS VL_VENDA " &
                          "FROM DBO.TBL_MATERIAIS " &
                          "WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                Case 5
                    Ds_Sql = "SELECT VL_CUSTO_FINAL     AS VL_VENDA " &
                          "FROM DBO.TBL_MATERIAIS " &
                          "WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                Case 6
                    Ds_Sql = "SELECT TOP 1 VL_CUSTO_FINAL_MEDIO AS VL_VENDA " &
                        "FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                        "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                        "AND (CD_FILIAL = " & Codigo_Filial & ") " &
                        "AND (CD_MATERIAL = " & Cod_Produto & ") " &
                        "ORDER BY CD_CONTADOR DESC "
                ' Any other number, for example 7, returns the default without running a query.
                Case Else
                    Return Vl_Retorno
            End Select
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rs_Busca, Ds_Sql)

            Ds_Sql = String.Empty

            ' With no matching row the default stays.
            If Rs_Busca.RecordCount > 0 Then
                ' For any sign of the value and any operation, type 2 is replaced by
                ' Busca_Valor_Ultima_Compra, and type 0 with an emission date goes to the branch
                ' price table. Every other case returns the queried column as read.
                If (CDbl(Rs_Busca!VL_VENDA.Value) > 0 And (Ds_Operacao = "01 - SAÍDA" Or Ds_Operacao = "01 - SAIDA")) Then
                    If CDbl(Nr_Tipo_Valor_Unitario) = 2 Then
                        Vl_Retorno = Busca_Valor_Ultima_Compra(Cod_Produto, Codigo_Filial)
                    ElseIf CDbl(Nr_Tipo_Valor_Unitario) = 0 And Dt_Emissao <> Nothing Then
                        Vl_Retorno = Get_Tabela_Preco_Filial(Cod_Produto, Vl_Venda_Cadastro, "", "", Dt_Emissao, "")
                    Else
                        Vl_Retorno = Rs_Busca!VL_VENDA.Value
                    End If
                Else
                    If CDbl(Nr_Tipo_Valor_Unitario) = 2 Then
                        Vl_Retorno = Busca_Valor_Ultima_Compra(Cod_Produto, Codigo_Filial)
                    ElseIf CDbl(Nr_Tipo_Valor_Unitario) = 0 And Dt_Emissao <> Nothing Then
                        Vl_Retorno = Get_Tabela_Preco_Filial(Cod_Produto, Vl_Venda_Cadastro, "", "", Dt_Emissao, "")
                    Else
                        Vl_Retorno = Rs_Busca!VL_VENDA.Value
                    End If
                End If
            End If
            Rs_Busca.Close()
            Rs_Busca = Nothing

            Return Vl_Retorno
        Catch ex As Exception
            ' On the error path the recordset is released through Fechar_Recordset, because the
            ' normal Close above was skipped.
            Fechar_Recordset(Rs_Busca)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Vl_Retorno
        End Try

    End Function


    ''' <summary>
    ''' Hashes the UTF-8 bytes of texto and returns them as uppercase hex without separators.
    ''' BitConverter gives "9E-10-…", and removing the dashes leaves 32 characters. A Nothing
    ''' argument makes GetBytes throw, which yields "".
    ''' </summary>
    Public Function Get_MD5_Texto(ByVal texto As String) As String

        Dim senhaCriptografada As String = String.Empty

        Try

            Dim provedorMd5 As New MD5CryptoServiceProvider()

            Dim textoBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(texto)
            textoBytes = provedorMd5.ComputeHash(textoBytes)
            ' Clear releases the provider's resources once the hash is computed.
            provedorMd5.Clear()
            senhaCriptografada = BitConverter.ToString(textoBytes).Replace("-", String.Empty)

        Catch ex As Exception
            Return ""
        End Try

        Return senhaCriptografada
    End Function

    ''' <summary>
    ''' Returns the grid rows whose column field is checked, or Nothing when no row is checked or an
    ''' error occurs. It never returns an empty list.
    ''' </summary>
    Public Function Itens_Selecionados(dataGrid As DataGridView, ds As DataSet, field As String) As List(Of DataGridViewRow)
        Dim I As Integer = 0
        Dim checkedRows As New List(Of DataGridViewRow)

        Try

            ' EndEdit commits a checkbox that is still being edited, so the loop reads the value
            ' the user just clicked.
            If dataGrid.IsCurrentCellDirty Or ds.HasChanges Then
                dataGrid.EndEdit()
                ds.Tables(0).GetChanges()

            End If


            For I = 0 To dataGrid.RowCount - 1

                ' DBNull cells are skipped before the comparison, which would fail on them.
                If Not IsDBNull(dataGrid.Rows(I).Cells(field).Value) Then
                    ' A cell counts as checked when it equals 1 or converts to True. Or does not
                    ' short-circuit, so both tests run, and a value that cannot convert raises an
                    ' error that ends in Nothing.
                    If dataGrid.Rows(I).Cells(field).Value = 1 Or dataGrid.Rows(I).Cells(field).Value Then
                        checkedRows.Add(dataGrid.Rows(I))
                    End If
                End If
            Next

            If checkedRows.Count > 0 Then Return checkedRows Else Return Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Nothing
        End Try

    End Function

    Public Function Tem_Itens_Selecionados(dataGrid As DataGridView, ds As DataSet, field As String) As Boolean

        Try

            ' Relies on Itens_Selecionados returning Nothing both for no checked row and for an
            ' internal error, so either case gives False.
            If Not IsNothing(Itens_Selecionados(dataGrid, ds, field)) Then Return True Else Return False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies user, period, UF, status label, form controls, global connections, DB credentials and
    ''' report server names into a new Conexao. The object is assigned to the result before it is
    ''' filled, so a failing assignment still returns a partly filled object rather than Nothing.
    ''' </summary>
    Public Function ConectarArquivos() As Conexao

        ConectarArquivos = Nothing

        Try

            Dim objConexao As New Conexao
            ConectarArquivos = objConexao

            objConexao.Ds_Usuario = frm_Principal.st_Usuario.Text
            objConexao.Ds_Periodo = frm_Principal.st_Periodo.Text
            objConexao.Ds_UF = frm_Principal.st_UF.Text
            objConexao.st_Status_Principal = frm_Principal.st_Status
            objConexao.Tag_Exportacao = ""

            'Principal
            objConexao.frm_Pai_Principal = frm_Principal
            ' These are object assignments, so the Conexao shares the same connection objects as
            ' the globals.
            objConexao.CnBanco_Principal = CnBanco
            objConexao.CnBanco_Log_Principal = CnBanco_Log
            objConexao.X_Database_Log_Principal = X_Database_Log
            objConexao.Codigo_Empresa_Principal = Codigo_Empresa
            objConexao.Codigo_Filial_Principal = Codigo_Filial
            objConexao.Codigo_Usuario_Principal = Codigo_Usuario
            objConexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
            objConexao.img_Menus_Principal = frm_Principal.img_Menus
            objConexao.sta_Menu_Principal = frm_Principal.sta_Menu
            objConexao.Loading_Principal = frm_Principal.Loading
            objConexao.User_DB_Principal = User_DB
            objConexao.Senha_DB_Principal = Senha_DB

            objConexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            objConexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            objConexao.frm_Chamou_Principal = frm_Chamou

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Starts as True and turns False only when the entity's X_ATIVO reads exactly "False", after
    ''' warning the user. A lookup error therefore returns True.
    ''' </summary>
    Public Function Get_Entidade_Inativa(CodEntidade As Integer, Ds_Formulario As String) As Boolean

        Get_Entidade_Inativa = True

        Try

            Dim Ds_Status_Entidade As String = String.Empty

            Ds_Status_Entidade = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Ds_Formulario, "X_ATIVO", "TBL_ENTIDADES", "CD_ENTIDADE = " & CodEntidade, "", "")
            ' Only the literal "False" blocks. Values such as "0" or an empty result count as
            ' active.
            If Ds_Status_Entidade = "False" Then

                MsgBox("Não é possível realizar a cópia do registro atual. " & vbNewLine & vbNewLine & "CLIENTE INATIVO", MsgBoxStyle.Information, My.Application.Info.Title)

                Get_Entidade_Inativa = False

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    Public Sub Abrir_XML(Cd_Lancamento As Long, X_Abrir_Arquivo As Boolean, numeroDocumento As String)

        Try
            Dim Rs_Notas_XML As New ADODB.RecordsetClass
            Dim Ds_Sql As String = ""

            With Rs_Notas_XML
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Ds_Sql = "SELECT IM_XML_RETORNO_NFSE, IM_XML_NFSE, IM_XML " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                        "WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ")"
            ' This recordset is opened directly, not through Abrir_RecordSet, with a dynamic
            ' cursor and pessimistic locking.
            Rs_Notas_XML.Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Codigo_Pesquisado is module-wide state and is cleared on every call.
            Codigo_Pesquisado = Nothing

            Ds_Sql = String.Empty

            If Rs_Notas_XML.RecordCount > 0 Then

                ' The branch's CPF/CNPJ is stripped of punctuation for the file name, so
                ' "12.345.678/0001-90" becomes "12345678000190".
                Dim cpfcnpj As String = retornarValorConsulta(Of String)($"SELECT NR_CPFCNPJ FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", Nothing, False)

                cpfcnpj = Replace(cpfcnpj, ".", "")
                cpfcnpj = Replace(cpfcnpj, "/", "")
                cpfcnpj = Replace(cpfcnpj, "-", "")

                If Not IsDBNull(Rs_Notas_XML.Fields("IM_XML_RETORNO_NFSE").Value) Or Not IsDBNull(Rs_Notas_XML.Fields("IM_XML_NFSE").Value) Or Not IsDBNull(Rs_Notas_XML.Fields("IM_XML").Value) Then

                    Dim byteArrayXMLEnviado() As Byte = Nothing

                    ' When several blobs are present, IM_XML_NFSE wins, then IM_XML, then
                    ' IM_XML_RETORNO_NFSE.
                    If Not IsDBNull(Rs_Notas_XML.Fields("IM_XML_NFSE").Value) Then
                        byteArrayXMLEnviado = Rs_Notas_XML.Fields("IM_XML_NFSE").Value
                    ElseIf Not IsDBNull(Rs_Notas_XML.Fields("IM_XML").Value) Then
                        byteArrayXMLEnviado = Rs_Notas_XML.Fields("IM_XML").Value
                    ElseIf Not IsDBNull(Rs_Notas_XML.Fields("IM_XML_RETORNO_NFSE").Value) Then
                        byteArrayXMLEnviado = Rs_Notas_XML.Fields("IM_XML_RETORNO_NFSE").Value
                    End If

                    Dim memStream As New MemoryStream(byteArrayXMLEnviado)

                    If Not Directory.Exists(My.Application.Info.DirectoryPath & "\" & "Arquivos") Then
                        Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\" & "Arquivos")
                    End If

                    ' The old file is deleted first because OpenOrCreate does not truncate.
                    ' Without this, a shorter new XML would leave trailing bytes of the old one.
                    If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml") Then
                        File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml")
                    End If

                    Dim fs As New FileStream(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                    ' memStream is used only for its Length, which equals the array length.
                    fs.Write(byteArrayXMLEnviado, 0, memStream.Length)
                    fs.Close()
                    memStream = Nothing
                    byteArrayXMLEnviado = Nothing

                    If X_Abrir_Arquivo Then

                        If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml") Then
                            Process.Start(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml")
                        Else
                            MsgBox("Arquivo XML não Existe no Banco de Dados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If
                    End If
                ElseIf X_Abrir_Arquivo Then
                    If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Assinadas\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml") Then
                        Process.Start(My.Application.Info.DirectoryPath & "\NFe\Assinadas\rps_" & cpfcnpj & "_" & numeroDocumento & "_.xml")
                    Else
                        MsgBox("Arquivo XML não Existe neste Computador.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If

            End If

            Rs_Notas_XML.Close()
            Rs_Notas_XML = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the two ByRef rules from the markup configuration row for Cod_Configuracao and the
    ''' supplier's UF. When no row is found or a column is DBNull, the caller's incoming value
    ''' stays, so callers should preset defaults.
    ''' </summary>
    Public Sub Get_Regra_Markup_UF(Cod_Configuracao As Integer, DS_UF_Fornecedor As String, ByRef Ds_Regra_Markup_Minimo As String, ByRef Ds_Regra_Markup As String)

        Try

            Dim Ds_Sql As String = String.Empty
            Dim Rs_Busca As New ADODB.Recordset

            With Rs_Busca
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            If Rs_Busca.State = ADODB.ObjectStateEnum.adStateOpen Then Rs_Busca.Close()

            Ds_Sql = "SELECT DS_REGRA_MARKUP, DS_REGRA_MARKUP_MINIMO " &
                     "FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF " &
                     "WHERE CD_ID_CONFIGURACAO = " & Cod_Configuracao & " " &
                     " AND DS_UF = '" & Replace(DS_UF_Fornecedor, "'", "''") & "'"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rs_Busca, Ds_Sql)

            Ds_Sql = String.Empty

            If Rs_Busca.RecordCount > 0 Then
                Ds_Regra_Markup = If(Not IsDBNull(Rs_Busca.Fields("DS_REGRA_MARKUP").Value), Rs_Busca.Fields("DS_REGRA_MARKUP").Value, Ds_Regra_Markup)
                Ds_Regra_Markup_Minimo = If(Not IsDBNull(Rs_Busca.Fields("DS_REGRA_MARKUP_MINIMO").Value), Rs_Busca.Fields("DS_REGRA_MARKUP_MINIMO").Value, Ds_Regra_Markup_Minimo)
            End If

            Rs_Busca.Close()
            Rs_Busca = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the code "9" to collection index 6, and any other value to its integer. For example "3"
    ''' gives 3 and " 9 " gives 6 after Trim. Nothing gives 0, and non-numeric text throws, because
    ''' this function has no handler.
    ''' </summary>
    Public Function Get_Index_Colecao_Nr_Ind_Pres(Nr_Ind_Pres As Object) As Integer

        If Trim(CType(Nr_Ind_Pres, String)) = "9" Then
            Get_Index_Colecao_Nr_Ind_Pres = 6
        Else
            Get_Index_Colecao_Nr_Ind_Pres = CType(Nr_Ind_Pres, Integer)
        End If

    End Function

    ''' <summary>
    ''' True only when the wallet with CdCarteira and NrBanco has at least one agreement. The joins
    ''' run from wallet to agreement to checking account to BACEN entry, and the bank number must
    ''' match on both the wallet and the BACEN entry. Errors return False.
    ''' </summary>
    Public Function ExisteConvenioCarteira(CdCarteira As Integer, NrBanco As Integer) As Boolean

        ExisteConvenioCarteira = False

        Try

            Dim Ds_Sql As String = String.Empty
            Dim Rs_Busca As New ADODB.Recordset

            With Rs_Busca
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            If Rs_Busca.State = ADODB.ObjectStateEnum.adStateOpen Then Rs_Busca.Close()

            ' COUNT(*) without GROUP BY always yields one row, so the RecordCount test passes and
            ' qtdCarteira decides the result.
            Ds_Sql = "SELECT ISNULL(COUNT(*), 0) AS qtdCarteira FROM dbo.TBL_FINANCEIRO_BOLETOS_CARTEIRAS " +
                        "INNER JOIN dbo.TBL_FINANCEIRO_BOLETOS_CONVENIOS ON dbo.TBL_FINANCEIRO_BOLETOS_CARTEIRAS.CD_CARTEIRA = dbo.TBL_FINANCEIRO_BOLETOS_CONVENIOS.CD_CARTEIRA " +
                        "INNER JOIN    dbo.TBL_FINANCEIRO_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_BOLETOS_CONVENIOS.CD_CONTA_CORRENTE = dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE " +
                        "INNER JOIN    dbo.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_BACEN = dbo.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN.CD_BACEN " +
                        "AND    dbo.TBL_FINANCEIRO_BOLETOS_CARTEIRAS.NR_BANCO = dbo.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN.NR_BANCO " +
                        "WHERE  dbo.TBL_FINANCEIRO_BOLETOS_CARTEIRAS.NR_BANCO  = " + NrBanco.ToString() + " AND " +
                        " dbo.TBL_FINANCEIRO_BOLETOS_CARTEIRAS.CD_CARTEIRA  =  " + CdCarteira.ToString()

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rs_Busca, Ds_Sql)

            Ds_Sql = String.Empty

            If Rs_Busca.RecordCount > 0 Then
                If (Rs_Busca.Fields("qtdCarteira").Value > 0) Then
                    ExisteConvenioCarteira = True
                End If
            End If

            Rs_Busca.Close()
            Rs_Busca = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

End Module
