' Runs this form's customer-history searches, one method per record kind: service requisitions,
' service-order services, contracts and advances. Each method builds a WHERE clause from the
' filter text boxes and asks Set_Data_Pesquisa to fill its own dataset from a database view. It
' then binds that dataset through its BindingSource to its grid and to the shared nav_Bar. Because
' nav_Bar takes the BindingSource of whichever search ran last, it pages only that grid. Status
' text on frm_Principal and the Loading_Inicia/Loading_Fim pair frame each search, and exceptions
' go to Trata_Erros.
Imports ADODB
Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

#Region "Rotina das Pesquisas de Todas as Guias"

    ''' <summary>
    ''' Filters the requisition-services view by company for non-admin users, by entity, by one or
    ''' more branches and by an emission-date range, then shows the rows in dgv_Requisicao_Servicos.
    ''' </summary>
    Private Sub Requisicao_Servicos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisição - Serviços."
            ' DoEvents lets the new status text paint before the query blocks the UI thread.
            Application.DoEvents()

            ' The seed condition gives every later clause something to join with " AND ", so no
            ' branch has to check whether it is the first condition.
            Dim SQL As String = "(CD_REQUISICAO > 0)"

            'não for adm, pega apenas da empresa do usuário
            If Variaveis.Codigo_Usuario <> 0 Then
                SQL = SQL + " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            If IsNumeric(txt_Entidade.Text) = True Then
                ' IsNumeric accepts text that CLng may round or overflow on. "12.7" becomes 13,
                ' and a value beyond the Long range throws, which lands in the Catch. Passing the
                ' number through CLng means only the reformatted number reaches the SQL text.
                SQL = SQL + " AND (CD_ENTIDADE = " & CLng(txt_Entidade.Text).ToString() & ")"
            End If

            If Microsoft.VisualBasic.Trim(txt_Filial.Text) <> "" Then
                Dim Lista_Filiais As New List(Of String)
                ' Empty pieces from ";;" or a trailing ";" fail IsNumeric and are skipped. Padded
                ' pieces such as " 2" pass and become "2".
                For Each Item_Filial As String In Split(txt_Filial.Text, ";")
                    If IsNumeric(Item_Filial) Then Lista_Filiais.Add(CLng(Item_Filial).ToString())
                Next
                ' The OR chain is wrapped in its own parentheses so it stays grouped inside the
                ' AND conditions. For example, "1;3" gives "(CD_FILIAL = 1 OR CD_FILIAL = 3)". With no
                ' numeric entry the comparison is to NULL, which matches no row.
                If Lista_Filiais.Count = 0 Then Lista_Filiais.Add("NULL")
                SQL = SQL + " AND (CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Lista_Filiais) & ")"
            End If

            ' The date filter is applied only when both the start and the final date are valid.
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Formatting as yyyy-MM-dd keeps the literal independent of the machine's regional
                ' date settings. The upper bound is the day after the final date, so rows with a
                ' time part on the final day are included.
                SQL = SQL + " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & "DT_EMISSAO < DATEADD(DAY, 1, CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"
            End If

            Dim RsTemp As New ADODB.Recordset

            Loading_Inicia(False)

            ' Emptying the dataset first drops the rows from the previous search of this kind
            ' before the new fill.
            Ds_Requisicao_Servicos.Clear()

            ' The table name passed here is the one read back below. If the fill leaves no table
            ' of that name, Tables returns Nothing, and reading TableName raises an exception that
            ' the Catch handles.
            Set_Data_Pesquisa("SELECT " &
                              "CD_REQUISICAO, " &
                              "CD_SERVICO, " &
                              "DS_SERVICO, " &
                              "VL_UNITARIO, " &
                              "VL_TOTAL" &
                              " FROM DBO.SEL_REQUISICAO_SERVICOS" &
                              " WHERE (" & SQL & ")", Ds_Requisicao_Servicos, "SEL_REQUISICAO_SERVICOS", 0)

            Bs_Requisicao_Servicos.DataSource = Ds_Requisicao_Servicos
            Bs_Requisicao_Servicos.DataMember = Ds_Requisicao_Servicos.Tables("SEL_REQUISICAO_SERVICOS").TableName

            ' The single navigator now points at this search's BindingSource and stops following
            ' the grid it was bound to before.
            nav_Bar.BindingSource = Bs_Requisicao_Servicos

            dgv_Requisicao_Servicos.DataSource = Bs_Requisicao_Servicos

            Loading_Fim(False)

            Dim sm_Mensagem_Rodape As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Reflection supplies the method name, so the error report shows which search failed
            ' without a hand-written label.
            Trata_Erros(ex.Message & vbNewLine _
                      & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name _
                     , Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Requisicao_Servicos, run on the service-order view. Here the entity box is
    ''' matched against CD_CLIENTE rather than CD_ENTIDADE.
    ''' </summary>
    Private Sub Ordem_Servico_Servicos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço - Serviços."
            Application.DoEvents()

            Dim SQL As String = "(CD_ORDEM > 0)"

            'não for adm, pega apenas da empresa do usuário
            If Variaveis.Codigo_Usuario <> 0 Then
                SQL = SQL + " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            If IsNumeric(txt_Entidade.Text) = True Then
                SQL = SQL + " AND (CD_CLIENTE = " & CLng(txt_Entidade.Text).ToString() & ")"
            End If

            If Microsoft.VisualBasic.Trim(txt_Filial.Text) <> "" Then
                Dim Lista_Filiais As New List(Of String)
                For Each Item_Filial As String In Split(txt_Filial.Text, ";")
                    If IsNumeric(Item_Filial) Then Lista_Filiais.Add(CLng(Item_Filial).ToString())
                Next
                If Lista_Filiais.Count = 0 Then Lista_Filiais.Add("NULL")
                SQL = SQL + " AND (CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Lista_Filiais) & ")"
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' The range is taken on DT_EMISSAO, as in the requisition search. For a final date
                ' D, the upper bound is "less than D plus one day".
                SQL = SQL + " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & "DT_EMISSAO < DATEADD(DAY, 1, CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"
            End If

            Dim RsTemp As New ADODB.Recordset

            Loading_Inicia(False)

            Ds_Ordem_Servico_Servicos.Clear()

            ' Only these ten columns are fetched into the dataset table.
            Set_Data_Pesquisa("SELECT " &
                              "CD_ORDEM, " &
                              "CD_SERVICO, " &
                              "DS_SERVICO, " &
                              "CD_EQUIPAMENTO, " &
                              "DS_EQUIPAMENTO, " &
                              "CD_TECNICO, " &
                              "DS_TECNICO, " &
                              "DS_LISTA_SERVICO, " &
                              "VL_UNITARIO, " &
                              "VL_TOTAL" &
                              " FROM DBO.SEL_ORDEM_SERVICO_SERVICOS" &
                              " WHERE (" & SQL & ")", Ds_Ordem_Servico_Servicos, "SEL_ORDEM_SERVICO_SERVICOS", 0)

            Bs_Ordem_Servico_Servicos.DataSource = Ds_Ordem_Servico_Servicos
            Bs_Ordem_Servico_Servicos.DataMember = Ds_Ordem_Servico_Servicos.Tables("SEL_ORDEM_SERVICO_SERVICOS").TableName

            nav_Bar.BindingSource = Bs_Ordem_Servico_Servicos

            dgv_Ordem_Servico_Servicos.DataSource = Bs_Ordem_Servico_Servicos

            Loading_Fim(False)

            Dim sm_Mensagem_Rodape As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine _
                      & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name _
                     , Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Contracts are filtered only by entity and date. No company or branch clause is added, so the
    ''' user's company and the branch box do not narrow this result.
    ''' </summary>
    Private Sub Contratos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."
            Application.DoEvents()

            Dim SQL As String = "(CD_CONTRATO > 0)"

            If IsNumeric(txt_Entidade.Text) = True Then
                SQL = SQL + " AND (CD_ENTIDADE = " & CLng(txt_Entidade.Text).ToString() & ")"
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' The period is matched against the contract start DT_INICIO. A contract that
                ' began before the start date is left out, even when its DT_FIM falls inside the
                ' period.
                SQL = SQL + " AND (DT_INICIO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & "DT_INICIO < DATEADD(DAY, 1, CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"
            End If

            Dim RsTemp As New ADODB.Recordset

            Loading_Inicia(False)

            Ds_Contratos.Clear()

            Set_Data_Pesquisa("SELECT " &
                              "CD_CONTRATO, " &
                              "DT_INICIO, " &
                              "DT_FIM, " &
                              "DS_ENTIDADE, " &
                              "DS_SERVICO, " &
                              "DS_OBS, " &
                              "CD_SERVICO, " &
                              "CD_INDICE, " &
                              "DS_INDICE" &
                              " FROM DBO.SEL_CONTRATOS_GESTAO" &
                              " WHERE (" & SQL & ")", Ds_Contratos, "SEL_CONTRATOS_GESTAO", 0)

            Bs_Contratos.DataSource = Ds_Contratos
            Bs_Contratos.DataMember = Ds_Contratos.Tables("SEL_CONTRATOS_GESTAO").TableName

            nav_Bar.BindingSource = Bs_Contratos

            dgv_Contratos.DataSource = Bs_Contratos

            Loading_Fim(False)

            Dim sm_Mensagem_Rodape As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine _
                      & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name _
                     , Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Follows the same steps as the searches above. Here the branch clause comes before the entity
    ''' clause, which changes only the text order of the AND conditions, not which rows match.
    ''' </summary>
    Private Sub Adiantamentos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Adiantamentos."
            Application.DoEvents()

            Dim SQL As String = ""

            SQL = "(CD_ID > 0)"

            'não for adm, pega apenas da empresa do usuário
            If Variaveis.Codigo_Usuario <> 0 Then
                SQL = SQL + " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            If Microsoft.VisualBasic.Trim(txt_Filial.Text) <> "" Then
                Dim Lista_Filiais As New List(Of String)
                For Each Item_Filial As String In Split(txt_Filial.Text, ";")
                    If IsNumeric(Item_Filial) Then Lista_Filiais.Add(CLng(Item_Filial).ToString())
                Next
                If Lista_Filiais.Count = 0 Then Lista_Filiais.Add("NULL")
                SQL = SQL + " AND (CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Lista_Filiais) & ")"
            End If

            If IsNumeric(txt_Entidade.Text) = True Then
                SQL = SQL + " AND (CD_ENTIDADE = " & CLng(txt_Entidade.Text).ToString() & ")"
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Advances are dated by DT_LANCAMENTO, using the same next-day upper bound as the
                ' other searches.
                SQL = SQL + " AND (DT_LANCAMENTO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & "DT_LANCAMENTO < DATEADD(DAY, 1, CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"
            End If

            Dim RsTemp As New ADODB.Recordset

            Loading_Inicia(False)

            Ds_Adiantamentos.Clear()

            ' SELECT * means the dataset table carries whatever columns the view exposes. A column
            ' added to the view appears in the fill without any change to this code.
            Set_Data_Pesquisa("SELECT * FROM DBO.SEL_ENTIDADES_ADIANTAMENTOS" &
                              " WHERE (" & SQL & ")", Ds_Adiantamentos, "SEL_ENTIDADES_ADIANTAMENTOS", 0)

            Bs_Adiantamentos.DataSource = Ds_Adiantamentos
            Bs_Adiantamentos.DataMember = Ds_Adiantamentos.Tables("SEL_ENTIDADES_ADIANTAMENTOS").TableName

            nav_Bar.BindingSource = Bs_Adiantamentos
            dgv_Adiantamento.DataSource = Bs_Adiantamentos

            Loading_Fim(False)

            Dim sm_Mensagem_Rodape As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine _
                      & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name _
                     , Me.Name, Nothing)
        End Try
    End Sub

End Class
