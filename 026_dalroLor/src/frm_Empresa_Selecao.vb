' A login-time form where the user picks a company, a branch and a working date period, and which
' then sets up the main window for that choice. On load it reads the saved choice from
' configuracao_inicial.xml and runs the field validators. Those validators look records up through
' the injected IBancoContexto, apply per-user access rules and publish the selection into shared
' globals such as Codigo_Empresa and Codigo_Filial. When the form closes, it checks pending
' ErrorProvider errors and loads company, NF-e and financial settings. It then enforces the
' allowed date span, saves the choice back to the XML file, checks the license and the per-module
' personalization rows, enables or hides frm_Principal menus, and records the logon. Every step
' reads or writes module-level variables and frm_Principal controls, so the order of calls
' matters.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
Imports Mivorio.Empresarial.Negocios
Imports Ninject
Public Class frm_Empresa_Selecao

#Region "Variáveis"

    ''' <summary>
    ''' CnpjEmpresa and CnpjFilial are filled by the company and branch validators; CnpjFilial later
    ''' appears in the main window title. Nr_Computador, Ds_Licenca and Ds_Database are filled from
    ''' the personalization row by Verifica_Licenca_Server and compared against each other there.
    ''' </summary>
    Private Ds_Tecla, CnpjEmpresa, CnpjFilial, Nr_Computador, Ds_Licenca, Ds_Database As String
    ''' <summary>
    ''' X_Empresa_Licenciada records the last outcome of Verifica_CNPJ: True when at least one
    ''' company matches the personalization CNPJ.
    ''' </summary>
    Private X_Empresa_Licenciada, X_Fechar As Boolean
    ''' <summary>
    ''' These hold the clsCrypto output of the license fields. Verifica_Licenca_Server first
    ''' compares their tails with Nr_Computador and then cuts them down to their leading parts: 3
    ''' characters for the two counts and 10 characters for the expiry date.
    ''' </summary>
    Dim NrConexoes, NrLicencas, DtExpiracao As String

    Private X_Pesquisou As Boolean = False
    Private Cod_Empresa_Atual As Long = 0

    Dim items() As String

    ''' <summary>
    ''' Each array is declared with an upper bound of 9999, so it has 10000 elements, indexed 0 to
    ''' 9999.
    ''' </summary>
    Dim Vetor_Menu(9999), Vetor_Menu_Tag(9999) As String
    Dim Vetor_Menu_Pesquisa(9999) As ToolStripMenuItem

    ''' <summary>
    ''' Resolved from the IoC kernel at the start of Load, before Carrega_XML_Login runs the
    ''' validators. Every validator and search handler dereferences it, so none of them may run
    ''' before Load.
    ''' </summary>
    Private _contexto As IBancoContexto
    ''' <summary>
    ''' Nullable caches for the restriction checks. Nothing means the database has not been asked
    ''' yet. Once filled, the value stays for the life of the form, so changes to the access tables
    ''' made while the form is open are not seen.
    ''' </summary>
    Private _restricaoEmpresaCache As Boolean?
    Private _restricaoFilialCache As Boolean?
#End Region

