Imports System.IO.Ports
Imports System.Net.Mail
Imports ICSharpCode
Imports System.Linq
Imports System.Security.Cryptography

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Geração de Arquivos para Comparação - PenFin "

    ''' <summary>
    ''' Inserts into the target penfin_baixas table every source row whose code has no match there.
    ''' Nothing is updated or deleted, so target rows keep their values even if the source differs.
    ''' </summary>
    Private Sub Gerar_PEFIN_Baixas()
        Dim Rst_Dados As New ADODB.Recordset
        Dim Rst_Dados_Postgre As New ADODB.Recordset
        Try
            Dim strsql As String = ""
            With Rst_Dados
                .ActiveConnection = CnBanco_Limpa
                ' A client-side cursor gives a real RecordCount rather than -1, and it allows the
                ' local Filter used in the loop.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                st_Status.Text = "Abrindo Baixas. Aguarde ..."
                Application.DoEvents()
                If .State = 1 Then .Close()
                strsql = "SELECT SP_Codigo_Baixa, SP_Nome_Baixa, SP_Sigla_baixa From penfin_Baixas"
                .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                strsql = ""
                ' The target codes are loaded once, before any insert, and are never reopened. A
                ' code that appears twice in the source is therefore missing from this snapshot
                ' both times and gets inserted twice.
                With Rst_Dados_Postgre
                    .ActiveConnection = Procedures.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    st_Status.Text = "Abrindo Baixas. Aguarde ..."
                    Application.DoEvents()
                    If .State = 1 Then .Close()
                    strsql = "SELECT cod From penfin_Baixas"
                    .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    strsql = ""
                End With
                ' An empty source table skips the loop, so nothing is inserted.
                If Rst_Dados.RecordCount > 0 Then
                    Do While Not Rst_Dados.EOF
                        st_Status.Text = "Verificando Baixa Código: " & Rst_Dados.Fields("SP_Codigo_Baixa").Value & " ..."
                        Application.DoEvents()
                        ' Filtering this in-memory set avoids one query per row. For code 12 the
                        ' filter is "cod=12", and RecordCount then counts only the matching target
                        ' rows. The expression is unquoted, so it depends on the code being
                        ' numeric.
                        Rst_Dados_Postgre.Filter = "cod=" & Rst_Dados.Fields("SP_Codigo_Baixa").Value
                        If Rst_Dados_Postgre.RecordCount <= 0 Then
                            st_Status.Text = "Baixa Não Encontrada. Sincronizando Baixa de Código: " & Rst_Dados.Fields("SP_Codigo_Baixa").Value & "."
                            Application.DoEvents()
                            ' Appending an empty string turns a database Null into an empty value.
                            ' Doubling apostrophes keeps a text such as D'Agua from ending the
                            ' literal early, because it becomes D''Agua. The returned recordset is
                            ' not used.
                            Dim Rst_Insere As ADODB.Recordset = CnBanco.Execute("INSERT INTO penfin_baixas (cod,nome,sigla) VALUES ('" & _
                                                    Replace(Rst_Dados.Fields("SP_Codigo_Baixa").Value & "", "'", "''") & "','" & _
                                                    Replace(Rst_Dados.Fields("SP_Nome_Baixa").Value & "", "'", "''") & "','" & _
                                                    Replace(Rst_Dados.Fields("SP_Sigla_baixa").Value & "", "'", "''") & "')")

                        End If
                        Rst_Dados.MoveNext()
                    Loop
                End If

                ' The variable is set to Nothing here, which is why the Finally block checks IsNot
                ' Nothing before testing State.
                Rst_Dados.Close()
                Rst_Dados = Nothing
            End With
        Catch ex As Exception
            ' Any failure ends the whole pass and adds the message to Erros. The exception does
            ' not reach the caller, so later steps still run.
            lst_Atualizacao.Items.Add("Tratando Baixas")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros = Erros & vbNewLine & "Sub: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbNewLine & " Descrição: " & ex.Message & vbNewLine
        Finally
            ' State 1 means open. The Finally block closes whichever recordset is still open after
            ' an early exit.
            If Rst_Dados IsNot Nothing AndAlso Rst_Dados.State = 1 Then Rst_Dados.Close()
            If Rst_Dados_Postgre.State = 1 Then Rst_Dados_Postgre.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the baixas copy for penfin_naturezas, carrying the two
    ''' accounting codes and the description for each missing code.
    ''' </summary>
    Private Sub Gerar_PEFIN_Naturezas()
        Dim Rst_Dados As New ADODB.Recordset
        Dim Rst_Dados_Postgre As New ADODB.Recordset
        Try
            Dim strsql As String = ""
            With Rst_Dados
                .ActiveConnection = CnBanco_Limpa
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                st_Status.Text = "Abrindo naturezas. Aguarde ..."
                Application.DoEvents()
                If .State = 1 Then .Close()
                strsql = "SELECT SP_Codigo_Natureza, SP_Cod_Contabil, SP_Cod_Cont_Spread, sp_desc_natureza From penfin_naturezas"
                .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                strsql = ""
                With Rst_Dados_Postgre
                    .ActiveConnection = Procedures.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    st_Status.Text = "Abrindo naturezas. Aguarde ..."
                    Application.DoEvents()
                    If .State = 1 Then .Close()
                    strsql = "SELECT cod From penfin_naturezas"
                    .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    strsql = ""
                End With
                If Rst_Dados.RecordCount > 0 Then
                    Do While Not Rst_Dados.EOF
                        st_Status.Text = "Verificando Natureza Código: " & Rst_Dados.Fields("SP_Codigo_Natureza").Value & " ..."
                        Application.DoEvents()
                        Rst_Dados_Postgre.Filter = "cod=" & Rst_Dados.Fields("SP_Codigo_Natureza").Value
                        If Rst_Dados_Postgre.RecordCount <= 0 Then
                            st_Status.Text = "Natureza Não Encontrada. Sincronizando Natureza de Código: " & Rst_Dados.Fields("SP_Codigo_Natureza").Value & "."
                            Application.DoEvents()
                            ' The desc column is bracketed because DESC is an SQL keyword.
                            Dim Rst_Insere As ADODB.Recordset = CnBanco.Execute("INSERT INTO penfin_naturezas (cod,codcontabil,codcontabil2,[desc]) VALUES ('" & _
                                                    Replace(Rst_Dados.Fields("SP_Codigo_Natureza").Value & "", "'", "''") & "','" & _
                                                    Replace(Rst_Dados.Fields("SP_Cod_Contabil").Value & "", "'", "''") & "','" & _
                                                    Replace(Rst_Dados.Fields("SP_Cod_Cont_Spread").Value & "", "'", "''") & "','" & _
                                                    Replace(Rst_Dados.Fields("sp_desc_natureza").Value & "", "'", "''") & "')")

                        End If
                        Rst_Dados.MoveNext()
                    Loop
                End If
                Rst_Dados.Close()
                Rst_Dados = Nothing
            End With
        Catch ex As Exception
            lst_Atualizacao.Items.Add("Tratando Naturezas")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros = Erros & vbNewLine & "Sub: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbNewLine & " Descrição: " & ex.Message & vbNewLine
        Finally
            If Rst_Dados IsNot Nothing AndAlso Rst_Dados.State = 1 Then Rst_Dados.Close()
            If Rst_Dados_Postgre.State = 1 Then Rst_Dados_Postgre.Close()
        End Try
    End Sub

