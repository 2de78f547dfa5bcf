' Appends a summary of party and carrier details to the observation text (DS_OBS) of two linked
' invoices. Starting from the note whose code is in lbl_Cod, it reads the code of the linked
' venda-ordem billing record. If that record exists, it builds text from the issued note's view
' row and appends it to the billing record, then builds text from the billing record's view row
' and appends it to the issued note, calling GravarMD5 after each update. When no linked record is
' found, control passes to Atualiza_Observacoes_Transportador_Redespacho instead. Progress is
' shown on frm_Principal's status bar, and any exception goes to Procedures.Trata_Erros.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entidade.Parseamento.UfCidade
Imports Mivorio.Empresarial.Entities.TipoChaveAcesso
Imports Mivorio.Empresarial.Entities.Response.DFCe
Imports Mivorio.Empresarial.Entities.Response.NFCe
Imports Mivorio.Empresarial.Entities.Response.NFe
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Entities.Request.DFCe
Imports Mivorio.Empresarial.Entities.Request.NFCe
Imports Mivorio.Empresarial.Entities.Request.NFe
Imports Newtonsoft.Json
Imports IntegradorTerceiroDocFiscal
Imports Mivorio.Empresarial.TalsaRo
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities.Request.Distribuicao
Imports Mivorio.Empresarial.Entities.Response.Distribuicao
Imports NFe.Classes
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports DFe.Classes
Imports System.IO.Compression
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Entities.ApiPE
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Entities.nfse

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cross-writes observations between the issued note shown on the form and its venda-ordem
    ''' billing record, so each one's DS_OBS ends up carrying the other side's entity, document
    ''' number and redispatch carrier data.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Venda_Ordem()

        Try

            Dim rs As New Recordset()
            Dim Sql As String = ""
            Dim Texto As String = ""
            Dim Codigo_NF_Venda_Ordem As String


            ' Application.DoEvents after each status change lets the status bar repaint while this
            ' long-running work runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Venda Ordem Referenciada."
            Application.DoEvents()

            ' The lookup returns the linked billing code as a string, so an empty or null column
            ' comes back in a form that the IsNumeric test below rejects.
            Codigo_NF_Venda_Ordem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA_FATURAMENTO_VENDA_ORDEM",
                                                               "TBL_NOTAS_EMITIDAS",
                                                               "(CD_NOTA = " & lbl_Cod.Text & ")")

            Dim Registro_Existe As Boolean = False

            ' The numeric check comes first so a non-numeric value is never placed into the count
            ' query's WHERE clause. For example, an empty link leaves Registro_Existe False, and
            ' the Else branch runs.
            If IsNumeric(Codigo_NF_Venda_Ordem) Then
                If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Codigo_NF_Venda_Ordem) > 0 Then
                    Registro_Existe = True
                End If
            End If

            ' Registro_Existe can only be True when the code is numeric, so this condition depends
            ' only on whether the billing row was found by the count.
            If IsNumeric(Codigo_NF_Venda_Ordem) And Registro_Existe = True Then

                '-------------------------------------------------------------------------------------------
                'PESQUISANDO DOCUMENTOS EMITENTE/TRANSPORTADOR/REDESPACHO
                '-------------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados NF Venda Ordem."
                Application.DoEvents()

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' two RecordCount > 0 tests below rely on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    '-------------------------------------------------------------------------------------------
                    'DADOS EMITENTE 
                    '------------------------------------------------------------------------------------------- 
                    Sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & lbl_Cod.Text & ")"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                                               rs, Sql)

                    Sql = String.Empty

                    ' When the issued note's view has no row, nothing is appended to the billing
                    ' record, but the second query below still runs.
                    If .RecordCount > 0 Then

                        '-------------------------------------------------------------------------------------------
                        '-- EMITENTE:
                        '-------------------------------------------------------------------------------------------
                        If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                            ' Each field is added only when it is not null, together with its
                            ' trailing separator. For example, with address and district null,
                            ' entity A, number 10, city X and UF SP give "EMITENTE: A, 10, X/SP,
                            ' ". A null UF leaves the city followed by "/" and nothing after it.
                            Texto = "EMITENTE: " & .Fields("DS_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_ENDERECO_ENTIDADE").Value) Then
                            Texto &= .Fields("DS_ENDERECO_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_NUMERO_ENTIDADE").Value) Then
                            Texto &= .Fields("NR_NUMERO_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_BAIRRO_ENTIDADE").Value) Then
                            Texto &= .Fields("DS_BAIRRO_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_CIDADE_ENTIDADE").Value) Then
                            Texto &= .Fields("DS_CIDADE_ENTIDADE").Value & "/"
                        End If

                        If Not IsDBNull(.Fields("DS_UF_ENTIDADE").Value) Then
                            Texto &= .Fields("DS_UF_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_IE_ENTIDADE").Value) Then
                            Texto &= .Fields("NR_IE_ENTIDADE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_CPFCNPJ_ENTIDADE").Value) Then
                            Texto &= .Fields("NR_CPFCNPJ_ENTIDADE").Value & ", "
                        End If

                        '-------------------------------------------------------------------------------------------
                        '-- RODAPE: Dados Emitente
                        '-------------------------------------------------------------------------------------------
                        If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                            Texto &= "NF - " & .Fields("NR_DOCUMENTO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                            ' Unlike the other fields, this one adds a comma with no following
                            ' space, so the next field is joined directly after it.
                            Texto &= "Transportador Redespacho - " & .Fields("DS_TRANSPORTADOR_REDESPACHO").Value & ","
                        End If

                        If Not IsDBNull(.Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value & "/"
                        End If

                        If Not IsDBNull(.Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value) Then
                            ' The last field has no separator. When it is null, Trim removes only
                            ' the trailing space, so the text ends with a comma.
                            Texto &= .Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Venda Ordem."
                        Application.DoEvents()

                        ' The null test reads DS_OBS from the issued note's view row, but the
                        ' update writes to the billing table. In this branch, ISNULL(DS_OBS + ' ',
                        ' '') gives '' when the target is null, so the text starts without a
                        ' space; otherwise one space separates old and new text. The Else branch
                        ' always puts a space before the text. Doubling single quotes keeps
                        ' apostrophes in the text inside the SQL literal.
                        If IsDBNull(.Fields("DS_OBS").Value) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS + ' ', '') + '" & Texto.Trim.Replace("'", "''") & "' " &
                                                      "WHERE (CD_LANCAMENTO = " & Codigo_NF_Venda_Ordem & ")")
                        Else

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Texto.Trim.Replace("'", "''") &
                                                      "' WHERE (CD_LANCAMENTO = " & Codigo_NF_Venda_Ordem & ")")

                        End If
                        ' GravarMD5 runs right after the update, with the same key and table, so
                        ' it sees the row as just changed.
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_NF_Venda_Ordem), "TBL_NOTAS_FATURAMENTO")

                    End If

                    '-------------------------------------------------------------------------------------------
                    'PESQUISANDO DADOS CLIENTE
                    '-------------------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados NF Venda."
                    Application.DoEvents()

                    ' A state of 1 is ADO's adStateOpen. The recordset must be closed before
                    ' Abrir_RecordSet reuses it for the next query.
                    If .State = 1 Then
                        .Close()
                    End If

                    ' This query reads the linked billing record, using the same code that the
                    ' first update targeted.
                    Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Codigo_NF_Venda_Ordem & ")"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                                               rs, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then

                        '-------------------------------------------------------------------------------------------
                        '-- EMITENTE:
                        '-------------------------------------------------------------------------------------------
                        Texto = ""
                        If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then
                            Texto = "EMITENTE: " & .Fields("DS_CLIENTE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_ENDERECO_CLIENTE").Value) Then
                            Texto &= .Fields("DS_ENDERECO_CLIENTE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_NUMERO_CLIENTE").Value) Then
                            Texto &= .Fields("NR_NUMERO_CLIENTE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_BAIRRO_CLIENTE").Value) Then
                            Texto &= .Fields("DS_BAIRRO_CLIENTE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_CIDADE_CLIENTE").Value) Then
                            Texto &= .Fields("DS_CIDADE_CLIENTE").Value & "/"
                        End If

                        If Not IsDBNull(.Fields("DS_UF_CLIENTE").Value) Then
                            Texto &= .Fields("DS_UF_CLIENTE").Value & ", "
                        End If

                        ' The state registration column here is plain NR_IE, not a
                        ' _CLIENTE-suffixed name like the neighbouring fields.
                        If Not IsDBNull(.Fields("NR_IE").Value) Then
                            Texto &= .Fields("NR_IE").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_CPFCNPJ_CLIENTE").Value) Then
                            Texto &= .Fields("NR_CPFCNPJ_CLIENTE").Value & ", "
                        End If

                        '-------------------------------------------------------------------------------------------
                        '-- RODAPE: Dados Transportadora Redespacho
                        '-------------------------------------------------------------------------------------------
                        If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                            ' The carrier block below repeats the same null-skipping and separator
                            ' rules as the first pass, reading from the billing view instead.
                            Texto &= "NF - " & .Fields("NR_DOCUMENTO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= "Transportador Redespacho - " & .Fields("DS_TRANSPORTADOR_REDESPACHO").Value & ","
                        End If

                        If Not IsDBNull(.Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_ENDERECO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("NR_NUMERO_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_CIDADE_TRANSPORTADOR_REDESPACHO").Value & "/"
                        End If

                        If Not IsDBNull(.Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("DS_UF_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("NR_IE_TRANSPORTADOR_REDESPACHO").Value & ", "
                        End If

                        If Not IsDBNull(.Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value) Then
                            Texto &= .Fields("NR_CPFCNPJ_TRANSPORTADOR_REDESPACHO").Value
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Venda Ordem."
                        Application.DoEvents()

                        ' The same two prepend rules apply, this time writing to
                        ' TBL_NOTAS_EMITIDAS for the note in lbl_Cod. The extra spaces inside the
                        ' SQL string are only whitespace before WHERE.
                        If IsDBNull(.Fields("DS_OBS").Value) Then

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS + ' ', '') + '" & Texto.Trim.Replace("'", "''") & "'   " &
                                                      "        WHERE (CD_NOTA = " & lbl_Cod.Text & ")")
                        Else

                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Texto.Trim.Replace("'", "''") &
                                                      "' WHERE (CD_NOTA = " & lbl_Cod.Text & ")")

                        End If
                        ' Both rows go to GravarMD5 here. When the first block also ran, the
                        ' billing row is passed twice, the second time after both updates.
                        Procedures.GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS")
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_NF_Venda_Ordem), "TBL_NOTAS_FATURAMENTO")

                    End If

                    ' The recordset is closed inside the With block before the reference is
                    ' released, so the connection is not held by an open cursor.
                    .Close()

                End With

                rs = Nothing

            Else

                ' When there is no linked billing record, this other routine handles the
                ' observation update instead.
                Atualiza_Observacoes_Transportador_Redespacho()

            End If

        Catch er As Exception
            ' The message gets the method name appended, and the form name and exception are
            ' passed along. Nothing here wraps the two updates in a transaction, so a failure
            ' after the first Execute leaves that update in place.
            Procedures.Trata_Erros(er.Message & vbNewLine &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                   Me.Name,
                                   er)
        End Try

    End Sub


End Class
