' Lists the technical support calls stored on a remote database for the current company, shows the
' movement history of the selected call, prints it as a report and lets the user answer it. On
' load the form reads the user's permissions, opens CnBanco_Remoto and loads the company's CNPJ
' into Nr_CNPJ_Empresa. Nr_CNPJ_Empresa then filters every search in Pesquisar. Pesquisar fills
' dgv_Pesquisa, and moving through that grid calls Pesquisar_Detalhes, which reuses
' CnBanco_Remoto's connection string to fill dgv_Pesquisa_Detalhes. Relatorio prints the selected
' call through a Crystal Reports document that uses its own configured login. The toolbar buttons
' send configured keys, so clicks and shortcuts both go through the form's KeyDown handler.
Imports Mivorio.Empresarial.Bibliotecas
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frm_Chamada_Tecnica
    ''' <summary>
    ''' Bound to the remote connection and set to a client cursor in Conexao_Remota, and closed in
    ''' FormClosed if still open.
    ''' </summary>
    Private TbChamado As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. FormClosing reads its X_Alterar field, so Load
    ''' must run before the form can close cleanly.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Company CNPJ after it has passed through clsCrypto. Pesquisar matches it against NR_CPFCNPJ,
    ''' so it must be loaded before any search.
    ''' </summary>
    Private Nr_CNPJ_Empresa As String
    Private CnBanco_Remoto As New ADODB.Connection
    ''' <summary>
    ''' Gate for dgv_Pesquisa_SelectionChanged. It is False while Pesquisar rebinds the grid, so
    ''' rebinding does not fire one detail query per selection change.
    ''' </summary>
    Private X_Pesquisou As Boolean = False

    ''' <summary>
    ''' Opens CnBanco_Remoto against the CSQ catalog, using the server, user and password read by
    ''' Configuracao_Programa. Returns False after reporting any error, and Carregado_Dados_Iniciais
    ''' then closes the form.
    ''' </summary>
    Private Function Conexao_Remota() As Boolean
        Try
            Dim Ds_Conexao As String = ""

            Ds_Conexao = "Provider=SQLOLEDB.1;Password = " & Configuracao_Programa("ChamadaTecnica.Senha") & ";Persist Security Info = True; User ID = " & Configuracao_Programa("ChamadaTecnica.Usuario") & ";" & _
                "Initial Catalog = CSQ; Data Source = " & Configuracao_Programa("ChamadaTecnica.Servidor")
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Abrindo Conexão Servidor Remoto."
            Application.DoEvents()
            ' State 1 is adStateOpen. ADO rejects changes to ConnectionString on an open
            ' connection, so the connection is closed first when this is called again.
            If CnBanco_Remoto.State = 1 Then CnBanco_Remoto.Close()

            ' Both timeouts are in seconds. This allows two minutes to connect and two minutes per
            ' command on the remote server.
            CnBanco_Remoto.ConnectionTimeout = 120
            CnBanco_Remoto.CommandTimeout = 120
            CnBanco_Remoto.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            CnBanco_Remoto.ConnectionString = Ds_Conexao
            CnBanco_Remoto.Open()
            Ds_Conexao = String.Empty

            ' TbChamado shares this connection and also uses a client-side cursor.
            TbChamado.ActiveConnection = CnBanco_Remoto
            TbChamado.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Assigns icons by fixed position from frm_Principal.img_Menus. Any reordering of that list
    ''' changes which picture each button shows. A missing index is reported through Trata_Erros and
    ''' does not stop Load.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '===============================================================================
            'NESTE .VB INICIALIZO OS PROCEDIMENTOS DE USO COMUM FORMULÁRIOS.
            '===============================================================================
            nav_Bar_Faturamento.ImageList = frm_Principal.img_Menus
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            ' Index 126 is far beyond the standard buttons' indices 0 to 9, so the image list must
            ' hold at least 127 images.
            btn_Responder.Image = frm_Principal.img_Menus.Images.Item(126)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the call selected in dgv_Pesquisa. Once the report window is shown, ownership of
    ''' Rp_Relatorio moves to that window's Disposed handler. The Finally block disposes the
    ''' document only when X_Exibido is still False, including the early Exit Sub paths.
    ''' </summary>
    Private Sub Relatorio()
        Dim Rp_Relatorio As New ReportDocument
        Dim Nm_Relatorio As String
        Dim Ds_Relatorio As String
        Dim Tt_Relatorio As String
        Dim X_Exibido As Boolean = False
        Try
            ' Exit Sub inside the Try still runs Finally, so the unused ReportDocument is disposed
            ' here too.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '===============================================================================
            'CONFIGURO A FORMULA DE SELEÇÃO DO RELATÓRIO.
            '===============================================================================
            Ds_Formula_Relatorio = "{SEL_CHAMADOS.CD_CHAMADO} = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CHAMADO").Value
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()
            ' Non-numeric zoom values fall back to 120, which is later passed to Viewer.Zoom.
            If Not IsNumeric(Nr_Zoom) Then
                Nr_Zoom = "120"
            End If
            Nm_Relatorio = "rel_Chamada_Tecnica.lay"
            Tt_Relatorio = "DADOS DA CHAMADA TÉCNICA."
            Ds_Relatorio = "Relatório de Chamada Técnica"

            '===============================================================================
            'BUSCO SE A PESSOA TEM LAYOUT PARA O FORMULÁRIO CASO CONTRÁRIO COLOCO O PADRÃO ORIGINAL
            '===============================================================================
            If Configura_Relatorio(Imp_Estilo, Nm_Relatorio) <> "" Then
                Rp_Relatorio.FileName = Configura_Relatorio(Imp_Estilo, Nm_Relatorio)
            Else
                dalroLor.frm_Principal.st_Status.Text = "Pronto. Impressão Cancelada."
                Exit Sub
            End If
            Call Loading_Inicia(False)
            Dim frm_Relatorio As New frm_Relatorio_Padrao
            frm_Relatorio.Tag = Nm_Relatorio
            Tt_Relatorio = StrConv(Tt_Relatorio, VbStrConv.ProperCase)
            frm_Relatorio.KeyPreview = True
            frm_Relatorio.btn_Grupo.Checked = True
            frm_Relatorio.Text = "Impressão - " & Tt_Relatorio
            frm_Relatorio.Viewer.DisplayGroupTree = False

            '===============================================================================
            'CONFIGURO O SERVIDOR, DATABASE, USUÁRIO E SENHA QUE VAI CONECTAR
            '===============================================================================
            Dim Crystal_ConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo
            Crystal_ConnectionInfo.IntegratedSecurity = False
            Crystal_ConnectionInfo.ServerName = Configuracao_Programa("ChamadaTecnicaRelatorio.Servidor")
            Crystal_ConnectionInfo.DatabaseName = "CSQ"
            Crystal_ConnectionInfo.UserID = Configuracao_Programa("ChamadaTecnicaRelatorio.Usuario")
            Crystal_ConnectionInfo.Password = Configuracao_Programa("ChamadaTecnicaRelatorio.Senha")
            '===============================================================================
            'PASSO OS DADOS DE CONEXÃO PRO RELATÓRIO SE CONECTAR
            '===============================================================================
            If Trim(Ds_Formula_Relatorio) <> "" Then
                Rp_Relatorio.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio
            End If

            ' Formula text must be a quoted literal, so embedded apostrophes are doubled, e.g. A'B
            ' becomes 'A''B'.
            Rp_Relatorio.DataDefinition.FormulaFields.Item("Nome_Empresa").Text = "'" & Replace(frm_Principal.st_Empresa.Text, "'", "''") & "'"
            Rp_Relatorio.DataDefinition.FormulaFields.Item("Titulo_Relatorio").Text = "'" & Replace(Ds_Relatorio, "'", "''") & "'"

            Dim TbDB As CrystalDecisions.CrystalReports.Engine.Database = Rp_Relatorio.Database
            Dim Clg_Tabelas As CrystalDecisions.CrystalReports.Engine.Tables = TbDB.Tables
            Dim Crystal_LogInfo As New CrystalDecisions.Shared.TableLogOnInfo

            ' Each table in the layout gets the same connection info. Otherwise a table keeps the
            ' server saved in the layout file.
            For Each Crystal_Tabela As CrystalDecisions.CrystalReports.Engine.Table In Clg_Tabelas
                Crystal_LogInfo = Crystal_Tabela.LogOnInfo

                Crystal_LogInfo.ConnectionInfo = Crystal_ConnectionInfo
                Crystal_Tabela.ApplyLogOnInfo(Crystal_LogInfo)

            Next

            Rp_Relatorio.SetDatabaseLogon(Crystal_ConnectionInfo.UserID, Crystal_ConnectionInfo.Password, Crystal_ConnectionInfo.ServerName, Crystal_ConnectionInfo.DatabaseName)

            ' Both dates are written between quotes as they stand on frm_Principal, with no
            ' escaping.
            Rp_Relatorio.DataDefinition.FormulaFields.Item("DT_INICIAL").Text = "'" & frm_Principal.Dt_Inicial_Relatorios & "'"
            Rp_Relatorio.DataDefinition.FormulaFields.Item("DT_FINAL").Text = "'" & frm_Principal.Dt_Final_Relatorios & "'"
            frm_Relatorio.Viewer.ReportSource = Rp_Relatorio
            frm_Relatorio.Viewer.Zoom(Nr_Zoom)
            '===============================================================================
            'VERIFICO SE EXISTE ALGUMA TELA COM O NOME DO RELATÓRIO ABERTO
            '===============================================================================
            Dim Achou As Boolean = False
            For Each Ctl_Objeto As Control In frm_Relatorio.Controls
                If TypeName(Ctl_Objeto) = "CrystalReportViewer" Then
                    If frm_Chamou_Relatorio <> "" Then
                        frm_Relatorio.Name = frm_Chamou_Relatorio & "_CrystalReportViewer"
                    Else
                        frm_Relatorio.Name = frm_Chamou & "_CrystalReportViewer"
                    End If
                    Achou = True
                    Exit For
                End If
            Next
            '===============================================================================
            'SE ENCONTROU ELE IRA FECHAR A TELA PARA ABRIR UM NOVA POSTERIORMENTE
            '===============================================================================
            If Achou Then
                For Each Frm_Pesquisa As Form In frm_Principal.MdiChildren
                    If Frm_Pesquisa.Name <> "" Then
                        If Frm_Pesquisa.Name = frm_Relatorio.Name Then
                            For Each Ctl_Objeto As Control In Frm_Pesquisa.Controls
                                If TypeName(Ctl_Objeto) = "CrystalReportViewer" Then
                                    Try
                                        Frm_Pesquisa.Dispose()
                                        Exit For
                                    Catch ex As Exception
                                        Exit For
                                    End Try
                                End If
                            Next
                        End If
                    End If
                Next
            End If
            frm_Relatorio.MdiParent = frm_Principal
            frm_Relatorio.WindowState = System.Windows.Forms.FormWindowState.Maximized
            frm_Relatorio.Show()
            X_Exibido = True
            ' The closure holds Rp_Relatorio, so the document stays open while the viewer is
            ' displayed and is released when the window is disposed.
            AddHandler frm_Relatorio.Disposed, Sub(s, a)
                                                   Rp_Relatorio.Close()
                                                   Rp_Relatorio.Dispose()
                                               End Sub
            ' One PDF per session ID. The previous file is deleted first so that each print
            ' replaces it.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
            End If
            Rp_Relatorio.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        Finally
            If Not X_Exibido Then
                Rp_Relatorio.Close()
                Rp_Relatorio.Dispose()
                Rp_Relatorio = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets AutoGenerateColumns to False on both grids. When they are bound, only the designer's
    ''' columns appear, matched by DataPropertyName.
    ''' </summary>
    Private Sub Alinha_Header()
        '===============================================================================
        'NESTE .VB INICIALIZO OS PROCEDIMENTOS DE USO PRA ALINHAM O CABEÇALHOS DO FORMULÁRIOS.
        '===============================================================================
        Try
            dgv_Pesquisa.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Pesquisa_Detalhes.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets and the remote connection only when their State is 1 (open), then
    ''' hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbChamado.State = 1 Then TbChamado.Close()
            TbChamado = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            If CnBanco_Remoto.State = 1 Then CnBanco_Remoto.Close()
            Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the save prompt only for users with the X_Alterar permission, and treats a disabled
    ''' Edit button as a record in edit mode.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                   MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.OkCancel,
                                   My.Application.Info.Title)
                        ' Cancel keeps the form open and returns at once, so the error provider
                        ' check below does not override that result.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        ' If the user says No, pending validation marks are cleared. When the MDI
                        ' parent is closing, the form is disposed right away.
                        Case MsgBoxResult.No
                            dalroLor.frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Any other outcome lets Verifica_ErrorProvider decide whether validation errors
                ' still block closing.
                e.Cancel = Verifica_ErrorProvider(Me, dalroLor.frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the pressed key with configurable key codes. e.Shift = 0 means the Shift modifier
    ''' is not held. The toolbar buttons send these same keys, so both routes run the same action.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            '===============================================================================
            'CASO A PESSOA ESTEJA OLHANDO A TELA E CLICAR ALT+TECLA QUE ESTA NO MENU EXECUTO O QUE ESTA MANDADO.
            '===============================================================================
            '===============================================================================
            'CASO CLICAR EM SAIR DA TELA ELE FECHA
            '===============================================================================

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            ' The search branch has no Exit Sub, so the checks below still run, though a single
            ' key matches only one code.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                Call Pesquisar()
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_CAMPOS", "")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Chamada_Tecnica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Esc (27) closes the form, and Enter (13) is passed to Enter_Tab.
            Select Case Asc(e.KeyChar)
                Case 27
                    Me.Close()
                Case 13
                    Call Enter_Tab(Me, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be read before anything can trigger FormClosing, and
    ''' the remote connection and CNPJ must be loaded before the combo boxes are set.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Get_Permissao_Usuario(TbPermissoes, Me)
        Call Dicas_BarraMenu(Me, bar_Menu)
        Call Dicas_BarraMenu(Me, nav_Bar_Faturamento)
        Call Carrega_Imagens()
        Call Carrega_Configuracoes_Formulario(Me)
        Call Cria_TxtFoco(Me)
        Call Alinha_Header()
        Call Carregado_Dados_Iniciais()

        ' Setting index 1 fires cmb_Campos_SelectedIndexChanged, which enables cmb_Metodo and
        ' clears txt_Texto. With the text empty, the cmb_Metodo change that follows does not
        ' search.
        cmb_Campos.SelectedIndex = 1
        cmb_Metodo.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Opens the remote connection, then reads the company's NR_CNPJCPF by Codigo_Empresa.
    ''' </summary>
    Private Sub Carregado_Dados_Iniciais()
        Dim Obj_Cryptografia As Cryptografia
        Try
            If Not Conexao_Remota() Then Me.Close() : Exit Sub

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando Dados da Empresa."
            Application.DoEvents()
            Nr_CNPJ_Empresa = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
            Obj_Cryptografia = New Cryptografia
            ' The value read from TBL_EMPRESAS is passed through clsCrypto with False, and the
            ' result is what searches compare with NR_CPFCNPJ.
            Nr_CNPJ_Empresa = Obj_Cryptografia.clsCrypto(Nr_CNPJ_Empresa, False)
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando Nome da Empresa."
            Application.DoEvents()
            Call Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause for SEL_CHAMADOS, always limited to the company's CNPJ and to
    ''' CD_CHAMADO greater than 0. It then fills dgv_Pesquisa, newest first.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            Dim Ds_SQL As String
            Dim DtSet_Pesquisa As New DataSet
            Dim BS_Pesquisar As New BindingSource
            ' Apostrophes are removed from the search text because it is placed inside quoted SQL
            ' literals below.
            txt_Texto.Text = Replace(txt_Texto.Text, "'", "")

            Ds_SQL = "(CD_CHAMADO > 0) AND NR_CPFCNPJ = '" & Nr_CNPJ_Empresa & "'"

            ' Each checked status box adds its own AND clause: open is 1, pending is 2 to 4,
            ' finished is 5. X_Todos adds nothing, so it shows every status.
            If X_Aberto.Checked Then
                Ds_SQL = Ds_SQL & " AND (CD_STATUS = 1)"
            End If

            If X_Pendentes.Checked Then
                Ds_SQL = Ds_SQL & " AND (CD_STATUS = 2 OR CD_STATUS = 3 OR CD_STATUS = 4)"
            End If

            If X_Finalizado.Checked Then
                Ds_SQL = Ds_SQL & " AND (CD_STATUS = 5)"
            End If

            If dt_Filtro.Checked Then
                ' The month is padded to two digits, e.g. month 3 gives '03'. A four-digit year
                ' passes through the "00" format unchanged.
                Ds_SQL = Ds_SQL & " AND (MONTH(DT_CADASTRO)= '" & Format(dt_Filtro.Value.Month, "00") & "' AND YEAR(DT_CADASTRO) = '" & Format(dt_Filtro.Value.Year, "00") & "')"
            End If

            If Trim(txt_Texto.Text) <> "" Then
                Select Case cmb_Campos.SelectedIndex
                    Case 0 'Codigo
                        ' Val turns non-numeric text into 0, which matches no call because of the
                        ' CD_CHAMADO > 0 filter.
                        Ds_SQL = Ds_SQL & " AND (CD_CHAMADO =" & Val(txt_Texto.Text) & ")"
                    Case 1 'Nome
                        ' Method 0 matches from the start ('abc%'), and any other method matches
                        ' anywhere ('%abc%').
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Ds_SQL = Ds_SQL & " AND (DS_CHAMADO Like '" & txt_Texto.Text & "%')"
                        Else
                            Ds_SQL = Ds_SQL & " AND (DS_CHAMADO Like '%" & txt_Texto.Text & "%')"
                        End If
                    Case 2 'DATA
                        ' Invalid dates end the search before any query runs or the loading
                        ' indicator starts.
                        If Not Format_Data(txt_Texto, txt_Texto.Text) Then
                            Exit Sub
                        End If
                        ' Style 23 yields yyyy-mm-dd, so only the date part of DT_CADASTRO is
                        ' compared with the typed date in the same form.
                        Ds_SQL = Ds_SQL & " AND CONVERT(VARCHAR, DT_CADASTRO, 23) = CONVERT(VARCHAR, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                End Select
            End If
            Dim SQL = "SELECT * FROM DBO.SEL_CHAMADOS WHERE (" & Ds_SQL & ") ORDER BY DT_CADASTRO DESC"

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Call Loading_Inicia(False)
            ' Selection events raised while the grid is rebound are ignored until X_Pesquisou is
            ' set back to True below.
            X_Pesquisou = False
            Call Set_Data_Pesquisa(SQL, DtSet_Pesquisa, "SEL_CHAMADOS", 0)

            BS_Pesquisar.DataSource = DtSet_Pesquisa
            BS_Pesquisar.DataMember = DtSet_Pesquisa.Tables("SEL_CHAMADOS").TableName
            nav_Bar_Faturamento.BindingSource = BS_Pesquisar
            dgv_Pesquisa.DataSource = BS_Pesquisar
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            X_Pesquisou = True
            Call Loading_Fim(False)
            Ds_SQL = String.Empty

            SQL = String.Empty
            dalroLor.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the movement rows of the selected call, newest first. Row 0 is therefore the latest
    ''' movement, which btn_Responder_Click and the cell formatting rely on.
    ''' </summary>
    Private Sub Pesquisar_Detalhes()
        Try
            Dim SQL As String
            Dim Where As String
            Dim DtSet_Pesquisa As New DataSet
            Dim BS_Pesquisar As New BindingSource
            Dim DtAdapter As OleDb.OleDbDataAdapter

            Where = ""

            ' With no call selected, the query filters on code 0, so the details grid is still
            ' rebound and does not keep the previous call's rows.
            If dgv_Pesquisa.RowCount <= 0 Then
                Where = "(CD_CHAMADO = 0)"
            Else
                Where = "(CD_CHAMADO = " & dgv_Pesquisa.CurrentRow.Cells.Item("CD_CHAMADO").Value & ")"
            End If

            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)
            ' DS_NOME is aliased to DS_USUARIO, and X_TRANSFERIDO is turned into Sim or Não text,
            ' e.g. a stored 1 shows as Sim.
            SQL = "SELECT CD_ITEM, CD_CHAMADO, DS_CHAMADO, CD_TIPO_CHAMADO, DS_TIPO_CHAMADO, CD_STATUS, DS_STATUS, CD_USUARIO, DS_NOME AS DS_USUARIO, DT_CADASTRO, CASE WHEN X_TRANSFERIDO = 1 THEN 'Sim' ELSE 'Não' END AS X_TRANSFERIDO FROM DBO.SEL_CHAMADOS_MOVIMENTACAO WHERE " & Where & " ORDER BY DT_CADASTRO DESC"
            DtSet_Pesquisa.Clear()

            ' The ADO connection string carries its own Provider entry, so the OleDb adapter can
            ' use it directly. Fill opens and closes its own connection.
            DtAdapter = New OleDb.OleDbDataAdapter(SQL, CnBanco_Remoto.ConnectionString)
            DtAdapter.Fill(DtSet_Pesquisa, "SEL_CHAMADOS_MOVIMENTACAO")
            BS_Pesquisar.DataSource = DtSet_Pesquisa
            BS_Pesquisar.DataMember = DtSet_Pesquisa.Tables("SEL_CHAMADOS_MOVIMENTACAO").TableName
            nav_Bar_Faturamento_Detalhes.BindingSource = BS_Pesquisar
            dgv_Pesquisa_Detalhes.DataSource = BS_Pesquisar
            Call Loading_Fim(False)
            SQL = String.Empty

            dalroLor.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A click reloads the details even while X_Pesquisou is False.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        If dgv_Pesquisa.RowCount > 0 Then
            '===============================================================================
            'PREENCHE COM O CLIQUE DO MOUSE
            '===============================================================================
            Call Pesquisar_Detalhes()
        End If
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 And X_Pesquisou Then
            '===============================================================================
            'PREENCHE COM O CLIQUE DO MOUSE
            '===============================================================================
            Call Pesquisar_Detalhes()
        End If
    End Sub

    ''' <summary>
    ''' Marks this form as the caller, then sends the search key so the work runs in the KeyDown
    ''' handler.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0 'Codigo
                    frm_Principal.st_Status.Text = "Código da Chamada."
                Case 1 'Nome
                    frm_Principal.st_Status.Text = "Nome da Chamada."
                Case 2 'DATA
                    frm_Principal.st_Status.Text = "Data do Chamado."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' In code mode each character is passed through Numeros by its character code. The other modes
    ''' use Letras.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0 'Codigo
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else 'Nome, Data
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the match method runs the search again, but only when there is text to match.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The match method only applies to name searches. Switching the field also clears the text,
    ''' because a value typed for one field may not fit another.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 1 'Nome
                    cmb_Metodo.Enabled = True
                Case Else 'Codigo, DATA
                    cmb_Metodo.Enabled = False
            End Select
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Compromisso_Click(sender As Object, e As EventArgs) Handles btn_Novo_Compromisso.Click
        Call Centra_Pesquisa_Sem_Maximizar(frm_Chamada_Tecnica_Cadastro)

    End Sub

    ''' <summary>
    ''' Each status box runs the search only when it becomes checked. Unchecking one does not
    ''' refresh the grid.
    ''' </summary>
    Private Sub X_Todos_CheckedChanged(sender As Object, e As EventArgs) Handles X_Todos.CheckedChanged
        If X_Todos.Checked Then
            Call Pesquisar()
        End If
    End Sub

    Private Sub X_Finalizado_CheckedChanged(sender As Object, e As EventArgs) Handles X_Finalizado.CheckedChanged
        If X_Finalizado.Checked Then
            Call Pesquisar()
        End If
    End Sub

    Private Sub X_Pendentes_CheckedChanged(sender As Object, e As EventArgs) Handles X_Pendentes.CheckedChanged
        If X_Pendentes.Checked Then
            Call Pesquisar()
        End If
    End Sub

    Private Sub X_Aberto_CheckedChanged(sender As Object, e As EventArgs) Handles X_Aberto.CheckedChanged
        If X_Aberto.Checked Then
            Call Pesquisar()
        End If
    End Sub

    Private Sub dt_Filtro_ValueChanged(sender As Object, e As EventArgs) Handles dt_Filtro.ValueChanged

    End Sub

    ''' <summary>
    ''' A call can be answered only when its newest movement, row 0 because of the DESC sort, has
    ''' CD_STATUS_MOVIMENTACAO 4. The details are reloaded after the reply form is opened.
    ''' </summary>
    Private Sub btn_Responder_Click(sender As Object, e As EventArgs) Handles btn_Responder.Click
        If dgv_Pesquisa_Detalhes.RowCount > 0 Then
            If dgv_Pesquisa_Detalhes.CurrentRow.Cells.Item("CD_STATUS_MOVIMENTACAO").Value = 4 Then ' Aguardando Resposta
                If dgv_Pesquisa_Detalhes.CurrentRow.Index = 0 Then
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Chamada_Tecnica_Cadastro_Resposta)
                    Call Pesquisar_Detalhes()
                Else
                    MsgBox("Só é Permitido Responder o Último Item do Chamado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            Else
                MsgBox("Status não Permite Responder Chamado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the status cell in yellow only on row 0, the newest movement, when its text is
    ''' exactly AGUARDANDO RETORNO DO CLIENTE.
    ''' </summary>
    Private Sub dgv_Pesquisa_Detalhes_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa_Detalhes.CellFormatting
        Try
            ' Verifica se é a coluna de status
            If dgv_Pesquisa_Detalhes.Columns(e.ColumnIndex).Name = "DS_STATUS_MOVIMENTACAO" Then
                If e.Value IsNot Nothing AndAlso e.Value.ToString() = "AGUARDANDO RETORNO DO CLIENTE" Then
                    ' Verifica se é a primeira linha e pinta de amarelo
                    If e.RowIndex = 0 Then
                        e.CellStyle.BackColor = Color.Yellow
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub
End Class
