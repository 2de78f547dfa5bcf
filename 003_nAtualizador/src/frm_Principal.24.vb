' Runs an update wizard with two steps: a welcome panel, then a selection panel of component check
' boxes. From the selection panel, btn_Avancar_Click fetches and unpacks packages and, when a
' database option is checked, runs a fixed chain of schema and data steps on the chosen
' connection. Set_IBPT_NBS is one of those data steps. The steps share form state: URL and
' Dir_nMivorio for files, CnBanco for SQL, Erros for gathered failures, and two log buffers that
' are written to text files in the application folder. btn_Gravar_Click keeps the proxy settings
' in an XML file next to the executable.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Controles"

#Region "Registro"

    ''' <summary>
    ''' Applies CEST and IBPT_NBS codes from a tab-separated resource embedded in the assembly. A
    ''' line whose field 2 is "QCONTABIL" updates the CONTABIL rows whose CODIGO equals field 0,
    ''' setting CEST from field 3 and IBPT_NBS from field 4. Failures are not rethrown: they list
    ''' "*** Erro" and append the method name to Erros, so btn_Avancar_Click goes on with its next
    ''' step.
    ''' </summary>
    Private Sub Set_IBPT_NBS()
        Dim Str_Reg As String
        Dim Str_Conteudo As String
        Dim Vl_Quantidade_Total As Int64
        Dim Pt_Instancia As System.IO.Stream
        Dim Pt_Arquivo As System.IO.StreamReader

        Dim Rst_Dados As ADODB.Recordset
        Dim Campos() As String

        Try

            lbl_Informacao.Text = "Atualizando Códigos IBPT_NBS no Mivorio Contábil"
            st_Status.Text = "Atualizando Códigos IBPT_NBS no Mivorio Contábil"
            Application.DoEvents()

            ' Busca_Count runs against master, so a count of zero means the target database is
            ' absent from this server and the step is silently skipped.
            If Busca_Count("master", "SELECT count(*) FROM sys.databases WHERE name = 'QCONTABILCONTABILIDADE'") <= 0 Then

                Exit Sub

            End If

            ' The resource is opened twice: the first read takes the whole text only to size the
            ' progress bar, and the second reads it line by line.
            Pt_Instancia = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.QCONTABIL_IBPT_NBS.txt")
            Pt_Arquivo = New System.IO.StreamReader(Pt_Instancia)
            Str_Reg = Pt_Arquivo.ReadToEnd()

            ' Splitting on vbCr yields one part more than the number of carriage returns. For
            ' example, three lines each ending in CR LF give 4 parts, while ReadLine returns 3
            ' lines.
            Vl_Quantidade_Total = Str_Reg.Split(vbCr).Length
            Pt_Arquivo.Close()

            Pt_Instancia = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.QCONTABIL_IBPT_NBS.txt")
            Pt_Arquivo = New System.IO.StreamReader(Pt_Instancia)
            Str_Reg = Pt_Arquivo.ReadLine()

            ' If the first line is blank, the loop is skipped and the reader is only closed.
            If Not Trim(Str_Reg) = "" Then

                bar_Progresso.Value = 0
                bar_Progresso.Maximum = Vl_Quantidade_Total

                Str_Conteudo = ""

                ' One recordset serves every matching line. It is closed before each new query,
                ' because ADO refuses to open an object that is already open.
                Rst_Dados = New ADODB.Recordset
                Rst_Dados.ActiveConnection = CnBanco
                Rst_Dados.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                Do While Not Str_Reg Is Nothing

                    lbl_Informacao.Text = "Gerando Atualizações de Códigos IBPT_NBS"
                    st_Status.Text = "Gerando Atualizações de Códigos IBPT_NBS"
                    Application.DoEvents()

                    With Rst_Dados

                        ' Each line must have at least three tab-separated fields, and each
                        ' QCONTABIL line must have five. A shorter line raises an exception that
                        ' ends the whole pass through the Catch.
                        Campos = Split(Str_Reg, vbTab)

                        ' Lines with any other tag in field 2 only advance the progress bar.
                        If Campos(2) = "QCONTABIL" Then

                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If

                            ' Field 0 goes into the SQL as an unquoted literal, so it is compared
                            ' with CODIGO as a number.
                            Str_Conteudo = "SELECT * FROM QCONTABILCONTABILIDADE.dbo.CONTABIL WHERE CODIGO = " & Campos(0) & ""

                            .Open(Str_Conteudo, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            Str_Conteudo = String.Empty

                            ' RecordCount is known here because the cursor is on the client side.
                            ' The UPDATE runs once for each fetched row, each time with the same
                            ' WHERE clause, so every row with that code gets the same values.
                            If Rst_Dados.RecordCount > 0 Then

                                Do While Not .EOF

                                    ' Dots are stripped before storing. For example, "01.001.00"
                                    ' is stored as "0100100".
                                    CnBanco.Execute("UPDATE QCONTABILCONTABILIDADE.dbo.CONTABIL SET CEST = '" & Replace(Campos(3), ".", "") & "', " &
                                    "                                                                                IBPT_NBS = '" & Replace(Campos(4), ".", "") & "' " &
                                    "WHERE CODIGO = " & Campos(0) & "")

                                    .MoveNext()

                                Loop

                            End If

                        End If

                    End With

                    Str_Reg = Pt_Arquivo.ReadLine()

                    ' The bar advances once for every line read, whether or not the line matched.
                    bar_Progresso.Value = bar_Progresso.Value + 1

                Loop

                If Rst_Dados.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Rst_Dados.Close()
                End If

            End If

            Pt_Arquivo.Close()
            Pt_Arquivo = Nothing

        Catch ex As Exception

            ' The reader is closed only when the failure came after it had been opened.
            If Pt_Arquivo IsNot Nothing Then
                Pt_Arquivo.Close()
            End If

            lst_Atualizacao.Items.Add("*** Erro")
            ' Selecting the newly added last item scrolls the list to show it.
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros = Erros & "***  Método: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine

        End Try

    End Sub

#End Region

#Region "Opções"

    ''' <summary>
    ''' Goes back to the welcome step. The welcome options become editable again and the component
    ''' boxes are hidden. Disabling Voltar is what marks the welcome step for btn_Avancar_Click.
    ''' </summary>
    Private Sub btn_Voltar_Click(sender As Object, e As EventArgs) Handles btn_Voltar.Click

        ' Nothing happens while Voltar is disabled, which is on the welcome step and during a run.
        If Not btn_Voltar.Enabled Then
            Exit Sub
        End If

        X_Rede_Local.Enabled = True
        X_Link_Alernativo.Enabled = True

        pnl_BemVindo.Visible = True
        pnl_Selecao.Visible = False

        btn_Voltar.Enabled = False

        X_Proxy.Visible = False
        X_Versao_Completa.Visible = False
        X_BaseDados.Visible = False
        X_SomenteDB.Visible = False
        X_Suporte.Visible = False
        X_Mivorio_Empresarial.Visible = False
        X_Mivorio_Empresarial_Cereais.Visible = False
        X_Mivorio_Empresarial_PDV.Visible = False
        X_Mivorio_Empresarial_CTE.Visible = False
        X_Servidor_Aplicacao.Visible = False
        X_Relatorio_Grafico.Visible = False
        X_Relatorio_Texto.Visible = False
        X_Schemas_NFE.Visible = False
        X_Schemas_CCe.Visible = False
        X_Schemas_MDe.Visible = False
        X_Schemas_NFSE.Visible = False
        X_Schemas_CTE.Visible = False
        X_Suporte_OnLine_CQS.Visible = False
        X_Biblioteca.Visible = False

    End Sub

    ''' <summary>
    ''' Welcome screen: shows the selection panel with its component boxes (the reverse of Voltar).
    ''' Selection panel: runs the update that the boxes ask for. Packages are fetched and unpacked
    ''' unless only the database is chosen; the database is upgraded when Somente Base, Base de Dados
    ''' or Versão Completa is checked, on the connection chosen in cmb_Conexao.
    ''' </summary>
    Private Sub btn_Avancar_Click(sender As Object, e As EventArgs) Handles btn_Avancar.Click

        If Not btn_Avancar.Enabled Then
            Exit Sub
        End If

        ' Voltar is enabled only on the selection step (as btn_Cancela_Proxy tells the two apart).
        If Not btn_Voltar.Enabled Then
            ' The welcome choices stay as made until Voltar.
            X_Rede_Local.Enabled = False
            X_Link_Alernativo.Enabled = False

            pnl_BemVindo.Visible = False
            pnl_Selecao.Visible = True

            btn_Voltar.Enabled = True
            btn_Ultima_Versao_Atualizador.Enabled = True
            btn_Ultima_Versao_Servidor_Aplicacao.Enabled = True

            X_Proxy.Visible = True
            X_Versao_Completa.Visible = True
            X_BaseDados.Visible = True
            X_SomenteDB.Visible = True
            X_Suporte.Visible = True
            X_Mivorio_Empresarial.Visible = True
            X_Mivorio_Empresarial_Cereais.Visible = True
            X_Mivorio_Empresarial_PDV.Visible = True
            X_Mivorio_Empresarial_CTE.Visible = True
            X_Servidor_Aplicacao.Visible = True
            X_Relatorio_Grafico.Visible = True
            X_Relatorio_Texto.Visible = True
            X_Schemas_NFE.Visible = True
            X_Schemas_CCe.Visible = True
            X_Schemas_MDe.Visible = True
            X_Schemas_NFSE.Visible = True
            X_Schemas_CTE.Visible = True
            X_Suporte_OnLine_CQS.Visible = True
            X_Biblioteca.Visible = True

            ' Origin 1 (Rede Local) shows the folder, filled with the configured source.
            cmb_Origem.SelectedIndex = If(X_Rede_Local.Checked, 1, 0)
            Call Carrega_Combo()
            Exit Sub
        End If

        ' X_Banco is true when any of the three database options is checked. It decides both the
        ' connection check and the whole database chain.
        Dim X_Banco As Boolean = X_SomenteDB.Checked Or X_BaseDados.Checked Or X_Versao_Completa.Checked

        ' Index 0 of cmb_Conexao counts as no connection, so a database run needs index 1 or
        ' higher.
        If X_Banco And cmb_Conexao.SelectedIndex <= 0 Then
            Provider_Erro(ErrorProvider, cmb_Conexao, "Selecione a conexão da base de dados.")
            Exit Sub
        End If
        ' Setting an empty message clears an error mark left by an earlier attempt.
        Provider_Erro(ErrorProvider, cmb_Conexao, "")

        ' For a network-folder origin, URL becomes the folder with exactly one trailing backslash.
        ' For example, "D:\Pacotes" and "D:\Pacotes\" both become "D:\Pacotes\", which
        ' Baixa_Pacotes then prefixes to each package name.
        If cmb_Origem.SelectedIndex = 1 And Trim(txt_Caminho.Text) <> "" Then
            URL = txt_Caminho.Text.TrimEnd("\"c) & "\"
        End If

        If Trim(URL) = "" Or Trim(Dir_Backup) = "" Or Trim(Dir_nMivorio) = "" Then
            MsgBox(My.Resources.A_Menssagem_0026, MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End If

        ' All three buttons stay off for the whole run, because the DoEvents calls inside the
        ' steps would otherwise let a second click start another run or leave the form.
        btn_Avancar.Enabled = False
        btn_Voltar.Enabled = False
        btn_Cancelar.Enabled = False
        ' Erros is reset so that it gathers only this run's failures.
        Erros = ""

        Try
            ' Packages are fetched before Pasta_Atualizacao runs, because that step unpacks what
            ' was fetched.
            If Not X_SomenteDB.Checked Then
                Call Baixa_Pacotes()
                Call Pasta_Atualizacao()
            End If

            If X_Banco Then
                Call Conectar()
                If Busca_Programa_Aberto() Then
                    Call Verifica_Personalizacao_Modulos()
                    Call Compara_Tabelas()
                    ' The steps run in the order listed. A step that handles its own failure, as
                    ' Set_IBPT_NBS does, lets the next step run. An exception that escapes any
                    ' step jumps to the Catch and skips the rest, including the log files and the
                    ' shortcuts.
                    Call New Global.nAtualizador.Atualiza_Procedures().Update_SQLProcedures()
                    Call Carrega_Vetor_Alteracoes_Procedures()
                    Call Carrega_Vetor_Alteracoes_Views_Cryptografadas()
                    If X_Mivorio_Empresarial_PDV.Checked Then Call Atualiza_Scripts_PDV()
                    If Verifica_Database_Log() Then Call Compara_Tabelas_Log()

                    ' Data fixes.
                    Call Set_MD5()
                    Call Gerar_PEFIN_Naturezas()
                    Call Gerar_PEFIN_Baixas()
                    Call Update_CST()
                    Call Atualiza_Tabela_Frete()
                    Call Eventos_NFE()
                    Call Gera_NBS()
                    Call Set_IBPT_NCM()
                    Call Set_IBPT_NBS()
                    Call Atualiza_Data_Compra_Venda_Entidades()
                    Call Limpa_Tabela_Temporaria()

                    ' The logs are written without being opened; enabling the two buttons lets the
                    ' user open them afterwards.
                    Call Arquivo_Log_Database(False)
                    Call Arquivo_Log_PatchDB(False)
                    btn_LogDatabase.Enabled = True
                    btn_LogPatchDB.Enabled = True
                Else
                    lst_Atualizacao.Items.Add("Existem programas conectados a esta base de dados. Feche-os e tente novamente.")
                End If
            End If

            ' The shortcuts are made for the companies of the chosen connection.
            If Not X_SomenteDB.Checked And cmb_Conexao.SelectedIndex > 0 Then
                Call Configura_Atalhos_Sistema()
            End If

            lbl_Informacao.Text = "Atualização concluída"
            lst_Atualizacao.Items.Add("Atualização concluída")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            st_Status.Text = "Pronto"
        Catch ex As Exception
            Trata_Erros(ex.Message & "  Método:" & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

        ' Cancelar comes back after success or failure. Avancar and Voltar stay disabled, so a
        ' finished run cannot be started again from this form.
        btn_Cancelar.Enabled = True

    End Sub

    ''' <summary>
    ''' Brings the packages that Pasta_Atualizacao unpacks from the update source into Dir_nMivorio:
    ''' copied from the folder of the local network, else downloaded from URL (HTTP or FTP, through the
    ''' proxy when it is checked). A package the source does not hold is skipped.
    ''' </summary>
    Private Sub Baixa_Pacotes()

        Dim Pacotes As New List(Of String) From {"calviFen.zip", "calviFenPro.zip", "calviFenAutImg.zip", "calviFenDirAut.ZIP",
                                                  "calviFenLayout.zip", "calviFenLayoutExpress.zip", "nPlugAuto.zip",
                                                  "CarregaAtualizador.zip", "Updates.ZIP"}
        ' Adds Arquivo_01.dat through Arquivo_29.dat, where the "00" format pads the number to two
        ' digits. That makes 9 + 29 = 38 packages, which is also the bar maximum.
        For Nr As Integer = 1 To 29
            Pacotes.Add("Arquivo_" & Nr.ToString("00") & ".dat")
        Next

        Dim Cliente As New System.Net.WebClient
        If X_Proxy.Checked Then
            ' The proxy needs a non-blank server and a numeric port. Otherwise the exception is
            ' raised before anything is fetched and ends the run in btn_Avancar_Click.
            If Trim(txt_Servidor.Text) = "" Or Trim(txt_Porta.Text) = "" Or IsNumeric(txt_Porta.Text) = False Then
                Throw New Exception(My.Resources.A_Menssagem_0014)
            End If
            Cliente.Proxy = New System.Net.WebProxy(txt_Servidor.Text, Convert.ToInt32(txt_Porta.Text)) With {
                .Credentials = New System.Net.NetworkCredential(txt_Usuario.Text, txt_Senha.Text, "")}
        End If

        ' Package paths are built by plain concatenation, so both URL and Dir_nMivorio must
        ' already end with a separator.
        If System.IO.Directory.Exists(Dir_nMivorio) = False Then
            System.IO.Directory.CreateDirectory(Dir_nMivorio)
        End If

        lbl_Informacao.Text = "Baixando os arquivos da atualização"
        bar_Progresso.Value = 0
        bar_Progresso.Maximum = Pacotes.Count

        For Each Pacote As String In Pacotes
            st_Status.Text = "Baixando " & Pacote
            Application.DoEvents()
            ' Index 1 of cmb_Origem is the network-folder origin; any other index downloads
            ' through WebClient.
            If cmb_Origem.SelectedIndex = 1 Then
                If System.IO.File.Exists(URL & Pacote) Then
                    System.IO.File.Copy(URL & Pacote, Dir_nMivorio & Pacote, True)
                    lst_Atualizacao.Items.Add(Pacote)
                End If
            Else
                Try
                    ' Only a WebException that carries a server response is absorbed. One without
                    ' a response, such as a failed connection, and any other exception leave this
                    ' method and end the run.
                    Cliente.DownloadFile(URL & Pacote, Dir_nMivorio & Pacote)
                    lst_Atualizacao.Items.Add(Pacote)
                Catch ex As System.Net.WebException When ex.Response IsNot Nothing
                    ' The server answered that it does not hold this package.
                    If System.IO.File.Exists(Dir_nMivorio & Pacote) Then System.IO.File.Delete(Dir_nMivorio & Pacote)
                End Try
            End If
            ' The bar advances for every package, including those skipped.
            bar_Progresso.Value += 1
        Next

    End Sub

    ''' <summary>
    ''' Closes the application. It does nothing while Cancelar is disabled during a run.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        If Not btn_Cancelar.Enabled Then
            Exit Sub
        End If
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Index 0 hides and clears the folder path. Index 1 shows it, filled with the current URL. Any
    ''' other index leaves the controls unchanged.
    ''' </summary>
    Private Sub cmb_Origem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Origem.SelectedIndexChanged

        Select Case cmb_Origem.SelectedIndex
            Case 0
                lbl_Caminho.Visible = False
                txt_Caminho.Visible = False
                btn_Caminho.Visible = False
                txt_Caminho.Text = ""
            Case 1
                lbl_Caminho.Visible = True
                txt_Caminho.Visible = True
                btn_Caminho.Visible = True
                txt_Caminho.Text = Me.URL
        End Select

    End Sub

    Private Sub btn_Caminho_Click(sender As Object, e As EventArgs) Handles btn_Caminho.Click

        Dim pt_Folder As New System.Windows.Forms.FolderBrowserDialog
        Dim dr_Resultado As System.Windows.Forms.DialogResult

        dr_Resultado = pt_Folder.ShowDialog()

        ' A blank path, as after a cancelled dialog, leaves the current text in place.
        If Trim(pt_Folder.SelectedPath) = "" Then
            Exit Sub
        End If

        txt_Caminho.Text = pt_Folder.SelectedPath

    End Sub

#End Region

#Region "Preferências"

    ''' <summary>
    ''' Saves the proxy settings to SpedContabil.proxy, but only when both server and port are
    ''' non-blank. A new file is written by hand. An existing file is updated by element position,
    ''' so its children must stay in the order servidor, porta, usuario, senha, autentica. On every
    ''' path, including failure, the proxy panel is hidden and Avancar is enabled.
    ''' </summary>
    Private Sub btn_Gravar_Click(sender As Object, e As EventArgs) Handles btn_Gravar.Click

        Dim pt_Crypto As Cryptografia
        Dim Pt_Writer As System.IO.StreamWriter
        Dim pt_Xml As System.Xml.XmlDocument 'Instanciando pt_Xml
        Dim str_Arquivo As String 'String com o caminho do nosso XML
        Dim pt_Node As System.Xml.XmlNode 'Instânciando pt_Node

        Try

            'Instanciando Classe Criptografia
            pt_Crypto = New Cryptografia

            ' With a blank server or port, nothing is saved, but the panel is still closed below.
            If Not Trim(txt_Servidor.Text) = "" And Not Trim(txt_Porta.Text) = "" Then

                If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\SpedContabil.proxy") Then

                    Pt_Writer = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\SpedContabil.proxy")
                    Pt_Writer.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                    Pt_Writer.WriteLine("<proxy>")
                    Pt_Writer.WriteLine("<configuracao>")
                    ' Escape turns characters such as & and < into entities so the hand-written
                    ' XML stays well formed. The update branch needs no such step, because
                    ' InnerText encodes its value.
                    Pt_Writer.WriteLine("<servidor>" & System.Security.SecurityElement.Escape(txt_Servidor.Text) & "</servidor>")
                    Pt_Writer.WriteLine("<porta>" & System.Security.SecurityElement.Escape(txt_Porta.Text) & "</porta>")
                    Pt_Writer.WriteLine("<usuario>" & System.Security.SecurityElement.Escape(txt_Usuario.Text) & "</usuario>")
                    ' Both branches store the password only after clsCrypto with True, so the file
                    ' holds the same form whether it was created or updated.
                    Pt_Writer.WriteLine("<senha>" & pt_Crypto.clsCrypto(txt_Senha.Text, True) & "</senha>")
                    If X_Autenticar.Checked Then
                        Pt_Writer.WriteLine("<autentica>1</autentica>")
                    Else
                        Pt_Writer.WriteLine("<autentica>0</autentica>")
                    End If
                    Pt_Writer.WriteLine("</configuracao>")
                    Pt_Writer.WriteLine("</proxy>")
                    Pt_Writer.Close()

                    pnl_Proxy.Visible = False
                    pnl_Proxy.Dock = DockStyle.None
                    pnl_Proxy.Refresh()

                    btn_Avancar.Enabled = True

                    ' The new-file branch returns here, so it does not set the lbl_Informacao text
                    ' below.
                    Exit Sub

                Else

                    'Caminho do arquivo
                    str_Arquivo = My.Application.Info.DirectoryPath & "\SpedContabil.proxy"

                    'Carregando XML com caminho passado na var str_Arquivo
                    pt_Xml = New System.Xml.XmlDocument
                    pt_Xml.Load(str_Arquivo)

                    'Selecionando Node que vamos editar
                    pt_Node = pt_Xml.SelectSingleNode("/proxy/configuracao")

                    'Verificando se achou algo
                    If Not pt_Node Is Nothing Then

                        'Sobrescrevendo valores existentes nos childs do node desejado
                        pt_Node.ChildNodes.Item(0).InnerText = txt_Servidor.Text
                        pt_Node.ChildNodes.Item(1).InnerText = txt_Porta.Text
                        pt_Node.ChildNodes.Item(2).InnerText = txt_Usuario.Text
                        pt_Node.ChildNodes.Item(3).InnerText = pt_Crypto.clsCrypto(txt_Senha.Text, True)

                        If X_Autenticar.Checked = False Then
                            ' The integer becomes the text "0" or "1", matching what the new-file
                            ' branch writes.
                            pt_Node.ChildNodes.Item(4).InnerText = 0
                        Else
                            pt_Node.ChildNodes.Item(4).InnerText = 1
                        End If

                        'Salvando nosso arquivo com mudanças
                        pt_Xml.Save(str_Arquivo)

                    End If

                End If

            End If

            lbl_Informacao.Text = "Atualizando Serviços de Proxy"
            pnl_Proxy.Visible = False
            pnl_Proxy.Dock = DockStyle.None
            pnl_Proxy.Refresh()

            btn_Avancar.Enabled = True

        Catch ex As Exception

            ' The panel is closed before the error is reported, so the user can continue even when
            ' saving failed.
            lbl_Informacao.Text = "Atualizando Serviços de Proxy"
            pnl_Proxy.Visible = False
            pnl_Proxy.Dock = DockStyle.None
            pnl_Proxy.Refresh()

            btn_Avancar.Enabled = True

            Trata_Erros(ex.Message & "  Método:" & System.Reflection.MethodBase.GetCurrentMethod().Name)

        End Try

    End Sub

    Private Sub X_Proxy_CheckedChanged(sender As Object, e As EventArgs) Handles X_Proxy.CheckedChanged

    End Sub

    Private Sub btn_Configurar_Click(sender As Object, e As EventArgs) Handles btn_Configurar.Click

        ' Carrega_Config_Atualizador runs only after the modal dialog closes, so settings changed
        ' there are read back before the next step.
        frm_Login_Configuracao.ShowDialog()
        Call Carrega_Config_Atualizador()

    End Sub

    ''' <summary>
    ''' Checking "only database" clears every other component box. Unchecking it changes nothing.
    ''' Unchecking X_BaseDados here fires that box's handler, which returns at once because the box
    ''' is no longer checked.
    ''' </summary>
    Private Sub X_SomenteDB_CheckedChanged(sender As Object, e As EventArgs) Handles X_SomenteDB.CheckedChanged

        If Not X_SomenteDB.Checked Then
            Exit Sub
        End If

        X_BaseDados.Checked = False
        X_Suporte.Checked = False
        X_Mivorio_Empresarial.Checked = False
        X_Mivorio_Empresarial_Cereais.Checked = False
        X_Mivorio_Empresarial_PDV.Checked = False
        X_Mivorio_Empresarial_CTE.Checked = False
        X_Relatorio_Grafico.Checked = False
        X_Relatorio_Texto.Checked = False
        X_Servidor_Aplicacao.Checked = False
        X_Versao_Completa.Checked = False
        X_Schemas_NFE.Checked = False
        X_Schemas_CCe.Checked = False
        X_Schemas_MDe.Checked = False
        X_Schemas_NFSE.Checked = False
        X_Schemas_CTE.Checked = False
        X_Suporte_OnLine_CQS.Checked = False

        ' X_Biblioteca is disabled rather than unchecked.
        X_Biblioteca.Enabled = False

    End Sub

    Private Sub btn_LogDatabase_Click(sender As Object, e As EventArgs) Handles btn_LogDatabase.Click

        Call Arquivo_Log_Database(True)

    End Sub

    ''' <summary>
    ''' Writes Ds_Log_Database to attBLogDB.txt in the application folder. After a run it is called
    ''' with False; the button calls it with True to open the file as well.
    ''' </summary>
    Private Sub Arquivo_Log_Database(ByVal X_Abrir As Boolean)

        Dim Pt_Log As System.IO.StreamWriter

        Try

            st_Status.Text = "Gravando Arquivo LOG"
            Application.DoEvents()

            ' The old log is deleted first, so a failed write leaves no stale log behind.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\attBLogDB.txt") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\attBLogDB.txt")
            End If

            Pt_Log = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\attBLogDB.txt")

            Pt_Log.Write(Me.Ds_Log_Database)
            Pt_Log.Close()

            If X_Abrir Then
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\attBLogDB.txt") Then
                    ' Process.Start on a .txt path opens it in the program associated with that
                    ' extension.
                    System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\attBLogDB.txt")
                End If
            End If

            st_Status.Text = "Pronto"

        Catch ex As Exception

            If Pt_Log IsNot Nothing Then
                Pt_Log.Close()
            End If

            Trata_Erros(ex.Message & "  Método:" & System.Reflection.MethodBase.GetCurrentMethod().Name)

        End Try

    End Sub

    Private Sub btn_LogPatchDB_Click(sender As Object, e As EventArgs) Handles btn_LogPatchDB.Click

        Call Arquivo_Log_PatchDB(True)

    End Sub

    ''' <summary>
    ''' Same as Arquivo_Log_Database, but for Ds_Log_Patch_DB and attBLogPatchDB.txt.
    ''' </summary>
    Private Sub Arquivo_Log_PatchDB(ByVal X_Abrir As Boolean)

        Dim Pt_Log As System.IO.StreamWriter

        Try

            st_Status.Text = "Gravando Arquivo LOG"
            Application.DoEvents()

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\attBLogPatchDB.txt") Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\attBLogPatchDB.txt")
            End If

            Pt_Log = New System.IO.StreamWriter(My.Application.Info.DirectoryPath & "\attBLogPatchDB.txt")

            Pt_Log.Write(Me.Ds_Log_Patch_DB)
            Pt_Log.Close()

            If X_Abrir Then
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\attBLogPatchDB.txt") Then
                    System.Diagnostics.Process.Start(My.Application.Info.DirectoryPath & "\attBLogPatchDB.txt")
                End If
            End If

            st_Status.Text = "Pronto"

        Catch ex As Exception

            If Pt_Log IsNot Nothing Then
                Pt_Log.Close()
            End If

            Trata_Erros(ex.Message & "  Método:" & System.Reflection.MethodBase.GetCurrentMethod().Name)

        End Try

    End Sub

    ''' <summary>
    ''' Checking X_BaseDados clears "only database" and "complete version"; unchecking it changes
    ''' nothing. X_SomenteDB_CheckedChanged does the reverse, so the two cannot stay checked
    ''' together.
    ''' </summary>
    Private Sub X_BaseDados_CheckedChanged(sender As Object, e As EventArgs) Handles X_BaseDados.CheckedChanged

        If Not X_BaseDados.Checked Then
            Exit Sub
        End If

        X_SomenteDB.Checked = False
        X_Versao_Completa.Checked = False

    End Sub

#End Region

#End Region

End Class
