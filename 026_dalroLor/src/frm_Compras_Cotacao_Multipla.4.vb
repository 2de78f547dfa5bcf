' Emails a purchase quotation to its supplier. Get_Email_Usuario loads the current user's sender
' address and password into shared fields. Enviar_Email reads the supplier and branch data for the
' quotation and has Gera_Relatorio_Email export the quotation as a per-session PDF. It then sends
' one message per semicolon-separated recipient through the email service and hands the PDF path
' to Grava_Historio_Email, which stores a history row and the file bytes, before deleting the PDF.
' Ds_Remetente, Ds_Email_Destinatario and Sessao_ID are shared across these steps, and the
' remaining handlers align grid headers and map configured keys and buttons to actions.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Negocios.Dtos
Imports Mivorio.Empresarial.Negocios.Servicos


Partial Public Class frm_Compras_Cotacao_Multipla
    Inherits System.Windows.Forms.Form

    ' BUSCA DADOS USUARIO (EMAIL)
    Private Sub Get_Email_Usuario()

        Try
            ' The status text is set before DoEvents so the label repaints before the blocking
            ' query runs.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Email do Usuário."
            Application.DoEvents()

            Dim Tabela As String
            ' Rst_Aux refers to the same recordset object as Rst, so opening through Rst and
            ' reading or closing through Rst_Aux act on one object.
            Dim Rst As New ADODB.Recordset
            Dim Rst_Aux As ADODB.Recordset
            Rst_Aux = Rst

            Rst_Aux.ActiveConnection = CnBanco
            ' A client-side cursor is needed for RecordCount below to report the real number of
            ' rows.
            Rst_Aux.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Tabela = "SELECT DS_EMAIL, DS_EMAIL_SENHA FROM DBO.TBL_USUARIOS " &
                     "WHERE CD_CODUSUARIO = " & Codigo_Usuario

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Tabela)
            Tabela = String.Empty

            If Rst_Aux.RecordCount > 0 Then

                ' A NULL column leaves the earlier value of Ds_Remetente or Ds_Senha in place
                ' rather than clearing it.
                If Not IsDBNull(Rst_Aux.Fields("DS_EMAIL").Value) Then
                    Ds_Remetente = Rst_Aux.Fields("DS_EMAIL").Value
                End If

                If Not IsDBNull(Rst_Aux.Fields("DS_EMAIL_SENHA").Value) Then
                    Ds_Senha = Rst_Aux.Fields("DS_EMAIL_SENHA").Value
                End If

            Else
                ' With no row for the user, both fields are emptied, so a later send goes out with
                ' an empty sender and password.
                Ds_Remetente = ""
                Ds_Senha = ""

                Rst_Aux.Close()
                Rst = Nothing

                Exit Sub
            End If

            Rst_Aux.Close()
            Rst = Nothing
            Rst_Aux = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any error is passed to Trata_Erros with the method name, and the status text stays
            ' as it was last set.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ' ENVIAR EMAIL PARA FORNECEDOR - ASSINCRONO
    Private Sub Enviar_Email(Cod_Cotacao As [String], Ds_Smtp As String, Ds_Senha As String, Nr_Porta As Integer, X_SSL As Boolean)

        ' The branch fields start empty so the signature lines in the body still build when the
        ' quotation has no row.
        Dim Filial_Nome, Filial_DDD, Filial_Fone, Filial_CNPJ, Filial_Cidade, Filial_Estado As String
        Dim Rst As ADODB.Recordset
        Dim Tabela As String

        Try
            Filial_Nome = ""
            Filial_DDD = ""
            Filial_Fone = ""
            Filial_CNPJ = ""
            Filial_Cidade = ""
            Filial_Estado = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Email do Cliente."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Rst = New ADODB.Recordset
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Cod_Cotacao is inserted as an unquoted number, and only the first row returned is
            ' read.
            Tabela = "SELECT CD_FORNECEDOR, DS_FORNECEDOR, DS_EMAIL_FORNECEDOR, DS_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL " &
                    "FROM DBO.SEL_COMPRAS_COTACAO WHERE CD_COTACAO = " & Cod_Cotacao

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Tabela)
            Tabela = String.Empty

            If Rst.RecordCount > 0 Then

                ' A supplier without an email address stops the whole method here, before the
                ' report is generated or anything is sent.
                If Not IsDBNull(Rst.Fields("DS_EMAIL_FORNECEDOR").Value) Then
                    Cod_Fornecedor = Rst.Fields("CD_FORNECEDOR").Value
                    Ds_Destinatario = Rst.Fields("DS_FORNECEDOR").Value
                    Ds_Email_Destinatario = Rst.Fields("DS_EMAIL_FORNECEDOR").Value

                    ' Appending "" turns a DBNull column into an empty string instead of raising a
                    ' conversion error.
                    Filial_Nome = Rst.Fields("DS_FILIAL").Value & ""
                    Filial_DDD = Rst.Fields("NR_DDD_FILIAL").Value & ""
                    Filial_Fone = Rst.Fields("NR_TELEFONE_FILIAL").Value & ""
                    Filial_CNPJ = Rst.Fields("NR_CPFCNPJ_FILIAL").Value & ""
                    Filial_Cidade = Rst.Fields("DS_CIDADE_FILIAL").Value & ""
                    Filial_Estado = Rst.Fields("DS_UF_FILIAL").Value & ""
                Else
                    MsgBox("EMAIL DO FORNECEDOR: " & Rst.Fields("CD_FORNECEDOR").Value & " - " & Rst.Fields("DS_FORNECEDOR").Value & " não configurado! Email não pode ser Enviado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Rst.Close()
                    Exit Sub
                End If

            Else
                ' With no quotation row the recipient becomes "", and Split of an empty string
                ' yields one empty element, so one send is still attempted.
                Cod_Fornecedor = ""
                Ds_Destinatario = ""
                Ds_Email_Destinatario = ""
            End If

            Rst.Close()
            Rst = Nothing

            Dim Ds_Corpo As String

            ' The body has the quotation number, fixed text, the logged-in user from the status
            ' bar, and the branch name and CNPJ. It then adds the phone as "(DDD) number" and
            ' city/state, so DDD "11" and phone "4000-0000" give "(11) 4000-0000".
            Ds_Corpo = "Cotacao Nr.: " & Cod_Cotacao & vbNewLine & vbNewLine
            Ds_Corpo = Ds_Corpo & "Segue Anexo Cotacao de Compra." & vbNewLine & vbNewLine
            Ds_Corpo = Ds_Corpo & "Atenciosamente," & vbNewLine & vbNewLine
            Ds_Corpo = Ds_Corpo & frm_Principal.st_Usuario.Text & vbNewLine
            Ds_Corpo = Ds_Corpo & Filial_Nome & vbNewLine
            Ds_Corpo = Ds_Corpo & Filial_CNPJ & vbNewLine
            Ds_Corpo = Ds_Corpo & "(" & Filial_DDD & ") " & Filial_Fone & vbNewLine
            Ds_Corpo = Ds_Corpo & Filial_Cidade & "/" & Filial_Estado & vbNewLine
            Ds_Corpo = Ds_Corpo & vbNewLine & vbNewLine & vbNewLine & "Software - Mivorio Empresarial." & Chr(10) & "www.erp-software.example"

            ' GERAR RELATORIO

            Call Gera_Relatorio_Email(Cod_Cotacao, "rel_Cotacao.lay", "DADOS DA COTAÇÃO DE COMPRA.", "Relatório da Cotação de Compra")

            ' Adiciona o Relatório ao Anexo do Email
            Dim Lst_Anexos As New List(Of AnexoDto)
            ' The ListBox is never displayed; it only carries the attachment paths to
            ' Grava_Historio_Email.
            Dim Lst_Anexos_Local As New ListBox

            ' The PDF is attached only if the export produced it. Gera_Relatorio_Email handles its
            ' own errors, so a failed export still lets the email go out without an attachment.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf") Then
                Dim anexo As New AnexoDto(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
                Lst_Anexos.Add(anexo)

                Lst_Anexos_Local.Items.Add(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
            End If

            ' Enviar Email / Lançar Lista de Destinatário para lançar um por um

            ' Separar lista de email por ";"
            Dim aEmailDestinatarioSplit As String() = Split(Ds_Email_Destinatario, ";", , CompareMethod.Binary)

            ' retorno collects the service's error messages and totalEnviados counts successful
            ' sends, for the check after the loop.
            Dim retorno As String = String.Empty
            Dim totalEnviados As Integer = 0

            ' Each address gets its own message, and Ds_Email_Destinatario is overwritten each
            ' pass. After the loop it holds only the last element, which the history row records.
            ' Two addresses separated by a semicolon give two passes; a trailing semicolon adds a
            ' third, empty element.
            For iEmailDestinatarioSplit = 0 To aEmailDestinatarioSplit.Length - 1
                Ds_Email_Destinatario = aEmailDestinatarioSplit(iEmailDestinatarioSplit)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta de Email."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                ' The SMTP login name is read from the user's DS_EMAIL_NOME_CONTA on every pass.
                ' When it is blank, the sender address is used as the login.
                Dim EsteUsuarioEmailNomeConta As String = Busca_Campo_Tabela(
                        System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name,
                        "DS_EMAIL_NOME_CONTA",
                        "TBL_USUARIOS",
                        "CD_CODUSUARIO = " & Codigo_Usuario,
                        "",
                        "")

                If Trim(EsteUsuarioEmailNomeConta) = String.Empty Then
                    EsteUsuarioEmailNomeConta = Ds_Remetente
                End If

                ' Every recipient shares the same body and attachment list. Senha comes from the
                ' Ds_Senha parameter, which hides the field that Get_Email_Usuario fills.
                Dim EnviarEmailDto = New EnviarEmailDto With {
                    .Assunto = "Cotacao de Compra Nr.: " & Cod_Cotacao,
                    .Corpo = Ds_Corpo,
                    .Destinatario = Ds_Email_Destinatario,
                    .Remetente = Ds_Remetente,
                    .NomeRemetente = frm_Principal.st_Empresa.Text,
                    .Anexos = Lst_Anexos,
                    .Senha = Ds_Senha,
                    .Porta = Nr_Porta,
                    .UsaSsl = X_SSL,
                    .Host = Ds_Smtp,
                    .UsuarioSMTP = EsteUsuarioEmailNomeConta
                }

                frm_Principal.st_Status.Text = "Aguarde... Enviando Email."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                Dim resultado As Mivorio.Empresarial.Negocios.ServicoResposta

                ' The async call runs on a thread-pool task and the UI thread blocks on Wait.
                ' Waiting directly on an async call made from the UI thread could deadlock on the
                ' UI synchronization context. resultado is assigned inside the lambda and is
                ' complete once Wait returns.
                Task.Run(Async Function()
                             Dim servicoDeEmail As EnviarEmailServico = New EnviarEmailServico()
                             resultado = Await servicoDeEmail.ExecutarAsync(EnviarEmailDto)
                         End Function).Wait()

                ' A failure appends its error messages joined by newlines. Messages from different
                ' failed recipients are appended directly after each other.
                If resultado.IsSucesso Then
                    totalEnviados += 1
                Else
                    retorno &= String.Join(vbNewLine, resultado.Erros.Select(Function(e) e.MensagemErro))
                End If
            Next

            ' Three split elements with two successes give 2 <> 3, so the warning is shown. The
            ' collected error text is added only when the service returned any.
            If totalEnviados <> aEmailDestinatarioSplit.Length Then
                Dim mensagem = "Não foi possível enviar e-mail."
                If Not String.IsNullOrEmpty(retorno) Then
                    mensagem &= $" Erro: {retorno}"
                End If

                MsgBox(mensagem, MsgBoxStyle.Information, "Atenção")
            End If

            ' The history is written after the loop whatever the outcome, even when no message was
            ' sent.
            Call Grava_Historio_Email(Lst_Anexos_Local, Cod_Cotacao)

            Cursor.Current = Cursors.Default
            Application.DoEvents()

            ' The PDF is deleted only after the history step, because Grava_Historio_Email reads
            ' the file's bytes into the database.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Writes one TBL_EMAIL_ENVIADO row for the sent email, then one TBL_EMAIL_ENVIADO_ANEXO row
    ''' per existing file in lst_Anexos, linked by the new row's identity and numbered from 1.
    ''' </summary>
    Private Sub Grava_Historio_Email(ByVal lst_Anexos As ListBox, Cod_Cotacao As String)

        Dim Tabela As String

        Try
            ' When X_Gravar_Enviar_Email is False, no history and no attachments are recorded.
            If X_Gravar_Enviar_Email = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico de Email Enviados."

            Application.DoEvents()

            Dim Cod_Email As Long

            Dim CnBanco As ADODB.Connection
            ' This local CnBanco hides the class-level name and takes its connection from
            ' ConexaoBd.CnBanco for both the insert and the attachment recordset.
            CnBanco = ConexaoBd.CnBanco

            ' Single quotes in the text values are doubled to keep the SQL literals intact. The
            ' recipient stored is whatever Ds_Email_Destinatario holds at this point.
            Tabela = "INSERT INTO DBO.TBL_EMAIL_ENVIADO (CD_USUARIO, CD_USUARIOAT, DS_ASSUNTO, DS_EMAIL_DESTINATARIO, DS_EMAIL_REMETENTE, DS_MENSAGEM) " &
                     "VALUES " &
                     "(" & Codigo_Usuario & "," & Codigo_Usuario & ",'Cotacao de Compra.', '" & Replace(Ds_Email_Destinatario, "'", "''") & "', '" & Replace(Ds_Remetente, "'", "''") & "', 'Cotacao de Compra Nr.: " & Replace(Cod_Cotacao, "'", "''") & "')"

            CnBanco.Execute(Tabela)

            ' The identity of the row just inserted becomes CD_EMAIL for every attachment row
            ' below.
            Cod_Email = Busca_Identity("TBL_EMAIL_ENVIADO")

            frm_Principal.st_Status.Text = "Aguarde... Gravando Anexos do Email."

            Application.DoEvents()

            Dim Rst As ADODB.Recordset
            Rst = New ADODB.Recordset

            Dim Ds_Query As String = ""

            ' Cd_Item advances only when a file exists and is saved, so skipped paths leave no
            ' gaps in the numbering.
            Dim Cd_Item As Long = 1

            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            If lst_Anexos.Items.Count >= 0 Then

                For i = 0 To lst_Anexos.Items.Count - 1

                    If File.Exists(lst_Anexos.Items(i).ToString) Then

                        Dim Rst_Aux As ADODB.Recordset = Rst

                        ' The same recordset is reopened for each file, so an open state from the
                        ' previous pass must be closed first.
                        If Rst_Aux.State = ADODB.ObjectStateEnum.adStateOpen Then
                            Rst_Aux.Close()
                        End If

                        ' Filtering on CD_EMAIL = 0 opens the table's columns for AddNew without
                        ' loading existing attachments, as long as no row carries that key.
                        Ds_Query = "SELECT * FROM DBO.TBL_EMAIL_ENVIADO_ANEXO WHERE CD_EMAIL = 0"
                        ' The dynamic, pessimistically locked cursor makes the recordset updatable
                        ' on the connection set above.
                        Rst_Aux.Open(Ds_Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Ds_Query = String.Empty

                        Rst_Aux.AddNew()

                        'Armazena em um objeto File Stream O Arquivo selecionado no Dialog
                        Dim fs As New FileStream(lst_Anexos.Items(i).ToString, FileMode.Open, FileAccess.Read)

                        'Cria um objeto de Byte, de Acordo com o Tamanho do Arquivo Selecionado
                        Dim byData(fs.Length - 1) As Byte

                        ' Le o arquivo e grava em um ByteArray
                        fs.Read(byData, 0, byData.Length)
                        ' Fecha o arquivo pois não é mais necessário
                        fs.Close()

                        ' The stored name is chosen by testing the path for known markers in
                        ' order, and the first match wins. "…\Relatorio_<Sessao_ID>.pdf" is stored
                        ' under that name, while an unmatched path is stored as "Arquivo.pdf".
                        If lst_Anexos.Items(i).ToString.IndexOf("Danfe_" & Sessao_ID & ".pdf") >= 0 Then
                            Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "Danfe_" & Sessao_ID & ".pdf"
                        Else
                            If lst_Anexos.Items(i).ToString.IndexOf("Boleto_" & Sessao_ID & ".pdf") >= 0 Then
                                Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "Boleto_" & Sessao_ID & ".pdf"
                            Else
                                If lst_Anexos.Items(i).ToString.IndexOf("Relatorio_" & Sessao_ID & ".pdf") >= 0 Then
                                    Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "Relatorio_" & Sessao_ID & ".pdf"
                                Else
                                    If lst_Anexos.Items(i).ToString.IndexOf("-nfe_sign.xml") >= 0 Then
                                        Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "NFE-nfe_sign.xml"
                                    Else
                                        If lst_Anexos.Items(i).ToString.IndexOf("-procNFe.xml") >= 0 Then
                                            Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "NFE-procNFe.xml"
                                        Else
                                            Rst_Aux.Fields("DS_NOME_ARQUIVO").Value = "Arquivo.pdf"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' The row is tied to the header by Cod_Email and ordered by Cd_Item.
                        ' IM_ANEXO receives the whole file as bytes.
                        Rst_Aux.Fields("CD_EMAIL").Value = Cod_Email
                        Rst_Aux.Fields("CD_ITEM").Value = Cd_Item
                        Rst_Aux.Fields("IM_ANEXO").Value = byData
                        Rst_Aux.Update()

                        ' Clearing Rst_Aux drops only the alias; Rst stays open until the next
                        ' pass closes it or Fechar_Recordset runs.
                        Rst_Aux = Nothing

                        Cd_Item = Cd_Item + 1

                    End If

                Next

            End If

            Call Fechar_Recordset(Rst)
            Rst = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a Crystal Reports layout and points every table at the report database with SQL
    ''' credentials. It filters the report to one quotation, sets the company and title formulas,
    ''' and exports a PDF to RelatoriosPDF\Relatorio_&lt;Sessao_ID&gt;.pdf, the path Enviar_Email
    ''' attaches and deletes.
    ''' </summary>
    Sub Gera_Relatorio_Email(Cod_Cotacao As String, Ds_Relatorio As String, Ds_Titulo As String, Ds_Titulo_Relatorio As String)

        Dim Report As New ReportDocument
        Dim connSetup As CrystalDecisions.Shared.ConnectionInfo
        Dim myDatabase As CrystalDecisions.CrystalReports.Engine.Database
        Dim myTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório de Email."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' Configura_Relatorio's result becomes the layout file path the engine loads.
            Report.FileName = Configura_Relatorio("1", Ds_Relatorio)

            Loading_Inicia(False)

            Dim tela_relatorio As New Form

            tela_relatorio.Text = Ds_Titulo
            tela_relatorio.WindowState = FormWindowState.Maximized

            connSetup = New CrystalDecisions.Shared.ConnectionInfo

            ' SQL authentication is used, with the server and database names from Variaveis and
            ' the application's database user and password.
            connSetup.IntegratedSecurity = False
            connSetup.ServerName = Variaveis.Ds_ServerName_Relatorio
            connSetup.DatabaseName = Variaveis.Ds_DatabaseName_Relatorio
            connSetup.UserID = User_DB
            connSetup.Password = Senha_DB

            myDatabase = Report.Database
            myTableLogonInfo = New CrystalDecisions.Shared.TableLogOnInfo

            ' Each table keeps its own connection settings in the layout, so each one gets the new
            ' ConnectionInfo. Without this, the report would use the connection saved in the
            ' layout.
            For Each myTable As CrystalDecisions.CrystalReports.Engine.Table In myDatabase.Tables

                myTableLogonInfo = myTable.LogOnInfo

                myTableLogonInfo.ConnectionInfo = connSetup

                myTable.ApplyLogOnInfo(myTableLogonInfo)
            Next

            Report.SetDatabaseLogon(connSetup.UserID, connSetup.Password)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório de Email."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            ' An earlier PDF for this session is removed first. If the export then fails,
            ' Enviar_Email finds no file and does not attach a stale report.
            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf") Then
                File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
            End If

            ' Cod_Cotacao "125" gives "{SEL_COMPRAS_COTACAO.CD_COTACAO} = 125", a numeric
            ' comparison. The shared Ds_Formula_Relatorio is cleared again after the export.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_COTACAO.CD_COTACAO} = " & Cod_Cotacao

            Report.DataDefinition.RecordSelectionFormula = Ds_Formula_Relatorio

            ' Formula field text must be a quoted Crystal string literal, so embedded single
            ' quotes are doubled: D'Ávila becomes 'D''Ávila'.
            Report.DataDefinition.FormulaFields("Nome_Empresa").Text = "'" & Replace(frm_Principal.st_Empresa.Text, "'", "''") & "'"
            Report.DataDefinition.FormulaFields("Titulo_Relatorio").Text = "'" & Replace(Ds_Titulo_Relatorio, "'", "''") & "'"

            Report.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")

            Loading_Fim(False)

            Ds_Formula_Relatorio = String.Empty

            connSetup = Nothing
            myDatabase = Nothing
            myTableLogonInfo = Nothing

            Cursor.Current = Cursors.Default

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            ' Errors are reported with an empty form name, and control returns to Enviar_Email,
            ' which carries on without the PDF.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")

        Finally

            ' The Finally block closes and disposes the report on every path, including the Exit
            ' Sub above.
            Report.Close()

            Report.Dispose()

            Report = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Right-aligns the stock and quantity headers and centres the two flag columns. Turning off
    ''' AutoGenerateColumns keeps data binding from adding columns beyond the designed ones. A
    ''' missing column name raises an error that is reported through Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Pesquisa.Columns.Item("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_ESTOQUE_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_ESTOQUE_MAXIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns.Item("X_ATUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Fornecedor.Columns.Item("X_GERAR_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.AutoGenerateColumns = False
            dgv_Pesquisa_Fornecedor.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Only updates the status bar; no field is formatted here.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Compras_Cotacao_Multipla_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Libera_Form receives the closing form so shared cleanup runs once it has closed.
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Compras_Cotacao_Multipla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Each action key is checked against its configured code and only acts without Shift.
            ' The info key shows details of TMP_COMPRAS_COTACAO_MULTIPLA and returns at once.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                Call Localizar()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Informacao_Tabelas(Me, "TMP_COMPRAS_COTACAO_MULTIPLA", "")

                Exit Sub
            End If

            ' The exit key closes the form, which raises FormClosed and its cleanup.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Compras_Cotacao_Multipla_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press goes to Enter_Tab with the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the configured search key as "{name}", for example "{F5}" if
            ' Busca_Descricao_Tecla returns "F5". The click therefore follows the same KeyDown
            ' path as pressing the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The help key's name is sent the same way, so the button behaves like pressing the
            ' help key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