#Region "Funções/Procedimentos"

    ''' <summary>
    ''' Inserts one row into TBL_USUARIOS_LOGON for the current user. The access column is the
    ''' company CNPJ followed by the clsCrypto output (mode True) of the server date-time in form 4.
    ''' It does nothing when the company code box is not numeric, and any failure is routed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Grava_Logon_Usuario()
        Try
            ' The company code is converted with CLng(Val(...)) below. This guard keeps an empty
            ' or garbled box from producing a lookup for code 0.
            If Not IsNumeric(Me.txt_Empresa.Text) Then Exit Sub

            '
            Dim Obj_Cripitografia As New Cryptografia
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
            ' DoEvents lets the status bar repaint before the blocking query. It also lets other
            ' queued UI events run at this point, which is true of every DoEvents call in this
            ' form.
            Application.DoEvents()
            '
            Dim CNPJ_Empresa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & CLng(Val(Me.txt_Empresa.Text)).ToString(), "", "")
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando Nome do Usuário."
            Application.DoEvents()
            '
            Dim Ds_Usuario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_USUARIO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            '
            frm_Principal.st_Status.Text = "Aguarde... Gravando Logon Usuário."
            Application.DoEvents()
            '
            Dim Ds_Acesso As String = CNPJ_Empresa & Obj_Cripitografia.clsCrypto(Busca_DataHora_Servidor(4), True)
            ' A parameterized ADODB command: the three positional ? placeholders are bound in the
            ' order the parameters are appended, so that order must match the column list.
            Dim Cmd_Logon As New ADODB.Command
            With Cmd_Logon
                .ActiveConnection = CnBanco
                .CommandText = "INSERT INTO DBO.TBL_USUARIOS_LOGON " &
                               "(CD_USUARIO, DS_USUARIO, DS_ACESSO) " &
                               "VALUES (?, ?, ?)"
                ' Codigo_Usuario is bound as a 64-bit integer. For the two text parameters,
                ' Math.Max keeps the declared size at least 1 so an empty value still has a
                ' positive size, and If(x, "") replaces Nothing with an empty string.
                .Parameters.Append(.CreateParameter("CD_USUARIO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, Codigo_Usuario))
                .Parameters.Append(.CreateParameter("DS_USUARIO", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Usuario)), If(Ds_Usuario, "")))
                .Parameters.Append(.CreateParameter("DS_ACESSO", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Acesso)), If(Ds_Acesso, "")))
                .Execute()
            End With
            '
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the NF-e schema version on the main status bar. It reads the value for the current
    ''' Codigo_Empresa and Codigo_Filial globals, so it must run after both validators have set
    ''' them. When no configuration row exists it shows the default 1.00. When several rows exist,
    ''' only the first is used.
    ''' </summary>
    Private Sub Versao_NFE()
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando Versão NF-e."
            Application.DoEvents()
            '
            Dim rcsCNF_NFE As New Recordset
            Dim Cmd_SQL As String

            With rcsCNF_NFE
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd_SQL = "SELECT DS_VERSAO_SCHEMA" & _
                          " FROM DBO.TBL_NFE_CONFIGURACOES " & _
                          "WHERE CD_FILIAL = " & Codigo_Filial & _
                          " AND CD_EMPRESA  = " & Codigo_Empresa

                ' Abrir_RecordSet opens the query on the client-side cursor set above. A client
                ' cursor is what makes RecordCount reliable in the test that follows.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcsCNF_NFE, Cmd_SQL)
                Cmd_SQL = ""

                If .RecordCount > 0 Then
                    frm_Principal.st_Versao_NFE.Text = "Versão NF-e: " & .Fields.Item("DS_VERSAO_SCHEMA").Value
                Else
                    frm_Principal.st_Versao_NFE.Text = "Versão NF-e: 1.00"
                End If
                '
                .Close()
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the last saved company, branch and dates from configuracao_inicial.xml next to the
    ''' executable, then runs the validators as if the user had left each field. It does nothing to
    ''' the fields when the file or the config_padrao node is missing.
    ''' </summary>
    Private Sub Carrega_XML_Login()
        Try
            '
            frm_Principal.st_Status.Text = "Buscando Configurações Iniciais."
            Application.DoEvents()


            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\configuracao_inicial.xml") Then
                Dim XmlFile As String = My.Application.Info.DirectoryPath & "\configuracao_inicial.xml"
                '
                Dim Doc As New System.Xml.XmlDocument
                Doc.Load(XmlFile)

                ' Buscar o elemento config_padrao
                Dim ConfigNode As Xml.XmlNode = Doc.SelectSingleNode("//config_padrao")

                ' The children are read by position (0 company, 1 branch, 2 start date, 3 end
                ' date), which matches the order FormClosing writes. A node with fewer than four
                ' children makes Item return Nothing, and the exception goes to Trata_Erros.
                If ConfigNode IsNot Nothing Then

                    ' Preencher os campos de texto
                    txt_Empresa.Text = ConfigNode.ChildNodes.Item(0).InnerText
                    txt_Filial.Text = ConfigNode.ChildNodes.Item(1).InnerText
                    txt_DtInicial.Text = ConfigNode.ChildNodes.Item(2).InnerText
                    txt_DtFinal.Text = ConfigNode.ChildNodes.Item(3).InnerText

                End If
            End If


            ' A single CancelEventArgs instance is shared by both calls. Neither validator sets
            ' Cancel, so sharing it has no effect on the second call.
            Dim _e As New System.ComponentModel.CancelEventArgs
            If IsNumeric(Me.txt_Empresa.Text) Then
                ' The company is validated first because the branch validator rejects a
                ' non-numeric company code. The company validator also clears the branch fields
                ' when the company changes.
                Call Me.txt_Empresa_Validating(Me, _e)
            End If
            If IsNumeric(Me.txt_Filial.Text) Then
                Call Me.txt_Filial_Validating(Me, _e)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the license row in TBL_CONFIGURACOES_PERSONALIZACAO and returns False, after a
    ''' message, on any mismatch, on expiry or on an exception. On success it fills the
    ''' license-derived globals (PDV standalone flag and number of cash registers). Only the first
    ''' row of the table is used.
    ''' </summary>
    Private Function Verifica_Licenca_Server() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Licença do Sistema."
            Application.DoEvents()
            '
            Dim Obj_Cripitografia As New Cryptografia
            Dim rcsCFG_PER As New Recordset
            Dim Cmd_SQL As String
            '
            With rcsCFG_PER
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' All columns are read. The checks below use NR_COMPUTADOR, NR_CODIGO_REGISTRO,
                ' DS_DATABASE, the two count fields, DT_EXPIRACAO, CHECKSUM, NR_CNPJCPF and the
                ' two optional PDV fields.
                Cmd_SQL = "SELECT * FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcsCFG_PER, Cmd_SQL)
                Cmd_SQL = ""

                ' An empty table means no license at all, and the caller then blocks the menus.
                If .RecordCount <= 0 Then
                    If .RecordCount > 0 Then
                    Else
                        MsgBox("Nenhuma Licença Encontrada." & vbNewLine & "A APLICAÇÃO SERÁ ENCERRADA.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If
                Else
                    ' Each license field is stored as a clsCrypto-encoded value and is turned back
                    ' with mode False before use. NR_COMPUTADOR is the only field used as stored.
                    Nr_Computador = .Fields.Item("NR_COMPUTADOR").Value
                    Ds_Licenca = Obj_Cripitografia.clsCrypto((.Fields.Item("NR_CODIGO_REGISTRO").Value), False)
                    Ds_Database = Obj_Cripitografia.clsCrypto((.Fields.Item("DS_DATABASE").Value), False)
                    NrConexoes = Obj_Cripitografia.clsCrypto((.Fields.Item("NR_ACESSOS_LIBERADOS").Value), False)
                    NrLicencas = Obj_Cripitografia.clsCrypto((.Fields.Item("NR_EMPRESAS_LIBERADAS").Value), False)
                    DtExpiracao = Obj_Cripitografia.clsCrypto((.Fields.Item("DT_EXPIRACAO").Value), False)
                    '
                    If Ds_Database <> CnBanco.DefaultDatabase OrElse
                        Nr_Computador <> Ds_Licenca OrElse
                        Nr_Computador <> (Mid(NrLicencas, 4, Len(NrLicencas))) OrElse
                        Nr_Computador <> (Mid(NrConexoes, 4, Len(NrConexoes))) OrElse
                        Nr_Computador <> (Mid(DtExpiracao, 11, Len(DtExpiracao))) OrElse
                        (String.IsNullOrWhiteSpace(.Fields.Item("CHECKSUM").Value.ToString())) OrElse
                        (VerificarCheckSum(.Fields.Item("NR_CNPJCPF").Value.ToString())).Equals(.Fields.Item("CHECKSUM").Value) = False Then
                        ' Reached when any of these fails: the clsCrypto output of DS_DATABASE
                        ' differs from the connection's DefaultDatabase; Nr_Computador differs
                        ' from Ds_Licenca or from the tails of the two count fields and the date
                        ' field; or CHECKSUM is blank or differs from VerificarCheckSum of
                        ' NR_CNPJCPF. For example, with a count value "005XYZ", Mid(...,4) gives
                        ' "XYZ", which must equal Nr_Computador.
                        MsgBox($"A licença do sistema não confere com os dados de registro.{vbNewLine}{vbNewLine}Solicite sua licença novamente no seu servidor de aplicação.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        Return False
                    End If
                    '
                    NrConexoes = Mid(NrConexoes, 1, 3)
                    NrLicencas = Mid(NrLicencas, 1, 3)
                    DtExpiracao = Mid(DtExpiracao, 1, 10)
                    '
                    If Busca_DataHora_Servidor(1) > CDate(DtExpiracao) Then
                        MsgBox("A Licença do Sistema Expirou." & vbNewLine & vbNewLine & "Solicite sua Licença Novamente.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        Return False
                    End If
                    '
                    Dim X_Pdv_Licanca_Aux, Qtd_Caixas_Loja_Aux As String

                    X_Pdv_Licanca_Aux = ""
                    Qtd_Caixas_Loja_Aux = ""

                    ' A null X_PDV_STANDALONE means not licensed. Otherwise the last four
                    ' characters of the clsCrypto output are kept; for example, a value ending in
                    ' "True" keeps "True".
                    If Not IsDBNull(.Fields.Item("X_PDV_STANDALONE").Value) Then
                        X_Pdv_Licanca_Aux = Strings.Right(Obj_Cripitografia.clsCrypto((.Fields.Item("X_PDV_STANDALONE").Value), False), 4)
                    Else
                        X_Pdv_Licanca_Aux = "False"
                    End If

                    ' The last two characters give the number of registers. When the first of
                    ' those two is "S", only the second is kept: for example, "S3" becomes "3"
                    ' while "12" stays "12". A null field leaves the count empty.
                    If Not IsDBNull(.Fields.Item("NR_QUANTIDADE_CAIXAS").Value) Then
                        Qtd_Caixas_Loja_Aux = Strings.Right(Obj_Cripitografia.clsCrypto((.Fields.Item("NR_QUANTIDADE_CAIXAS").Value), False), 2)
                        ' IIf evaluates both branches before choosing one, which is harmless here
                        ' because both are plain Mid$ calls.
                        Qtd_Caixas_Loja_Aux = IIf(Mid$(Qtd_Caixas_Loja_Aux, 1, 1) = "S", Mid$(Qtd_Caixas_Loja_Aux, 2, 1), Qtd_Caixas_Loja_Aux)
                    End If

                    ' Anything other than exactly "True" is normalized to "False", so a partial
                    ' tail such as "alse" (the last four characters of "False") cannot enable
                    ' standalone PDV.
                    If X_Pdv_Licanca_Aux <> "True" Then
                        X_PdvStandalone_Licenca = "False"
                    Else
                        X_PdvStandalone_Licenca = X_Pdv_Licanca_Aux
                    End If

                    QtdCaixasStandalone_Licenca = Qtd_Caixas_Loja_Aux

                    '
                    If Busca_DataHora_Servidor(1) > CDate(DtExpiracao) Then
                        MsgBox("A Licença do Sistema Expirou." & vbNewLine & vbNewLine & "Solicite sua Licença Novamente.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        Return False
                    End If
                    '

                End If

                .Close()
            End With
            rcsCFG_PER = Nothing

            ' Reached only when the row passed every check. The Return False paths above leave the
            ' recordset open.
            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when at least one company in TBL_EMPRESAS has the same NR_CNPJCPF as the
    ''' personalization row. The join is not filtered by the selected company, so any matching
    ''' company is enough. The result is also stored in X_Empresa_Licenciada.
    ''' </summary>
    Private Function Verifica_CNPJ() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ da Empresa."
            Application.DoEvents()
            '
            Dim rcsCFG_PER As New Recordset
            Dim Obj_Cripitografia As New Cryptografia
            Dim Cmd_SQL As String
            '
            With rcsCFG_PER
                ' A client-side cursor is set so that RecordCount gives the real number of joined
                ' rows rather than -1.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                '
                '
                Cmd_SQL = "SELECT DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF, " & _
                                "DBO.TBL_EMPRESAS.NR_CNPJCPF AS NR_CNPJCPF_EMPRESA " & _
                                "FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO INNER JOIN " & _
                                "DBO.TBL_EMPRESAS ON DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = DBO.TBL_EMPRESAS.NR_CNPJCPF"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcsCFG_PER, Cmd_SQL)
                Cmd_SQL = ""
                '
                If .RecordCount <= 0 Then
                    '
                    MsgBox("Empresa Atual não Licenciada.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    X_Empresa_Licenciada = False
                    Return False
                Else
                    X_Empresa_Licenciada = True
                    Return True
                End If
                '
            End With
        Catch ex As Exception
            ' Unlike the other methods, errors here are shown with a plain MsgBox instead of
            ' Trata_Erros. The result is still False, which leads the caller to block the menus.
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reduced mode used when the license or CNPJ check fails. It hides every submenu item except
    ''' report items, hides whole top-level menus, and replaces the main window title.
    ''' </summary>
    Private Sub Bloqueia_Menu()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Bloqueando Menu do Sistema."
            Application.DoEvents()
            '
            For Each Menu_Suspenso As System.Windows.Forms.ToolStripMenuItem In frm_Principal.menu.Items
                ' The item is typed as Object, so Name and Visible are resolved late, at run time.
                ' The Contains test is case-sensitive, so only names containing exactly
                ' "Relatorios" stay visible.
                For Each item As Object In Menu_Suspenso.DropDownItems
                    If Not item.Name.Contains("Relatorios") Then
                        item.Visible = False
                    End If
                Next
            Next

            '
            frm_Principal.mnu_Ajuda.Visible = False
            ' These top-level menus are hidden outright, including any report items inside them.
            frm_Principal.mnu_NFSe.Visible = False
            frm_Principal.mnu_Administracao.Visible = False
            frm_Principal.mnu_Exportar.Visible = False
            frm_Principal.mnu_Janela.Visible = False
            frm_Principal.mnu_GerenciadorEmpresa.Visible = False
            frm_Principal.menu_Suspenso.Visible = False
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
            frm_Principal.Text = " << Licença expirada! >> "

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the per-module personalization to frm_Principal. For each module field of the
    ''' company's personalization row, the clsCrypto output must start with the company CNPJ's own
    ''' clsCrypto output and contain the module name at a fixed offset. The last four characters
    ''' then give the enable flag. Module groups whose flag is not exactly "True" have their menu
    ''' items and toolbar buttons disabled; the others are enabled.
    ''' </summary>
    Private Sub Bloqueia_Menu_Personalizacao()
        Try
            ' Without a numeric company code there is no CNPJ to match, so the menus are left
            ' exactly as they were.
            If IsNumeric(Me.txt_Empresa.Text) = False Then Exit Sub
            '
            Dim Obj_CryptoGrafia As New Cryptografia
            Dim CNPJ_Empresa_Atual As String
            Dim Tamanho_CNPJ As Long
            Dim Semente As Integer
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa Atual."
            Application.DoEvents()
            '
            CNPJ_Empresa_Atual = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & CLng(Val(Me.txt_Empresa.Text)).ToString(), "", "")
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações do Sistema."
            Application.DoEvents()
            '
            Dim rcsCFG_PER As New Recordset
            ' The CNPJ is embedded as a quoted literal, with single quotes doubled so a quote
            ' inside the value cannot end the literal.
            Dim Cmd_SQL As String = ""
            '
            With rcsCFG_PER
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                '

                Cmd_SQL = "SELECT DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.CD_TIPO_EMPRESA, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_DDA, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_PEDIDO_WEB, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.DS_FILIAL_NAO_UTILIZA_PDV, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_WEBSERVICE_PERSONALIZACAO AS X_WEBSERVICE_PERSONALIZACAO, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_CRM AS X_CRM, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_EXPORTAR AS X_EXPORTAR, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_PDV AS X_PDV, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_FATURAMENTO AS X_FATURAMENTO, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_FINANCEIRO AS X_FINANCEIRO, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_ESTOQUE AS X_ESTOQUE, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_COMPRAS AS X_COMPRAS, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_NFE AS X_NFE, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_NFSE AS X_NFSE, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_SPED AS X_SPED, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_ARMAZENA_XML AS X_ARMAZENA_XML, " &
                                "DBO.TBL_CONFIGURACOES_PERSONALIZACAO.X_AGRICOLA AS X_AGRICOLA, " &
                                "DBO.TBL_EMPRESAS.NR_CNPJCPF AS NR_CNPJCPF_EMPRESA " &
                                "FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO INNER JOIN " &
                                "DBO.TBL_EMPRESAS ON DBO.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = DBO.TBL_EMPRESAS.NR_CNPJCPF " &
                                "WHERE (dbo.TBL_CONFIGURACOES_PERSONALIZACAO.NR_CNPJCPF = '" & Replace(CNPJ_Empresa_Atual, "'", "''") & "')"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcsCFG_PER, Cmd_SQL)
                Cmd_SQL = ""
                '

                '
                If .RecordCount > 0 Then
                    ' When the company has no personalization row, the whole block below is
                    ' skipped and no menu states change.
                    frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
                    Application.DoEvents()
                    ' Tamanho_CNPJ is the length of the CNPJ's clsCrypto output. Every module
                    ' field is checked by comparing its first Tamanho_CNPJ characters with that
                    ' output.
                    Tamanho_CNPJ = Len(Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False))
                    Semente = 25
                    ' The module name is read starting at position Semente: 15 when the CNPJ
                    ' output is 14 characters long, 25 for any other length. For example, with a
                    ' 14-character CNPJ output, characters 15 to 21 of X_ESTOQUE must read
                    ' "ESTOQUE".
                    If Tamanho_CNPJ = 14 Then Semente = 15

                    ' DS_FILIAL_NAO_UTILIZA_PDV ends up empty when it is null or when its prefix
                    ' does not match the company CNPJ output.
                    If Not IsDBNull(.Fields.Item("DS_FILIAL_NAO_UTILIZA_PDV").Value) Then
                        Ds_Filial_Nao_Utiliza_PDV = Obj_CryptoGrafia.clsCrypto((.Fields.Item("DS_FILIAL_NAO_UTILIZA_PDV").Value), False)

                        If Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("DS_FILIAL_NAO_UTILIZA_PDV").Value), False), 1, Tamanho_CNPJ) Then
                            Ds_Filial_Nao_Utiliza_PDV = ""
                        Else
                            ' When the marker text is present, only what follows its first
                            ' occurrence is kept. For example, prefix + "FILIAL NAO USA PDV" + "X"
                            ' becomes "X". When nothing follows the marker, the full value stays.
                            If Ds_Filial_Nao_Utiliza_PDV.IndexOf("FILIAL NAO USA PDV") >= 0 Then
                                Dim Vetor_Filial() As String
                                Vetor_Filial = Split(Ds_Filial_Nao_Utiliza_PDV, "FILIAL NAO USA PDV")
                                If Vetor_Filial.Length > 1 Then
                                    Ds_Filial_Nao_Utiliza_PDV = Vetor_Filial(1)
                                End If
                            End If
                        End If
                    Else
                        Ds_Filial_Nao_Utiliza_PDV = ""
                    End If

                    ' The flag is the last four characters: "True" stays as is, and "False"
                    ' arrives as "alse", which is turned back into "False". Any other tail is kept
                    ' as is and, failing the later = "True" tests, counts as disabled.
                    X_Pdv = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_PDV").Value), False), 4)
                    If Trim$(X_Pdv) = "alse" Then
                        X_Pdv = "False"
                    End If


                    X_Nfe_Licenca = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFE").Value), False), 4)
                    If Trim$(X_Nfe_Licenca) = "alse" Then
                        X_Nfe_Licenca = "False"
                    End If

                    ' These module flags are local to this method and drive only the menu blocks
                    ' below. The PDV, NF-e, NFS-e, XML storage, web order, CRM and DDA flags are
                    ' shared globals read elsewhere.
                    Dim X_Faturamento, X_Financeiro, X_Estoque, X_Compras,
                        X_Sped, X_Exportar, X_Atualizado, X_Agricola As String
                    X_Faturamento = ""
                    X_Financeiro = ""
                    X_Estoque = ""
                    X_Compras = ""
                    X_Sped = ""

                    X_Faturamento = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FATURAMENTO").Value), False), 4)
                    If Trim$(X_Faturamento) = "alse" Then
                        X_Faturamento = "False"
                    End If

                    X_Financeiro = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FINANCEIRO").Value), False), 4)
                    If Trim$(X_Financeiro) = "alse" Then
                        X_Financeiro = "False"
                    End If

                    X_Estoque = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ESTOQUE").Value), False), 4)
                    If Trim$(X_Estoque) = "alse" Then
                        X_Estoque = "False"
                    End If

                    X_Compras = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_COMPRAS").Value), False), 4)
                    If Trim$(X_Compras) = "alse" Then
                        X_Compras = "False"
                    End If

                    X_Agricola = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_AGRICOLA").Value), False), 4)
                    If Trim$(X_Agricola) = "alse" Then
                        X_Agricola = "False"
                    End If

                    X_Exportar = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_EXPORTAR").Value), False), 4)
                    If Trim$(X_Exportar) = "alse" Then
                        X_Exportar = "False"
                    End If

                    X_Atualizado = ""
                    ' Only the last character of CD_TIPO_EMPRESA's clsCrypto output is taken, and
                    ' only when the column is not null.
                    If Not IsDBNull(.Fields.Item("CD_TIPO_EMPRESA").Value) Then
                        X_Atualizado = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("CD_TIPO_EMPRESA").Value), False), 1)
                    End If


                    ' The NFS-e, XML storage, SPED, web order and CRM columns may be null. Null
                    ' means disabled, with no message.
                    If Not IsDBNull(.Fields.Item("X_NFSE").Value) Then
                        X_Nfse_Licenca = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFSE").Value), False), 4)
                        If Trim$(X_Nfse_Licenca) = "alse" Then
                            X_Nfse_Licenca = "False"
                        End If
                    Else
                        X_Nfse_Licenca = "False"
                    End If

                    If Not IsDBNull(.Fields.Item("X_ARMAZENA_XML").Value) Then
                        X_Armazena_XML = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ARMAZENA_XML").Value), False), 4)
                        If Trim$(X_Armazena_XML) = "alse" Then
                            X_Armazena_XML = "False"
                        End If
                    Else
                        X_Armazena_XML = "False"
                    End If

                    If Not IsDBNull(.Fields.Item("X_SPED").Value) Then
                        X_Sped = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_SPED").Value), False), 4)
                        If Trim$(X_Sped) = "alse" Then
                            X_Sped = "False"
                        End If
                    Else
                        X_Sped = "False"
                    End If

                    If Not IsDBNull(.Fields.Item("X_PEDIDO_WEB").Value) Then
                        X_Pedido_WEB = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_PEDIDO_WEB").Value), False), 4)
                        If Trim$(X_Pedido_WEB) = "alse" Then
                            X_Pedido_WEB = "False"
                        End If
                    Else
                        X_Pedido_WEB = "False"
                    End If

                    If Not IsDBNull(.Fields.Item("X_CRM").Value) Then
                        X_CRM = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_CRM").Value), False), 4)
                        If Trim$(X_CRM) = "alse" Then
                            X_CRM = "False"
                        End If
                    Else
                        X_CRM = "False"
                    End If


                    ' The signature check runs after the flag was read, and a failure forces the
                    ' flag to "False" and shows a message. It uses Or, so both sides are
                    ' evaluated. For example, a 14-character CNPJ output needs characters 15 to 25
                    ' of the faturamento field to read "FATURAMENTO".
                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FATURAMENTO").Value), False), 1, Tamanho_CNPJ)) Or _
                        (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FATURAMENTO").Value), False), Semente, 11) <> "FATURAMENTO") Then
                        MsgBox("Liberação do Módulo FATURAMENTO não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Faturamento = "False"
                    End If

                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FINANCEIRO").Value), False), 1, Tamanho_CNPJ)) Or _
                       (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_FINANCEIRO").Value), False), Semente, 10) <> "FINANCEIRO") Then
                        MsgBox("Liberação do Módulo FINANCEIRO não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Financeiro = "False"
                    End If

                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ESTOQUE").Value), False), 1, Tamanho_CNPJ)) Or _
                       (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ESTOQUE").Value), False), Semente, 7) <> "ESTOQUE") Then
                        MsgBox("Liberação do Módulo ESTOQUE não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Estoque = "False"
                    End If

                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_COMPRAS").Value), False), 1, Tamanho_CNPJ)) Or _
                       (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_COMPRAS").Value), False), Semente, 7) <> "COMPRAS") Then
                        MsgBox("Liberação do Módulo COMPRAS não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Compras = "False"
                    End If

                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFE").Value), False), 1, Tamanho_CNPJ)) Or _
                       (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFE").Value), False), Semente, 3) <> "NFE") Then
                        MsgBox("Liberação do Módulo NF-e não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Nfe_Licenca = "False"
                    End If

                    ' The optional modules repeat the null test so that a null column is disabled
                    ' quietly, while a present but mismatching column gets the message.
                    If IsDBNull(.Fields.Item("X_NFSE").Value) Then
                        X_Nfse_Licenca = "False"
                    Else
                        If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFSE").Value), False), 1, Tamanho_CNPJ)) Or _
                           (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_NFSE").Value), False), Semente, 4) <> "NFSE") Then
                            MsgBox("Liberação do Módulo NFS-e não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                            X_Nfse_Licenca = "False"
                        End If
                    End If

                    If IsDBNull(.Fields.Item("X_ARMAZENA_XML").Value) Then
                        X_Armazena_XML = "False"
                    Else
                        If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ARMAZENA_XML").Value), False), 1, Tamanho_CNPJ)) Or _
                           (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_ARMAZENA_XML").Value), False), Semente, 12) <> "ARMAZENA_XML") Then
                            MsgBox("Liberação do Módulo de Armazenamento XML não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                            X_Armazena_XML = "False"
                        End If
                    End If

                    If IsDBNull(.Fields.Item("X_SPED").Value) Then
                        X_Sped = "False"
                    Else
                        If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_SPED").Value), False), 1, Tamanho_CNPJ)) Or _
                            (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_SPED").Value), False), Semente, 4) <> "SPED") Then
                            MsgBox("Liberação do Módulo de Geração do SPED não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                            X_Sped = "False"
                        End If
                    End If

                    If IsDBNull(.Fields.Item("X_PEDIDO_WEB").Value) Then
                        X_Pedido_WEB = "False"
                    Else
                        If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_PEDIDO_WEB").Value), False), 1, Tamanho_CNPJ)) Or _
                            (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_PEDIDO_WEB").Value), False), Semente, 10) <> "PEDIDO_WEB") Then
                            MsgBox("Liberação do Módulo de Pedido Web não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                            X_Pedido_WEB = "False"
                        End If
                    End If

                    If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_EXPORTAR").Value), False), 1, Tamanho_CNPJ)) Or _
                            (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_EXPORTAR").Value), False), Semente, 8) <> "EXPORTAR") Then
                        MsgBox("Liberação do Módulo EXPORTAR não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                        X_Exportar = "False"
                    End If
                    If IsDBNull(.Fields.Item("X_CRM").Value) Then
                        X_CRM = "False"
                    Else
                        If (Obj_CryptoGrafia.clsCrypto(CNPJ_Empresa_Atual, False) <> Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_CRM").Value), False), 1, Tamanho_CNPJ)) Or _
                            (Mid$(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_CRM").Value), False), Semente, 3) <> "CRM") Then
                            MsgBox("Liberação do Módulo CRM não Confere com os Dados da Personalização.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Critical, My.Application.Info.Title)
                            X_CRM = "False"
                        End If
                    End If
                    '
                    If IsDBNull(.Fields.Item("X_DDA").Value) Then
                        ' DDA is read without the CNPJ prefix or module-name check that the other
                        ' modules get.
                        X_DDA = "False"
                    Else
                        ' Right(..., 4) keeps the last four characters. Only an exact "True"
                        ' leaves the DDA menu untagged below.
                        X_DDA = Strings.Right(Obj_CryptoGrafia.clsCrypto((.Fields.Item("X_DDA").Value), False), 4)
                    End If

                    ' The stock group runs before the billing and purchasing groups. Those groups
                    ' re-enable mnu_Estoque, mnu_Estoque_Cadastros and btn_Produtos when they are
                    ' licensed, so product registration stays reachable even when stock itself is
                    ' off.
                    If X_Estoque <> "True" Then
                        frm_Principal.mnu_Estoque_Banco_Dados.Enabled = False
                        frm_Principal.mnu_Estoque_Cadastros.Enabled = False
                        frm_Principal.mnu_Estoque_Consultas.Enabled = False
                        frm_Principal.mnu_Estoque_Consultas_Rapida.Enabled = False
                        frm_Principal.mnu_Estoque_ConsultaEstoquePorLote.Enabled = False
                        frm_Principal.mnu_Estoque_ConsultaEstoque_Almoxarifado.Enabled = False
                        frm_Principal.mnu_Estoque_Transferencia_Almoxarifado.Enabled = False
                        frm_Principal.mnu_Estoque_Industria.Enabled = False
                        frm_Principal.mnu_Estoque_Controle_Entrega_Produtos.Enabled = False
                        frm_Principal.mnu_Estoque_Etiquetas.Enabled = False
                        frm_Principal.mnu_Estoque_Requisicoes.Enabled = False
                        frm_Principal.mnu_Estoque_VisualizarEstoqueMinimo.Enabled = False
                        frm_Principal.mnu_Estoque_Historico_Produtos.Enabled = False
                        frm_Principal.mnu_Estoque_TabelaDePrecos.Enabled = False
                        frm_Principal.mnu_Estoque_ProdutosEmPromocao.Enabled = False
                        frm_Principal.mnu_Estoque_GradeTributaria.Enabled = False
                        frm_Principal.mnu_Estoque_ConferenciaDeEntregaPDV.Enabled = False
                        frm_Principal.mnu_Estoque_Estoque_Minimo_Filial.Enabled = False
                        frm_Principal.mnu_Estoque_Contagem.Enabled = False
                        frm_Principal.mnu_Estoque_Simulador_Venda.Enabled = False
                        frm_Principal.mnu_Estoque_ProdutosEmPromocao_Nome.Enabled = False
                        frm_Principal.mnu_Estoque_Conferencia_Estoque_Inventario.Enabled = False
                        frm_Principal.mnu_Estoque_Indice_Venda_FrPagto.Enabled = False
                        frm_Principal.mnu_Estoque_Relatorios.Enabled = False
                        frm_Principal.btn_Produtos.Enabled = False
                        frm_Principal.btn_Consulta_Estoque.Enabled = False
                    Else
                        frm_Principal.mnu_Estoque_Banco_Dados.Enabled = True
                        frm_Principal.mnu_Estoque_Cadastros.Enabled = True
                        frm_Principal.mnu_Estoque_Consultas.Enabled = True
                        frm_Principal.mnu_Estoque_Consultas_Rapida.Enabled = True
                        frm_Principal.mnu_Estoque_ConsultaEstoquePorLote.Enabled = True
                        frm_Principal.mnu_Estoque_ConsultaEstoque_Almoxarifado.Enabled = True
                        frm_Principal.mnu_Estoque_Industria.Enabled = True
                        frm_Principal.mnu_Estoque_Transferencia_Almoxarifado.Enabled = True
                        frm_Principal.mnu_Estoque_Controle_Entrega_Produtos.Enabled = True
                        frm_Principal.mnu_Estoque_TabelaDePrecos.Enabled = True
                        frm_Principal.mnu_Estoque_Etiquetas.Enabled = True
                        frm_Principal.mnu_Estoque_Requisicoes.Enabled = True
                        frm_Principal.mnu_Estoque_VisualizarEstoqueMinimo.Enabled = True
                        frm_Principal.mnu_Estoque_Historico_Produtos.Enabled = True
                        frm_Principal.mnu_Estoque_ProdutosEmPromocao.Enabled = True
                        frm_Principal.mnu_Estoque_GradeTributaria.Enabled = True
                        frm_Principal.mnu_Estoque_ConferenciaDeEntregaPDV.Enabled = True
                        frm_Principal.mnu_Estoque_Estoque_Minimo_Filial.Enabled = True
                        frm_Principal.mnu_Estoque_Contagem.Enabled = True
                        frm_Principal.mnu_Estoque_Simulador_Venda.Enabled = True
                        frm_Principal.mnu_Estoque_ProdutosEmPromocao_Nome.Enabled = True
                        frm_Principal.mnu_Estoque_Conferencia_Estoque_Inventario.Enabled = True
                        frm_Principal.mnu_Estoque_Indice_Venda_FrPagto.Enabled = True
                        frm_Principal.mnu_Estoque_Relatorios.Enabled = True
                        frm_Principal.btn_Produtos.Enabled = True
                        frm_Principal.btn_Consulta_Estoque.Enabled = True

                    End If

                    ' When billing is not licensed, this disables the billing menus and also the
                    ' customer, supplier, order, quote, service order and pre-sale buttons.
                    If X_Faturamento <> "True" Then
                        frm_Principal.mnu_Faturamento_Cadastros.Enabled = False
                        frm_Principal.mnu_Faturamento_Notas_Faturamento1.Enabled = False
                        frm_Principal.mnu_Faturamento_Notas_Faturamento_Servicos.Enabled = False
                        frm_Principal.mnu_Faturamento_Orcamentos.Enabled = False
                        frm_Principal.mnu_Faturamento_OS.Enabled = False
                        frm_Principal.mnu_Faturamento_OutrasNotas.Enabled = False
                        frm_Principal.mnu_Faturamento_Pedidos.Enabled = False
                        frm_Principal.mnu_Faturamento_Prazo_Entrega.Enabled = False
                        frm_Principal.mnu_Faturamento_PreVenda.Enabled = False
                        frm_Principal.mnu_Faturamento_TipoDeDocumento.Enabled = False
                        frm_Principal.mnu_Faturamento_Veiculos.Enabled = False
                        frm_Principal.mnu_Faturamento_Veiculos.Enabled = False
                        frm_Principal.mnu_Faturamento_Pedidos_Configuracoes.Enabled = False
                        frm_Principal.mnu_Faturamento_NF_Configuracoes.Enabled = False
                        frm_Principal.mnu_Faturamento_Cargas_Rotas.Enabled = False
                        frm_Principal.mnu_Faturamento_Agrupado_Notas_Fiscais.Enabled = False
                        frm_Principal.mnu_Faturamento_Contratos.Enabled = False
                        frm_Principal.mnu_Faturamento_Conferencia_Entrega.Enabled = False
                        frm_Principal.mnu_Faturamento_Conferencia_Entrega_PDV.Enabled = False
                        frm_Principal.mnu_Faturamento_Confirmacao_Entrega_NF.Enabled = False
                        frm_Principal.mnu_Faturamento_Relatorios.Enabled = False
                        frm_Principal.btn_Vendas.Enabled = False
                        frm_Principal.btn_OutrasNF.Enabled = False
                        frm_Principal.btnClientes.Enabled = False
                        frm_Principal.btn_Fornecedores.Enabled = False
                        frm_Principal.btn_Pedido.Enabled = False
                        frm_Principal.btn_Orcamento.Enabled = False
                        frm_Principal.btn_OS.Enabled = False
                        frm_Principal.btn_Pre_Venda.Enabled = False

                    Else
                        frm_Principal.mnu_Faturamento_Cadastros.Enabled = True
                        frm_Principal.mnu_Faturamento_Notas_Faturamento1.Enabled = True
                        frm_Principal.mnu_Faturamento_Notas_Faturamento_Servicos.Enabled = True
                        frm_Principal.mnu_Faturamento_Orcamentos.Enabled = True
                        frm_Principal.mnu_Faturamento_OS.Enabled = True
                        frm_Principal.mnu_Faturamento_OutrasNotas.Enabled = True
                        frm_Principal.mnu_Faturamento_Pedidos.Enabled = True
                        frm_Principal.mnu_Faturamento_Prazo_Entrega.Enabled = True
                        frm_Principal.mnu_Faturamento_PreVenda.Enabled = True
                        frm_Principal.mnu_Faturamento_TipoDeDocumento.Enabled = True
                        frm_Principal.mnu_Faturamento_Veiculos.Enabled = True
                        frm_Principal.mnu_Faturamento_Veiculos.Enabled = True
                        frm_Principal.mnu_Faturamento_Pedidos_Configuracoes.Enabled = True
                        frm_Principal.mnu_Faturamento_NF_Configuracoes.Enabled = True
                        frm_Principal.mnu_Faturamento_Agrupado_Notas_Fiscais.Enabled = True
                        frm_Principal.mnu_Faturamento_Contratos.Enabled = True
                        frm_Principal.mnu_Faturamento_Conferencia_Entrega.Enabled = True
                        frm_Principal.mnu_Faturamento_Conferencia_Entrega_PDV.Enabled = True
                        frm_Principal.mnu_Faturamento_Confirmacao_Entrega_NF.Enabled = True
                        frm_Principal.mnu_Faturamento_Relatorios.Enabled = True
                        frm_Principal.btn_Vendas.Enabled = True
                        frm_Principal.btn_OutrasNF.Enabled = True
                        frm_Principal.btnClientes.Enabled = True
                        frm_Principal.btn_Fornecedores.Enabled = True
                        frm_Principal.btn_Pedido.Enabled = True
                        frm_Principal.btn_Orcamento.Enabled = True
                        frm_Principal.btn_OS.Enabled = True
                        frm_Principal.btn_Pre_Venda.Enabled = True


                        ' These assignments override the stock block above for these three items;
                        ' moving this block ahead of the stock block would undo that.
                        frm_Principal.mnu_Estoque.Enabled = True
                        frm_Principal.mnu_Estoque_Cadastros.Enabled = True
                        frm_Principal.btn_Produtos.Enabled = True
                    End If

                    If X_Financeiro <> "True" Then
                        frm_Principal.mnu_Financeiro_Baixa_Titulos.Enabled = False
                        frm_Principal.mnu_Financeiro_BoletosBancarios.Enabled = False
                        frm_Principal.mnu_Financeiro_Cadastros.Enabled = False
                        frm_Principal.mnu_Financeiro_Cheques_Emitidos.Enabled = False
                        frm_Principal.mnu_Financeiro_Cheques_Recebidos.Enabled = False
                        frm_Principal.mnu_Financeiro_Configuracoes.Enabled = False
                        frm_Principal.mnu_Financeiro_Conta_Corrente.Enabled = False
                        frm_Principal.mnu_Financeiro_Contas_APagar.Enabled = False
                        frm_Principal.mnu_Financeiro_ContasReceber.Enabled = False
                        frm_Principal.mnu_Financeiro_EmissaoDeRecibos.Enabled = False
                        frm_Principal.mnu_Financeiro_Importacoes.Enabled = False
                        frm_Principal.mnu_Financeiro_Projecoes.Enabled = False
                        frm_Principal.mnu_Financeiro_Saldos.Enabled = False
                        frm_Principal.mnu_Financeiro_Tesouraria.Enabled = False
                        frm_Principal.mnu_Financeiro_ConciliacaoFinanceira.Enabled = False
                        frm_Principal.mnu_Financeiro_BancoDeDados.Enabled = False
                        frm_Principal.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Enabled = False
                        frm_Principal.mnu_Financeiro_AgrupamentoDeFatura.Enabled = False
                        frm_Principal.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Enabled = False
                        frm_Principal.mnu_Financeiro_Serasa_PEFIN.Enabled = False
                        frm_Principal.mnu_Financeiro_Relatorios.Enabled = False
                        frm_Principal.btn_ContasPagar.Enabled = False
                        frm_Principal.btn_ContasReceber.Enabled = False
                        frm_Principal.btn_BaixarTitulos.Enabled = False
                        frm_Principal.btn_Caixa_Diario.Enabled = False
                        frm_Principal.btn_Transferencias.Enabled = False
                    Else
                        frm_Principal.mnu_Financeiro_Baixa_Titulos.Enabled = True
                        frm_Principal.mnu_Financeiro_BoletosBancarios.Enabled = True
                        frm_Principal.mnu_Financeiro_Cadastros.Enabled = True
                        frm_Principal.mnu_Financeiro_Cheques_Emitidos.Enabled = True
                        frm_Principal.mnu_Financeiro_Cheques_Recebidos.Enabled = True
                        frm_Principal.mnu_Financeiro_Configuracoes.Enabled = True
                        frm_Principal.mnu_Financeiro_Conta_Corrente.Enabled = True
                        frm_Principal.mnu_Financeiro_Contas_APagar.Enabled = True
                        frm_Principal.mnu_Financeiro_ContasReceber.Enabled = True
                        frm_Principal.mnu_Financeiro_EmissaoDeRecibos.Enabled = True
                        frm_Principal.mnu_Financeiro_Importacoes.Enabled = True
                        frm_Principal.mnu_Financeiro_Projecoes.Enabled = True
                        frm_Principal.mnu_Financeiro_Saldos.Enabled = True
                        frm_Principal.mnu_Financeiro_Tesouraria.Enabled = True
                        frm_Principal.mnu_Financeiro_ConciliacaoFinanceira.Enabled = True
                        frm_Principal.mnu_Financeiro_BancoDeDados.Enabled = True
                        frm_Principal.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Enabled = True
                        frm_Principal.mnu_Financeiro_AgrupamentoDeFatura.Enabled = True
                        frm_Principal.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Enabled = True
                        frm_Principal.mnu_Financeiro_Serasa_PEFIN.Enabled = True
                        frm_Principal.mnu_Financeiro_Relatorios.Enabled = True
                        frm_Principal.btn_ContasPagar.Enabled = True
                        frm_Principal.btn_ContasReceber.Enabled = True
                        frm_Principal.btn_BaixarTitulos.Enabled = True
                        frm_Principal.btn_Caixa_Diario.Enabled = True
                        frm_Principal.btn_Transferencias.Enabled = True
                    End If

                    If X_Compras <> "True" Then
                        frm_Principal.mnu_Compras_Cotacao.Enabled = False
                        frm_Principal.mnu_Compras_NotaFiscal_Entrada.Enabled = False
                        frm_Principal.mnu_Compras_OrdemDeCompra.Enabled = False
                        frm_Principal.mnu_Compras_OrdemDeCompra_Aguardo.Enabled = False
                        frm_Principal.mnu_Compras_RateioCustos.Enabled = False
                        frm_Principal.mnu_Compras_Solicitacao.Enabled = False
                        frm_Principal.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Enabled = False
                        frm_Principal.mnu_Compras_Configuracoes.Enabled = False
                        frm_Principal.mnu_Compras_Solicitacao_Pendente.Enabled = False
                        frm_Principal.mnu_Compras_Solicitacao_Transferencias.Enabled = False
                        frm_Principal.mnu_Compras_Solicitacao_Transferencias_Pendentes.Enabled = False
                        frm_Principal.mnu_Compras_Relatorios.Enabled = False
                        frm_Principal.mnu_Compras_NotaFiscal_Entrada_Conferencia.Enabled = False
                        frm_Principal.btn_Compras.Enabled = False
                        frm_Principal.btn_Cotacao_Compra.Enabled = False
                        frm_Principal.btn_Ordem_Compra.Enabled = False
                    Else
                        frm_Principal.mnu_Compras_Cotacao.Enabled = True
                        frm_Principal.mnu_Compras_NotaFiscal_Entrada.Enabled = True
                        frm_Principal.mnu_Compras_OrdemDeCompra.Enabled = True
                        frm_Principal.mnu_Compras_OrdemDeCompra_Aguardo.Enabled = True
                        frm_Principal.mnu_Compras_RateioCustos.Enabled = True
                        frm_Principal.mnu_Compras_Solicitacao.Enabled = True
                        frm_Principal.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Enabled = True
                        frm_Principal.mnu_Compras_Configuracoes.Enabled = True
                        frm_Principal.mnu_Compras_Solicitacao_Pendente.Enabled = True
                        frm_Principal.mnu_Compras_Solicitacao_Transferencias.Enabled = True
                        frm_Principal.mnu_Compras_Solicitacao_Transferencias_Pendentes.Enabled = True
                        frm_Principal.mnu_Compras_Relatorios.Enabled = True
                        frm_Principal.mnu_Compras_NotaFiscal_Entrada_Conferencia.Enabled = True
                        frm_Principal.btn_Compras.Enabled = True
                        frm_Principal.btn_Cotacao_Compra.Enabled = True
                        frm_Principal.btn_Ordem_Compra.Enabled = True

                        ' Same override as in the billing branch: licensed purchasing keeps
                        ' product registration reachable whatever the stock flag says.
                        frm_Principal.mnu_Estoque.Enabled = True
                        frm_Principal.mnu_Estoque_Cadastros.Enabled = True
                        frm_Principal.btn_Produtos.Enabled = True
                    End If

                    ' The export group also covers the SPED file menu, but the SPED block below
                    ' runs later and has the final say on that item.
                    If X_Exportar <> "True" Then
                        frm_Principal.mnu_Exportar_Integracao_Contabil.Enabled = False
                        frm_Principal.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Enabled = False
                        frm_Principal.mnu_Arquivos_Sintegra.Enabled = False
                        frm_Principal.mnu_Arquivos_SPED_Fiscal.Enabled = False
                        frm_Principal.mnu_Arquivos_Gerador_Arquivos.Enabled = False
                        frm_Principal.mnu_Arquivos_Importar_SPEDFiscal.Enabled = False
                        frm_Principal.mnu_Arquivos_Importar_Cotepe.Enabled = False
                        frm_Principal.mnu_Arquivos_Importar_Dados.Enabled = False
                        frm_Principal.mnu_Arquivos_ExportarRPSNFSe.Enabled = False
                        frm_Principal.mnu_Arquivos_Exportar_NF_Paulista.Enabled = False
                        frm_Principal.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Enabled = False
                        frm_Principal.mnu_Financeiro_Arquivos_Exportar_Serasa.Enabled = False
                    Else
                        frm_Principal.mnu_Exportar_Integracao_Contabil.Enabled = True
                        frm_Principal.mnu_Exportar_Integracao_Contabil_Mivorio_Direto.Enabled = True
                        frm_Principal.mnu_Arquivos_Sintegra.Enabled = True
                        frm_Principal.mnu_Arquivos_SPED_Fiscal.Enabled = True
                        frm_Principal.mnu_Arquivos_Gerador_Arquivos.Enabled = True
                        frm_Principal.mnu_Arquivos_Importar_SPEDFiscal.Enabled = True
                        frm_Principal.mnu_Arquivos_Importar_Cotepe.Enabled = True
                        frm_Principal.mnu_Arquivos_Importar_Dados.Enabled = True
                        frm_Principal.mnu_Arquivos_ExportarRPSNFSe.Enabled = True
                        frm_Principal.mnu_Financeiro_Arquivos_Exportar_Serasa.Enabled = True
                        frm_Principal.mnu_Arquivos_Exportar_NF_Paulista.Enabled = True
                        frm_Principal.mnu_Arquivos_Gerador_Arquivos_Livro_ISS.Enabled = True
                    End If

                    If X_Nfe_Licenca <> "True" Then
                        frm_Principal.mnu_NFe_Configuracao.Enabled = False
                        frm_Principal.mnu_NFE_ConsultaStatusServiço.Enabled = False
                        frm_Principal.mnu_NFE_ConsultaStatusServicoContingencia.Enabled = False
                        frm_Principal.mnu_NFE_Gerenciamento.Enabled = False
                        frm_Principal.mnu_NFE_Inutilizacao.Enabled = False
                        frm_Principal.mnu_NFE_Motivos_Cancelamento.Enabled = False
                        frm_Principal.mnu_NFE_SelecionarCertificado.Enabled = False
                        frm_Principal.mnu_NFE_Disponibilizar_Arquivos_OnLine.Enabled = False
                        frm_Principal.mnu_NFE_WebServices.Enabled = False
                        frm_Principal.mnu_NFE_Manifestacao_Destinatario.Enabled = False
                        frm_Principal.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Enabled = False
                        frm_Principal.mnu_NFE_Importar_XML_NFe.Enabled = False

                    Else
                        frm_Principal.mnu_NFe_Configuracao.Enabled = True
                        frm_Principal.mnu_NFE_ConsultaStatusServiço.Enabled = True
                        frm_Principal.mnu_NFE_ConsultaStatusServicoContingencia.Enabled = True
                        frm_Principal.mnu_NFE_Gerenciamento.Enabled = True
                        frm_Principal.mnu_NFE_Inutilizacao.Enabled = True
                        frm_Principal.mnu_NFE_Motivos_Cancelamento.Enabled = True
                        frm_Principal.mnu_NFE_SelecionarCertificado.Enabled = True
                        frm_Principal.mnu_NFE_Disponibilizar_Arquivos_OnLine.Enabled = True
                        frm_Principal.mnu_NFE_WebServices.Enabled = True
                        frm_Principal.mnu_NFE_Manifestacao_Destinatario.Enabled = True
                        frm_Principal.mnu_NFE_Consulta_Relacao_Documentos_Destinados.Enabled = True
                        frm_Principal.mnu_NFE_Importar_XML_NFe.Enabled = True
                    End If

                    If X_Nfse_Licenca <> "True" Then
                        frm_Principal.mnu_NFSe_Configuracao.Enabled = False
                        frm_Principal.mnu_NFSe_SelecionarCertificado.Enabled = False
                        frm_Principal.mnu_NFSe_WebServices.Enabled = False
                    Else
                        frm_Principal.mnu_NFSe_Configuracao.Enabled = True
                        frm_Principal.mnu_NFSe_SelecionarCertificado.Enabled = True
                        frm_Principal.mnu_NFSe_WebServices.Enabled = True
                    End If

                    ' Runs after the export block, so mnu_Arquivos_SPED_Fiscal ends up enabled
                    ' exactly when X_Sped is "True". For example, export licensed with SPED not
                    ' licensed leaves it disabled.
                    If X_Sped <> "True" Then
                        frm_Principal.mnu_Arquivos_SPED_Fiscal.Enabled = False
                    Else
                        frm_Principal.mnu_Arquivos_SPED_Fiscal.Enabled = True
                    End If

                    ' Runs after the NF-e block and overrides it for the online file item, so that
                    ' item follows the XML storage flag alone.
                    If X_Armazena_XML <> "True" Then
                        frm_Principal.mnu_NFE_Disponibilizar_Arquivos_OnLine.Enabled = False
                    Else
                        frm_Principal.mnu_NFE_Disponibilizar_Arquivos_OnLine.Enabled = True
                    End If

                    ' When DDA is not licensed, the DDA payables menu is only tagged "*"; its
                    ' Enabled and Visible states are not changed here.
                    If X_DDA <> "True" Then
                        frm_Principal.mnu_Financeiro_DDA_APagar.Tag = "*"
                    End If


                End If
                '
                .Close()
            End With
            '
            rcsCFG_PER = Nothing
            Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Empresa "

    ''' <summary>
    ''' A key press equal to Cd_Campo_Pesq opens the company search. The KeyEventArgs is passed on
    ''' as the button handler's EventArgs.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Numeros receives the typed character code, and the code it returns replaces the typed
        ' character. The same filter is applied to the branch and both date boxes.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed company code, applies the per-user company restriction, then publishes
    ''' the company into the globals and the status bar. Errors are reported only through the
    ''' ErrorProvider and e.Cancel is never set, so focus may move on. FormClosing blocks closing
    ''' later through Verifica_ErrorProvider. Because e is unused, callers may pass Nothing.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try

            Dim proxy = New With {.txt = txt_Empresa.Text}

            ' An empty box clears the company and also the branch fields, since a branch only has
            ' meaning inside a company.
            If String.IsNullOrWhiteSpace(proxy.txt) Then
                LimparEmpresa()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "O Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Double.Parse is used on the text. Non-numeric text throws and ends in the Catch,
            ' which passes the exception itself to Trata_Erros.
            Dim empresa = _contexto.BuscarUmRegistro(Of DadosConsultaEmpresa)(Function(x) x.CodigoEmpresa = Double.Parse(proxy.txt))

            If empresa Is Nothing Then
                LimparEmpresa()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro Localizado.", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, String.Empty, ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Codigo_Usuario 0 skips the access check entirely.
            If Codigo_Usuario > 0 Then
                Dim usuario = Codigo_Usuario
                Dim acessoEmpresa As UsuarioAcessoEmpresa
                Using acessoContexto = _contexto.ObterNovaConexao()
                    ' The access row is read on a separate connection from ObterNovaConexao, which
                    ' the Using block disposes straight after the query.
                    acessoEmpresa = acessoContexto.BuscarUmRegistro(Of UsuarioAcessoEmpresa)(Function(x) x.CodigoUsuario = usuario AndAlso x.CodigoEmpresa = empresa.CodigoEmpresa)
                End Using
                ' Access is denied only when the user has no row for this company and has at least
                ' one access row overall. For example, a user with rows for companies 1 and 3
                ' choosing 2 is refused, while a user with no rows may pick any company.
                If acessoEmpresa Is Nothing AndAlso UsuarioTemRestricaoEmpresa() Then
                    LimparEmpresa()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Usuário não tem Permissão de Acesso a Empresa Atual.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If


            ' The box is rewritten with the code as stored, so the comparison below uses the
            ' canonical value.
            txt_Empresa.Text = empresa.CodigoEmpresa
            lbl_Empresa.Text = empresa.DescricaoEmpresa

            'Aqui devo buscar algumas configurações da empresa!

            Variaveis.Nr_Padrao_Lei_Transparencia = empresa.NumeroPadraoLeiTransparencia
            Variaveis.Nr_Metodo_Gerar_Obs_Lei_Transparencia = empresa.NumeroMetodoGerarObsLeiTransparencia
            Variaveis.Nr_Metodo_Gerar_Observacao_Imposto_Servico = empresa.NumeroMetodoGerarObservacaoImpostoServico
            Variaveis.Ds_Empresa_Logada = empresa.DescricaoEmpresa
            CnpjEmpresa = empresa.NumeroCnpjcpf
            frm_Principal.st_Empresa.Text = empresa.DescricaoEmpresa
            frm_Principal.st_Periodo.Text = $"{txt_DtInicial.Text} à {txt_DtFinal.Text}"

            ' The compare uses Codigo_Empresa before it is updated two lines below, so it detects
            ' a switch away from a previously chosen company. The branch boxes are cleared only
            ' when such a previous company existed (code > 0).
            If txt_Empresa.Text <> Codigo_Empresa Then
                If Codigo_Empresa > 0 Then
                    txt_Filial.Text = String.Empty
                    lbl_Filial.Text = String.Empty
                End If
            End If

            Codigo_Empresa = empresa.CodigoEmpresa

            ' Clears the errors on both boxes, including any earlier branch error that a company
            ' mismatch had caused.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, String.Empty, ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, String.Empty, ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the company and branch boxes and the company globals. Codigo_Filial is reset only by
    ''' LimparFilial.
    ''' </summary>
    Private Sub LimparEmpresa()
        txt_Empresa.Text = String.Empty
        lbl_Empresa.Text = String.Empty
        txt_Filial.Text = String.Empty
        lbl_Filial.Text = String.Empty
        Variaveis.Codigo_Empresa = 0
        Variaveis.Ds_Empresa_Logada = String.Empty
    End Sub

    ''' <summary>
    ''' Opens the modal company search and, when a code was picked, loads that company and runs the
    ''' full validator so access rules and globals are applied. As an Async Sub, callers such as the
    ''' KeyDown handler do not wait for the lookup to finish.
    ''' </summary>
    Private Async Sub btn_Empresa_Click(sender As Object, e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Resets Codigo_Pesquisado before showing the dialog, so a value still at or below 0
            ' afterwards means nothing was picked.
            GerarTelaPesquisaEmpresa()
            If Variaveis.Codigo_Pesquisado > 0 Then
                ' Looks the company up by the picked code through the Empresa entity. The
                ' validator called below then repeats the lookup through DadosConsultaEmpresa.
                Dim empresa As Empresa = Await _contexto.BuscarUmRegistroAsync(Of Empresa)(Function(x) x.Codigo = Codigo_Pesquisado)
                If Not empresa Is Nothing Then
                    Me.txt_Empresa.Text = empresa.Codigo
                    Me.lbl_Empresa.Text = empresa.Nome
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, String.Empty, ErrorIconAlignment.MiddleLeft)
                    ' Passing Nothing as the event args is possible because the validator never
                    ' touches e.
                    Me.txt_Empresa_Validating(sender, Nothing)
                Else
                    Me.LimparEmpresa()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa não encontrada.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Cleared so the next search starts from 0 even when this one failed.
            Codigo_Pesquisado = 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Filial "

    ''' <summary>
    ''' True when the user has at least one row in the company access table, meaning access is
    ''' limited to the listed companies. Computed once and cached in _restricaoEmpresaCache.
    ''' </summary>
    Private Function UsuarioTemRestricaoEmpresa() As Boolean
        If _restricaoEmpresaCache Is Nothing Then
            Dim usuario = Codigo_Usuario
            ' The user code is copied into a local so the lambda captures a fixed value rather
            ' than the shared global.
            _restricaoEmpresaCache = _contexto.BuscarUmRegistro(Of UsuarioAcessoEmpresa)(Function(x) x.CodigoUsuario = usuario) IsNot Nothing
        End If
        Return _restricaoEmpresaCache.Value
    End Function

    ''' <summary>
    ''' Same cached rule for branches: any row in the branch access table for this user turns the
    ''' restriction on.
    ''' </summary>
    Private Function UsuarioTemRestricaoFilial() As Boolean
        If _restricaoFilialCache Is Nothing Then
            Dim usuario = Codigo_Usuario
            _restricaoFilialCache = _contexto.BuscarUmRegistro(Of UsuarioAcessoFiliai)(Function(x) x.CodigoUsuario = usuario) IsNot Nothing
        End If
        Return _restricaoFilialCache.Value
    End Function

    ''' <summary>
    ''' Builds and shows the modal company search. When the user is restricted, the grid is limited
    ''' to companies listed for that user. The picked code is read back from
    ''' Variaveis.Codigo_Pesquisado by the caller.
    ''' </summary>
    Private Sub GerarTelaPesquisaEmpresa()
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = Nothing
        Dim paramentro As New dalroLor.ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa de Empresa",
                .tabelaPesquisa = "SEL_EMPRESAS",
                .sqlPesquisa = "SELECT CD_EMPRESA, DS_EMPRESA, NR_CPFCNPJ, DS_UF FROM SEL_EMPRESAS"
            }

        ' Users with no access rows, or code 0, see every company in SEL_EMPRESAS.
        If Variaveis.Codigo_Usuario > 0 AndAlso UsuarioTemRestricaoEmpresa() Then
            paramentro.filtroSqlPesquisa = $"CD_EMPRESA IN (
                                  SELECT CD_EMPRESA
                                  FROM TBL_USUARIOS_ACESSOS_EMPRESAS
                                  WHERE CD_USUARIO = {Codigo_Usuario}
                              )"
            paramentro.orderBy = "CD_EMPRESA"
        End If

        ' Grid columns in display order: code, description, CNPJ/CPF and state; each column name
        ' must exist in the view named in sqlPesquisa.
        paramentro.AdicionarColunaGrid("Código", "CD_EMPRESA", False, 50, True, False, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("Descrição", "DS_EMPRESA", True, 250, True, True, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("CNPJ/CPF", "NR_CPFCNPJ", False, 120, True, True, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("UF", "DS_UF", False, 50, False, False, DataGridViewContentAlignment.NotSet)
        ' ShowDialog blocks until the search window closes, so the caller can read
        ' Codigo_Pesquisado right after this method returns.
        Dim telaPesquisa = New frmPesquisaPadraoPraticagem(paramentro, 0)
        telaPesquisa.ShowDialog()
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The same search shortcut as for the company box, here opening the branch search.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the branch boxes and the Codigo_Filial and Ds_Filial_Logada globals; the company
    ''' fields are left alone.
    ''' </summary>
    Private Sub LimparFilial()
        txt_Filial.Text = String.Empty
        lbl_Filial.Text = String.Empty
        Codigo_Filial = 0
        Ds_Filial_Logada = String.Empty
    End Sub

    ''' <summary>
    ''' A second permission check used during FormClosing, with its results reported through the
    ''' ErrorProvider. It returns True for user 0 and when no permission rows exist for the user or
    ''' the user's group. Otherwise both the company box and the branch box must pass the Funcoes
    ''' access checks.
    ''' </summary>
    Private Function ValidarPermissaoUsuarioFilial() As Boolean
        If Variaveis.Codigo_Usuario = 0 Then
            ValidarPermissaoUsuarioFilial = True
            Exit Function
        End If

        frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões..."

        ' When Cod_Grupo_Usuario is numeric, group permissions in the group table are used;
        ' otherwise the user's own rows are.
        Dim tabelaPermissao As String = If(IsNumeric(Variaveis.Cod_Grupo_Usuario), "TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS", "TBL_USUARIOS_ACESSOS_EMPRESAS")
        Dim comparacao As String = If(IsNumeric(Variaveis.Cod_Grupo_Usuario), $"CD_GRUPO = {Variaveis.Cod_Grupo_Usuario}", $"CD_USUARIO = {Variaveis.Codigo_Usuario}")

        ' No rows at all means no restriction, matching the rule used by the cached checks above.
        If Funcoes.Busca_Count(tabelaPermissao, comparacao) = 0 Then
            ValidarPermissaoUsuarioFilial = True
        ElseIf Not Funcoes.Verifica_Acesso_Empresa(txt_Empresa.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Usuário não tem Permissão de Acesso a Empresa Atual.", ErrorIconAlignment.MiddleLeft)
            ValidarPermissaoUsuarioFilial = False
        ElseIf Not Funcoes.Verifica_Acesso_Filial(txt_Filial.Text) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Usuário não tem Permissão de Acesso a Filial Atual.", ErrorIconAlignment.MiddleLeft)
            ValidarPermissaoUsuarioFilial = False
        Else
            ValidarPermissaoUsuarioFilial = True
        End If
    End Function

    ''' <summary>
    ''' Validates the branch against the company typed in the box, applies the per-user branch
    ''' restriction, then publishes the branch settings into the globals. As with the company
    ''' validator, problems are left in the ErrorProvider and e.Cancel is never set.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            Dim proxy = New With {.empresa = txt_Empresa.Text, .filial = txt_Filial.Text}

            ' A branch cannot be checked without a numeric company, so both are cleared and focus
            ' goes back to the company box.
            If Not IsNumeric(txt_Empresa.Text) Then
                LimparFilial()
                LimparEmpresa()
                txt_Empresa.Focus()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "O Código da Empresa deve ser informado.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If String.IsNullOrWhiteSpace(proxy.filial) OrElse Not IsNumeric(proxy.filial) Then
                LimparFilial()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial é obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Dim filial As DadosConsultaEmpresaFilial
            ' The access check runs before the existence lookup and matches on branch code only. A
            ' user may have been granted branch code 2 of another company, and that row also
            ' satisfies this test.
            If Variaveis.Codigo_Usuario > 0 Then
                Dim usuario = Variaveis.Codigo_Usuario
                Dim empresaUsuario As UsuarioAcessoFiliai
                ' As in the company validator, the access row is read on a short-lived connection
                ' that the Using block disposes.
                Using qc = _contexto.ObterNovaConexao
                    empresaUsuario = qc.BuscarUmRegistro(Of UsuarioAcessoFiliai)(Function(x) x.CodigoUsuario = usuario AndAlso x.CodigoFilial = proxy.filial)
                End Using
                ' The same rule as for companies: deny only when this branch is missing and the
                ' user has any branch access row.
                If empresaUsuario Is Nothing AndAlso UsuarioTemRestricaoFilial() Then
                    LimparFilial()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Usuário não tem Permissão de Acesso a Filial Atual.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            ' Both codes go through Double.Parse; they were already checked as numeric above.
            filial = _contexto.BuscarUmRegistro(Of DadosConsultaEmpresaFilial)(Function(x) x.CodigoEmpresa = Double.Parse(proxy.empresa) AndAlso
                                                                                    x.CodigoFilial = Double.Parse(proxy.filial))
            If filial Is Nothing Then
                LimparFilial()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registro Localizado.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' From here on the branch is accepted: the boxes, CNPJ, codes, state, PAF-ECF and web
            ' service settings are copied into the shared globals.
            txt_Filial.Text = filial.CodigoFilial
            lbl_Filial.Text = filial.DescricaoFilial
            CnpjFilial = filial.NumeroCpfcnpj
            Codigo_Filial = filial.CodigoFilial
            Ds_Filial_Logada = filial.DescricaoFilial
            frm_Principal.st_UF.Text = filial.DescricaoUf
            X_PAF_ECF = CBool(filial.BoolPafEcf)
            X_WebService = filial.BoolIntegracaoWebservice
            ' Non-numeric values fall back to 0 here and for the EAN code below.
            Codigo_Empresa_Mivorio_Tributario = If(IsNumeric(filial.CodigoEmpresaMivorio), filial.CodigoEmpresaMivorio, 0)
            ' A blank URL keeps whatever web service address was already set, instead of clearing
            ' it.
            If Not String.IsNullOrWhiteSpace(filial.DescricaoUrlWebservice) Then Ds_Endereco_WebService = filial.DescricaoUrlWebservice
            Cd_EANEmpresa = If(IsNumeric(filial.NumeroEan), filial.NumeroEan, 0)

            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, String.Empty, ErrorIconAlignment.MiddleLeft)

            ' Reads the state from st_UF, which is why st_UF is set above before this call.
            Get_Perfil_Requisitos_PAFECF_Por_Estado(frm_Principal.st_UF.Text)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows the modal branch search, limited to the branches of the company in the box.
    ''' CLng(Val(...)) turns an empty box into company 0; for example "" gives WHERE CD_EMPRESA = 0,
    ''' which lists no branches of a real company.
    ''' </summary>
    Private Sub GerarTelaPesquisaFilial()
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = Nothing
        Dim paramentro As New dalroLor.ParametrosPesquisa With {
            .tituloFormulario = "Pesquisa de Filial",
            .tabelaPesquisa = "SEL_EMPRESAS_FILIAIS",
            .sqlPesquisa = $"SELECT CD_FILIAL, DS_FILIAL, NR_CPFCNPJ, DS_UF FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {CLng(Val(txt_Empresa.Text)).ToString()}"
        }

        ' Restricted users are further limited to branches listed for them in
        ' TBL_USUARIOS_ACESSOS_FILIAIS.
        If Variaveis.Codigo_Usuario > 0 AndAlso UsuarioTemRestricaoFilial() Then
            paramentro.filtroSqlPesquisa = $"CD_FILIAL IN (
                              SELECT CD_FILIAL
                              FROM TBL_USUARIOS_ACESSOS_FILIAIS
                              WHERE CD_USUARIO = {Codigo_Usuario}
                          )"
            paramentro.orderBy = "CD_FILIAL"
        End If

        paramentro.AdicionarColunaGrid("Código", "CD_FILIAL", False, 50, True, False, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("Descrição", "DS_FILIAL", True, 250, True, True, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("CNPJ/CPF", "NR_CPFCNPJ", False, 120, True, True, DataGridViewContentAlignment.NotSet)
        paramentro.AdicionarColunaGrid("UF", "DS_UF", False, 50, False, False, DataGridViewContentAlignment.NotSet)
        Dim telaPesquisa = New frmPesquisaPadraoPraticagem(paramentro, 0)
        telaPesquisa.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the branch search and, when a code was picked, loads that branch for the current
    ''' company and runs the full branch validator.
    ''' </summary>
    Private Async Sub btn_Filial_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            GerarTelaPesquisaFilial()
            If Variaveis.Codigo_Pesquisado > 0 Then
                ' The company code is compared with the box text as typed, so the box must still
                ' hold the same company that the search was limited to.
                Dim filial As DadosConsultaEmpresaFilial = Await _contexto.BuscarUmRegistroAsync(Of DadosConsultaEmpresaFilial)(Function(x) x.CodigoEmpresa = Me.txt_Empresa.Text AndAlso
                                                                                             x.CodigoFilial = Codigo_Pesquisado)
                If filial IsNot Nothing Then
                    Me.txt_Filial.Text = filial.CodigoFilial
                    Me.lbl_Filial.Text = filial.DescricaoFilial
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, String.Empty, ErrorIconAlignment.MiddleLeft)
                    ' Runs the branch validator so access rules and globals are applied; Nothing
                    ' is a valid argument because e is unused there.
                    Me.txt_Filial_Validating(sender, Nothing)
                Else
                    Me.LimparFilial()
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial não encontrada.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            Codigo_Pesquisado = Nothing
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
        End Try
    End Sub

#End Region

#Region " Data Inicial "

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the start date with the shared date rules, and clears the error only when the format
    ''' check did not cancel.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ValidarCampoData(txt_DtInicial, "A Data Inicial é Obrigatório.", e)
            If Not e.Cancel Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Data Final "

    Private Sub txt_DtFinal_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the end date and, when both dates parse, refuses an end date earlier than the start
    ''' date. For example, start 10/05 and end 01/05 puts the error on the start box.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            ValidarCampoData(txt_DtFinal, "A Data Final é Obrigatório.", e)
            ' A badly formatted end date keeps focus through e.Cancel, and the range comparison is
            ' skipped.
            If e.Cancel Then Exit Sub
            '
            If IsDate(txt_DtFinal.Text) Then
                If IsDate(txt_DtInicial.Text) Then
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial não pode ser maior que a Data Final.", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, String.Empty, ErrorIconAlignment.MiddleLeft)
                        ' The focus move is posted with BeginInvoke so it runs after the current
                        ' Validating and focus change have finished, instead of fighting them.
                        BeginInvoke(New MethodInvoker(Sub()
                                                          txt_DtInicial.Focus()
                                                          txt_DtInicial.SelectAll()
                                                      End Sub))
                        Exit Sub
                    End If
                End If
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, String.Empty, ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Validações Genéricas "

    ''' <summary>
    ''' Shared date rule: an empty box gets the given error but does not cancel. A non-empty box is
    ''' passed to Format_Data, and a False result cancels so focus stays in the box.
    ''' </summary>
    Private Sub ValidarCampoData(textBox As TextBox, mensagem As String, e As System.ComponentModel.CancelEventArgs)
        If String.IsNullOrEmpty(textBox.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, textBox, mensagem, ErrorIconAlignment.MiddleLeft)
        Else
            If Not Format_Data(textBox, textBox.Text) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves a date from a past year into the current year, keeping day and month. It is used on
    ''' the end date loaded from the XML file so an old saved period does not end in a past year.
    ''' </summary>
    Private Sub AjustarAnoData(textBox As TextBox)
        Dim data As Date
        If Date.TryParse(textBox.Text, data) Then
            Dim anoAtual As Integer = Year(Now)
            ' Only earlier years are changed; a date in the current or a future year is left as
            ' typed.
            If data.Year < anoAtual Then
                ' The day is clamped to the month length. For example, 29/02/2020 in a non-leap
                ' current year becomes 28/02.
                Dim novoDia As Integer = Math.Min(data.Day, DateTime.DaysInMonth(anoAtual, data.Month))
                Dim novaData As New Date(anoAtual, data.Month, novoDia)
                textBox.Text = novaData.ToString("dd/MM/yyyy")
            End If
        End If
    End Sub


#End Region

#Region "Botões Menu"

    ''' <summary>
    ''' The real commit point of the form. It reports missing or invalid fields, loads company,
    ''' branch, NF-e and financial settings, and checks permissions. It cancels closing if any
    ''' ErrorProvider error remains or the date span is too long. Otherwise it saves the choice to
    ''' XML and runs the license, personalization, logon and NF-e steps.
    ''' </summary>
    Private Sub frm_Empresa_Selecao_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Set by the cancel button before Application.Exit, so exiting the program skips every
            ' check below.
            If X_Finalizar_Aplicacao Then Exit Sub
            X_Finalizar_Aplicacao = False
            '
            If Codigo_Empresa <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' These checks only set errors. Closing is not cancelled until Verifica_ErrorProvider
            ' runs below, after the settings loads.
            If Codigo_Filial <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "O Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(Me.txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Inicial é Obrigatório..", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(Me.txt_DtFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "Data Final é Obrigatório..", ErrorIconAlignment.MiddleLeft)
            ' And evaluates both IsDate calls; the nested If makes sure CDate only runs when both
            ' texts are valid dates.
            If IsDate(Me.txt_DtInicial.Text) And IsDate(Me.txt_DtFinal.Text) Then If CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)

            ' The settings loads run before the error check, so they also run, and run again, on
            ' attempts that end up cancelled.
            Dim dsCFG_EMP As New DataSet
            dsCFG_EMP = Get_Configuracoes_Empresa()

            If dsCFG_EMP.Tables.Count > 0 Then
                If dsCFG_EMP.Tables(0).Rows.Count > 0 Then
                    If CBool(dsCFG_EMP.Tables(0).Rows(0).Item("X_USA_CONTROLE_LOTES").ToString) Then
                        X_Controle_por_Lote = 1
                    Else
                        X_Controle_por_Lote = 0
                    End If
                End If

                If dsCFG_EMP.Tables(0).Rows.Count > 0 Then
                    If CBool(dsCFG_EMP.Tables(0).Rows(0).Item("X_USA_CONTROLE_ALMOXARIFADO").ToString) Then
                        X_Controle_por_Almoxarifado = 1
                    Else
                        X_Controle_por_Almoxarifado = 0
                    End If
                End If

                If dsCFG_EMP.Tables(0).Rows.Count > 0 Then
                    Nr_Prefixo_Codigo_Barras = dsCFG_EMP.Tables(0).Rows(0).Item("NR_PREFIXO_EAN").ToString
                End If

            End If
            ' ObterConfiguracoesFilial fills ConfiguracaoFilial. Its flags are copied only when it
            ' is not Nothing, so the previous values stay otherwise.
            Call ObterConfiguracoesFilial()
            If ConfiguracaoFilial IsNot Nothing Then
                X_Valida_Licenca_Policia_Federal = ConfiguracaoFilial.xValidarLicencaPoliciaFederalEntidade
                XValidaLicencaExercito = ConfiguracaoFilial.xValidarLicencaExercitoEntidade
                X_Habilitar_Personalizacao_Menu = ConfiguracaoFilial.xHabilitarPersonalizacaoMenu
            End If

            ' Adicionar_Menu_Extra is called after X_Habilitar_Personalizacao_Menu has been
            ' assigned from the branch settings.
            Call Adicionar_Menu_Extra()

            Dim dsCFN_NFE, DsCFG_Fi As New DataSet
            dsCFN_NFE = Get_Configuracoes_NFE()

            If dsCFN_NFE.Tables.Count > 0 Then
                If dsCFN_NFE.Tables(0).Rows.Count > 0 Then
                    X_Recepcao_NFE_Eventos = CBool(dsCFN_NFE.Tables(0).Rows(0).Item("X_RECEPCAO_NFE_EVENTOS").ToString)
                End If
            End If

            DsCFG_Fi = Get_Configuracoes_Financeiras()

            If DsCFG_Fi.Tables.Count > 0 Then
                If DsCFG_Fi.Tables(0).Rows.Count > 0 Then
                    X_Verificar_Pendencias_Financeiras_Grupo_Entidade = CBool(DsCFG_Fi.Tables(0).Rows(0).Item("X_VERIFICAR_PENDENCIAS_FINANCEIRA_GRUPO_ENTIDADE").ToString)
                    Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CR = DsCFG_Fi.Tables(0).Rows(0).Item("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR").ToString
                    Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CP = DsCFG_Fi.Tables(0).Rows(0).Item("DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP").ToString
                    Nr_Padrao_Exibir_Cheques_Recebidos = DsCFG_Fi.Tables(0).Rows(0).Item("NR_PADRAO_EXIBIR_CHEQUE_RECEBIDO").ToString
                End If
            End If

            ' Its return value is not used here. What matters is the errors it places on the
            ' company or branch box, which the check right below picks up.
            ValidarPermissaoUsuarioFilial()

            ' Any remaining ErrorProvider error on this form cancels closing and moves focus to
            ' the first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                e.Cancel = True
                Exit Sub
            End If

            ' A negative Nr_Dias_Logar_Sistema turns the limit off. For example, with 30, a start
            ' of 01/01 and an end of 05/02 spans 35 days, so closing is refused and the message
            ' suggests 31/01 as the last allowed end date.
            If Nr_Dias_Logar_Sistema >= 0 Then
                If DateDiff(DateInterval.Day, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text)) > Nr_Dias_Logar_Sistema Then
                    MsgBox("DATA DE INTERVALO DO LOGIN SUPERIOR AO PERMITIDO!" & vbNewLine &
                           "INTERVALO DE DIAS PERMITIDO: " & Nr_Dias_Logar_Sistema &
                           vbNewLine & vbNewLine &
                           "DATA FINAL MÁXIMA: " & Format$(CDate(txt_DtInicial.Text).AddDays(Nr_Dias_Logar_Sistema), "dd/MM/yyyy"), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, My.Application.Info.Title)
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Loads the X_VALIDAR_CLIENTES_FILIAL setting into Variaveis.validarFiliaisPermitidas.
            VerificarFilialPermitida()

            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\configuracao_inicial.xml") Then
                '
                Dim xFile As System.IO.StreamWriter
                ' Creates the file once with the five children in the order empresa, filial,
                ' dtinicial, dtfinal, usuario. Carrega_XML_Login and the update below both rely on
                ' that positional order.
                xFile = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\configuracao_inicial.xml")
                '
                xFile.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                xFile.WriteLine("<config>")
                xFile.WriteLine("<config_padrao>")
                xFile.WriteLine("<empresa>" & Me.txt_Empresa.Text & "</empresa>")
                xFile.WriteLine("<filial>" & Me.txt_Filial.Text & _
                                        "</filial>")
                xFile.WriteLine("<dtinicial>" & Me.txt_DtInicial.Text & "</dtinicial>")
                xFile.WriteLine("<dtfinal>" & Me.txt_DtFinal.Text & "</dtfinal>")
                ' Only the login name is escaped with SecurityElement.Escape; the other values go
                ' into the file as typed.
                xFile.WriteLine("<usuario> " & System.Security.SecurityElement.Escape(DescricaoLoginConectar) & " </usuario>")
                xFile.WriteLine("</config_padrao>")
                xFile.WriteLine("</config>")
                xFile.Close()
            End If

            ' Runs on every successful close, including right after creation. It overwrites the
            ' five children by position with the current choice and login name.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\configuracao_inicial.xml") Then
                Dim XmlFile As String = My.Application.Info.DirectoryPath & "\configuracao_inicial.xml"
                ' Carregar o documento XML
                Dim Doc As New System.Xml.XmlDocument
                Doc.Load(XmlFile)
                ' Buscar o elemento config_padrao
                Dim ConfigNode As Xml.XmlNode = Doc.SelectSingleNode("//config_padrao")
                If ConfigNode IsNot Nothing Then

                    ' Preencher os campos de texto
                    ConfigNode.ChildNodes.Item(0).InnerText = txt_Empresa.Text
                    ConfigNode.ChildNodes.Item(1).InnerText = txt_Filial.Text
                    ConfigNode.ChildNodes.Item(2).InnerText = txt_DtInicial.Text
                    ConfigNode.ChildNodes.Item(3).InnerText = txt_DtFinal.Text
                    ConfigNode.ChildNodes.Item(4).InnerText = DescricaoLoginConectar

                    ' Salvar o documento modificado
                    Doc.Save(XmlFile)
                End If

            End If

            ' The master login and password skip both license checks and always get the full menu.
            If DescricaoLoginConectar = Ds_Usuario_Master And SenhaUsuario = Ds_Senha_Master Then
                frm_Principal.menu_Suspenso.Visible = True
                HabilitarMenuPraticagem()
            Else
                ' Or evaluates both calls, so Verifica_CNPJ runs and may show its own message even
                ' after the license check has already failed.
                If Verifica_Licenca_Server() = False Or Verifica_CNPJ() = False Then
                    Bloqueia_Menu()

                Else
                    frm_Principal.menu_Suspenso.Visible = True
                    HabilitarMenuPraticagem()
                End If
            End If

            ' Runs on every path (master, licensed or blocked), so module-level enabling is
            ' applied on top of whichever menu state was set above.
            Bloqueia_Menu_Personalizacao()
            ' Logon and NF-e version both use the globals set by the validators, which is why they
            ' come after the personalization step.
            Grava_Logon_Usuario()
            Versao_NFE()

            Try
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Armazenamento XML."
                Application.DoEvents()
                '
                Dim Ds_Armazena_XML As String = ""
                '
                Ds_Armazena_XML = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ARMAZENA_XML", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                ' Comparing the string with False lets VB convert the column text to Boolean. The
                ' branch setting can only turn XML storage off, never on. Text that does not
                ' convert throws, the empty Catch swallows it, and X_Armazena_XML is left
                ' unchanged.
                If Ds_Armazena_XML = False Then
                    X_Armazena_XML = "False"
                End If
            Catch
            End Try

            Carrega_Inscricao_Estadual_ST_Filial()
            Carrega_Periodo_Fechamento_Contabil()

            ' The period globals are set last, from the already validated boxes.
            DataInicial = CDate(txt_DtInicial.Text)
            DataFinal = CDate(txt_DtFinal.Text)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows btnPraticagem when the company's NR_TIPO_EMPRESA is "12". Otherwise the button is
    ''' tagged "*" and its visibility is left unchanged.
    ''' </summary>
    Private Sub HabilitarMenuPraticagem()

        ' retornarValorConsulta is given "0" as its second argument, and the query is built with
        ' the current Codigo_Empresa, so this must run after the company is validated.
        If retornarValorConsulta(Of String)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {Codigo_Empresa}", "0", False) = "12" Then
            frm_Principal.btnPraticagem.Visible = True
        Else
            frm_Principal.btnPraticagem.Tag = "*"
        End If
    End Sub

    ''' <summary>
    ''' Marks Alt+F4 as handled in the form's own key handling; closing still goes through
    ''' FormClosing with all its checks.
    ''' </summary>
    Private Sub frm_Empresa_Selecao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Modifiers = Keys.Alt AndAlso e.KeyCode = Keys.F4 Then
            e.Handled = True
        End If

    End Sub

    Private Sub frm_Empresa_Selecao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Escape goes to the cancel button handler, which asks before ending the application.
            If e.KeyChar = ChrW(Keys.Escape) Then
                cmd_Cancelar_Click(Me, e)
            ElseIf e.KeyChar = ChrW(Keys.F4) Then ' alt + F4
                Exit Sub
            Else
                ' Every other key goes to Enter_Tab along with the form.
                Enter_Tab(Me, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Imagens Menu"

    ''' <summary>
    ''' Resolves the database context, applies the form settings, restores the saved choice from
    ''' XML, then picks the dates. Finally it ends one running process with the fixed name shown
    ''' below, ignoring any error from that step.
    ''' </summary>
    Private Sub frm_Empresa_Selecao_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            ' Must come before Carrega_XML_Login, which runs the validators that use _contexto.
            _contexto = IoC.Kernel.Get(Of IBancoContexto)
            '
            Carrega_Configuracoes_Formulario(Me)
            '
            Carrega_XML_Login()

            ' When X_Sugerir_Data_Atual is set, both dates become the server date, replacing the
            ' dates just loaded from XML; otherwise only the end date is moved into the current
            ' year.
            If Variaveis.X_Sugerir_Data_Atual Then
                txt_DtInicial.Text = Funcoes.Busca_DataHora_Servidor(1)
                txt_DtFinal.Text = txt_DtInicial.Text
            Else
                AjustarAnoData(txt_DtFinal)
            End If

            Try
                ' Mata o processo anterior (execução anterior que manteve o SPID ativo)

                Dim aPlicacaoProcesso As Process() = Process.GetProcessesByName("Mivorio.Empresarial.App")

                ' GetProcessesByName may return several matches; only the first one is ended, and
                ' any failure is swallowed by the empty Catch.
                If aPlicacaoProcesso.Count > 0 Then
                    aPlicacaoProcesso.First().Kill()
                End If

            Catch ex As Exception

            End Try


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, sets X_Finalizar_Aplicacao so FormClosing skips its checks, and
    ''' closes the open login session row for this user, SPID and application. It then ends the
    ''' program with Application.Exit followed by End, which stops the process at once.
    ''' </summary>
    Private Sub cmd_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Cancelar.Click
        Try

            If MsgBox("Encerrar Aplicação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            '
            Variaveis.X_Finalizar_Aplicacao = True

            ' The session row is only touched when both a user and a database SPID are known.
            If Codigo_Usuario > 0 AndAlso Not Cd_SPID_BD = 0 Then
                'Monta condição where
                '
                Dim Condicao_Where As String = "CD_USUARIO = " & Codigo_Usuario & _
                                               " AND CD_SPID = " & Cd_SPID_BD & _
                                               " AND DS_APLICATIVO = '" & My.Application.Info.Title & "'"

                ' With a "dmy" date format, DT_LOGIN is read back with SQL Server CONVERT style
                ' 113 and matched as text; DT_LOGOUT is written with style 13 from the server's
                ' GETDATE().
                If Ds_Dateformat = "dmy" Then
                    Dim DT_LOGIN As String

                    DT_LOGIN = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "DT_LOGIN", "TBL_USUARIOS_LOGIN", Condicao_Where & " AND DT_LOGOUT IS NULL", "CONVERT(CHAR(24), DT_LOGIN, 113)", "")
                    '
                    CnBanco.Execute("UPDATE dbo.TBL_USUARIOS_LOGIN" & _
                                    " SET DT_LOGOUT = CONVERT(CHAR(24), GETDATE(), 13)" & _
                                    " WHERE " & Condicao_Where & _
                                    " AND DT_LOGIN = '" & DT_LOGIN & "'")
                Else
                    Dim DT_LOGIN As String

                    ' For other date formats, DT_LOGIN is read raw and re-formatted as yyyy-MM-dd
                    ' HH:mm:ss for the match, and DT_LOGOUT uses the server time from
                    ' Busca_DataHora_Servidor form 5.
                    DT_LOGIN = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "DT_LOGIN", "TBL_USUARIOS_LOGIN", Condicao_Where & " AND DT_LOGOUT IS NULL", "", "")

                    CnBanco.Execute("UPDATE dbo.TBL_USUARIOS_LOGIN" & _
                                    " SET DT_LOGOUT = '" & Format(Busca_DataHora_Servidor(5), "yyyy-MM-dd HH:mm:ss") & "'" & _
                                    " WHERE " & Condicao_Where & _
                                    " AND DT_LOGIN = '" & Format(CDate(DT_LOGIN), "yyyy-MM-dd HH:mm:ss") & "'")
                End If
                '
                '
            End If
            System.Windows.Forms.Application.Exit()
            End
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the selection. It sets the technical notes flag, requires a branch code, and
    ''' configures the certificate service for the chosen company and branch. It then calls Close,
    ''' which runs the FormClosing checks.
    ''' </summary>
    Private Sub cmd_Ok_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Ok.Click
        Try
            ' The presence of desabilitar.blog in the application folder turns
            ' X_Permite_Ativar_Notas_Tecnicas off; its contents are not read.
            Variaveis.X_Permite_Ativar_Notas_Tecnicas = If(System.IO.File.Exists(String.Format("{0}\desabilitar.blog", My.Application.Info.DirectoryPath)), False, True)
            ' Only blank text is checked here; the full branch rules are applied by the validator
            ' and again by FormClosing.
            If String.IsNullOrWhiteSpace(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial deve ser informado.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Principal.st_Periodo.Text = $"{txt_DtInicial.Text} à {txt_DtFinal.Text}"

            ' Uses the Codigo_Empresa and Codigo_Filial globals, so both validators must have
            ' succeeded before OK is pressed.
            Variaveis.CentralCertificadosServico.ConfigurarEmpresa(Codigo_Empresa, Codigo_Filial)
            Funcoes.ValidacaoCentralCertificado(frm_Principal.mnuCentralCertificado)
            ' FormClosing may cancel this close, and the title update below runs either way.
            Me.Close()

            ' The title is replaced unless it is exactly the fixed error text checked here; it
            ' shows the branch code, name and CNPJ.
            If frm_Principal.Text <> " << ERRO 486 >> " Then
                frm_Principal.Text = $"MIVORIO EMPRESARIAL {txt_Filial.Text}-{lbl_Filial.Text} CNPJ: {CnpjFilial}"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reads the X_VALIDAR_CLIENTES_FILIAL setting from TBL_CONFIGURACOES_PADRAO_SISTEMA with no
    ''' filter, so the value comes from Busca_Campo_Tabela's result for that table.
    ''' </summary>
    Private Sub VerificarFilialPermitida()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações."
            Application.DoEvents()

            Variaveis.validarFiliaisPermitidas = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VALIDAR_CLIENTES_FILIAL", "TBL_CONFIGURACOES_PADRAO_SISTEMA", "", "", "")

        Catch ex As Exception
            ' Any failure, such as a read error or a value that does not convert on assignment,
            ' leaves the setting off.
            Variaveis.validarFiliaisPermitidas = False
        End Try
    End Sub

End Class
