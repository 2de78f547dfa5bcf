' Adds two private lookups to the nfe class for NF-e processing. Busca_NrRecibo_NFE reads the
' stored receipt number of one note and picks the table, branch and series filters from the screen
' code it is given. Versao_Dados works out the layout version string, taking it from the main form
' when that form already shows 4.00 and otherwise from the layout tables. Both write a wait
' message to the main form's status bar, yield so it repaints, and reset it to "Pronto." on
' success. Failures go to Procedures.Trata_Erros, and the method returns a fallback value instead
' of raising an exception.
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports DiretorioSaidaXML
Imports ConsultarLoteEnviado
Imports System.Windows
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Business
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class nfe

    ''' <summary>
    ''' Returns the NR_RECIBO_NFE stored for the note whose number is embedded in Nr_ChaveNFE. The
    ''' result is "" when no row or more than one row matches or an error occurs, "0" when the
    ''' single row has a null receipt, and the stored value otherwise, so callers can tell a missing
    ''' note from a note without a receipt. Nr_Tela_NFe selects which open form supplies the branch
    ''' and series, so that form must be loaded and filled before the call.
    ''' </summary>
    Private Function Busca_NrRecibo_NFE(
      ByVal Nr_ChaveNFE As String,
      ByVal Nr_Tela_NFe As Long
    ) As String
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Número do Recibo da NF-e."

            ' DoEvents lets the status text paint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Dim TX_Sql As String
            Dim RSt_Recibo_NFe As New ADODB.Recordset
            Dim Nr_Recibo_NFe As String = ""

            TX_Sql = ""

            ' A client-side cursor makes RecordCount below report the real row count rather than
            ' -1, and the zero and duplicate checks depend on that count.
            With RSt_Recibo_NFe
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Every branch takes nine characters from position 26 of the key as the document
            ' number, and CDbl drops leading zeros, so "000001234" filters on 1234. Values are
            ' concatenated into the SQL text, and a non-numeric key slice or form field makes CDbl
            ' throw, which the Catch turns into "". The screen codes are distinct, so at most one
            ' of these blocks sets TX_Sql.
            If Nr_Tela_NFe = 0 Then
                '**************************************************
                'Outras saidas de Mercadoria
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_EMITIDAS    " &
                        "WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Outras_Notas.ed_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Outras_Notas.txt_SerieNF.Text) & ")"
            End If

            ' Screen codes 1, 2, 14, 6, 16 and 8 read TBL_NOTAS_FATURAMENTO, while codes 0, 10,
            ' 13, 15 and 9 read TBL_NOTAS_EMITIDAS.
            If Nr_Tela_NFe = 1 Then
                '**************************************************
                'Notas de Saidas de Faturamento
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Notas_Faturamento.ed_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Notas_Faturamento.txt_SerieNF.Text) & ")"
            End If

            ' Codes 2, 14, 6 and 10 take the branch from Codigo_Filial instead of a form field,
            ' and only the series comes from the form.
            If Nr_Tela_NFe = 2 Then
                '**************************************************
                'Pedidos de saida de mercadoria.
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & Codigo_Filial & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Pedidos_Faturamento_Agrupado.lbl_Serie_NF.Text) & ")"
            End If

            If Nr_Tela_NFe = 14 Then
                '**************************************************
                'Pedidos de saida de Orcamento.
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & Codigo_Filial & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Serie_NF.Text) & ")"
            End If

            If Nr_Tela_NFe = 6 Then
                '**************************************************
                'Notas de Entradas de Faturamento
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & Codigo_Filial & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Notas_Faturamento_Dinamico.lbl_Serie_NF.Text) & ")"
            End If

            If Nr_Tela_NFe = 10 Then
                '**************************************************
                'Notas Avulsas
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_EMITIDAS   " &
                        "WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & Codigo_Filial & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Pedidos_Faturamento_Agrupado.lbl_Serie_NF.Text) & ")"

            End If

            If Nr_Tela_NFe = 13 Then
                '**************************************************
                'Notas Avulsas
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_EMITIDAS   " &
                        "WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Outras_Notas_Dinamico.txt_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Outras_Notas_Dinamico.lbl_Serie_NF.Text) & ")"
            End If

            ' The branch comes from the CD_FILIAL cell of the grid row at index 1, so that grid
            ' must hold at least two rows, or the indexer throws and the method returns "".
            If Nr_Tela_NFe = 15 Then
                '**************************************************
                'Notas Avulsas
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_EMITIDAS   " &
                        "WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Orcamentos_Gerar_Dados_Automaticos.dgv_Pesquisa.Rows(1).Cells("CD_FILIAL").Value) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Serie_NF.Text) & ")"
            End If

            If Nr_Tela_NFe = 16 Then
                '**************************************************
                'Notas de Saida em Faturamento Simplificado
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Notas_Faturamento_Simplificado.ed_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Notas_Faturamento_Simplificado.txt_SerieNF.Text) & ")"
            End If

            If Nr_Tela_NFe = 8 Then
                '**************************************************
                'Notas de Saida em Faturamento
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Notas_Faturamento.ed_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Notas_Faturamento.txt_SerieNF.Text) & ")"
            End If

            If Nr_Tela_NFe = 9 Then
                '**************************************************
                'Outras Notas Saidas de Entrada
                '**************************************************
                TX_Sql = "SELECT NR_RECIBO_NFE " &
                        "FROM DBO.TBL_NOTAS_EMITIDAS    " &
                        "WHERE NR_DOCUMENTO = " & CDbl(Mid(Nr_ChaveNFE, 26, 9)) & " AND " &
                            "(CD_FILIAL = " & CDbl(frm_Outras_Notas.ed_Filial.Text) & ") AND " &
                            "(CD_SERIE_NF = " & CDbl(frm_Outras_Notas.txt_SerieNF.Text) & ")"
            End If

            ' Opens the recordset on the CnBanco connection assigned above, passing this method's
            ' name along with the query text.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RSt_Recibo_NFe, TX_Sql)

            'Limpar Variavel
            TX_Sql = String.Empty

            ' Zero matches and duplicate matches both warn the user and yield "". A number that
            ' appears in several rows with the same branch and series is therefore never resolved.
            If RSt_Recibo_NFe.RecordCount <= 0 Then
                MsgBox("Nenhuma Nota Fiscal Localizada para Consulta Retorno do Recibo NF-e." & vbCr & _
                        "Nota Fiscal Número: " & Mid(Nr_ChaveNFE, 26, 9), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Nr_Recibo_NFe = ""
            Else
                If RSt_Recibo_NFe.RecordCount > 1 Then
                    MsgBox("Foram Localizadas mais de uma Nota Fiscal para Consulta Retorno do Recibo NF-e." & vbCr & _
                            "Nota Fiscal Número: " & Mid(Nr_ChaveNFE, 26, 9), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    Nr_Recibo_NFe = ""
                Else
                    ' A null receipt maps to "0" rather than "", which marks a note that was found
                    ' but has no receipt stored.
                    If Not IsDBNull(RSt_Recibo_NFe.Fields("NR_RECIBO_NFE").Value) Then
                        Nr_Recibo_NFe = RSt_Recibo_NFe.Fields("NR_RECIBO_NFE").Value
                    Else
                        Nr_Recibo_NFe = "0"
                    End If

                End If
            End If

            RSt_Recibo_NFe.Close()
            RSt_Recibo_NFe = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            ' Assigning to the function name sets the return value, and execution then runs on to
            ' End Function.
            Busca_NrRecibo_NFE = Nr_Recibo_NFe

        Catch Ex As Exception
            ' The error report carries the message plus this method's name. The "" return matches
            ' the not-found case, so callers cannot tell the two apart.
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the NF-e data version for the layout named in Ds_Layout.
    ''' </summary>
    Private Function Versao_Dados(Ds_Layout As String) As String
        Try
            frm_Principal.st_Status.Text = "Aguarde... Consultando Versão de Dados da NF-e."
            System.Windows.Forms.Application.DoEvents()

            Dim Versao As String = ""

            ' When the main form's version label ends in "4.00", the database is skipped entirely
            ' and "4.00" is returned whatever Ds_Layout holds.
            If Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4) = "4.00" Then
                Versao = "4.00"
            Else
                ' Otherwise takes MAX(DS_VERSAO) for the layout whose DS_LAYOUT equals Ds_Layout.
                ' Single quotes are doubled so the name can sit inside a SQL literal; for example,
                ' O'Brien becomes O''Brien. With versions in the same n.nn form, such as "3.10"
                ' and "4.00", MAX picks "4.00".
                Versao = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT MAX(TBL_NFE_VERSAO.DS_VERSAO) FROM TBL_NFE_LAYOUT INNER JOIN TBL_NFE_VERSAO ON TBL_NFE_LAYOUT.CD_LAYOUT = TBL_NFE_VERSAO.CD_LAYOUT GROUP BY TBL_NFE_VERSAO.CD_LAYOUT, TBL_NFE_LAYOUT.DS_LAYOUT HAVING (TBL_NFE_LAYOUT.DS_LAYOUT = '{0}')", Replace(Ds_Layout, "'", "''")), "", False)
            End If


            frm_Principal.st_Status.Text = "Pronto."

            Return Versao

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' On any error the method falls back to "4.00", the same value the fast path returns.
            Return "4.00"
        End Try

    End Function

End Class
