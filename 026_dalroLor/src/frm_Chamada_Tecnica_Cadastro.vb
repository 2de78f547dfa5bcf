' Registers a technical support call in a remote SQL Server database, sends it by e-mail and
' prints it. Loading the form opens the remote connection from program settings, fills the
' priority and call-type lists from it, and prefills company, user and e-mail fields from the
' local database. Saving validates the required fields and inserts the call. The generated
' CD_CHAMADO is read back into lbl_Cod, then the listed attachments are stored as blobs and an
' HTML notice is mailed to the user and the call type's support addresses. A numeric lbl_Cod marks
' the call as already saved, and Gravar, Relatorio, Controla_Botoes and the attachment routines
' all branch on it. Toolbar buttons only send the configured shortcut key, so KeyDown is the
' single place that dispatches new, save, print and exit.
Imports System.IO
Imports System.IO.File
Imports System.IO.MemoryStream
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Data.DataTable
Imports System.Reflection
Imports System.Net.Mail
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32


Public Class frm_Chamada_Tecnica_Cadastro
    ''' <summary>
    ''' Bound to CnBanco_Remoto by Conexao_Remota, then reused by Gravar for the insert and by
    ''' Localizar for reading SEL_CHAMADOS; closed when the form closes.
    ''' </summary>
    Dim TbChamado As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario on load; its X_ALTERAR field decides whether Relatorio and
    ''' FormClosing offer to save.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Nr_CNPJ_Empresa holds the decrypted company CNPJ set in Carregado_Dados_Iniciais;
    ''' CnBanco_Remoto is opened by Conexao_Remota and shared by every remote query in the form.
    ''' </summary>
    Dim Nr_CNPJ_Empresa As String, CnBanco_Remoto As ADODB.Connection = New ADODB.ConnectionClass

    ''' <summary>
    ''' Returns DS_EMAIL_ENVIO for the call type in cmb_Tipo_Chamado, or an empty string when no row
    ''' matches or an error is reported. The code is the first two characters of the combo text: "03
    ''' - ..." gives Mid "03" and Val 3. As a side effect it resets cmb_Prioridade to its first
    ''' item.
    ''' </summary>
    Private Function Get_Email_Suporte() As String
        Try
            Dim Ds_Email_Envio As String = ""

            Dim TbEmailSuporte As New ADODB.RecordsetClass, Ds_Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Email Suporte."
            Application.DoEvents()

            Loading_Inicia()

            With TbEmailSuporte
                .ActiveConnection = CnBanco_Remoto
                ' Cursor location 3 is adUseClient, which makes RecordCount reliable for the row
                ' check below; Open uses cursor type 2 and lock type 2 (adOpenDynamic,
                ' adLockPessimistic).
                .CursorLocation = 3
                If .State = 1 Then .Close()

                Ds_Sql = "SELECT DS_EMAIL_ENVIO FROM DBO.TBL_TIPO_CHAMADOS" & _
                         " WHERE CD_TIPO_CHAMADO = " & Val(Mid(cmb_Tipo_Chamado.Text, 1, 2))

                .Open(Ds_Sql, Missing.Value, 2, 2)

                Ds_Sql = String.Empty

                ' With no matching row the result stays empty, so Enviar_Email's recipient list
                ' then holds only the user's own addresses.
                If .RecordCount > 0 Then
                    Ds_Email_Envio = TbEmailSuporte.Fields("DS_EMAIL_ENVIO").Value
                End If

                If cmb_Prioridade.Items.Count > 0 Then cmb_Prioridade.SelectedIndex = 0
                TbEmailSuporte.Close()
            End With

            Loading_Fim()
            Return Ds_Email_Envio

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Mails the saved call to each address in txt_Email plus the support addresses of the call
    ''' type, one message per non-blank address. SMTP host, user and password come from
    ''' Configuracao_Programa. This routine has no outer Try, so a failure before the loop, such as
    ''' a missing template resource, propagates to Gravar's handler.
    ''' </summary>
    Private Sub Enviar_Email()
        Dim Assembly_Pai As Assembly, Ds_Texto_Html As String = ""

        Assembly_Pai = Assembly.GetExecutingAssembly

        ' The template is an embedded manifest resource; if the name does not match,
        ' GetManifestResourceStream returns Nothing and the StreamReader constructor throws.
        Dim Ler_Texto As New StreamReader(Assembly_Pai.GetManifestResourceStream("dalroLor.email_Chamados.htm"), Encoding.UTF7)
        Ds_Texto_Html = Ler_Texto.ReadToEnd
        Ler_Texto.Close()

        ' The port is passed as the string "587" and converted to Integer by Visual Basic's
        ' implicit conversion.
        Dim SMTP_Mail As New SmtpClient(Configuracao_Programa("EmailChamadaTecnica.Host"), "587")
        SMTP_Mail.EnableSsl = False

        Me.Cursor = Cursors.WaitCursor
        Dim De As MailAddress = New MailAddress("atendimento@empresa.example", "Central de Atendimento")
        Dim Para As MailAddress, Ds_Email_Destino As String = ""

        ' Both sources may hold several ";"-separated addresses. Two user addresses plus one
        ' support address give three entries. An empty support result leaves a trailing empty
        ' entry, which the blank check below skips.
        Dim Ds_Email() As String = Split(txt_Email.Text & ";" & Get_Email_Suporte(), ";")

        Loading_Inicia()

        For c = 0 To Ds_Email.Length - 1
            Ds_Email_Destino = Ds_Email(c)

            If Trim(Ds_Email_Destino) <> "" Then

                frm_Principal.st_Status.Text = "Aguarde... Configurando Email's de Envio."
                Application.DoEvents()

                ' An address that MailAddress rejects is reported and skipped, and the remaining
                ' recipients are still processed.
                Try
                    Para = New MailAddress(Ds_Email_Destino, "")
                Catch ex As FormatException
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
                    Continue For
                End Try

                Dim Mail As New MailMessage(De, Para)
                Mail.IsBodyHtml = True

                ' Placeholders are replaced in the shared template text, so after the first
                ' recipient these Replace calls find nothing and the same filled HTML is reused.
                Ds_Texto_Html = Strings.Replace(Ds_Texto_Html, "#CD_CHAMADO#", lbl_Cod.Text)
                Ds_Texto_Html = Strings.Replace(Ds_Texto_Html, "#DS_STATUS#", "PENDENTE")
                Ds_Texto_Html = Strings.Replace(Ds_Texto_Html, "#DT_CADASTRO#", ed_DtCadastro.Text)

                Dim View As AlternateView = AlternateView.CreateAlternateViewFromString _
                            (Ds_Texto_Html, Encoding.GetEncoding("ISO-8859-1"), "text/html")

                ' Each message gets its own stream with the logo; Position is reset to 0 because
                ' Save leaves it at the end and LinkedResource reads from the current position.
                Dim Ms As New MemoryStream()

                My.Resources.MivorioLogoPng.Save(Ms, My.Resources.MivorioLogoPng.RawFormat)
                Ms.Position = 0

                Dim lres As New LinkedResource(Ms)
                ' The HTML view can reference this embedded image by the content id "Logo".
                lres.ContentId = "Logo"

                View.LinkedResources.Add(lres)
                Mail.AlternateViews.Add(View)

                Mail.Subject = txt_Chamado_Resumido.Text

                frm_Principal.st_Status.Text = "Aguarde... Carregando Credenciais de Envio."
                Application.DoEvents()

                Dim Nc_Credentials As Net.NetworkCredential = New Net.NetworkCredential(Configuracao_Programa("EmailChamadaTecnica.Username"), Configuracao_Programa("EmailChamadaTecnica.Password"), "")
                SMTP_Mail.Credentials = Nc_Credentials

                Mail.BodyEncoding = System.Text.Encoding.UTF8

                frm_Principal.st_Status.Text = "Aguarde... Enviando Email."
                Application.DoEvents()

                Try

                    SMTP_Mail.Send(Mail)

                    ' The success box appears only when the last array entry is sent; if that
                    ' entry is blank or its send fails, no success message is shown even when
                    ' earlier recipients succeeded.
                    If c = Ds_Email.Length - 1 Then MsgBox("Chamado Enviado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                Catch ex As Exception
                    ' A send failure is reported for that recipient only, and the loop continues
                    ' with the next address.
                    Me.Cursor = Cursors.Default
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
                End Try

                Mail.Dispose()
                Mail = Nothing
            End If
        Next

        Loading_Fim()

        SMTP_Mail.Dispose()
        SMTP_Mail = Nothing

        Me.Cursor = Cursors.Default
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    ''' <summary>
    ''' Builds an SQLOLEDB connection string from the ChamadaTecnica settings, opens CnBanco_Remoto
    ''' with 120-second timeouts and binds TbChamado to it. It then fills both combo boxes from the
    ''' remote tables. It returns False after reporting any exception, and Carregado_Dados_Iniciais
    ''' then closes the form.
    ''' </summary>
    Private Function Conexao_Remota() As Boolean

        Try

            Dim Ds_Sql As String = ""
            Ds_Sql = "Provider=SQLOLEDB.1;Password = " & Configuracao_Programa("ChamadaTecnica.Senha") & ";Persist Security Info = True; User ID = " & Configuracao_Programa("ChamadaTecnica.Usuario") & _
                     ";Initial Catalog = CSQ; Data Source = " & Configuracao_Programa("ChamadaTecnica.Servidor")
            st_Pesquisa.Text = "Aguarde... Abrindo Conexão Servidor Remoto."
            Application.DoEvents()

            ' Closing an open connection first lets this run again; every Novo reaches it through
            ' Carregado_Dados_Iniciais without failing on an already open connection.
            If CnBanco_Remoto.State = 1 Then CnBanco_Remoto.Close()
            CnBanco_Remoto.ConnectionTimeout = 120
            CnBanco_Remoto.CommandTimeout = 120
            CnBanco_Remoto.CursorLocation = 3
            CnBanco_Remoto.ConnectionString = Ds_Sql

            CnBanco_Remoto.Open()

            Ds_Sql = String.Empty

            With TbChamado
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = 3
            End With

            ' Both lookups query CnBanco_Remoto, so they must follow the Open above.
            Get_Prioridade()
            Get_Tipo_Chamado()

            Return True

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar images by fixed index from frm_Principal.img_Menus. If that list holds fewer
    ''' images, the out-of-range error is reported and the remaining buttons keep their current
    ''' images.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current call through Crystal Reports. An unsaved call is saved first, and
    ''' printing is abandoned if that still leaves lbl_Cod non-numeric. The report is filtered to
    ''' this CD_CHAMADO, logged on with the ChamadaTecnicaRelatorio settings and shown maximized in
    ''' an MDI child. It is then exported to a per-session PDF.
    ''' </summary>
    Private Sub Relatorio()
        Dim Rel_Configurar As New ReportDocument
        Dim Rel_Exibido As Boolean = False

        Try
            ' Printing needs a stored call, because the record selection formula uses lbl_Cod as
            ' the key.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar()
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                Select Case MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                    Case MsgBoxResult.Yes : Gravar()
                End Select
            End If

            Dim Ds_Arquivo_Rel As String, Ds_Descricao_Rel As String, Ds_Titulo_Relatorio As String

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is a shared variable outside this form; with lbl_Cod "15" it
            ' becomes "{SEL_CHAMADOS.CD_CHAMADO} = 15".
            Ds_Formula_Relatorio = "{SEL_CHAMADOS.CD_CHAMADO} = " & lbl_Cod.Text

            frm_Principal.st_Status.Text = "Aguarde... Executando Relatório."
            Application.DoEvents()

            ' A non-numeric zoom falls back to 120 percent before being passed to the viewer.
            If IsNumeric(Nr_Zoom) = False Then Nr_Zoom = "120"
            Ds_Arquivo_Rel = "rel_Chamada_Tecnica.lay"
            Ds_Descricao_Rel = "DADOS DA CHAMADA TÉCNICA."
            Ds_Titulo_Relatorio = "Relatório de Chamada Técnica"

            ' An empty path from Configura_Relatorio means printing was cancelled; this exit
            ' happens before Loading_Inicia, so no loading indicator is left running.
            If Configura_Relatorio(Imp_Estilo, Ds_Arquivo_Rel) <> "" Then
                Rel_Configurar.FileName = Configura_Relatorio(Imp_Estilo, Ds_Arquivo_Rel)
            Else
                frm_Principal.st_Status.Text = "Pronto. Impressão Cancelada."
                Exit Sub
            End If

            Loading_Inicia()

            Dim Rel_Form As New frm_Relatorio_Padrao

            Rel_Form.Tag = Ds_Arquivo_Rel

            Ds_Descricao_Rel = Strings.StrConv(Ds_Descricao_Rel, VbStrConv.ProperCase)

            Rel_Form.KeyPreview = True
            Rel_Form.btn_Grupo.Checked = True
            Rel_Form.Text = "Impressão - " & Ds_Descricao_Rel

            Rel_Form.Viewer.DisplayGroupTree = False

            Dim DbConexao As New CrystalDecisions.Shared.ConnectionInfo

            DbConexao.IntegratedSecurity = False
            ' These report credentials come from their own ChamadaTecnicaRelatorio keys, separate
            ' from the ChamadaTecnica keys used by Conexao_Remota.
            DbConexao.ServerName = Configuracao_Programa("ChamadaTecnicaRelatorio.Servidor")
            DbConexao.DatabaseName = "CSQ"
            DbConexao.UserID = Configuracao_Programa("ChamadaTecnicaRelatorio.Usuario")
            DbConexao.Password = Configuracao_Programa("ChamadaTecnicaRelatorio.Senha")

            If Trim(Ds_Formula_Relatorio) <> "" Then
                Rel_Configurar.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio
            End If

            ' Formula text is written as a quoted Crystal string with embedded quotes doubled, so
            ' a company text ABC's becomes 'ABC''s'.
            Rel_Configurar.DataDefinition.FormulaFields("Nome_Empresa").Text = "'" + Strings.Replace(frm_Principal.st_Empresa.Text, "'", "''") + "'"
            Rel_Configurar.DataDefinition.FormulaFields("Titulo_Relatorio").Text = "'" + Strings.Replace(Ds_Titulo_Relatorio, "'", "''") + "'"

            Dim Db As Database = Rel_Configurar.Database
            Dim Tb As Table
            Dim Ti As New TableLogOnInfo 'agora definimos a propriedade logoninfo para cada tabela do relatório

            ' Each table gets the connection info before SetDatabaseLogon, so the report's stored
            ' server and database are replaced for every table.
            For Each Tb In Db.Tables
                Ti = Tb.LogOnInfo
                Ti.ConnectionInfo = DbConexao
                Tb.ApplyLogOnInfo(Ti)
            Next

            Rel_Configurar.SetDatabaseLogon(DbConexao.UserID, DbConexao.Password, DbConexao.ServerName, DbConexao.DatabaseName)

            Rel_Configurar.DataDefinition.FormulaFields("DT_INICIAL").Text = "'" + frm_Principal.Dt_Inicial_Relatorios + "'"
            Rel_Configurar.DataDefinition.FormulaFields("DT_FINAL").Text = "'" + frm_Principal.Dt_Final_Relatorios + "'"

            Rel_Form.Viewer.ReportSource = Rel_Configurar
            Rel_Form.Viewer.Zoom(Nr_Zoom)

            ' The report form is renamed after the calling form plus "_CrystalReportViewer". Any
            ' existing MDI child with that name and a viewer is then disposed, so each caller
            ' keeps at most one open report window.
            Dim Achou_CrystalView As Boolean = False
            For Each Controles_Form As Object In Rel_Form.Controls
                If TypeName(Controles_Form) = "CrystalReportViewer" Then
                    If frm_Chamou_Relatorio <> "" Then
                        Rel_Form.Name = frm_Chamou_Relatorio & "_CrystalReportViewer"
                    Else
                        Rel_Form.Name = frm_Chamou & "_CrystalReportViewer"
                    End If

                    Achou_CrystalView = True
                    Exit For
                End If
            Next

            If Achou_CrystalView Then
                For Each Form_Filho As Form In frm_Principal.MdiChildren
                    If Form_Filho.Name <> "" Then
                        If Form_Filho.Name = Rel_Form.Name Then
                            For Each Controles_Form As Object In Form_Filho.Controls
                                If TypeName(Controles_Form) = "CrystalReportViewer" Then
                                    Try
                                        Form_Filho.Dispose()
                                    Catch ex As Exception
                                    End Try
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            Rel_Form.MdiParent = frm_Principal
            Rel_Form.WindowState = FormWindowState.Maximized
            ' Once the viewer form exists, it owns the ReportDocument and closes it on disposal.
            ' Rel_Exibido tells the Finally block not to close the document under an open viewer.
            AddHandler Rel_Form.Disposed, Sub()
                                              Rel_Configurar.Close()
                                              Rel_Configurar.Dispose()
                                          End Sub
            Rel_Exibido = True
            Rel_Form.Show()

            ' Any previous PDF for this session is deleted before ExportToDisk writes
            ' Relatorio_<Sessao_ID>.pdf under the RelatoriosPDF folder of the application
            ' directory.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Variaveis.Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Variaveis.Sessao_ID & ".pdf")
            End If

            Rel_Configurar.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Variaveis.Sessao_ID & ".pdf")

            Loading_Fim()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)

        Finally
            ' Disposal here covers only the early exits and the exceptions that happen before
            ' Show.
            If Not Rel_Exibido Then
                Rel_Configurar.Close()
                Rel_Configurar.Dispose()
                Rel_Configurar = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new call entry: calls Type_Cast on the form, sets button mode 1, then reruns
    ''' Carregado_Dados_Iniciais. That reopens the remote connection, reloads both lists and refills
    ''' the company, user, e-mail and date fields.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            Type_Cast(Me)
            Controla_Botoes(1)  'Novo

            Carregado_Dados_Iniciais()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 1 and mode 3 call Habilita_Campo(1). Mode 4, used after saving or loading a call, calls
    ''' Habilita_Campo(2) and keeps the attachment list enabled. Other values change no fields. Save
    ''' is then enabled only while lbl_Cod is not numeric.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Select Case Comando
                Case 1
                    Habilita_Campo(1, Me)
                Case 3
                    Habilita_Campo(1, Me)
                Case 4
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new call; it never updates one, because a numeric lbl_Cod exits at once.
    ''' Validation marks empty required fields on the shared ErrorProvider and stops if any error
    ''' remains. After the insert, attachments are stored and the e-mail is sent, in that order,
    ''' because both need the new CD_CHAMADO.
    ''' </summary>
    Private Sub Gravar(Optional ByVal Comando As Byte = 0)
        Try

            If IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Email.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "Endereço de Email é Obrigatório.")
            End If
            If Trim(txt_Chamado.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Chamado, "Descrição da Solicitação é Obrigatória.")
            End If
            If Trim(txt_Chamado_Resumido.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Chamado_Resumido, "Descrição Resumida da Solicitação é Obrigatória.")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Ds_Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia()

            With TbChamado
                If .State = 1 Then .Close()

                ' This recordset supplies the table's columns for AddNew; the filter CD_CHAMADO =
                ' 0 keeps existing calls out of it.
                Ds_Sql = "SELECT * FROM DBO.TBL_CHAMADOS WHERE (CD_CHAMADO = 0)"

                .Open(Ds_Sql, Missing.Value, 2, 2)
                Ds_Sql = String.Empty

                .AddNew()

                ' Status 1 is the value the e-mail presents as PENDENTE.
                .Fields("CD_STATUS").Value = 1
                .Fields("DS_CHAMADO").Value = txt_Chamado.Text
                .Fields("DS_CHAMADO_RESUMIDO").Value = txt_Chamado_Resumido.Text
                .Fields("DS_CLIENTE").Value = ed_Cliente.Text
                .Fields("DS_EMAIL_CLIENTE").Value = txt_Email.Text
                .Fields("NR_CPFCNPJ").Value = ed_CNPJ.Text
                .Fields("DS_USUARIO_CLIENTE").Value = ed_Usuario.Text
                ' Only the two-digit prefix of each combo entry is stored, e.g. "01 - ..." stores
                ' "01", converted by ADO to the field's type.
                .Fields("CD_PRIORIDADE").Value = Mid(cmb_Prioridade.Text, 1, 2)
                .Fields("CD_TIPO_CHAMADO").Value = Mid(cmb_Tipo_Chamado.Text, 1, 2)

                Dim Cd_Revenda As String = Get_Codigo_Revenda()

                ' CD_REVENDA is set only when Get_Codigo_Revenda returns digits; otherwise the
                ' field is left unassigned.
                If IsNumeric(Cd_Revenda) Then .Fields("CD_REVENDA").Value = CDbl(Cd_Revenda)

                .Update()

                ' Reading the key back after Update makes it the value the attachments, the e-mail
                ' and the report use.
                lbl_Cod.Text = .Fields("CD_CHAMADO").Value

                Gravar_Anexos()

            End With

            Enviar_Email()

            MsgBox("DADOS SALVOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Controla_Botoes(4)

        Catch ex As Exception
            ' CancelUpdate discards a pending AddNew when the failure came before Update. Its own
            ' error is ignored because there may be no pending edit.
            Try
                TbChamado.CancelUpdate()
            Catch ex1 As Exception
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the last three characters of the decrypted CD_REVENDA_MIVORIO for the current
    ''' company, or "" when no personalization row exists or an error is reported. A decrypted value
    ''' of "000123" gives "123". The company's NR_CNPJCPF is compared as stored, without the
    ''' decryption Carregado_Dados_Iniciais applies.
    ''' </summary>
    Private Function Get_Codigo_Revenda() As String
        Try
            Dim Ds_NR_CNPJCPF As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados da Empresa - Código Revenda."
            Application.DoEvents()

            Ds_NR_CNPJCPF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS",
                                               "CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim Cryptografia As New Cryptografia, Cd_Revenda As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Personalização - Código Revenda."
            Application.DoEvents()

            Dim TbRevenda As ADODB.Recordset = New ADODB.RecordsetClass, Ds_Sql As String = ""

            With TbRevenda
                ' This lookup uses the local ConexaoBd.CnBanco connection, not the remote one.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                Ds_Sql = "SELECT CD_REVENDA_MIVORIO, DS_REVENDA FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO WHERE NR_CNPJCPF = '" & Strings.Replace(Ds_NR_CNPJCPF, "'", "''") & "'"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbRevenda, Ds_Sql)

                Ds_Sql = String.Empty

                If .RecordCount > 0 Then
                    Cd_Revenda = Strings.Right(Cryptografia.clsCrypto(.Fields("CD_REVENDA_MIVORIO").Value, False), 3)
                End If
                If .State = 1 Then .Close()
            End With

            TbRevenda = Nothing
            Return Cd_Revenda

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Stores each path in lst_Anexos as a row of TBL_CHAMADOS_ANEXOS, with the new CD_CHAMADO, the
    ''' file bytes and the file name. Errors are rethrown, so Gravar's handler reports them and
    ''' cancels the pending row.
    ''' </summary>
    Private Sub Gravar_Anexos()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If lst_Anexos.Items.Count <= 0 Then Exit Sub

            Dim TbTrabalho As ADODB.Recordset = New ADODB.RecordsetClass
            With TbTrabalho
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = 3
            End With

            st_Pesquisa.Text = "Aguarde... Anexando Arquivos."
            Application.DoEvents()

            For c = 0 To lst_Anexos.Items.Count - 1
                Dim Ds_Sql As String = ""

                With TbTrabalho
                    ' The same recordset is closed and reopened for each file, so each AddNew
                    ' starts from an empty result.
                    If .State = 1 Then .Close()

                    Ds_Sql = "SELECT * FROM DBO.TBL_CHAMADOS_ANEXOS WHERE (CD_CHAMADO = 0)"

                    .Open(Ds_Sql, Missing.Value, 2, 2)

                    Ds_Sql = String.Empty

                    .AddNew()

                    If File.Exists(lst_Anexos.Items(c).ToString) AndAlso
                       Trim(lst_Anexos.Items(c).ToString) <> "" Then

                        Dim Stream As New FileStream(lst_Anexos.Items(c).ToString, FileMode.Open, FileAccess.Read)
                        ' The upper bound is Length - 1, so the array holds exactly Length bytes:
                        ' a 1024-byte file gives myBlob(1023), and an empty file gives an empty
                        ' array.
                        Dim myBlob(Stream.Length - 1) As Byte
                        Stream.Read(myBlob, 0, myBlob.Length)

                        Stream.Close()

                        .Fields("CD_CHAMADO").Value = lbl_Cod.Text
                        .Fields("IM_ANEXO").Value = myBlob

                        Dim Splitar() As String, Ds_Arquivo_Nome As String = ""

                        ' The loop keeps the last piece of the split, so "C:\docs\nota.pdf" yields
                        ' "nota.pdf" as DS_ANEXO.
                        Splitar = Split(lst_Anexos.Items(c).ToString, "\")

                        For i = 0 To Splitar.Length - 1
                            Ds_Arquivo_Nome = Splitar(i)
                        Next

                        .Fields("DS_ANEXO").Value = Ds_Arquivo_Nome

                    End If

                    .Update()

                End With

            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Releases the form's recordsets and the remote connection before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbChamado
                If .State = 1 Then .Close()
            End With
            TbChamado = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            If CnBanco_Remoto.State = 1 Then CnBanco_Remoto.Close()

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with X_Alterar, and prompts only while btn_Editar is disabled. The
    ''' style adds AbortRetryIgnore (2) and OkCancel (1), giving 3, which is YesNoCancel;
    ''' DefaultButton3 makes Cancel the default. Cancel keeps the form open, Yes tries to save, and
    ''' No clears the errors and disposes the form when the MDI parent is closing. Any error still
    ''' marked on the ErrorProvider then cancels the close.
    ''' </summary>
    Private Sub frm_Chamada_Tecnica_Cadastro_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                        MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel +
                                        MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Gravar()
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Chamada_Tecnica_Cadastro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcut codes come from Variaveis, and e.Shift = 0 accepts each key only without
            ' Shift. The toolbar buttons' SendKeys calls also arrive here.
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Chamado_Resumido.Enabled Then txt_Chamado_Resumido.Focus()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_CAMPOS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Chamada_Tecnica_Cadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter (13) goes to Enter_Tab and Escape (27) closes the form.
            Select Case Asc(e.KeyChar)
                Case 13
                    Enter_Tab(Me, e)
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Chamada_Tecnica_Cadastro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Permissions are loaded first because FormClosing and Relatorio read TbPermissoes.
        Get_Permissao_Usuario(TbPermissoes, Me)
        Dicas_BarraMenu(Me, bar_Menu)
        Carrega_Imagens()
        Carrega_Configuracoes_Formulario(Me)
        Cria_TxtFoco(Me)

        ' Novo already runs Carregado_Dados_Iniciais, so on load the remote connection and
        ' prefills are done twice.
        Novo(0)

        Carregado_Dados_Iniciais()

    End Sub

    ''' <summary>
    ''' Opens the remote connection and prefills the call with the company's CNPJ and name from the
    ''' local TBL_EMPRESAS, the user shown on the main form, the user's e-mail and the server date.
    ''' The stored CNPJ is decrypted with clsCrypto(..., False) before display. If the remote
    ''' connection fails, the form closes and nothing else is loaded.
    ''' </summary>
    Private Sub Carregado_Dados_Iniciais()
        Try

            'Conexao Remota Para Gravar Chamados do Cliente
            If Not Conexao_Remota() Then
                Me.Close()
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Buscando Dados da Empresa."
            Application.DoEvents()

            Nr_CNPJ_Empresa = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS",
                                                 "CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim Cryptografia As New Cryptografia

            Nr_CNPJ_Empresa = Cryptografia.clsCrypto(Nr_CNPJ_Empresa, False)

            st_Pesquisa.Text = "Aguarde... Buscando Nome da Empresa."
            Application.DoEvents()

            Dim Ds_Nome_Empresa As String = ""
            Ds_Nome_Empresa = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS",
                                                 "CD_EMPRESA = " & Codigo_Empresa, "", "")

            ed_CNPJ.Text = Nr_CNPJ_Empresa
            ed_Cliente.Text = Ds_Nome_Empresa

            ed_Usuario.Text = frm_Principal.st_Usuario.Text

            st_Pesquisa.Text = "Aguarde... Buscando Email do Usuário."
            Application.DoEvents()

            txt_Email.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMAIL", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

            ' The date comes from Busca_DataHora_Servidor, not from the workstation clock.
            ed_DtCadastro.Text = Busca_DataHora_Servidor(1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key name from Busca_Descricao_Tecla in braces, so a key named F5 is sent as "{F5}"
    ''' and handled by KeyDown like the physical key.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the call whose code is in Codigo_Pesquisado from the SEL_CHAMADOS view, then its
    ''' attachment names, and switches the buttons to mode 4. A zero code does nothing. The code is
    ''' reset to 0 right after the query, so a repeat call without a new search exits at once.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia()

            With TbChamado
                Dim Ds_Sql As String = ""

                If .State = 1 Then .Close()

                Ds_Sql = "SELECT * FROM DBO.SEL_CHAMADOS WHERE (CD_CHAMADO = " & Codigo_Pesquisado & ")"

                .Open(Ds_Sql, Missing.Value, 2, 2)

                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                ' When no row matches, the form keeps its current contents and button state.
                If .RecordCount <= 0 Then
                    Loading_Fim()
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_CHAMADO").Value) Then lbl_Cod.Text = .Fields("CD_CHAMADO").Value
                ' Each control is overwritten only when its field is not DBNull, so a null column
                ' leaves the control's previous text in place.
                If IsDBNull(.Fields("DS_CHAMADO").Value) = False Then txt_Chamado.Text = .Fields("DS_CHAMADO").Value
                If IsDBNull(.Fields("DS_CLIENTE").Value) = False Then ed_Cliente.Text = .Fields("DS_CLIENTE").Value
                If IsDBNull(.Fields("DS_EMAIL_CLIENTE").Value) = False Then txt_Email.Text = .Fields("DS_EMAIL_CLIENTE").Value
                If IsDBNull(.Fields("NR_CPFCNPJ").Value) = False Then ed_CNPJ.Text = .Fields("NR_CPFCNPJ").Value
                If IsDBNull(.Fields("DS_USUARIO_CLIENTE").Value) = False Then ed_Usuario.Text = .Fields("DS_USUARIO_CLIENTE").Value
                If IsDBNull(.Fields("DS_CHAMADO_RESUMIDO").Value) = False Then txt_Chamado_Resumido.Text = .Fields("DS_CHAMADO_RESUMIDO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then ed_DtCadastro.Text = Format(CDate(.Fields("DT_CADASTRO").Value), "dd/MM/yyyy")

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                Localizar_Anexos()

            End With

            Controla_Botoes(4)

            Loading_Fim()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmb_Tipo_Chamado with "NN - description" entries and selects the first. Format "00"
    ''' pads the code, so 3 becomes "03". Gravar and Get_Email_Suporte read back only the first two
    ''' characters, so codes must stay within 0 to 99 to round-trip.
    ''' </summary>
    Private Sub Get_Tipo_Chamado()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipos de Chamados."
            Application.DoEvents()

            Loading_Inicia()

            Dim TbTipoChamado As ADODB.Recordset = New ADODB.RecordsetClass, Ds_Sql As String = ""

            With TbTipoChamado
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = 3
                If .State = 1 Then .Close()

                Ds_Sql = "SELECT * FROM DBO.TBL_TIPO_CHAMADOS"

                .Open(Ds_Sql, Missing.Value, 2, 2)

                Ds_Sql = String.Empty

                ' The list is cleared only when rows exist, so an empty table keeps any earlier
                ' items.
                If .RecordCount > 0 Then
                    cmb_Tipo_Chamado.Items.Clear()
                    Do While Not .EOF
                        cmb_Tipo_Chamado.Items.Add(Format(CDbl(.Fields("CD_TIPO_CHAMADO").Value), "00") & " - " & .Fields("DS_TIPO_CHAMADO").Value)
                        .MoveNext()
                    Loop
                End If
                If cmb_Tipo_Chamado.Items.Count > 0 Then cmb_Tipo_Chamado.SelectedIndex = 0

                TbTipoChamado.Close()
                TbTipoChamado = Nothing

            End With

            Loading_Fim()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the priority list the same way as the call types, with the same two-digit prefix that
    ''' Gravar reads back.
    ''' </summary>
    Private Sub Get_Prioridade()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Prioridade."
            Application.DoEvents()

            Loading_Inicia()

            Dim TbPrioridade As ADODB.Recordset = New ADODB.RecordsetClass, Ds_Sql As String = ""

            With TbPrioridade
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = 3

                If .State = 1 Then .Close()

                Ds_Sql = "SELECT * FROM DBO.TBL_PRIORIDADE"

                .Open(Ds_Sql, Missing.Value, 2, 2)

                Ds_Sql = String.Empty

                If .RecordCount > 0 Then
                    cmb_Prioridade.Items.Clear()
                    Do While Not .EOF
                        cmb_Prioridade.Items.Add(Format(CDbl(.Fields("CD_PRIORIDADE").Value), "00") & " - " & .Fields("DS_PRIORIDADE").Value)
                        .MoveNext()
                    Loop
                End If

                If cmb_Prioridade.Items.Count > 0 Then cmb_Prioridade.SelectedIndex = 0

                TbPrioridade.Close()
                TbPrioridade = Nothing

            End With

            Loading_Fim()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a chosen file's full path to lst_Anexos only if it exists; Gravar_Anexos later reads
    ''' the bytes from that path.
    ''' </summary>
    Private Sub btn_Anexo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Anexo.Click
        Try

            Dim Op_Arquivos As New OpenFileDialog
            Op_Arquivos.Title = "Selecione o Documento"
            Op_Arquivos.InitialDirectory = My.Application.Info.DirectoryPath
            Op_Arquivos.Filter = "Documento (*.*) |*.*"

            If Op_Arquivos.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Trim(Op_Arquivos.FileName) <> "" Then
                    If IO.File.Exists(Op_Arquivos.FileName) Then
                        lst_Anexos.Items.Add(Op_Arquivos.FileName)
                    End If
                End If
            End If

            Op_Arquivos.FileName = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, opens the selected attachment by fetching its stored bytes through
    ''' Localizar_Anexos(1).
    ''' </summary>
    Private Sub lst_Anexos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Anexos.Click
        Try

            If lst_Anexos.Items.Count <= 0 Then Exit Sub
            If lst_Anexos.SelectedIndex < 0 Then Exit Sub

            Select Case MsgBox("Abrir Anexo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                Case MsgBoxResult.No : Exit Sub
            End Select

            Localizar_Anexos(1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' With Comando 0, replaces lst_Anexos with the DS_ANEXO names stored for the current call.
    ''' With Comando 1, finds the row whose name matches the selected item and writes its bytes into
    ''' the Arquivos folder under the application directory. It then opens that file with its
    ''' associated program. Both modes need a numeric lbl_Cod.
    ''' </summary>
    Private Sub Localizar_Anexos(Optional ByVal Comando As Long = 0)
        Try

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If Comando = 1 Then
                If lst_Anexos.Items.Count <= 0 Then Exit Sub
                If lst_Anexos.SelectedIndex < 0 Then Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim TbTrabalho As New ADODB.RecordsetClass, Ds_Sql As String = ""

            With TbTrabalho
                .ActiveConnection = CnBanco_Remoto
                .CursorLocation = 3

                If Comando = 1 Then
                    Ds_Sql = "SELECT * FROM DBO.TBL_CHAMADOS_ANEXOS WHERE (CD_CHAMADO = " & lbl_Cod.Text & ")" & _
                             " AND (DS_ANEXO = '" & Strings.Replace(lst_Anexos.Items(lst_Anexos.SelectedIndex).ToString, "'", "''") & "')"
                Else
                    Ds_Sql = "SELECT * FROM DBO.TBL_CHAMADOS_ANEXOS WHERE (CD_CHAMADO = " & lbl_Cod.Text & ")"
                End If

                .Open(Ds_Sql, Missing.Value, 2, 2)

                Ds_Sql = String.Empty

                If .RecordCount > 0 Then

                    If Comando = 1 Then
                        Dim Img_Anexo() As Byte
                        If Not IsDBNull(.Fields("IM_ANEXO").Value) Then
                            Img_Anexo = .Fields("IM_ANEXO").Value
                            Dim Ms As New MemoryStream(Img_Anexo)

                            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then
                                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                            End If

                            Dim Ds_Pasta_Anexos As String = Path.GetFullPath(My.Application.Info.DirectoryPath & "\Arquivos")
                            ' GetFileName drops any directory part of the stored name. The
                            ' combined full path must then sit directly in the Arquivos folder,
                            ' otherwise nothing is written.
                            Dim Ds_Nome_Anexo As String = Path.GetFileName(CStr(.Fields("DS_ANEXO").Value))

                            If Trim(Ds_Nome_Anexo) = "" Then
                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Exit Sub
                            End If

                            Dim Ds_Arquivo_Anexo As String = Path.GetFullPath(Path.Combine(Ds_Pasta_Anexos, Ds_Nome_Anexo))

                            If Not String.Equals(Path.GetDirectoryName(Ds_Arquivo_Anexo), Ds_Pasta_Anexos.TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) Then
                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Exit Sub
                            End If

                            ' Creating the file as empty text first truncates an older copy, so
                            ' the OpenOrCreate write below leaves no leftover bytes from a longer
                            ' previous file.
                            File.CreateText(Ds_Arquivo_Anexo).Close()
                            Dim PdfStream As New IO.FileStream(Ds_Arquivo_Anexo, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                            ' Ms wraps the same array, so Ms.Length equals the number of stored
                            ' bytes.
                            PdfStream.Write(Img_Anexo, 0, Ms.Length)
                            PdfStream.Close()

                            If File.Exists(Ds_Arquivo_Anexo) Then
                                ' Process.Start with a file path opens it with the program
                                ' associated with its extension.
                                Process.Start(Ds_Arquivo_Anexo)
                            End If

                        End If
                    Else
                        lst_Anexos.Items.Clear()
                        Do While Not .EOF
                            lst_Anexos.Items.Add(.Fields("DS_ANEXO").Value)
                            .MoveNext()
                        Loop
                    End If
                End If
                .Close()
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each editable text box pairs ComFocus on entry, given a description of the field, with
    ''' SemFocus on exit.
    ''' </summary>
    Private Sub txt_Chamado_Resumido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chamado_Resumido.GotFocus
        ComFocus(Me, txt_Chamado_Resumido, "Descrição Resumida da Solicitação", 0)
    End Sub

    Private Sub txt_Chamado_Resumido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chamado_Resumido.LostFocus
        SemFocus(Me, txt_Chamado_Resumido, 1)
    End Sub

    Private Sub txt_Chamado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chamado.GotFocus
        ComFocus(Me, txt_Chamado, "Descrição da Solicitação", 0)
    End Sub

    Private Sub txt_Chamado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Chamado.LostFocus
        SemFocus(Me, txt_Chamado, 1)
    End Sub

    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        ComFocus(Me, txt_Email, "Email para Retorno", 0)
    End Sub

    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        SemFocus(Me, txt_Email, 1)
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Removes only the list entry; rows already stored in TBL_CHAMADOS_ANEXOS for a saved call are
    ''' not touched.
    ''' </summary>
    Private Sub btn_Remover_Anexo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Remover_Anexo.Click
        Try

            Select Case MsgBox("Confirma Remover Anexo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                Case MsgBoxResult.No : Exit Sub
            End Select

            If lst_Anexos.Items.Count > 0 AndAlso lst_Anexos.SelectedIndex >= 0 Then
                lst_Anexos.Items.RemoveAt(lst_Anexos.SelectedIndex)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
