' Lets a user add a reply to a selected technical-support ticket. It reads the ticket from the
' current row of frm_Chamada_Tecnica's detail grid, writes a new movement row and any attached
' files to a remote SQL Server database over ADO, and then mails a notice to the user's addresses
' and to the ticket type's support address. Load reads permissions, then Carregado_Dados_Iniciais
' opens CnBanco_Remoto and fills the labels. Gravar, Gravar_Anexos, Localizar_Anexos and
' Get_Email_Suporte all depend on that open connection. Saving, printing and closing are driven by
' KeyDown shortcuts, which the toolbar buttons trigger by sending keystrokes, and Relatorio shows
' a Crystal report for the ticket and exports it to PDF.
Imports System.IO
Imports System.Net.Mail
Imports ADODB
Imports System.Management

Public Class frm_Chamada_Tecnica_Cadastro_Resposta
    ''' <summary>
    ''' Recordset for the movement table; Conexao_Remota binds it to CnBanco_Remoto, and Gravar and
    ''' Localizar reopen it with their own queries.
    ''' </summary>
    Dim TbChamado As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario; FormClosing
    ''' and Relatorio read its X_ALTERAR field, so it must be open before either runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Nr_CNPJ_Empresa As String
    ''' <summary>
    ''' Connection to the remote CSQ catalog, opened by Conexao_Remota and closed in FormClosed.
    ''' </summary>
    Dim CnBanco_Remoto As New ADODB.Connection

    ''' <summary>
    ''' Looks up the notification address for the ticket's type. The type code is the first two
    ''' characters of lbl_Tipo_Chamado, which Carregado_Dados_Iniciais writes as a two-digit code
    ''' and a dash, e.g. "07-..." gives "07" in the WHERE clause. Returns "" when no row matches or
    ''' when an error is reported through Trata_Erros.
    ''' </summary>
    Private Function Get_Email_Suporte() As String
        Try
            Dim Email = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Email Suporte."
            Application.DoEvents()
            Loading_Inicia()

            Dim TbRota As New ADODB.Recordset
            Dim SQL As String = ""

            With TbRota
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = CursorLocationEnum.adUseClient

                ' State 1 is adStateOpen; an open recordset must be closed before Open can run on
                ' it again.
                If .State = 1 Then .Close()

                SQL = "SELECT DS_EMAIL_ENVIO FROM DBO.TBL_TIPO_CHAMADOS WHERE CD_TIPO_CHAMADO = " & Mid(lbl_Tipo_Chamado.Text, 1, 2)
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                SQL = String.Empty

                ' When several rows match, only the current row after Open, the first one,
                ' supplies the address.
                If .RecordCount > 0 Then
                    Email = .Fields("DS_EMAIL_ENVIO").Value
                End If

                .Close()
            End With

            TbRota = Nothing

            Loading_Fim()

            Return Email

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the HTML notice from the embedded email_Chamados.htm resource and sends one message
    ''' per address. Recipients are txt_Email split on ";" followed by the support address, e.g.
    ''' "a@x;b@y" plus "s@z" gives three entries. Blank entries are skipped, and a malformed address
    ''' is reported and skipped without stopping the loop.
    ''' </summary>
    Private Sub Enviar_Email()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim BODY As String = ""
        ' The template is read with UTF-7 decoding from the assembly's manifest resources; the
        ' resource name must match the embedded file exactly, or GetManifestResourceStream returns
        ' Nothing and the reader cannot be built.
        Dim sr As StreamReader = New StreamReader(assembly.GetManifestResourceStream("dalroLor.email_Chamados.htm"), System.Text.Encoding.UTF7)
        BODY = sr.ReadToEnd
        sr.Close()

        ' The host comes from the program's configuration, and the port string "587" is converted
        ' to an Integer by the call. With EnableSsl False the connection is not encrypted by the
        ' client.
        Dim smtp As New System.Net.Mail.SmtpClient(Configuracao_Programa("EmailChamadaTecnica.Host"), "587")
        smtp.EnableSsl = False

        Me.Cursor = Cursors.WaitCursor

        Dim emailFrom As New System.Net.Mail.MailAddress("atendimento@suporte.example", "Central de Atendimento")

        Dim Emails As String = ""
        Dim EmailsDestino() As String = Split(txt_Email.Text & ";" & Get_Email_Suporte(), ";")

        Loading_Inicia()
        For i = 0 To EmailsDestino.Length - 1
            Emails = EmailsDestino(i)

            If Trim(Emails) <> "" Then

                frm_Principal.st_Status.Text = "Aguarde... Configurando Email's de Envio."
                Application.DoEvents()

                Dim emailto As System.Net.Mail.MailAddress
                Try
                    emailto = New System.Net.Mail.MailAddress(Emails, "")
                Catch ex As FormatException
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                    Continue For
                End Try
                Dim message As New System.Net.Mail.MailMessage(emailFrom, emailto)
                message.IsBodyHtml = True

                ' BODY is replaced in place, so the placeholders are filled for the first
                ' recipient and later passes find nothing to replace; every recipient gets the
                ' same text, including the server date read on the first pass.
                BODY = Replace(BODY, "#CD_CHAMADO#", lbl_Cod.Text)
                BODY = Replace(BODY, "#DS_STATUS#", "PENDENTE")
                BODY = Replace(BODY, "#DT_CADASTRO#", Busca_DataHora_Servidor(1))

                ' The plain Body is never set, so this HTML view, with its logo, is the content of
                ' the message.
                Dim htmlView As AlternateView = AlternateView.CreateAlternateViewFromString(BODY, _
                                        System.Text.Encoding.GetEncoding("ISO-8859-1"), _
                                        "text/html")

                ' The logo is saved to a new stream for each message and rewound to position 0 so
                ' LinkedResource reads it from the start; its ContentId "Logo" is what an HTML
                ' part refers to as cid:Logo.
                Dim logoImage = New IO.MemoryStream()

                My.Resources.Resources.MivorioLogoPng.Save(logoImage, My.Resources.Resources.MivorioLogoPng.RawFormat)
                logoImage.Position = 0

                Dim logo As LinkedResource = New LinkedResource(logoImage)
                logo.ContentId = "Logo"

                htmlView.LinkedResources.Add(logo)
                message.AlternateViews.Add(htmlView)

                message.Subject = ed_Chamado_Resumido.Text

                frm_Principal.st_Status.Text = "Aguarde... Carregando Credenciais de Envio."
                Application.DoEvents()

                '' Configurando login, senha, porta e servidor de email
                Dim Credencial As New System.Net.NetworkCredential(Configuracao_Programa("EmailChamadaTecnica.Username"), Configuracao_Programa("EmailChamadaTecnica.Password"), "") ' Trecho responsavel pela autenticacao de login no servidor de email.
                ' Credentials are reassigned on each pass from the same configuration keys, so
                ' they are the same for every recipient.
                smtp.Credentials = Credencial

                message.BodyEncoding = System.Text.Encoding.UTF8

                frm_Principal.st_Status.Text = "Aguarde... Enviando Email."
                Application.DoEvents()

                Try
                    smtp.Send(message)
                    ' The success box appears only when the last array entry is sent; if that
                    ' entry was blank or malformed it was skipped, and no box appears even when
                    ' earlier sends worked.
                    If i = EmailsDestino.Length - 1 Then
                        MsgBox("Chamado Enviado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

                    ' Destruimos o objeto "Message" e "SmtpMail" para assegurar que todos os recursos de memória estão sendo liberados.
                Catch ex As Exception
                    ' A failed send is reported and the loop continues with the next address.
                    Me.Cursor = Cursors.Default
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                End Try

                ' Disposing the message also releases its alternate view, the linked logo and the
                ' logo stream.
                message.Dispose()
                message = Nothing
            End If
        Next

        Loading_Fim()

        ' The single SmtpClient is shared by all sends and disposed only after the loop ends.
        smtp.Dispose()
        smtp = Nothing

        Me.Cursor = Cursors.Default
        frm_Principal.st_Status.Text = "Pronto."
    End Sub
    ''' <summary>
    ''' Opens CnBanco_Remoto through the SQL Server OLE DB provider, reading password, user and
    ''' server from Configuracao_Programa, and points TbChamado at it. Returns False after reporting
    ''' an error, which makes Carregado_Dados_Iniciais close the form. An already open connection is
    ''' closed first, so calling it twice simply reopens it.
    ''' </summary>
    Private Function Conexao_Remota() As Boolean
        Try
            Dim Str_Conexao As String = "" ' Configura a String de Conexão com o Banco de Dados.

            Str_Conexao = "Provider=SQLOLEDB.1;Password = " & Configuracao_Programa("ChamadaTecnicaRelatorio.Senha") & ";Persist Security Info = True; User ID = " & Configuracao_Programa("ChamadaTecnicaRelatorio.Usuario") & _
                ";Initial Catalog = CSQ; Data Source = " & Configuracao_Programa("ChamadaTecnicaRelatorio.Servidor")

            st_Pesquisa.Text = "Aguarde... Abrindo Conexão Servidor Remoto."
            Application.DoEvents()

            With CnBanco_Remoto
                If .State = 1 Then
                    .Close()
                End If

                ' Both timeouts are in seconds.
                .ConnectionTimeout = 120
                .CommandTimeout = 120
                .CursorLocation = CursorLocationEnum.adUseClient
                .ConnectionString = Str_Conexao
                .Open()

                ' The string holding the password is blanked once the connection has taken it.
                Str_Conexao = String.Empty

                TbChamado.ActiveConnection = CnBanco_Remoto
                TbChamado.CursorLocation = CursorLocationEnum.adUseClient

            End With

            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads this user's permission row for this form through the local connection CnBanco and,
    ''' when none of X_INCLUIR, X_EXCLUIR and X_ALTERAR is set, appends " - SOMENTE LEITURA" to the
    ''' caption. The field tests read the current row, so an empty result raises an error that is
    ''' reported through Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing, TbPermissoes, SQL)

            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Form Em Modo de Somente Leitura
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes toolbar icons from frm_Principal.img_Menus by fixed position (0, 1, then 4 to 9), so
    ''' reordering that list changes which picture each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current ticket. If lbl_Cod is not a number it calls Gravar and stops when the
    ''' code is still not numeric; with edit permission and btn_Editar disabled it asks whether to
    ''' save first. It then loads the layout from Configura_Relatorio, filters on the ticket code,
    ''' logs every table on to the CSQ server, shows the viewer as a maximized MDI child and writes
    ''' a PDF copy.
    ''' </summary>
    Private Sub Relatorio()
        Dim MeuRelatorio As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim Rel_Exibido As Boolean = False

        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar()
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                ' FORM PODE SER PERSONALIZADO
                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar()
                End If
            End If

            Dim File_Relatorio As String = "", Pasta_Relatorio As String = "", Titulo_Relatorio As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filters on the ticket, e.g. code 152 gives "{SEL_CHAMADOS_MOVIMENTACAO.CD_CHAMADO} =
            ' 152"; lbl_Cod is numeric here because the checks above exit otherwise.
            Ds_Formula_Relatorio = "{SEL_CHAMADOS_MOVIMENTACAO.CD_CHAMADO} = " & lbl_Cod.Text

            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()

            ' Falls back to a zoom of 120 when Nr_Zoom holds no number.
            If Not IsNumeric(Nr_Zoom) Then
                Nr_Zoom = "120"
            End If

            File_Relatorio = "rel_Chamada_Tecnica.lay"

            Titulo_Relatorio = "DADOS DA CHAMADA TÉCNICA."
            Pasta_Relatorio = "Relatório de Chamada Técnica"

            ' An empty path from Configura_Relatorio means the user cancelled the settings; the
            ' function is called a second time to get the path that is assigned.
            If Configura_Relatorio(Imp_Estilo, File_Relatorio) <> "" Then
                MeuRelatorio.FileName = Configura_Relatorio(Imp_Estilo, File_Relatorio)
            Else
                ' CANCELOU CONFIGURAÇÕES DO RELATÓRIO
                frm_Principal.st_Status.Text = "Pronto. Impressão Cancelada."
                Exit Sub
            End If

            Loading_Inicia()

            Dim frm_Relatorio As New frm_Relatorio_Padrao

            frm_Relatorio.Tag = File_Relatorio

            ' ProperCase turns "DADOS DA CHAMADA TÉCNICA." into "Dados Da Chamada Técnica." for
            ' the window caption.
            Titulo_Relatorio = StrConv(Titulo_Relatorio, VbStrConv.ProperCase)
            frm_Relatorio.KeyPreview = True
            frm_Relatorio.btn_Grupo.Checked = True
            frm_Relatorio.Text = "Impressão - " & Titulo_Relatorio
            frm_Relatorio.Viewer.DisplayGroupTree = False

            ' Uses the same server, catalog and credentials as Conexao_Remota, read from the same
            ' configuration keys.
            Dim ConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo
            With ConnectionInfo
                .IntegratedSecurity = False
                .ServerName = Configuracao_Programa("ChamadaTecnicaRelatorio.Servidor")
                .DatabaseName = "CSQ"
                .UserID = Configuracao_Programa("ChamadaTecnicaRelatorio.Usuario")
                .Password = Configuracao_Programa("ChamadaTecnicaRelatorio.Senha")
            End With
            ' SETA FILTROS DA PESQUISA
            If Trim(Ds_Formula_Relatorio) <> "" Then
                MeuRelatorio.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio
            End If

            ' Seta Variaveis do Relatorio
            MeuRelatorio.DataDefinition.FormulaFields("Nome_Empresa").Text = "'" & Replace(frm_Principal.st_Empresa.Text, "'", "''") & "'"
            MeuRelatorio.DataDefinition.FormulaFields("Titulo_Relatorio").Text = "'" & Replace(Pasta_Relatorio, "'", "''") & "'"

            Dim MyDatabase As CrystalDecisions.CrystalReports.Engine.Database
            MyDatabase = MeuRelatorio.Database

            Dim MyTableLogonInfo As New CrystalDecisions.Shared.TableLogOnInfo
            ' Logon data is applied table by table and then again with SetDatabaseLogon, so every
            ' table in the layout points at the configured server.
            For Each MyTable As CrystalDecisions.CrystalReports.Engine.Table In MyDatabase.Tables
                MyTableLogonInfo = MyTable.LogOnInfo
                MyTableLogonInfo.ConnectionInfo = ConnectionInfo
                MyTable.ApplyLogOnInfo(MyTableLogonInfo)
            Next
            MeuRelatorio.SetDatabaseLogon(ConnectionInfo.UserID, ConnectionInfo.Password, ConnectionInfo.ServerName, ConnectionInfo.DatabaseName)
            ' The report date range comes from frm_Principal and is passed as quoted string
            ' formulas.
            MeuRelatorio.DataDefinition.FormulaFields("DT_INICIAL").Text = "'" & frm_Principal.Dt_Inicial_Relatorios & "'"
            MeuRelatorio.DataDefinition.FormulaFields("DT_FINAL").Text = "'" & frm_Principal.Dt_Final_Relatorios & "'"
            frm_Relatorio.Viewer.ReportSource = MeuRelatorio
            frm_Relatorio.Viewer.Zoom(Nr_Zoom)

            Dim ExisteControle As Boolean = False
            ' The viewer form is renamed after the calling form plus "_CrystalReportViewer", so
            ' the loop below can find an earlier report window from the same caller.
            For Each obj As Object In frm_Relatorio.Controls
                If TypeName(obj) = "CrystalReportViewer" Then
                    If Frm_Chamou_Relatorio <> "" Then
                        frm_Relatorio.Name = Frm_Chamou_Relatorio & "_CrystalReportViewer"
                    Else
                        frm_Relatorio.Name = Frm_Chamou & "_CrystalReportViewer"
                    End If
                    ExisteControle = True
                    Exit For
                End If
            Next

            If ExisteControle = True Then ' RETIRAR DA MDI
                ' Any open MDI child with that name that holds a viewer is disposed, so each
                ' caller keeps only one report window.
                For Each ChildForm As Form In frm_Principal.MdiChildren
                    If ChildForm.Name <> "" Then ' Preenchido para que não gere duplicidade de "e" e "k"
                        If ChildForm.Name = frm_Relatorio.Name Then
                            For Each obj_Excluir As Object In ChildForm.Controls
                                If TypeName(obj_Excluir) = "CrystalReportViewer" Then
                                    Try
                                        ChildForm.Dispose()
                                    Catch

                                    End Try
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            frm_Relatorio.MdiParent = frm_Principal
            frm_Relatorio.WindowState = FormWindowState.Maximized
            frm_Relatorio.Show()
            ' Once shown, the report document belongs to the viewer window: the Finally block
            ' skips disposal, and the Disposed handler closes it when the window goes away.
            Rel_Exibido = True
            AddHandler frm_Relatorio.Disposed, Sub()
                                                   MeuRelatorio.Close()
                                                   MeuRelatorio.Dispose()
                                               End Sub

            ' An earlier PDF for this Sessao_ID is deleted before the export writes the new one to
            ' RelatoriosPDF under the application folder.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf") Then
                IO.File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")
            End If

            MeuRelatorio.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Sessao_ID & ".pdf")

            Loading_Fim()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Disposes the report only when it never reached the viewer, e.g. after a cancelled
            ' configuration or an error before Show.
            If Not Rel_Exibido Then
                MeuRelatorio.Close()
                MeuRelatorio.Dispose()
                MeuRelatorio = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the form with Type_Cast, enables the fields through Controla_Botoes(1) and reloads
    ''' the ticket data from the grid.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            Type_Cast(Me)
            Controla_Botoes(1)
            Carregado_Dados_Iniciais()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field state for a mode: 1 and 3 call Habilita_Campo with 1, while 4 calls it with 2 and
    ''' keeps lst_Anexos enabled so stored attachments can still be opened. Any other value, such as
    ''' 0, only adjusts btn_Salvar, which is enabled only while lbl_Cod is not numeric.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Select Case Comando
                Case 1 ' Novo
                    Habilita_Campo(1, Me)
                Case 3 ' Editar
                    Habilita_Campo(1, Me)
                Case 4 ' Gravar 
                    Habilita_Campo(2, Me)

                    lst_Anexos.Enabled = True
            End Select

            If IsNumeric(lbl_Cod.Text) Then
                btn_Salvar.Enabled = False
            Else
                btn_Salvar.Enabled = True
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the reply. It stops at once when lbl_Cod is not numeric, then marks an empty email,
    ''' description or summary on the shared ErrorProvider and stops if any mark is set. Otherwise
    ''' it inserts one row into TBL_CHAMADOS_MOVIMENTACAO, stores the attachments, sends the email
    ''' and switches to mode 4.
    ''' </summary>
    Private Sub Gravar(Optional ByVal Comando As Byte = Nothing)
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Email.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "Endereço de Email é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Chamado.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Chamado, "Descrição da Solicitação é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(ed_Chamado_Resumido.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Chamado_Resumido, "Descrição Resumida da Solicitação é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
             
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Focus moves to a marked field so the user can correct it before trying again.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia()

            With TbChamado

                If .State = 1 Then .Close()

                ' CD_ID = 0 returns an empty updatable recordset that serves only as a target for
                ' AddNew.
                SQL = "SELECT * FROM DBO.TBL_CHAMADOS_MOVIMENTACAO WHERE (CD_ID = 0)"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                SQL = String.Empty

                .AddNew()
                .Fields("CD_CHAMADO").Value = lbl_Cod.Text

                .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(1)
                ' The new item number follows the one shown, e.g. lbl_Item "3" gives CD_ITEM 4.
                .Fields("CD_ITEM").Value = (CDbl(lbl_Item.Text) + 1)
                .Fields("CD_STATUS").Value = 6
                ' The user is taken from the selected grid row in frm_Chamada_Tecnica, not from
                ' Codigo_Usuario, so that form must still be open with a row selected.
                .Fields("CD_USUARIO").Value = frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("CD_USUARIO_MOVIMENTACAO").Value

                .Fields("DS_CHAMADO").Value = txt_Chamado.Text

                ' The movement row is committed before the attachments and the email, and a later
                ' failure does not remove it.
                .Update()

                ' Gravar_Anexos rethrows its errors, so an attachment failure lands in the Catch
                ' below and skips the email and the success message.
                Gravar_Anexos()

            End With


            ' A failed SMTP send is reported inside Enviar_Email and does not prevent the success
            ' message below.
            Enviar_Email()

            MsgBox("DADOS SALVOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Controla_Botoes(4)

        Catch ex As Exception
            Try
                ' CancelUpdate is tried in case AddNew left a pending row; its own error is
                ' ignored so the original one is still reported.
                TbChamado.CancelUpdate()
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Stores each file listed in lst_Anexos as a row in TBL_CHAMADOS_MOVIMENTACAO_ANEXOS, holding
    ''' the ticket code, the whole file's bytes and its name. Each item reopens an empty recordset
    ''' (CD_CHAMADO = 0) to get an AddNew target, and any error is rethrown to Gravar.
    ''' </summary>
    Private Sub Gravar_Anexos()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If lst_Anexos.Items.Count <= 0 Then Exit Sub

            Dim TbChamadoAnexo As New ADODB.Recordset
            With TbChamadoAnexo
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            st_Pesquisa.Text = "Aguarde... Anexando Arquivos."
            Application.DoEvents()

            For i As Integer = 0 To lst_Anexos.Items.Count - 1
                Dim SQL As String = ""

                With TbChamadoAnexo

                    If .State = 1 Then .Close()

                    SQL = "SELECT * FROM DBO.TBL_CHAMADOS_MOVIMENTACAO_ANEXOS WHERE (CD_CHAMADO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                    SQL = String.Empty

                    .AddNew()

                    ' AddNew and Update run for every item, but the fields are filled only when
                    ' the listed path exists and is not blank.
                    If File.Exists(lst_Anexos.Items(i).ToString) AndAlso Trim(lst_Anexos.Items(i).ToString) <> "" Then
                        Dim Arquivo As New FileStream(lst_Anexos.Items(i).ToString, FileMode.Open, FileAccess.Read)
                        ' The buffer is sized to the file, e.g. a 10-byte file gives indices 0 to
                        ' 9, and one Read fills it.
                        Dim Buffer(Arquivo.Length - 1) As Byte
                        Arquivo.Read(Buffer, 0, Buffer.Length)
                        Arquivo.Close()

                        .Fields("CD_CHAMADO").Value = lbl_Cod.Text ' Numero Chamado Retorno.
                        .Fields("IM_ANEXO").Value = Buffer

                        Dim NomeArquivo() As String
                        Dim Tit As String = ""

                        ' The stored name is the last piece after a backslash, e.g.
                        ' "C:\docs\a.pdf" gives "a.pdf"; Localizar_Anexos lists and finds
                        ' attachments by this name.
                        NomeArquivo = Split(lst_Anexos.Items(i).ToString, "\")

                        For a As Integer = 0 To NomeArquivo.Length - 1
                            Tit = NomeArquivo(a)
                        Next

                        .Fields("DS_ANEXO").Value = Tit
                    End If

                    .Update()

                End With
            Next


        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Releases both recordsets, closes the remote connection and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbChamado.State = 1 Then TbChamado.Close()
            TbChamado = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            If CnBanco_Remoto.State = 1 Then CnBanco_Remoto.Close()

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When the user may edit and btn_Editar is disabled, asks whether to save. OkCancel (1) plus
    ''' AbortRetryIgnore (2) add up to YesNoCancel (3), and DefaultButton3 makes Cancel the default.
    ''' Cancel keeps the form open, Yes runs Gravar, and No clears the error marks and disposes the
    ''' form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' CLICOU PARA CANCELAR A OPERACAO
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' SALVAR O REGISTRO
                            Gravar()
                        Case MsgBoxResult.No
                            ' RETIRAR ERRPROVIDER DO CAMPOS DE DESCRICAO
                            frm_Principal.ErrorProvider.Clear()

                            ' FECHAR NA MDI
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If

                ' Whenever X_Alterar is set, any mark left on the ErrorProvider, e.g. after Yes
                ' with empty required fields, keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the save, print, table-information and exit shortcuts only when Shift is not held; the
    ''' toolbar buttons send these same keys, so both paths end here.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' KEYDOWN é usada para teclar de atalho.
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Gravar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_CAMPOS") ' <---------------- Enviar nome das tabelas separadas por "," virgula.

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                ' Me.Close raises FormClosing, which can still ask to save or cancel the close.
                Me.Close()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enter moves focus on through Enter_Tab, and Escape closes the form through the same
    ''' FormClosing checks as the exit key.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' KEYPRESS é usada como enter por tab.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    Enter_Tab(Me, e)

                Case Keys.Escape
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions are loaded first because FormClosing and Relatorio read TbPermissoes. Novo(0)
    ''' already calls Carregado_Dados_Iniciais, so the call after it reopens the remote connection
    ''' and refills the fields a second time.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_Load(sender As Object, e As EventArgs) Handles Me.Load

        Get_Permissao_Usuario(TbPermissoes, Me)
        Dicas_BarraMenu(Me, bar_Menu)
        Carrega_Imagens()
        Carrega_Configuracoes_Formulario(Me)
        Cria_TxtFoco(Me)

        Novo(0)
        Carregado_Dados_Iniciais()
    End Sub
    Private Sub frm_Chamada_Tecnica_Cadastro_Resposta_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
    ''' <summary>
    ''' Opens the remote connection, closing the form if that fails, then copies code, item, summary
    ''' and type from the current row of frm_Chamada_Tecnica's detail grid. The type label is the
    ''' code padded to two digits, a dash and the type name, e.g. 7 and "Rede" give "07-Rede", which
    ''' Get_Email_Suporte later cuts back to "07". The return email is read from TBL_USUARIOS for
    ''' Codigo_Usuario.
    ''' </summary>
    Private Sub Carregado_Dados_Iniciais()
        Try


            If Not Conexao_Remota() Then
                Me.Close()
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Buscando Dados da Empresa."
            Application.DoEvents()


            lbl_Cod.Text = frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("CD_CHAMADO_MOVIMENTACAO").Value
            lbl_Item.Text = frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("CD_ITEM_MOVIMENTACAO").Value
            ed_Chamado_Resumido.Text = frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("DS_CHAMADO_MOVIMENTACAO").Value
            lbl_Tipo_Chamado.Text = Format(CDbl(frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("CD_TIPO_CHAMADO_MOVIMENTACAO").Value), "00") & "-" & frm_Chamada_Tecnica.dgv_Pesquisa_Detalhes.CurrentRow.Cells("DS_TIPO_CHAMADO_MOVIMENTACAO").Value

            st_Pesquisa.Text = "Aguarde... Buscando Email do Usuário."
            Application.DoEvents()

            txt_Email.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMAIL", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the save key through SendKeys, with its name from Busca_Descricao_Tecla inside braces,
    ''' so the KeyDown handler runs Gravar.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the exit key so KeyDown closes the form through the usual closing checks.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads a ticket by the global Codigo_Pesquisado and clears that value right after the query,
    ''' so each search result is used once. Nothing changes when it is Nothing or no row matches;
    ''' otherwise the text fields and the attachment list are filled and the form goes to mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia()

            With TbChamado

                If .State = 1 Then .Close()

                Dim SQL As String = "SELECT * FROM DBO.SEL_CHAMADOS_MOVIMENTACAO WHERE (CD_CHAMADO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                Codigo_Pesquisado = Nothing
                SQL = String.Empty

                If .RecordCount <= 0 Then
                    Loading_Fim()
                    Exit Sub
                End If

                ' Null columns leave the current text of each field unchanged.
                If IsNumeric(.Fields("CD_CHAMADO").Value) Then lbl_Cod.Text = .Fields("CD_CHAMADO").Value
                If Not IsDBNull(.Fields("DS_CHAMADO").Value) Then txt_Chamado.Text = .Fields("DS_CHAMADO").Value
                If Not IsDBNull(.Fields("DS_EMAIL_CLIENTE").Value) Then txt_Email.Text = .Fields("DS_EMAIL_CLIENTE").Value
                If Not IsDBNull(.Fields("DS_CHAMADO_RESUMIDO").Value) Then ed_Chamado_Resumido.Text = .Fields("DS_CHAMADO_RESUMIDO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                '' ANEXO
                Localizar_Anexos()

            End With

            Controla_Botoes(4)

            Loading_Fim()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the chosen file's full path to lst_Anexos, and Gravar_Anexos later reads the file from
    ''' that path; a blank or missing file name adds nothing.
    ''' </summary>
    Private Sub btn_Anexo_Click(sender As Object, e As EventArgs) Handles btn_Anexo.Click
        Try
            Dim Janela As New OpenFileDialog

            With Janela
                .Title = "Selecione o Documento"
                .InitialDirectory = My.Application.Info.DirectoryPath
                .Filter = "Documento (*.*) |*.*"

                If Janela.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Trim(.FileName) <> "" Then
                        If File.Exists(Janela.FileName) Then
                            lst_Anexos.Items.Add(Janela.FileName)
                        End If
                    End If
                End If

                .FileName = ""
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected attachment after a yes/no prompt by calling Localizar_Anexos(1).
    ''' </summary>
    Private Sub lst_Anexos_Click(sender As Object, e As EventArgs) Handles lst_Anexos.Click
        Try
            If lst_Anexos.Items.Count <= 0 Then Exit Sub
            If lst_Anexos.SelectedIndex < 0 Then Exit Sub

            If MsgBox("Abrir Anexo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Localizar_Anexos(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' With Comando 1, fetches the row whose DS_ANEXO equals the selected list text and opens it;
    ''' otherwise replaces lst_Anexos with every stored name for the ticket. The match is on exact
    ''' text, so a full path added by btn_Anexo_Click does not equal any stored name.
    ''' </summary>
    Private Sub Localizar_Anexos(Optional ByVal Comando As Long = Nothing)
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Comando = 1 Then
                If lst_Anexos.Items.Count <= 0 Then Exit Sub
                If lst_Anexos.SelectedIndex < 0 Then Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim TbChamadoAnexo As New ADODB.Recordset
            Dim SQL As String = ""

            With TbChamadoAnexo
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = CursorLocationEnum.adUseClient

                If Comando = 1 Then
                    ' Quotes in the name are doubled for the SQL literal, e.g. O'Neil.pdf becomes
                    ' 'O''Neil.pdf'.
                    SQL = "SELECT * FROM DBO.TBL_CHAMADOS_MOVIMENTACAO_ANEXOS WHERE (CD_CHAMADO = " & lbl_Cod.Text & ") AND (DS_ANEXO = '" & Replace(lst_Anexos.Items(lst_Anexos.SelectedIndex).ToString, "'", "''") & "')"
                Else
                    SQL = "SELECT * FROM DBO.TBL_CHAMADOS_MOVIMENTACAO_ANEXOS WHERE (CD_CHAMADO = " & lbl_Cod.Text & ")"
                End If

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End With

            SQL = String.Empty

            'Se la tabla tiene Registros
            If TbChamadoAnexo.RecordCount > 0 Then

                If Comando = 1 Then
                    'Convertimos la imagen guardada en un y la guardamos en un MemoryStream
                    If Not IsDBNull(TbChamadoAnexo.Fields("IM_ANEXO").Value) Then
                        Dim ArrImage() As Byte = TbChamadoAnexo.Fields("IM_ANEXO").Value
                        Dim Img As New MemoryStream(ArrImage)

                        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then
                            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                        End If

                        ' GetFileName strips any folder part from the stored name, and the
                        ' combined path must start with the Arquivos folder plus a separator, so
                        ' the file is written only inside that folder, e.g. "a.pdf" goes to
                        ' Arquivos\a.pdf under the application folder.
                        Dim Pasta_Anexos As String = Path.GetFullPath(My.Application.Info.DirectoryPath & "\Arquivos")
                        Dim Nome_Anexo As String = Path.GetFileName(CStr(TbChamadoAnexo.Fields("DS_ANEXO").Value))
                        Dim Caminho_Anexo As String = Path.GetFullPath(Path.Combine(Pasta_Anexos, Nome_Anexo))

                        If Trim(Nome_Anexo) <> "" AndAlso Caminho_Anexo.StartsWith(Pasta_Anexos.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                            ' CreateText creates or empties the file before the stream writes the
                            ' whole byte array; Img.Length equals the array's length.
                            File.CreateText(Caminho_Anexo).Close()

                            Dim Arquivo As New FileStream(Caminho_Anexo, FileMode.OpenOrCreate, FileAccess.Write)
                            Arquivo.Write(ArrImage, 0, Img.Length)
                            Arquivo.Close()

                            If File.Exists(Caminho_Anexo) Then
                                ' Process.Start opens the file with the program the system
                                ' associates with its extension.
                                System.Diagnostics.Process.Start(Caminho_Anexo)
                            End If
                        End If
                    End If
                Else
                    ' The list is cleared first so it shows exactly the names stored for this
                    ' ticket.
                    lst_Anexos.Items.Clear()

                    While Not TbChamadoAnexo.EOF
                        lst_Anexos.Items.Add(TbChamadoAnexo.Fields("DS_ANEXO").Value)
                        TbChamadoAnexo.MoveNext()
                    End While

                End If

            End If

            TbChamadoAnexo.Close()
            TbChamadoAnexo = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each of the three text fields pairs ComFocus, given a caption for the field, with SemFocus
    ''' when focus leaves.
    ''' </summary>
    Private Sub txt_Chamado_Resumido_GotFocus(sender As Object, e As EventArgs) Handles ed_Chamado_Resumido.GotFocus
        ComFocus(Me, ed_Chamado_Resumido, "Descrição Resumida da Solicitação")
    End Sub
    Private Sub txt_Chamado_Resumido_LostFocus(sender As Object, e As EventArgs) Handles ed_Chamado_Resumido.LostFocus
        SemFocus(Me, ed_Chamado_Resumido)
    End Sub
    Private Sub txt_Chamado_GotFocus(sender As Object, e As EventArgs) Handles txt_Chamado.GotFocus
        ComFocus(Me, txt_Chamado, "Descrição da Solicitação")
    End Sub
    Private Sub txt_Chamado_LostFocus(sender As Object, e As EventArgs) Handles txt_Chamado.LostFocus
        SemFocus(Me, txt_Chamado)
    End Sub
    ''' <summary>
    ''' Sends the print key so the KeyDown handler runs Relatorio.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Email_GotFocus(sender As Object, e As EventArgs) Handles txt_Email.GotFocus
        ComFocus(Me, txt_Email, "Email para Retorno")
    End Sub
    Private Sub txt_Email_LostFocus(sender As Object, e As EventArgs) Handles txt_Email.LostFocus
        SemFocus(Me, txt_Email)
    End Sub
End Class
