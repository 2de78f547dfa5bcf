''' <summary>
''' The NF-e reports of the menu (Inutilizadas, Carta Correção, Status), each opened under its own
''' name by CentraMDIFilho_Relatorio. The filters (branches, status, NF-e status, period) become the
''' report's selection formula; the searches write the chosen codes into ed_Filial, txt_Status and
''' txt_Status_NFe.
''' </summary>
Public Class frm_Rel_NFe

    ''' <summary>
    ''' Sets the defaults for a fresh screen: the first print mode, and a period from day 1 of the
    ''' current month to today. On day 17 of a month this gives day 1 to day 17 of that month, both
    ''' written as dd/MM/yyyy.
    ''' </summary>
    Private Sub frm_Rel_NFe_Load(sender As Object, e As EventArgs) Handles Me.Load
        cmb_Modo_Impressao.SelectedIndex = 0
        txt_DtInicial.Text = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
        txt_DtFinal.Text = Today.ToString("dd/MM/yyyy")
        ' Only the status report filters by status.
        Dim X_Status As Boolean = (Me.Name = "frm_Rel_NFe_Status")
        ' The same eight controls are shown for the status report and hidden for the other two
        ' names. btn_Imprimir_Click uses the same Me.Name test to decide whether status filters
        ' join the formula.
        For Each Controle As Control In {lab_Status, txt_Status, btn_Status, lbl_Status, lab_Status_NFe, txt_Status_NFe, btn_Status_NFe, lbl_Status_NFe}
            Controle.Visible = X_Status
        Next
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' The branch search uses the fixed key frm_Rel_NFe instead of Me.Name, so it is the
            ' same for all three reports. The two status searches differ from each other only by
            ' their frm_Nome key.
            frm_Nome = "frm_Rel_NFe"
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            frm_Nome = "frm_Rel_NFe_Status"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_NFe_Click(sender As Object, e As EventArgs) Handles btn_Status_NFe.Click
        Try
            frm_Nome = "frm_Rel_NFe_Status_NFe"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>"{T.CAMPO} IN [1, 2]" for the numeric codes of a ';' list, or nothing when it holds none.</summary>
    Private Function Filtro_Codigos(ByVal Campo As String, ByVal Texto As String) As String
        Dim Codigos = Codigos_Lista(Texto)
        ' An empty code list returns "", so the filter is left out and every code passes.
        ' Otherwise the clause starts with " AND " so it can be appended after the period clauses.
        ' If the list yields 1 and 3, the result is " AND {T.CD_FILIAL} IN [1, 3]".
        If Codigos.Count = 0 Then Return ""
        Return " AND " & Campo & " IN [" & String.Join(", ", Codigos) & "]"
    End Function

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Both dates must parse before anything else runs. The error icon is always placed on
            ' txt_DtInicial.
            If Not IsDate(txt_DtInicial.Text) OrElse Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Período Inválido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears any icon left by an earlier failed attempt.
            frm_Principal.ErrorProvider.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' These shared values are set before Centra_Relatorio runs. Imp_Estilo is 1 for
            ' "Gráfico" and 2 for any other print mode.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            Imp_Estilo = If(cmb_Modo_Impressao.Text = "Gráfico", 1, 2)
            frm_Chamou_Relatorio = Me.Name
            frm_Chamou = Me.Name

            Dim Inicio As Date = CDate(txt_DtInicial.Text)
            Dim Fim As Date = CDate(txt_DtFinal.Text)
            Dim Tabela, Campo_Data, Layout, Titulo As String
            ' One form class is opened under three names. Any name other than the first two falls
            ' to the status report's table, date field and layout.
            Select Case Me.Name
                Case "frm_Rel_NFe_Inutilizadas"
                    Tabela = "TBL_NFE_INUTILIZADAS" : Campo_Data = "DT_ATUALIZACAO"
                    Layout = "rel_NFe_Inutilizadas.lay" : Titulo = "RELATÓRIO DE INUTILIZAÇÃO DE NF-E."
                Case "frm_Rel_Carta_Correcao"
                    Tabela = "SEL_NOTAS_FATURAMENTO_CARTA_CORRECAO" : Campo_Data = "DT_PROTOCOLO_CCE"
                    Layout = "rel_NFe_Carta_Correcao.lay" : Titulo = "RELATÓRIO DE CARTAS DE CORREÇÃO."
                Case Else
                    Tabela = "SEL_NOTAS_FATURAMENTO" : Campo_Data = "DT_EMISSAO"
                    Layout = "rel_NFe_Status.lay" : Titulo = "RELATÓRIO DE NF-E POR STATUS."
            End Select

            ' Braces are Crystal field syntax. The start bound is midnight and the end bound is
            ' 23:59:59, so the whole final day counts. A start on day 1 of month 5 becomes
            ' DateTime(yyyy, 05, 01, 00, 00, 00).
            Ds_Formula_Relatorio = "{" & Tabela & ".CD_EMPRESA} = " & Codigo_Empresa &
                                   " AND {" & Tabela & "." & Campo_Data & "} >= DateTime(" & Inicio.ToString("yyyy, MM, dd") & ", 00, 00, 00)" &
                                   " AND {" & Tabela & "." & Campo_Data & "} <= DateTime(" & Fim.ToString("yyyy, MM, dd") & ", 23, 59, 59)" &
                                   Filtro_Codigos("{" & Tabela & ".CD_FILIAL}", ed_Filial.Text)
            ' Both status lists are appended with AND, so a note must match each non-empty list.
            If Me.Name = "frm_Rel_NFe_Status" Then
                Ds_Formula_Relatorio &= Filtro_Codigos("{" & Tabela & ".CD_STATUS}", txt_Status.Text) &
                                        Filtro_Codigos("{" & Tabela & ".CD_STATUS_NFE}", txt_Status_NFe.Text)
            End If

            Centra_Relatorio(Layout, Me.Text, Titulo, Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
