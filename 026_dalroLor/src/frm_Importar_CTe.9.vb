' Two post-import steps for one purchase entry. Both load that entry's items from the
' SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS view into a client-side ADODB recordset through
' Abrir_RecordSet, walk it to EOF, and show progress on the main form's status bar, calling
' DoEvents so the text repaints. Atualiza_Valor_Reposicao copies each flagged item's unit value
' into its material's replacement cost and then calls GravarMD5 for that material row.
' Atualiza_Valores_Markup first waits according to the branch's markup calculation mode, then
' calls Gera_Markup for each item. In both, any exception closes the recordset if it is still open
' and is passed to Trata_Erros.
Imports System.Data.OleDb
Imports System.Threading
Imports Mivorio.Extensions
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Compras.NotaFiscal.Entrada
Imports Mivorio.PequenasEmpresas
Imports Mivorio.PequenasEmpresas.Entities
Imports Mivorio.PequenasEmpresas.Entities.Builders
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Entities
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Entities.Contratos.Fiscal
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Entities.Contratos.Transportes
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Negocios.Emitir
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Negocios.Fiscal
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Negocios.Transportes
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utilitarios.DocumentoFiscal
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utilitarios.DocumentosEtransportes
Imports Mivorio.Empresarial.TalsaRo.Entities.Enumeradores
Partial Public Class frm_Importar_CTe

    Private Sub Atualiza_Valor_Reposicao(ByVal Cod_Entrada As String)
        Dim rAux As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Valor de Reposição."
            Application.DoEvents()

            Dim sSql As String

            Dim b_AuxItens As ADODB.Recordset
            ' b_AuxItens refers to the same recordset object as rAux, so opening rAux fills
            ' b_AuxItens, and the catch block can close it through rAux.
            b_AuxItens = rAux
            With b_AuxItens
                .ActiveConnection = cnBanco
                ' 3 is the ADO client-side cursor, which gives RecordCount a real count for the
                ' check below.
                .CursorLocation = 3
            End With

            ' Cod_Entrada is placed into the SQL without quotes, so it must be a numeric entry
            ' code.
            sSql = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO " & _
                   "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                   "WHERE CD_ENTRADA = " & Cod_Entrada
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rAux, sSql)
            sSql = String.Empty

            If b_AuxItens.RecordCount > 0 Then
                While b_AuxItens.EOF = False
                    ' Only items whose X_ATUALIZA_VALOR_REPOSICAO flag is true change the
                    ' material's replacement cost. The other items are skipped.
                    If b_AuxItens.Fields("X_ATUALIZA_VALOR_REPOSICAO").Value = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor de Reposição."
                        Application.DoEvents()
                        ' A positive converted unit value wins over the plain one. For example, a
                        ' converted value of 0 with VL_UNITARIO 12.5 sets the cost to 12.5.
                        If CDbl(b_AuxItens.Fields("VL_UNITARIO_CONVERTIDO").Value) > 0 Then
                            ' Replace turns a locale decimal comma into a dot, so that CStr output
                            ' such as "12,5" becomes the SQL literal 12.5.
                            cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_CUSTO_REPOSICAO = " & Replace(CStr(CDbl(b_AuxItens.Fields("VL_UNITARIO_CONVERTIDO").Value)), ",", ".") & " WHERE CD_MATERIAL = " & b_AuxItens.Fields("CD_MATERIAL").Value)
                        Else
                            cnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_CUSTO_REPOSICAO = " & Replace(CStr(CDbl(b_AuxItens.Fields("VL_UNITARIO").Value)), ",", ".") & " WHERE CD_MATERIAL = " & b_AuxItens.Fields("CD_MATERIAL").Value)
                        End If
                        ' rAux is the same object as b_AuxItens, so this reads the material of the
                        ' row that was just updated.
                        GravarMD5(String.Format("CD_MATERIAL = {0}", rAux.Fields("CD_MATERIAL").Value), "TBL_MATERIAIS", "")
                    End If
                    b_AuxItens.MoveNext()
                End While
            End If

            b_AuxItens.Close()
            ' rAux is cleared after the close, so the catch block's IsNot Nothing test skips it if
            ' a later line fails.
            rAux = Nothing

            b_AuxItens = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            If rAux IsNot Nothing AndAlso rAux.State <> 0 Then rAux.Close()
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Atualiza_Valores_Markup(ByVal Cod_Entrada As String, ByVal Fornecedor As String, ByVal Documento As String, ByVal Cd_Filial As String)
        Dim rAux As New ADODB.Recordset
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Lançamento - Markup."
            Application.DoEvents()

            Dim sSql As String

            Dim b_AuxItens As ADODB.Recordset
            b_AuxItens = rAux
            With b_AuxItens
                .ActiveConnection = cnBanco
                .CursorLocation = 3
            End With

            sSql = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO " & _
                   "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                   "WHERE CD_ENTRADA = " & Cod_Entrada
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rAux, sSql)
            sSql = String.Empty

            If b_AuxItens.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Cálculo do Markup."
                Application.DoEvents()

                ' Reads the markup calculation mode configured for the current company and this
                ' branch.
                Dim sAux As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_FORMA_CALCULO", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP", "(CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                                        " AND (CD_FILIAL = " & Cd_Filial & ")", "", "")
                ' sAux is a string, but Select Case compares it numerically with 1 and 2. Mode 2
                ' and any other value do nothing here.
                If sAux <> "0" Then
                    Select Case sAux
                        Case 1
                            Dim nTempoSeg As Int64 = 0
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Pendente Produto."
                            Application.DoEvents()
                            ' The recordset is still on its first row, so this polls pending cost
                            ' only for the first item's material. It checks once per second and
                            ' stops after at most Nr_Segundos_Servidor_Aplicacao seconds.
                            While Get_Custo_Pendente(b_AuxItens.Fields("CD_MATERIAL").Value) AndAlso nTempoSeg < Nr_Segundos_Servidor_Aplicacao
                                Thread.Sleep(1000)
                                nTempoSeg += 1
                            End While
                        Case 2

                    End Select
                End If
                ' This wait runs in every mode, with no DoEvents. With a setting of 5 it blocks
                ' for 5000 ms, so mode 1 can wait up to about twice that in total.
                System.Threading.Thread.Sleep(Nr_Segundos_Servidor_Aplicacao * 1000)

                While b_AuxItens.EOF = False
                    ' Markup is generated only when the permission is 0 or 1. With any other value
                    ' the loop still moves through every row without generating anything.
                    Select Case Variaveis.Nr_Permissao_Gerar_Markup
                        Case 0, 1
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Markup"
                            Application.DoEvents()
                            Gera_Markup(b_AuxItens.Fields("CD_ENTRADA").Value, b_AuxItens.Fields("CD_ITEM").Value, b_AuxItens.Fields("CD_MATERIAL").Value, b_AuxItens.Fields("CD_CME").Value, Documento, "", Fornecedor, Cd_Filial)
                    End Select
                    b_AuxItens.MoveNext()
                End While

            End If

            b_AuxItens.Close()
            rAux = Nothing

            b_AuxItens = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Closes the recordset only if it exists and is open (State 0 means closed), so a
            ' failure before or after opening does not raise a second error.
            If rAux IsNot Nothing AndAlso rAux.State <> 0 Then rAux.Close()
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
