''' <summary>
''' Shared helpers that point Crystal Reports documents at the configured database and then either
''' print them on the user's default DANFE printer or show them in an MDI viewer form. They also
''' check whether a report file is new-model and build SQL filter text from form controls. Both
''' output paths call ConfigurarConexao before printing or displaying, so every table uses the same
''' server, database and login.
''' </summary>
Public Class UtilitariosRelatorio


    ''' <summary>
    ''' Fills one ConnectionInfo, taking server and database from Variaveis and user and password
    ''' from ConexaoBd, with integrated security off. It copies that into each table's logon info
    ''' and then into the document-wide logon.
    ''' </summary>
    Private Shared Sub ConfigurarConexao(ByRef relatorio As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        Dim conexao As New CrystalDecisions.Shared.ConnectionInfo

        conexao.IntegratedSecurity = False
        conexao.ServerName = Variaveis.Ds_ServerName_Relatorio
        conexao.DatabaseName = Variaveis.Ds_DatabaseName_Relatorio
        conexao.UserID = ConexaoBd.User_DB
        conexao.Password = ConexaoBd.Senha_DB


        With relatorio.Database
            Dim tbLogon As New CrystalDecisions.Shared.TableLogOnInfo

            For Each tb As CrystalDecisions.CrystalReports.Engine.Table In .Tables
                ' The table's current logon info is reused so only its connection changes, and it
                ' is then applied back to the table.
                tbLogon = tb.LogOnInfo
                tbLogon.ConnectionInfo = conexao
                tb.ApplyLogOnInfo(tbLogon)
            Next

        End With

        relatorio.SetDatabaseLogon(conexao.UserID, conexao.Password, conexao.ServerName, conexao.DatabaseName)

    End Sub

    Public Shared Sub ImpressaoDiretaRelatorio(relatorio As CrystalDecisions.CrystalReports.Engine.ReportDocument, codigoUsuario As Integer)

        ' The user record is loaded first because the target printer comes from its
        ' ImpressoraPadraoDanfe value.
        Dim usuarioBanco = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(codigoUsuario)

        ' Unlike ExibirRelatorio, this configures the connection before the FileName check, even
        ' when nothing is printed.
        ConfigurarConexao(relatorio)

        If Not String.IsNullOrEmpty(relatorio.FileName) Then

            ' Printing happens only when the user has ImpressoraPadraoDanfe set, and on that
            ' printer. True collates the copies.
            If Not String.IsNullOrEmpty(usuarioBanco.ImpressoraPadraoDanfe) Then

                ' The dialog is never shown; it only supplies default PrinterSettings for the copy
                ' count and page range.
                Dim pd As New PrintDialog

                relatorio.PrintOptions.PrinterName = usuarioBanco.ImpressoraPadraoDanfe

                relatorio.PrintToPrinter(pd.PrinterSettings.Copies, True, pd.PrinterSettings.FromPage, pd.PrinterSettings.ToPage)

            End If

        End If

    End Sub

    Public Shared Sub ExibirRelatorio(ByRef relatorio As CrystalDecisions.CrystalReports.Engine.ReportDocument, titulo As String)

        ' When the report's FileName is empty, this form is created but never shown.
        Dim frmRelatorio As New frm_Relatorio_Padrao(False)

        If Not String.IsNullOrEmpty(relatorio.FileName) Then

            ConfigurarConexao(relatorio)

            With frmRelatorio
                ' The title travels in Tag while the caption stays fixed. The form becomes an MDI
                ' child of frm_Principal and opens maximized.
                .Tag = titulo
                .KeyPreview = True
                .btn_Grupo.Checked = True
                .Text = "Impressão - Relatório"
                .Viewer.ReportSource = relatorio
                .Activate()
                .Focus()
                .MdiParent = frm_Principal
                .WindowState = FormWindowState.Maximized
                frmRelatorio.Show()
            End With

        End If

    End Sub

    ''' <summary>
    ''' Verifica se o relatório é um modelo novo.
    ''' </summary>
    ''' <param name="nomeRelatorio">Nome do relatório a ser verificado.</param>
    ''' <returns>Retorna True para relatórios de modelo novo.</returns>
    ''' <remarks>Retorna False para relatórios de modelo antigo.</remarks>
    Public Shared Function VerificarRelatorioPadraoNovo(nomeRelatorio As String) As Boolean

        Dim relatorio As New CrystalDecisions.CrystalReports.Engine.ReportDocument


        ' Report files live under rpt\grafico in the application folder with a .lay extension. A
        ' report counts as new-model when it declares at least one parameter field.
        relatorio.Load($"{My.Application.Info.DirectoryPath}\rpt\grafico\{nomeRelatorio}.lay")

        Return relatorio.ParameterFields.Count > 0

    End Function

    ''' <summary>
    ''' Visits nested Panels first, then the TextBoxes directly inside controle, and returns a
    ''' string of " AND ..." clauses meant to be appended to an existing WHERE. Controls inside
    ''' other container types are not visited.
    ''' </summary>
    Public Shared Function RetornarFiltros(ByRef controle As Control) As String

        Dim sqlFiltro = ""

        For Each painel As Panel In controle.Controls.OfType(Of Panel)()
            sqlFiltro += RetornarFiltros(painel)
        Next

        For Each texto As TextBox In controle.Controls.OfType(Of TextBox)()

            ' Tag holds the column name, and boxes with no text or no tag add nothing.
            If texto.Text <> "" AndAlso Not texto.Tag = "" Then

                ' DS_ is checked before CD_, so a tag containing both is treated as text. Example:
                ' Tag DS_NOME with text A'B gives AND DS_NOME = 'A''B'.
                If texto.Tag.ToString.Contains("DS_") Then
                    sqlFiltro += $" AND {texto.Tag} = '{texto.Text.Replace("'", "''")}'"
                ElseIf texto.Tag.ToString.Contains("CD_") Then
                    ' Values may be separated by ; or , and every part must be numeric, or the box
                    ' is skipped. So "1;2" gives AND CD_X in (1,2), while "1;" adds nothing
                    ' because the empty part is not numeric.
                    If texto.Text.Split(";"c, ","c).All(Function(valor) IsNumeric(valor)) Then
                        sqlFiltro += $" AND {texto.Tag} in ({texto.Text.Replace(";", ",")})"
                    End If
                End If

            End If

        Next

        Return sqlFiltro

    End Function

End Class
