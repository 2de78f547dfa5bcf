' Checks and clears header-versus-item discounts on sales documents, and prepares the text and SQL
' filter strings used by search screens. Validar_Desconto_Cabecalho_Item only reports a conflict,
' while Zerar_Desconto_Cabecalho_Item clears the item-level discounts in the database when a
' header discount exists. The Origem code picks the item table and key column, and those pairs
' must stay the same across its three Select Case blocks. Get_Texto_Pesquisa cleans a search
' control's text and enforces a minimum length. MontaFiltroContendo turns an equality filter into
' a LIKE filter, and Monta_Filtro_Like then widens that pattern word by word.
Option Explicit On

Imports System.Text.RegularExpressions
Imports ADODB
Imports AutoMapper
Imports MRG.Controls.UI
Imports dalroLor.Bancos
Imports dalroLor.ERP
Imports dalroLor.MovtoFgtsRet
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Biblioteca_ICMS_Partilhado
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.IpiRepositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Compras
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.ViaCep
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Mail
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports WindowsFormsIntegration

Partial Public Module Funcoes

    ''' <summary>
    ''' Returns True when the item discount must be blocked, meaning the global
    ''' X_Bloquear_Desconto_Cabecalho_Item is set and the item discount is above zero. If an
    ''' exception occurs, the error is reported and False (not blocked) is returned.
    ''' </summary>
    Public Function Validar_Desconto_Cabecalho_Item(Campo_Desconto_Item As String) As Boolean

        Dim X_Retorno As Boolean = False

        Try

            ' Non-numeric input such as "" or "abc" counts as zero discount, so the later
            ' comparison with 0 never converts a bad string.
            If Not IsNumeric(Campo_Desconto_Item) Then
                Campo_Desconto_Item = "0"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Desconto Cabeçalho."
            ' DoEvents lets the status bar repaint before a modal message box may appear.
            Application.DoEvents()

            If X_Bloquear_Desconto_Cabecalho_Item Then
                If Campo_Desconto_Item > 0 Then
                    X_Retorno = True
                    MsgBox("Lançamento Atual Possui Desconto no Detalhamento de Itens!" & vbNewLine & "Desconto Bloqueado de Acordo com as Configurações do Sistema.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."

            Return X_Retorno

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), "", Nothing)
            Return X_Retorno
        End Try

    End Function

    ''' <summary>
    ''' Both discount arguments are ByRef, so the caller's fields receive the normalised "0" values
    ''' and the cleared item discount.
    ''' </summary>
    Public Sub Zerar_Desconto_Cabecalho_Item(ByRef Campo_Desconto_Cabecalho As String, ByRef Campo_Desconto_Item As String, Cod_Lancamento As String, Origem As Long)

        Dim Rst As ADODB.Recordset = Nothing

        Try

            ' Nothing happens unless the document code is numeric, because that code is
            ' concatenated straight into the SELECT and MD5 filters below.
            If IsNumeric(Cod_Lancamento) Then

                If Not IsNumeric(Campo_Desconto_Cabecalho) Then
                    Campo_Desconto_Cabecalho = "0"
                End If

                If Not IsNumeric(Campo_Desconto_Item) Then
                    Campo_Desconto_Item = "0"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Validando Desconto Cabeçalho."
                Application.DoEvents()

                If X_Zerar_Desconto_Item Then

                    frm_Principal.st_Status.Text = "Aguarde... Validando Zera Desconto Item."
                    Application.DoEvents()

                    ' Item rows are touched only when both the header and the item discount are
                    ' positive. For example, header "5" with item "0" leaves everything unchanged.
                    If Campo_Desconto_Cabecalho > 0 And Campo_Desconto_Item > 0 Then

                        MsgBox("Lançamento Atual possui Desconto no Detalhamento de Itens!" & vbNewLine & "O Desconto do Detalhamento de Itens será Estornado de Acordo com as Configurações do Sistema.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' Only the caller's item field is cleared here. The header discount is
                        ' kept.
                        Campo_Desconto_Item = "0"

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Itens - Zerar Desconto."
                        Application.DoEvents()

                        Dim SQL As String = ""

                        ' Origem maps to the item table: 0 is invoices, 1, 5 and 6 are orders, 2
                        ' and 7 are quotes, 3 is pre-sales and 4 is service orders. Any other
                        ' value leaves SQL empty, so no rows are updated and no MD5 is recorded.
                        Select Case Origem

                            Case 0

                                SQL = "SELECT CD_ID FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & Cod_Lancamento

                            Case 1

                                SQL = "SELECT CD_ID FROM DBO.TBL_PEDIDOS_ITENS           WHERE CD_PEDIDO     = " & Cod_Lancamento

                            Case 2

                                SQL = "SELECT CD_ID FROM DBO.TBL_ORCAMENTOS_ITENS        WHERE CD_ORCAMENTO  = " & Cod_Lancamento

                            Case 3

                                SQL = "SELECT CD_ID FROM DBO.TBL_PDV_PRE_VENDA_ITENS     WHERE CD_PRE_VENDA  = " & Cod_Lancamento

                            Case 4

                                ' Service orders also select CD_ITEM, because their
                                ' Atualiza_Registro_D4 call below takes CD_ITEM rather than CD_ID.
                                SQL = "SELECT CD_ID, CD_ITEM FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & Cod_Lancamento

                            Case 5

                                SQL = "SELECT CD_ID FROM DBO.TBL_PEDIDOS_ITENS           WHERE CD_PEDIDO     = " & Cod_Lancamento

                            Case 6

                                SQL = "SELECT CD_ID FROM DBO.TBL_PEDIDOS_ITENS           WHERE CD_PEDIDO     = " & Cod_Lancamento

                            Case 7

                                SQL = "SELECT CD_ID FROM DBO.TBL_ORCAMENTOS_ITENS        WHERE CD_ORCAMENTO  = " & Cod_Lancamento

                        End Select

                        If Trim(SQL) <> "" Then

                            Rst = New ADODB.Recordset

                            With Rst

                                .ActiveConnection = CnBanco

                                ' A client-side cursor gives a real RecordCount. An ADO
                                ' server-side forward-only cursor would report -1 and skip the
                                ' loop.
                                .CursorLocation = CursorLocationEnum.adUseClient

                            End With

                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), "", 0, Rst, SQL)

                            SQL = String.Empty

                            If Rst.RecordCount > 0 Then

                                While Not Rst.EOF

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Itens - Zerar Desconto."
                                    Application.DoEvents()

                                    ' This Select must match the Select above it, because the
                                    ' table in each UPDATE is the one the CD_ID values came from.
                                    ' Invoice items store the discount value in VL_DESCONTO_ITEM,
                                    ' while the other tables use VL_DESCONTO.
                                    Select Case Origem

                                        Case 0

                                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET PR_DESCONTO = 0, VL_DESCONTO_ITEM = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                        Case 1

                                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS           SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                        Case 2

                                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS        SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                            ' Quote and service-order items also go through
                                            ' Atualiza_Registro_D4 for each zeroed row, using the
                                            ' document code and the row key.
                                            Atualiza_Registro_D4(Cod_Lancamento, Rst.Fields("CD_ID").Value, "ORCAMENTO_ITEM", True, 1)

                                        Case 3

                                            CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA_ITENS     SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                        Case 4

                                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_ITENS     SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                            Atualiza_Registro_D4(Cod_Lancamento, Rst.Fields("CD_ITEM").Value, "ORDEM_SERVICO_ITEM", True, 1)

                                        Case 5

                                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS           SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                        Case 6

                                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS           SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                        Case 7

                                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS        SET PR_DESCONTO = 0, VL_DESCONTO      = 0 WHERE CD_ID = " & Rst.Fields("CD_ID").Value)

                                            Atualiza_Registro_D4(Cod_Lancamento, Rst.Fields("CD_ID").Value, "ORCAMENTO_ITEM", True, 1)

                                    End Select

                                    Rst.MoveNext()

                                End While

                            End If

                            ' Rst is released before GravarMD5 runs. Setting it to Nothing lets
                            ' the Catch block's Fechar_Recordset get Nothing if a later step
                            ' fails.
                            Rst.Close()

                            Rst = Nothing

                            ' GravarMD5 runs once per document, after every item row has been
                            ' updated. It receives the parent-key filter, for example "CD_PEDIDO =
                            ' 123", and the bare table name without the DBO prefix.
                            Select Case Origem

                                Case 0

                                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                Case 1

                                    GravarMD5(String.Format("CD_PEDIDO = {0}", Cod_Lancamento), "TBL_PEDIDOS_ITENS", "")

                                Case 2

                                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cod_Lancamento), "TBL_ORCAMENTOS_ITENS", "")

                                Case 3

                                    GravarMD5(String.Format("CD_PRE_VENDA = {0}", Cod_Lancamento), "TBL_PDV_PRE_VENDA_ITENS", "")

                                Case 4

                                    GravarMD5(String.Format("CD_ORDEM = {0}", Cod_Lancamento), "TBL_ORDEM_SERVICO_ITENS", "")

                                Case 5

                                    GravarMD5(String.Format("CD_PEDIDO = {0}", Cod_Lancamento), "TBL_PEDIDOS_ITENS", "")

                                Case 6

                                    GravarMD5(String.Format("CD_PEDIDO = {0}", Cod_Lancamento), "TBL_PEDIDOS_ITENS", "")

                                Case 7

                                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cod_Lancamento), "TBL_ORCAMENTOS_ITENS", "")

                            End Select

                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Whatever the recordset holds when the exception occurs is passed to Fechar_Recordset
            ' before the error is reported. The status bar is not reset to "Pronto." on this path.
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The control's text is changed in place. Returns True when the text may be searched, and
    ''' False after a warning or an error.
    ''' </summary>
    Public Function Get_Texto_Pesquisa(ByVal Campo As Control, Optional ByVal X_Validar_Caracteres As Boolean = False) As Boolean

        Try

            ' Single quotes are removed for every caller, even when character validation is off,
            ' because the text is later placed inside quoted SQL literals.
            Campo.Text = Replace(Campo.Text, "'", "")

            If Not X_Validar_Caracteres Then
                Return True

            ElseIf IsNumeric(Campo.Text) Then
                Return True

            ElseIf IsDate(Campo.Text) Then
                Return True

            ElseIf Not IsNumeric(Campo.Text) Then

                If Nr_Minimo_Caracter_Pesquisas > 0 Then

                    ' The length is measured after trimming. With Nr_Minimo_Caracter_Pesquisas =
                    ' 3, the text " ab " trims to 2 characters and is rejected. A setting of 0 or
                    ' less turns the check off.
                    If Len(Trim(Campo.Text)) < Nr_Minimo_Caracter_Pesquisas Then

                        MsgBox("Atenção! Você deve Informar no Mínimo [ " & Nr_Minimo_Caracter_Pesquisas & " ] Letras para Realizar sua Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Return False

                    End If

                End If

                Return True

            End If

            Return True

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Campo.FindForm.Name, Nothing)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Replaces an exact "= 'text'" clause with a contains match. For example, "NOME = 'ANA'"
    ''' becomes "NOME  LIKE '%ANA%'". Only that exact spacing matches, so any other filter comes
    ''' back unchanged.
    ''' </summary>
    Public Function MontaFiltroContendo(ByVal Filtro As String, ByVal Ds_Campo As Object) As String

        Filtro = Filtro.Replace($"= '{Ds_Campo.Text}'", $" LIKE '%{Ds_Campo.Text}%'")

        Return Filtro

    End Function

    ''' <summary>
    ''' Expects a filter that already holds '%text%', as produced by MontaFiltroContendo, and
    ''' replaces the spaces inside that pattern with % wildcards. If any exception occurs, the
    ''' filter is returned unchanged.
    ''' </summary>
    Public Function Monta_Filtro_Like(ByVal Filtro As String, ByVal Ds_Campo As Object) As String

        Try

            Dim SubFiltro As String = ""

            Dim X_Texto As String = "'%" & Ds_Campo.Text & "%'"

            ' X_Texto always holds two % signs of its own. A count above 2 means the user typed a
            ' % sign, and the filter is then left alone.
            Dim Nr_Instr As Integer = New Regex("%").Matches(X_Texto).Count

            If Nr_Instr > 2 Then

                Return Filtro

            End If

            If X_Texto.IndexOf("%") >= 0 Then

                ' The loop rebuilds the pattern from its first % through its second %. For "joao
                ' silva" it collects "%joao silva%" and stops at the closing %.
                For i As Long = 1 To Len(X_Texto)

                    If Mid(X_Texto, i, 1) = "%" Then

                        If Trim(SubFiltro) = "" Then

                            ' An empty SubFiltro means the opening % has not been seen yet.
                            ' Characters before it, such as the leading quote, are skipped.
                            SubFiltro = "%"

                        Else

                            SubFiltro = SubFiltro & "%"

                            Exit For

                        End If

                    Else

                        If Trim(SubFiltro) <> "" Then

                            SubFiltro = SubFiltro & Mid(X_Texto, i, 1)

                        End If

                    End If

                Next

            End If

            If Trim(SubFiltro) <> "" Then

                ' With the example above, every "%joao silva%" in the filter becomes
                ' "%joao%silva%". That pattern also matches rows where other text sits between the
                ' words.
                Filtro = Replace(Filtro, SubFiltro, Replace(SubFiltro, " ", "%"))

            End If

            Return Filtro

        Catch ex As Exception

            Return Filtro

        End Try

    End Function

End Module
