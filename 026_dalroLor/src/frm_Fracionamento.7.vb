' Duplicates a production fractioning record, with its output and input item lists, into a new
' record and then loads the copy into the form. It also drives the search-code box: focus styling,
' keystroke filtering, and a lookup on validation that loads the matching record or resets the
' form to a new entry. Both paths hand the chosen key to Localizar through Codigo_Pesquisado.
Imports System.Windows.Forms
Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

    Private Sub Copiar_Registro()

        Try
            ' A True result from the period-situation check, or a False from the days-allowed
            ' check, cancels the copy before any prompt is shown.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEntrada.Text) Then Exit Sub
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            ' lbl_Cod holds the key of the loaded record; it is also concatenated into every WHERE
            ' clause below, so it must be numeric.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If


            Dim _CodFracionamento As String = "0"

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Loading_Fim is called both on success and in the Catch block, so an exception
            ' between the two calls still ends the loading state.
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            ' The header copy resets status to 1, writes the current user into both user columns
            ' and the current time into both timestamps, but keeps the launch date, notes,
            ' employee and X_DESMONTAGEM_MATERIAL from the source row.
            CnBanco.Execute("INSERT INTO dbo.TBL_FRACIONAMENTO_PRODUCAO (CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_USUARIO,              CD_USUARIOAT,       DT_CADASTRO, DT_ATUALIZACAO, DT_LANCAMENTO, DS_OBS, CD_FUNCIONARIO, X_DESMONTAGEM_MATERIAL)" +
                            "SELECT                                      CD_EMPRESA, CD_FILIAL, 1,       " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(),   GETDATE(),      DT_LANCAMENTO, DS_OBS, CD_FUNCIONARIO, X_DESMONTAGEM_MATERIAL " +
                            "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO " +
                            "WHERE (CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")

            ' Busca_Identity runs right after the header insert, and its result becomes the parent
            ' key for both item copies. Running it before the insert, or after a child insert,
            ' would attach the items to the wrong header.
            _CodFracionamento = Busca_Identity("DBO.TBL_FRACIONAMENTO_PRODUCAO")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Produtos Saída"
            Application.DoEvents()

            ' Output items are copied row for row under the new key, keeping item numbers, lots,
            ' quantities, costs and warehouse, with fresh user and timestamp columns.
            CnBanco.Execute("INSERT INTO dbo.TBL_FRACIONAMENTO_PRODUCAO_SAIDA  (CD_FRACIONAMENTO,       CD_ITEM, CD_LOTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_USUARIO,              CD_USUARIOAT,         DT_CADASTRO, DT_ATUALIZACAO, CD_ALMOXARIFADO)" +
                            "SELECT                                          " & _CodFracionamento & ",  CD_ITEM, CD_LOTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(),   GETDATE(),      CD_ALMOXARIFADO  " +
                            "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " +
                            "WHERE (CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Produtos Entrada"
            Application.DoEvents()

            ' Input items are copied the same way as the output items, into the entrance table.
            CnBanco.Execute("INSERT INTO dbo.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA  (CD_FRACIONAMENTO,     CD_ITEM, CD_LOTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_USUARIO,              CD_USUARIOAT,         DT_CADASTRO, DT_ATUALIZACAO, CD_ALMOXARIFADO)" +
                            "SELECT                                           " & _CodFracionamento & ", CD_ITEM, CD_LOTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL,  " & Codigo_Usuario & "," & Codigo_Usuario & ", GETDATE(),   GETDATE()    , CD_ALMOXARIFADO  " +
                            "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA " +
                            "WHERE (CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")

            Loading_Fim(False)

            ' Setting Codigo_Pesquisado before calling Localizar makes the form load the new copy
            ' instead of the source record.
            Codigo_Pesquisado = _CodFracionamento

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try
            ' When the box text equals txt_DescCampo, no lookup runs.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub

            Dim _Where As String = ""

            If IsNumeric(txt_Codigo.Text) Then

                Dim _Rec As New ADODB.Recordset
                Dim _Sql As String
                With _Rec
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    Application.DoEvents()

                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount returns a real count;
                    ' server-side ADO cursors can report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The status text is read as one 10-character date at position 1 and a second
                    ' date starting at position 14. The date filter is added only when both parts
                    ' parse. Otherwise the code is searched across all dates.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                        _Where = " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If

                    _Sql = "SELECT CD_FRACIONAMENTO FROM DBO.TBL_FRACIONAMENTO_PRODUCAO WHERE (CD_FRACIONAMENTO = " & txt_Codigo.Text & ")" & _Where & ""

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, _Rec, _Sql)

                    _Sql = String.Empty

                    ' A found code is loaded. A missing one, including a code outside the period
                    ' filter, clears the box and calls Novo(0), which leaves the form on a blank
                    ' entry.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_FRACIONAMENTO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        If txt_Funcionario.Enabled Then txt_Funcionario.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If

                    .Close()
                End With

                _Rec = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
