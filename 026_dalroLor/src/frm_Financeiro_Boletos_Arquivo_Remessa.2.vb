' Builds the current user's bank-slip remittance work set and shows it in a grid.
' Gerar_Parcelas_Remessa validates the convenio and turns the filter boxes into a WHERE clause. It
' then deletes the user's previous rows from DBO.TMP_FINANCEIRO_BOLETOS_REMESSA, copies the
' matching installments into that table with one INSERT...SELECT, and calls Carrega_Grid to read
' the rows back. Both methods use the shared CnBanco connection, scope rows by Codigo_Usuario, and
' append Filtro_Data_Remessa to their conditions. Carrega_Imagens sets button icons, and
' Get_Permissao_User_OLD marks the window title read-only from the user's permission row.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are picked by index from frm_Principal.img_Menus; an index past the list's count
    ''' throws, and every button after that one keeps no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(78)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads this form's permission row for the current user and changes only the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Dim Comando As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The cursor location is set before Abrir_RecordSet opens the recordset, because ADO
            ' does not allow changing it on an open recordset.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando)
            Comando = String.Empty

            ' The title changes only when all three flags are False; any single True flag leaves
            ' the title as it was.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Reloads the grid from the temp table that Gerar_Parcelas_Remessa fills, so it shows only
    ''' what the last generation inserted for this user.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            Dim filtros, consultaSql As String
            Dim Tot_Titulos As Integer

            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            Application.DoEvents()

            filtros = ""
            Tot_Titulos = 0
            Loading_Inicia(False)

            consultaSql = ""

            ' Clearing the dataset first keeps rows from an earlier load from staying alongside
            ' the refreshed ones.
            Ds_Titulos.Clear()

            ' The temp table holds rows for many users, so CD_USUARIO limits the grid to the
            ' current one. Filtro_Data_Remessa is concatenated right after the closing
            ' parenthesis, so its text has to start with an operator or be empty.
            filtros = "(CD_USUARIO = " & Codigo_Usuario & ")" & Filtro_Data_Remessa()


            ' The combined WHEN comes first, otherwise a row with both flags would stop at a
            ' single label. COALESCE turns a null baixa flag into 0, but the due-date flag is
            ' compared raw, so a NULL there fails its test. For example, baixa=1 with
            ' due-date=NULL falls to 'Baixa'.
            Set_Data_Pesquisa("SELECT *, " &
                                  "CASE   " &
                                      "WHEN (COALESCE(X_GERAR_OCORRENCIA_BAIXA, 0) = 1 AND X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1) THEN 'Alteração de Vencimento, Baixa' " &
                                      "WHEN (X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1) THEN 'Alteração de Vencimento' " &
                                      "WHEN (COALESCE(X_GERAR_OCORRENCIA_BAIXA,0) = 1) THEN 'Baixa' " &
                                      "ELSE '' " &
                                  "END AS DS_OCORRENCIA " &
                              "FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA " &
                              "WHERE (" & filtros & ")", Ds_Titulos, "DBO.TMP_FINANCEIRO_BOLETOS_REMESSA")
            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").TableName
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Titulos.DataSource = Bs_Titulos

            ' The remittance generation date only matters when already-generated titles are being
            ' listed.
            If chb_Exibir_Titulos_Gerados.Checked Then
                dgv_Titulos.Columns("DT_GERACAO_REMESSA").Visible = True
            Else
                dgv_Titulos.Columns("DT_GERACAO_REMESSA").Visible = False
            End If

            Loading_Fim(False)

            ' Compute("Sum...") over an empty table returns DBNull, which CDbl cannot convert,
            ' hence the row check.
            If dgv_Titulos.RowCount > 0 Then
                lbl_VlPesquisado.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").Compute("Sum(VL_SALDO)", ""))
            End If

            consultaSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the current user's rows in the temp table from the filters on screen, then
    ''' refreshes the grid.
    ''' </summary>
    Public Sub Gerar_Parcelas_Remessa()
        Try
            Dim filtros As String
            Dim filtros_insert As String
            Dim Avalista As String
            Dim Convenio As Long

            Dim comando As StringBuilder

            Atualizar_Menu_Status("Aguarde... Pesquisando Gerando Filtros.")

            ValidarConvenio()

            ' Any control still flagged by the ErrorProvider, including what ValidarConvenio just
            ' set, stops the run before the database is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            filtros = ""
            filtros_insert = ""

            ' CLng throws on non-numeric text; the Catch below reports it, and nothing is deleted
            ' or inserted.
            Convenio = CLng(txt_Convenio.Text)

            'Aqui é a qubrar, pois existem duas montagem de filtros, uma para a temporária e a outra para a insert na tabela
            filtros = "(CD_LANCAMENTO > 0) AND (CD_CONVENIO = " & Convenio & ") AND (X_PERMITE_GERAR_REMESSA = 1)"
            filtros_insert = "(CD_LANCAMENTO > 0) AND (CD_CONVENIO = " & Convenio & ") AND (X_PERMITE_GERAR_REMESSA = 1)"

            ' The range is added only when the final date parses, but the initial date also goes
            ' through CDate. The yyyy-MM-dd form keeps the SQL literal independent of the
            ' machine's locale, e.g. 05/03/2024 becomes '2024-03-05'.
            If IsDate(txt_DtFinal.Text) Then
                filtros = filtros & " AND (CONVERT(DATE,DT_VENCIMENTO) BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "'  AND '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "')"
                filtros_insert = filtros_insert & " AND (CONVERT(DATE,DT_VENCIMENTO) BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "'  AND '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "')"
            End If

            If IsDate(txt_DtFinal_Emissao.Text) Then
                filtros = filtros & " AND (CONVERT(DATE,DT_EMISSAO) BETWEEN '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "'  AND '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "')"
                filtros_insert = filtros_insert & " AND (CONVERT(DATE,DT_EMISSAO) BETWEEN '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "'  AND '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "')"
            End If

            ' A final value above zero turns on the range. The comma is swapped for a dot because
            ' CDbl converts to text with the local decimal separator, so 1234,5 reaches SQL as
            ' 1234.5.
            If CDbl(txt_VlFinal.Text) > 0 Then
                filtros = filtros & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                filtros_insert = filtros_insert & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            ' CLng keeps the document bounds as bare integers in the SQL text.
            If Not (Trim(txt_NrDocumento_Final.Text) = "") Then
                filtros = filtros & " AND (NR_DOCUMENTO BETWEEN " & CLng(txt_NrDocumento_Inicial.Text) & " AND " & CLng(txt_NrDocumento_Final.Text) & ")"
                filtros_insert = filtros_insert & " AND (NR_DOCUMENTO BETWEEN " & CLng(txt_NrDocumento_Inicial.Text) & " AND " & CLng(txt_NrDocumento_Final.Text) & ")"
            End If

            ' Filial, entidade and carteira are each added as equality tests only when their box
            ' holds a number; blank boxes leave that column unfiltered.
            If IsNumeric(txt_Filial.Text) Then
                filtros = filtros & " AND (CD_FILIAL =" & txt_Filial.Text & ")"
                filtros_insert = filtros_insert & " AND (CD_FILIAL =" & txt_Filial.Text & ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                filtros = filtros & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
                filtros_insert = filtros_insert & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Carteira.Text) Then
                filtros = filtros & " AND (CD_CARTEIRA =" & txt_Carteira.Text & ")"
                filtros_insert = filtros_insert & " AND (CD_CARTEIRA =" & txt_Carteira.Text & ")"
            End If


            'Aqui caso seja para exbir os titulos que já foram gerados
            If chb_Exibir_Titulos_Gerados.Checked Then
                ' Checked means listing titles already sent: a remittance generated with balance
                ' left, or occurrence and baixa records already generated. Unchecked means
                ' pending: never generated with a positive balance, a due-date change not yet
                ' sent, or a baixa not yet sent.
                filtros += " AND ((((X_GEROU_REMESSA = 1) OR (X_GEROU_REMESSA_OCORRENCIA = 1)) AND X_GEROU_REMESSA_OCORRENCIA_BAIXAS = 1) OR (X_GEROU_REMESSA = 1 AND VL_SALDO > 0) OR (COALESCE(X_GERAR_OCORRENCIA_BAIXA,0) = 1 AND X_GEROU_REMESSA_OCORRENCIA_BAIXAS = 1))"
            Else
                filtros += " AND ((X_GEROU_REMESSA = 0 AND VL_SALDO > 0) OR (X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO = 1 AND X_GEROU_REMESSA_OCORRENCIA = 0) OR (X_GEROU_REMESSA_OCORRENCIA_BAIXAS = 0 AND COALESCE(X_GERAR_OCORRENCIA_BAIXA,0) = 1))"
            End If

            filtros += Filtro_Data_Remessa()
            filtros_insert += Filtro_Data_Remessa()

            '================
            ' Faz Insert
            '================
            'Limpa o pesquisado
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's rows are removed, and this happens before the insert so a rerun
            ' does not duplicate titles.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario)


            Avalista = ""

            'Primeiro faço para ver se tem Avalista, caso não tenha, pego o valor da filial
            frm_Principal.st_Status.Text = "Aguarde... Verificando Cedente Avalista."
            Application.DoEvents()

            ' Reads the guarantor configured on the convenio; what it returns decides the
            ' CD_AVALISTA column below.
            Avalista = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CEDENTE_AVALISTA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio)


            'Ajuste, em vez de criar a observação de vencimento na temporário, estou pois direto no titulo, e faço a cópia na temporária,
            'desta forma o que é pego no arquivo físico é baseado na tabela temporária, já, o que exibe no Consultar Arquivo é baseado no titulo.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
            Application.DoEvents()

            comando = New StringBuilder()
            With comando
                ' Columns are matched to the SELECT list by position, so NUMERO_NOTA receives
                ' NR_NUMERO_NFSE; both lists must change together.
                .AppendLine("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_REMESSA (CD_FILIAL,            CD_CONVENIO,       CD_USUARIO,                                                                CD_AVALISTA,          DS_FILIAL, CD_LANCAMENTO, DS_ORIGEM, DT_VENCIMENTO, VL_PARCELA, NR_PARCELA, NR_PARCELAS, CD_CARTEIRA,         DS_CARTEIRA_ABREVIACAO,         DS_CARTEIRA,         CD_ENTIDADE,         DS_ENTIDADE, NR_DOCUMENTO, VL_SALDO,         PR_MULTA_BOLETO,         PR_JUROS_BOLETO,         PR_DESC_BOLETO,         NR_DIAS_PROTESTO, X_BAIXAR, NR_NOSSO_NUMERO, DT_EMISSAO, DT_GERACAO_REMESSA, NR_DIAS_AVENCER, NR_CHAVE_NFE, NUMERO_NOTA, VL_NOTA, DT_EMISSAO_NOTA, X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, X_GERAR_OCORRENCIA_BAIXA,         NR_BYTE_NOSSO_NUMERO,         NR_DIAS_DESCONTO_BOLETO ) ")
                ' Convenio and user code go in as literals. A numeric Avalista such as 15 is
                ' written as the constant 15 for every row; otherwise the text CD_AVALISTA selects
                ' each source row's own column.
                .AppendLine(String.Format("     SELECT                                     CD_FILIAL, {0}, {1}, {2}, REMESSA.DS_FILIAL, CD_LANCAMENTO, DS_ORIGEM, DT_VENCIMENTO, VL_PARCELA, NR_PARCELA, NR_PARCELAS, CD_CARTEIRA, REMESSA.DS_CARTEIRA_ABREVIACAO, REMESSA.DS_CARTEIRA, REMESSA.CD_ENTIDADE, REMESSA.DS_ENTIDADE, NR_DOCUMENTO, VL_SALDO, REMESSA.PR_MULTA_BOLETO, REMESSA.PR_JUROS_BOLETO, REMESSA.PR_DESC_BOLETO, REMESSA.NR_DIAS_PROTESTO, X_BAIXAR, NR_NOSSO_NUMERO, DT_EMISSAO, DT_GERACAO_REMESSA, NR_DIAS_AVENCER, NR_CHAVE_NFE, NR_NUMERO_NFSE, VL_NOTA, DT_EMISSAO_NOTA, X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO, X_GERAR_OCORRENCIA_BAIXA, REMESSA.NR_BYTE_NOSSO_NUMERO, REMESSA.NR_DIAS_DESCONTO_BOLETO", Convenio, Codigo_Usuario, IIf(IsNumeric(Avalista), Avalista, "CD_AVALISTA")))
                .AppendLine("       FROM SRE_FINANCEIRO_BOLETOS_REMESSA_OCORRENCIA_ALL REMESSA")
                .AppendLine("  LEFT JOIN SRE_FINANCEIRO_BOLETOS_CONVENIO               CONVENIO ON CONVENIO.CD_CONVENIO = REMESSA.CD_CONVENIO ")
                ' The joined CONVENIO also has CD_CONVENIO, so both column names are prefixed with
                ' the REMESSA alias by plain text replacement. For example, (CD_CONVENIO = 5)
                ' becomes (REMESSA.CD_CONVENIO  = 5); the extra space is harmless.
                .AppendLine(String.Format("      WHERE {0}", filtros.Replace("CD_CONVENIO", "REMESSA.CD_CONVENIO ").Replace("CD_ENTIDADE", "REMESSA.CD_ENTIDADE ")))


                CnBanco.Execute(.ToString())


                ' The builder is emptied after execution, so its text is not reused.
                .Clear()
            End With


            'Ajusta o valor para adiantamento
            Atualiza_Valor_Adiantamento()

            Carrega_Grid()

            ' After a fresh load nothing is selected yet, so the to-generate totals start at zero.
            lbl_VlGerar.Text = "0,00"
            lbl_NrDocumentos.Text = "0,00"

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


End Class