#End Region
#Region "Atualiza Data de Ultima Compra ou Data de Último Resale"
    ''' <summary>
    ''' For cp_entidades and then sv_entidades, reads every row that has both a last resale and a
    ''' last purchase value. It then writes those values back to the same rows through
    ''' Procedures.CnBanco, with the number in dot-decimal form and the date as yyyy-MM-dd.
    ''' </summary>
    Private Sub Atualiza_Data_Compra_Venda_Entidades()
        Try
            Dim strsql As String = ""
            Dim Rst_CompraVenda As ADODB.Recordset
            ' Each table is processed only when Busca_Count reports at least one row for each
            ' condition separately.
            If Busca_Count("cp_entidades", "sp_ultimo_resale is not null") > 0 _
                And Busca_Count("cp_entidades", "sp_ultima_compra is not null") > 0 Then
                st_Status.Text = "Buscando Atualizações nas Compras ou Vendas"
                Application.DoEvents()
                Rst_CompraVenda = New ADODB.RecordsetClass
                With Rst_CompraVenda
                    .ActiveConnection = Procedures.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The query repeats both IS NOT NULL conditions, so the CDbl and CDate
                    ' conversions in the loop never receive Null.
                    strsql = "Select cod, Sp_ultimo_resale, sp_ultima_compra FROM cp_Entidades Where sp_ultimo_resale is not null and SP_ultima_Compra is not null "
                    .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    strsql = ""
                    If .RecordCount > 0 Then
                        Dim cod As Long = 0
                        Dim envia As String = ""
                        lst_Atualizacao.Items.Add("Compras e Vendas Atualizadas")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Compras e Vendas Atualizadas"
                        Application.DoEvents()
                        Do While Not .EOF
                            ' This only skips a row whose code equals the row just before it. For
                            ' codes 5, 5, 7, statements are built for the first 5 and for 7.
                            ' Because cod starts at 0, a first row with code 0 is also skipped.
                            ' Duplicates that are not next to each other are not caught.
                            If cod <> .Fields("cod").Value Then
                                ' The text form of CDbl follows the current culture. Under a
                                ' comma-decimal culture 1234.5 becomes "1234,5", and Replace turns
                                ' it into "1234.5" for the SQL literal.
                                envia = envia & "UPDATE cp_Entidades SET  sp_ultima_compra='" & Replace(CDbl(.Fields("SP_Ultima_Compra").Value), ",", ".") & _
                                    "', sp_ultimo_resale = '" & Format(CDate(.Fields("sp_Ultimo_resale").Value), "yyyy-MM-dd") & _
                                    "' WHERE cod=" & .Fields("cod").Value & ";" & vbNewLine
                            End If
                            cod = .Fields("cod").Value
                            .MoveNext()
                        Loop
                        ' Each statement ends with a semicolon and a newline, so the whole table's
                        ' batch goes out in one Execute call.
                        If Not envia = "" Then
                            lst_Atualizacao.Items.Add("Sincronizando Atualização de Compra e Vendas")
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "Sincronizando Atualização de Compra e Vendas"
                            Application.DoEvents()
                            Dim Rst_Update_Compra_Venda As ADODB.Recordset = Procedures.CnBanco.Execute(envia)
                        End If
                    End If
                    .Close()
                    Rst_CompraVenda = Nothing
                End With
            End If
            ' Uses its own cod and envia variables, so the duplicate check and the batch for this
            ' table start fresh.
            If Busca_Count("sv_entidades", "sp_ultimo_resale is not null") > 0 _
             And Busca_Count("sv_entidades", "sp_ultima_compra is not null") > 0 Then
                st_Status.Text = "Buscando Atualizações nas Compras ou Vendas"
                Application.DoEvents()
                Dim Rst_CompraVenda2 As New ADODB.RecordsetClass
                With Rst_CompraVenda2
                    .ActiveConnection = Procedures.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strsql = "Select cod, Sp_ultimo_resale, sp_ultima_compra FROM sv_Entidades Where sp_ultimo_resale is not null and SP_ultima_Compra is not null "
                    .Open(strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    strsql = ""
                    If .RecordCount > 0 Then
                        Dim cod As Long = 0
                        Dim envia As String = ""
                        lst_Atualizacao.Items.Add("Compras e Vendas Atualizadas")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Compras e Vendas Atualizadas"
                        Application.DoEvents()
                        Do While Not .EOF
                            If cod <> .Fields("cod").Value Then
                                envia = envia & "UPDATE sv_Entidades SET  sp_ultima_compra='" & Replace(CDbl(.Fields("SP_Ultima_Compra").Value), ",", ".") & _
                                    "', sp_ultimo_resale = '" & Format(CDate(.Fields("sp_Ultimo_resale").Value), "yyyy-MM-dd") & _
                                    "' WHERE cod=" & .Fields("cod").Value & ";" & vbNewLine
                            End If
                            cod = .Fields("cod").Value
                            .MoveNext()
                        Loop
                        If Not envia = "" Then
                            lst_Atualizacao.Items.Add("Sincronizando Atualização de Compra e Vendas")
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "Sincronizando Atualização de Compra e Vendas"
                            Application.DoEvents()
                            Dim Rst_Update_Compra_Venda As ADODB.Recordset = Procedures.CnBanco.Execute(envia)
                        End If
                    End If
                    .Close()
                    Rst_CompraVenda2 = Nothing
                End With
            End If
        Catch ex As Exception
            ' A single Try covers both tables, so a failure in the cp_entidades part also skips
            ' the sv_entidades part.
            Trata_Erros(ex.Message & "Sub: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

#End Region

End Class
