' Loads a payroll file into per-user temporary tables and shows the result in a grid. Ler_Arquivo
' first clears the current user's rows from both temporary tables. It then reads the file line by
' line. Ordinary lines are matched to an entity by CPF/CNPJ and inserted as payroll rows. Lines
' starting with "XX" are cost breakdowns, linked through the identity of the most recently
' inserted payroll row. After reading, Carrega_Grid rebinds the grid to the user's temporary rows,
' and Carrega_Imagens gives the toolbar buttons icons from the main form's shared image list.
Imports System.IO
Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are picked by fixed position in frm_Principal.img_Menus. If an index is beyond the
    ''' list's size, the exception goes to Trata_Erros and the buttons after it are left without an
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        '--------------------------------------------------------------------
        ' Carrega Imagens do Menu da Barra
        '--------------------------------------------------------------------
        Try
            '
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(3)    'Executar
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)       'Ajuda
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)  'Sobre
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)        'Sair
            Me.btn_Importar.Image = frm_Principal.img_Menus.Images.Item(20)   'Importar
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)      'Marcar Todos
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)     'Desmarcar Todos
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Parses the file named in ed_Arquivo into TMP_IMPORTAR_FOLHA_PAGAMENTO and
    ''' TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO, rebuilds Centro_Folha, and ends by calling Carrega_Grid.
    ''' Any exception stops the whole import; rows inserted before the failure stay in the temporary
    ''' tables.
    ''' </summary>
    Private Sub Ler_Arquivo()
        Dim oLinha() As String
        Dim w_cpfcnpj, w_debito, w_credito, w_adiantamento, w_transferencia, w_saldo, w_dt_vencimento,
            w_naturalidade, w_tipo_folha, w_centro_custo, w_valor, w_nr_obra, w_comando As String
        Dim w_rs As ADODB.Recordset = Nothing
        Dim w_sr As StreamReader = Nothing
        Dim w_linha As String
        Dim w_id_folha As Long
        Dim w_cd_id_conta As String

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            Loading_Inicia(False)

            ' Only rows for Codigo_Usuario are removed, so another user's pending import is left
            ' as it is; every run starts from empty tables for this user.
            ConexaoBd.CnBanco.Execute("DELETE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)
            ConexaoBd.CnBanco.Execute("DELETE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO WHERE CD_USUARIO = " & Codigo_Usuario)

            w_cpfcnpj = ""
            w_debito = ""
            w_credito = ""
            w_adiantamento = ""
            w_transferencia = ""
            w_saldo = ""
            w_dt_vencimento = ""
            w_naturalidade = ""
            w_tipo_folha = ""
            w_centro_custo = ""
            w_valor = ""
            w_nr_obra = ""
            w_comando = ""

            w_rs = New ADODB.Recordset
            w_rs.ActiveConnection = ConexaoBd.CnBanco
            w_rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            w_sr = New StreamReader(ed_Arquivo.Text, System.Text.Encoding.Default)
            w_linha = ""
            ' Zero means no payroll row has been inserted yet, so breakdown lines that come before
            ' the first matched payroll line are ignored.
            w_id_folha = 0

            Centro_Folha = New List(Of Centro_Custo_Folha)()
            While Not w_sr.EndOfStream
                frm_Principal.st_Status.Text = "Aguarde... Lendo Dados."
                Application.DoEvents()

                w_linha = w_sr.ReadLine

                ' The first two characters decide the record type: "XX" marks a
                ' semicolon-separated breakdown, anything else is a comma-separated payroll line.
                If Mid(w_linha, 1, 2) <> "XX" Then  'Registro de Folha de Pagamento
                    oLinha = Split(w_linha, ",")
                    ' Field 0 is the document, 3 the credit, 6 the balance, 7 the optional due
                    ' date and 8 the optional text stored as DS_RESUMO. A line with fewer than
                    ' seven fields raises an exception that ends the import.
                    w_cpfcnpj = oLinha(0)
                    'Valores
                    w_credito = Replace(oLinha(3), ".", ",")
                    w_saldo = Replace(oLinha(6), ".", ",")

                    ' The file has no debit, advance or transfer values, so these columns are
                    ' always written as zero.
                    w_debito = 0
                    w_transferencia = 0
                    w_adiantamento = 0
                    If oLinha.Length > 7 Then w_dt_vencimento = oLinha(7) Else w_dt_vencimento = ""
                    If oLinha.Length > 8 Then w_naturalidade = oLinha(8) Else w_naturalidade = ""
                    'Verifica se a data é valida
                    If w_dt_vencimento.Length = 8 Then
                        If Integer.Parse(w_dt_vencimento.Substring(4, 4)) > 2000 Then  'O Ano Obrigatoriamente é Maior que 2000
                            w_dt_vencimento = w_dt_vencimento.Substring(4, 4) & w_dt_vencimento.Substring(2, 2) & w_dt_vencimento.Substring(0, 2)
                        Else
                            w_dt_vencimento = ""
                        End If
                    Else
                        w_dt_vencimento = ""
                    End If

                    With w_rs
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                        ' The file's document is compared with the database value after it passes
                        ' through DBO.LIMPAR_CNPJ_ALFANUMERICO; quotes are doubled to keep the
                        ' literal intact.
                        w_comando = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Replace(w_cpfcnpj, "'", "''") & "'"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                             0, w_rs, w_comando)
                        w_comando = String.Empty

                        ' When no entity matches, nothing is inserted for this line.
                        If .RecordCount > 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Temporários - Folha."
                            Application.DoEvents()

                            ' Only when xGeraDDA is set, the account id is looked up for the
                            ' entity; a blank result is written as NULL in CD_ID_CONTA.
                            If xGeraDDA Then w_cd_id_conta = Busca_Campo_Tabela(NameOf(Ler_Arquivo), Me.Name, "CD_ID", "TBL_ANALISE_CREDITO_CONTAS", $"CD_ENTIDADE = {.Fields("CD_ENTIDADE").Value}", "", "")

                            ConexaoBd.CnBanco.Execute(
                                "INSERT INTO DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO(" &
                                "    CD_USUARIO," &
                                "              CD_FUNCIONARIO," &
                                "                        DS_FUNCIONARIO," &
                                "                    DS_RESUMO," &
                                "   VL_CREDITO," &
                                "                                  VL_DEBITO," &
                                "                                  VL_ADIANTAMENTO," &
                                "                                  VL_TRANSFERENCIA," &
                                "                                  VL_SALDO," &
                                "                                  CD_ID_CONTA," &
                                "                                                                 DT_VENCIMENTO" &
                                ")VALUES" &
                                "                                      (" & Codigo_Usuario & ", " &
                                .Fields("CD_ENTIDADE").Value & ", '" &
                                Replace(CStr(.Fields("DS_ENTIDADE").Value), "'", "''") & "', '" &
                                Replace(w_naturalidade, "'", "''") & "', " &
                                Replace(CDbl(w_credito), ",", ".") & ", " &
                                Replace(CDbl(w_debito), ",", ".") & ", " &
                                Replace(CDbl(w_adiantamento), ",", ".") & ", " &
                                Replace(CDbl(w_transferencia), ",", ".") & ", " &
                                Replace(CDbl(w_saldo), ",", ".") & ", " &
                                IIf(String.IsNullOrWhiteSpace(w_cd_id_conta), "NULL", w_cd_id_conta) & ",'" &
                                Replace(w_dt_vencimento, "'", "''") & "')")

                            ' The identity of the row just inserted becomes the parent CD_ID_FOLHA
                            ' for the "XX" lines that follow.
                            w_id_folha = Busca_Identity("TMP_IMPORTAR_FOLHA_PAGAMENTO")
                        End If
                        ' Closing here lets the next iteration reopen the same recordset with a
                        ' new query.
                        .Close()
                    End With
                Else 'Registro desdobramento
                    If w_id_folha > 0 Then
                        ' Field 1 is stored as X_DEBITO, 2 is the cost centre, 3 the work number
                        ' and 4 the amount. CLng throws if the type or cost centre is not numeric.
                        oLinha = Split(w_linha, ";")
                        w_tipo_folha = oLinha(1)
                        w_centro_custo = oLinha(2)
                        ' "000000" means no work number: it becomes an empty string, which
                        ' IsNumeric rejects, so CD_OBRA is written as NULL.
                        w_nr_obra = IIf(oLinha(3) = "000000", String.Empty, oLinha(3)) 'Numero de Obra
                        w_valor = Replace(oLinha(4), ".", ",")
                        'Gravar Desdobramentos
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Temporários - Custo."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute(
                                "INSERT INTO DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO (" &
                                "    CD_USUARIO," &
                                "             CD_ID_FOLHA," &
                                "          X_DEBITO," &
                                "         CD_CENTRO_CUSTO," &
                                "          VL_CUSTO," &
                                "                                 CD_OBRA" &
                                ")VALUES" &
                                "                                             (" & Codigo_Usuario & ", " &
                                w_id_folha & ", " &
                                CLng(w_tipo_folha) & ", " &
                                CLng(w_centro_custo) & ", " &
                                Replace(CDbl(w_valor), ",", ".") & "," &
                                IIf(IsNumeric(w_nr_obra), w_nr_obra, "NULL") & ")")
                        ' One entry is added per breakdown line, so a payroll row with three
                        ' breakdowns appears three times with the same Id_Folha.
                        Centro_Folha.Add(New Centro_Custo_Folha With {.Id_Folha = CInt(w_id_folha)})
                    End If
                End If
            End While

            Loading_Fim(False)

            w_rs = Nothing
            ' The reader is closed before the grid loads; the Finally block closes it again, which
            ' StreamReader tolerates.
            w_sr.Close()

            Call Carrega_Grid()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Releases the reader and any open recordset on error paths as well. On success w_rs
            ' is already Nothing, so the second check does nothing.
            If w_sr IsNot Nothing Then w_sr.Close()
            If w_rs IsNot Nothing AndAlso w_rs.State = ADODB.ObjectStateEnum.adStateOpen Then w_rs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds dgv_Pesquisa to this user's temporary payroll rows in CD_ID order, through
    ''' Ds_Pesquisa and Bs_Pesquisa.
    ''' </summary>
    Private Sub Carrega_Grid()
        '-----------------------------------------------
        ' Busca Dados Conforme Parâmetros Informados
        '-----------------------------------------------
        Dim w_filtro, w_comando As String
        Try
            '
            w_filtro = "(CD_ID > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"
            '
            w_comando = "SELECT CD_ID, " &
                        "CD_USUARIO, " &
                        "CD_FUNCIONARIO, " &
                        "DS_RESUMO, " &
                        "DT_VENCIMENTO," &
                        "DS_FUNCIONARIO, " &
                        "VL_CREDITO, " &
                        "VL_DEBITO, " &
                        "VL_ADIANTAMENTO, " &
                        "VL_TRANSFERENCIA, " &
                        "VL_SALDO, " &
                        "CD_ID_CONTA, " &
                        "'...' AS BTN_CONTA, " &
                        "X_IMPORTAR, " &
                        "'Remover' AS X_EXCLUIR " &
                        "FROM DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO " &
                        "WHERE (" & w_filtro & ") " &
                        "ORDER BY CD_ID"
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Loading_Inicia(False)
            '
            Ds_Pesquisa.Clear()
            ' The table name passed here must match the one read back for DataMember, or the
            ' Tables lookup returns Nothing and the binding fails.
            Call Set_Data_Pesquisa(w_comando, Ds_Pesquisa, "TMP_IMPORTAR_FOLHA_PAGAMENTO", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_IMPORTAR_FOLHA_PAGAMENTO").TableName
            '
            Call Ordenar_Dados_Configuracao_Usuario(Bs_Pesquisa)
            '
            Me.dgv_Pesquisa.DataSource = Bs_Pesquisa
            '
            If Me.dgv_Pesquisa.RowCount = 0 Then
                ' An empty result is reported to the user, and the rest of the method still runs.
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
            End If
            '
            Call Loading_Fim(False)
            '
            Bs_Pesquisa.MoveFirst()

            w_filtro = String.Empty
            w_comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
