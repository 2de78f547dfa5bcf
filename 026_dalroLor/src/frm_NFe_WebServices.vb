' Edits the NF-e web service addresses for one state and environment. Load picks the environment
' from the branch's NF-e configuration and the state from the main window. btn_Pesquisar_Click
' loads the matching rows into Ds_Pesquisa and binds them to the grid. btn_Salvar_Click walks the
' row states of that same table and writes each change through Executar_Comando. Searching again
' replaces the table, so unsaved grid edits are lost.
Imports System.Reflection

''' <summary>
''' Addresses of the NF-e web services by state, service and environment (TBL_NFE_WEBSERVICE:
''' DS_UF, DS_SERVICO, NR_AMBIENTE, DS_URL), the table WS_Endereco reads for layouts before
''' 4.00. The rows of a state and environment are edited in the grid and saved together.
''' </summary>
Public Class frm_NFe_WebServices

    ''' <summary>
    ''' Holds the table last searched. Save looks it up by name, so Save before any search finds no
    ''' table and exits.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet

    Private Sub frm_NFe_WebServices_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmb_Ambiente.Items.AddRange(New Object() {"1 - Produção", "2 - Homologação"})
        ' Environment "1" selects index 0 (Produção); any other value, or an empty result, selects
        ' index 1. The trailing & "" turns a null lookup into an empty string.
        cmb_Ambiente.SelectedIndex = If(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "NR_AMBIENTE", "TBL_NFE_CONFIGURACOES", "CD_FILIAL = " & Val(Codigo_Filial), "", "") & "" = "1", 0, 1)
        txt_UF.Text = frm_Principal.st_UF.Text
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            If Len(Trim(txt_UF.Text)) <> 2 Then
                MsgBox("Informe a UF.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Ds_Pesquisa = New DataSet
            ' Quotes in the state are doubled before going into the SQL text. The environment
            ' number is the combo index plus 1, e.g. index 1 gives 2.
            Set_Data_Pesquisa("SELECT DS_UF, DS_SERVICO, NR_AMBIENTE, DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE DS_UF = '" & Replace(Trim(txt_UF.Text), "'", "''") &
                              "' AND NR_AMBIENTE = " & (cmb_Ambiente.SelectedIndex + 1) & " ORDER BY DS_SERVICO", Ds_Pesquisa, "TBL_NFE_WEBSERVICE")
            Dim tabela = Ds_Pesquisa.Tables("TBL_NFE_WEBSERVICE")
            ' Rows added in the grid take the searched state and environment by default.
            tabela.Columns("DS_UF").DefaultValue = Trim(txt_UF.Text)
            tabela.Columns("NR_AMBIENTE").DefaultValue = cmb_Ambiente.SelectedIndex + 1
            ' AcceptChanges marks the loaded rows Unchanged, so Save writes only edits made
            ' afterwards.
            tabela.AcceptChanges()
            dgv_Pesquisa.DataSource = tabela
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary> Writes the added, changed and removed rows, keyed by state, service and environment. </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            Dim tabela = Ds_Pesquisa.Tables("TBL_NFE_WEBSERVICE")
            If tabela Is Nothing Then Exit Sub
            ' EndEdit commits a cell still being edited, so its value is in the row before row
            ' states are read.
            dgv_Pesquisa.EndEdit()
            ' Deleted rows stay in Rows until AcceptChanges, which is why the Deleted case can
            ' occur. Their values are read through the Original version because the current
            ' version is not available.
            For Each linha As DataRow In tabela.Rows
                Select Case linha.RowState
                    Case DataRowState.Added
                        Executar_Comando("INSERT INTO DBO.TBL_NFE_WEBSERVICE (DS_UF, DS_SERVICO, NR_AMBIENTE, DS_URL) VALUES (?, ?, ?, ?)",
                                         linha("DS_UF"), linha("DS_SERVICO"), linha("NR_AMBIENTE"), linha("DS_URL"))
                    Case DataRowState.Modified
                        ' The WHERE uses the original key values, so a changed service name
                        ' renames the existing row. State and environment are never updated.
                        Executar_Comando("UPDATE DBO.TBL_NFE_WEBSERVICE SET DS_SERVICO = ?, DS_URL = ? WHERE DS_UF = ? AND DS_SERVICO = ? AND NR_AMBIENTE = ?",
                                         linha("DS_SERVICO"), linha("DS_URL"), linha("DS_UF", DataRowVersion.Original), linha("DS_SERVICO", DataRowVersion.Original), linha("NR_AMBIENTE", DataRowVersion.Original))
                    Case DataRowState.Deleted
                        Executar_Comando("DELETE FROM DBO.TBL_NFE_WEBSERVICE WHERE DS_UF = ? AND DS_SERVICO = ? AND NR_AMBIENTE = ?",
                                         linha("DS_UF", DataRowVersion.Original), linha("DS_SERVICO", DataRowVersion.Original), linha("NR_AMBIENTE", DataRowVersion.Original))
                End Select
            Next
            ' Rows are accepted only after every command has run. An error midway skips this line
            ' and goes to Trata_Erros with the states still pending.
            tabela.AcceptChanges()
            MsgBox("Registros Salvos com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Parameters bind by position to the ? marks. Strings become adVarWChar of up to 4000
    ''' characters; every other value is sent as adInteger.
    ''' </summary>
    Private Sub Executar_Comando(ByVal Ds_SQL As String, ByVal ParamArray Valores() As Object)
        Dim comando As New ADODB.Command With {.ActiveConnection = CnBanco, .CommandText = Ds_SQL, .CommandType = ADODB.CommandTypeEnum.adCmdText}
        For Each valor In Valores
            Dim tipo = If(TypeOf valor Is String, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adInteger)
            comando.Parameters.Append(comando.CreateParameter("", tipo, ADODB.ParameterDirectionEnum.adParamInput, If(TypeOf valor Is String, 4000, 0), valor))
        Next
        comando.Execute()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
