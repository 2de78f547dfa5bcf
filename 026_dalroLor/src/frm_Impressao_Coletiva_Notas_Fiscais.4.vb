' Collects the invoices ticked in the grid and starts printing them. Relatorio_Danfe empties the
' current user's temporary DANFE tables. It then takes each ticked row whose return status is
' "100" and calls the origin-specific data routine, the barcode routine and Arquivo_XML_FTP for
' it. It ORs the CD_LANCAMENTO values into one formula and chooses a layout from the row count and
' a branch setting. Relatorio finds the report file name from the series or the branch, then
' builds a similar formula over NF, NFS and NFSE rows. Both methods set the shared
' Ds_Formula_Relatorio and frm_Chamou before calling Centra_Relatorio.
Imports System.Data.OleDb
Imports ADODB

Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

#Region "Danfe"

    ''' <summary>
    ''' The three parameters are used as working variables: each qualifying row overwrites them
    ''' before they are read, so the caller's values only survive if no row qualifies.
    ''' </summary>
    Private Sub Relatorio_Danfe(Nr_Chave_NFE As String, Nr_Documento As String, Cod_Lancamento_NF As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            lbl_NrDanfe_Impressas.Text = ""
            ' ContDanfe later chooses between the single and the grouped layout, and DanfeImpresso
            ' decides whether any report is opened at all.
            Dim ContDanfe As Long = 0
            Dim DanfeImpresso As Boolean = False

            ' Resetting the formula lets the first qualifying row open the clause with "(" rather
            ' than appending " OR".
            Ds_Formula_Relatorio = ""

            'Grava as Alterações Realizadas nas Tabelas
            If dgv_Nota.IsCurrentCellDirty Or Ds_Nota.HasChanges Then
                ' Commits a pending cell edit so that a checkbox the user just toggled in
                ' X_IMPRIMIR is visible to the loop below.
                dgv_Nota.EndEdit()
                Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges()
            End If

            ' The five DELETEs filter on Codigo_Usuario, so only this user's rows are removed and
            ' other users' rows stay. They run before any generation, so the report filter built
            ' below sees only this batch.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            'Limpa Tabelas Temporárias
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            For I As Integer = 0 To dgv_Nota.RowCount - 1
                ' A row qualifies only when X_IMPRIMIR is 1 and CD_STATUS_NFE_RETORNO reads "100".
                ' The DBNull test comes first because AndAlso stops before comparing a null value.
                If Not IsDBNull(dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value) AndAlso
                   dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value = 1 AndAlso
                   Convert.ToString(dgv_Nota.Rows(I).Cells("CD_STATUS_NFE_RETORNO").Value) = "100" Then

                    Nr_Chave_NFE = dgv_Nota.Rows(I).Cells("NR_CHAVE_NFE").Value
                    Nr_Documento = dgv_Nota.Rows(I).Cells("NR_DOCUMENTO").Value
                    Cod_Lancamento_NF = dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value
                    Dim STATUS_NOTA As String = dgv_Nota.Rows(I).Cells("CD_STATUS_NFE_RETORNO").Value.ToString()
                    Dim ORIGEM_NOTA As String = dgv_Nota.Rows(I).Cells("DS_ORIGEM_NF").Value.ToString()

                    ' Rows with origin "NFV" go to GerarDadosDanfe, and every other origin goes to
                    ' GerarDadosDanfeOutrasNotas; both receive the row's CD_LANCAMENTO.
                    If ORIGEM_NOTA = "NFV" Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Faturamento."
                        Application.DoEvents()

                        GerarDadosDanfe(Cod_Lancamento_NF, False)
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Notas Emitidas."
                        Application.DoEvents()

                        GerarDadosDanfeOutrasNotas(Cod_Lancamento_NF, False)
                    End If

                    Dim Obj_Nfe As New nfe()
                    If STATUS_NOTA = "100" Then
                        ' The image path depends only on Sessao_ID, so every qualifying row writes
                        ' to the same file name.
                        Obj_Nfe.Gera_Codigo_BarraNFE(Nr_Chave_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")
                    End If

                    If STATUS_NOTA = "100" Then
                        ' frm_Chamou carries the "_Danfe" suffix when Arquivo_XML_FTP and the
                        ' later report call run.
                        frm_Chamou = Me.Name & "_Danfe"
                        Arquivo_XML_FTP(False, dgv_Nota.Rows(I).Cells("CD_CLIENTE").Value, Nr_Chave_NFE, dgv_Nota.Rows(I).Cells("NR_DOCUMENTO").Value, Cod_Lancamento_NF)
                    Else
                        frm_Chamou = Me.Name & "_Pre_Danfe"
                    End If

                    ' Example: rows with lancamentos 501 and 502 give
                    ' "({TMP_NFE_DANFE.CD_LANCAMENTO} = 501 OR {TMP_NFE_DANFE.CD_LANCAMENTO} =
                    ' 502". The parenthesis is closed after the loop.
                    If Trim(Ds_Formula_Relatorio) = "" Then
                        Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                    Else
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                    End If

                    ContDanfe += 1
                    DanfeImpresso = True
                    ' Holds only the origin of the last qualifying row, since each match
                    ' overwrites it.
                    _impressaoColetivaOrigemLancamentoProcessando = ORIGEM_NOTA
                End If
            Next

            ' If no row qualified, the method restores the cursor and returns without opening a
            ' report; the status bar keeps its last message.
            If Not DanfeImpresso Then
                Cursor = System.Windows.Forms.Cursors.Default
                Application.DoEvents()

                Exit Sub
            Else
                lbl_NrDanfe_Impressas.Text = ContDanfe
                ' Closes the OR group and adds the user filter. With user 7 the formula ends in ")
                ' AND ({TMP_NFE_DANFE.CD_USUARIO} = 7)", so rows left by other users in the shared
                ' temp table are excluded.
                Ds_Formula_Relatorio = Ds_Formula_Relatorio & ") AND ({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario & ")"

                Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' When X_DANFE_PAI_RET is False for this branch and company, portrait is used: 1
                ' note gives rel_DanfeRetrato.lay and 3 notes give the grouped file. Otherwise a
                ' single note prints in landscape, and several notes show a warning and then fall
                ' back to grouped portrait.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DANFE_PAI_RET", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) = False Then
                    If ContDanfe = 1 Then
                        Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda")
                    Else
                        Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda")
                    End If
                Else
                    If ContDanfe = 1 Then
                        Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda")
                    Else
                        MsgBox("Impressão Múltipla no Formato Paisagem não Disponível!" & vbNewLine &
                               "Será Impresso a Danfe no Formato Retrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda")
                    End If
                End If
            End If

            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' The cursor is restored here too, because an exception skips the reset at the end of
            ' the Try block.
            Cursor = System.Windows.Forms.Cursors.Default
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

    Private Sub Relatorio()
        Try
            ' Index 4 of the combo is rejected up front; the other indexes choose which name
            ' column and source table the formula uses.
            Dim NR_RELATORIO As Integer = cmb_Nome_Arquivos.SelectedIndex

            If NR_RELATORIO = 4 Then
                MsgBox("PARA IMPRESSÃO DE NOTA FISCAL DEVE SER SELECIONADO APENAS UM TIPO DE NOTA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            Dim Nome_Relatorio As String = ""
            ' The series-specific name is looked up only for a numeric series and index 0. An
            ' empty result falls through to the branch-level lookup.
            If IsNumeric(txt_SerieNF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Série."
                Application.DoEvents()

                Select Case cmb_Nome_Arquivos.SelectedIndex
                    Case 0
                        Nome_Relatorio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & txt_SerieNF.Text)
                End Select
            End If

            If Trim(Nome_Relatorio) = "" Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
                Application.DoEvents()

                ' Index 0 reads the sales report name column and indexes 1 to 3 read the "outras"
                ' column; any other index leaves the name empty.
                Select Case cmb_Nome_Arquivos.SelectedIndex
                    Case 0
                        Nome_Relatorio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial)
                    Case 1, 2, 3
                        Nome_Relatorio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOME_NOTA_OUTRAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial)
                End Select
            End If

            ' With no name from the series or the branch, the user is told where to configure it
            ' and nothing prints.
            If Trim(Nome_Relatorio) = "" Then
                MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine &
                       "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = ""
            frm_Chamou = Me.Name

            dgv_Nota.EndEdit()
            Dim changes As DataTable = Ds_Nota.Tables(0).GetChanges
            Dim Build As New OleDb.OleDbCommandBuilder(Dt_Adapter)

            ' A row is included when its species is NF, NFS or NFSE, its document number is
            ' numeric and X_IMPRIMIR is 1; unlike the DANFE path, return status is not checked.
            For I As Long = 0 To dgv_Nota.RowCount - 1
                If Not IsDBNull(dgv_Nota.Rows(I).Cells("DS_ESPECIE_NF").Value) AndAlso
                   (dgv_Nota.Rows(I).Cells("DS_ESPECIE_NF").Value = "NF" Or
                    dgv_Nota.Rows(I).Cells("DS_ESPECIE_NF").Value = "NFS" Or
                    dgv_Nota.Rows(I).Cells("DS_ESPECIE_NF").Value = "NFSE") AndAlso
                   IsNumeric(dgv_Nota.Rows(I).Cells("NR_DOCUMENTO").Value) AndAlso
                   Not IsDBNull(dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value) AndAlso
                   dgv_Nota.Rows(I).Cells("X_IMPRIMIR").Value = 1 Then

                    If Trim(Ds_Formula_Relatorio) = "" Then
                        Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value
                    Else
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value
                    End If
                End If
            Next

            ' For indexes 1 to 3 the field is rewritten, so "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO}
            ' = 10" becomes "{SRE_NOTAS_EMITIDAS.CD_NOTA} = 10". This formula has no parentheses
            ' or user filter.
            Select Case cmb_Nome_Arquivos.SelectedIndex
                Case 1, 2, 3
                    Ds_Formula_Relatorio = Replace(Ds_Formula_Relatorio, "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO}", "{SRE_NOTAS_EMITIDAS.CD_NOTA}")
            End Select

            ' If no row matched, the method returns silently even though the print-settings form
            ' was already shown above.
            If Trim(Ds_Formula_Relatorio) = "" Then
                Exit Sub
            End If

            Centra_Relatorio(Nome_Relatorio, "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
