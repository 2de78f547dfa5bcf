' Uploads an issued invoice's XML file to the FTP location configured for the current branch, and
' sets up the batch invoice printing form: grid header alignment, value-range formatting, keyboard
' shortcuts, load-time settings and the branch and entity code fields. At load, several
' configuration datasets fill form-level variables such as the default series, the NFS-e software,
' the restriction and observation flags, and the digits-only branch CNPJ, which the rest of the
' class reads. The FTP routine reads the branch's FTP settings and checks the invoice row's sent
' flag. It then picks the local XML from the distribution or signed folder, names it, uploads it,
' and finally marks the row as sent and calls GravarMD5 on it. Long steps write progress text to
' the main form's status bar and show the wait cursor, and the normal exit paths restore them.
Imports ADODB
Imports System.Xml
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

    'Permissões Menu

    'Arquivo de Configurações

#Region "FUNCOES"

    ''' <summary>
    ''' When X_Gravar_Novamente is True, the upload happens even if the invoice row already has
    ''' X_GRAVOU_XML_FTP set, and the "branch not configured" message is shown. When it is False, an
    ''' invoice already sent is skipped without any message, so batch callers can invoke this for
    ''' every note safely. Cod_Cliente selects whose CPF/CNPJ names the folder or file, Nr_Chave_NFE
    ''' names the signed file, and Nr_Documento feeds the numbered file name.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean, ByVal Cod_Cliente As String, ByVal Nr_Chave_NFE As String, ByVal Nr_Documento As String, ByVal Cod_Lancamento_NF As String)

        Try

            Dim X_Nao_Enviar As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' DoEvents lets the status text and cursor repaint before the query blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            Dim Tb_Config_NFe As New ADODB.Recordset
            Dim Sql As String = ""

            Dim Rst_Config As ADODB.Recordset = Tb_Config_NFe
            With Rst_Config
                ' A client-side cursor makes RecordCount report the real number of rows, which the
                ' check below relies on; an ADO server cursor can report -1 instead.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT NR_NOME_ARQUIVOS, DS_ENDERECO_FTP_NFE, " & _
                  "DS_ENDERECO_FTP_CTE, X_ENDERECO_FTP_NFE_CNPJ, X_GRAVA_XML_NFE_FTP, X_GRAVA_XML_CTE_FTP, " & _
                  "DS_USUARIO_FTP, DS_SENHA_FTP " & _
                  "FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
            ' Tb_Config_NFe and Rst_Config refer to the same Recordset, so opening one makes its
            ' rows readable through the other.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Config_NFe, Sql)
            Sql = String.Empty

            ' If the company/branch has no additional-data row, nothing is uploaded and no message
            ' appears; execution drops to the cleanup at the end.
            If Rst_Config.RecordCount > 0 Then

                If Rst_Config.Fields("X_GRAVA_XML_NFE_FTP").Value = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."
                    System.Windows.Forms.Application.DoEvents()

                    If X_Gravar_Novamente = True Then
                        'Já Foi Gravado Alguma Vez, Apesar de Configurado para ser Enviado
                        X_Nao_Enviar = False
                    Else
                        ' Only the invoice's stored sent flag decides whether to skip here; a True
                        ' flag means this invoice was uploaded on an earlier call.
                        If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")) = False Then
                            X_Nao_Enviar = False
                        Else
                            X_Nao_Enviar = True
                        End If
                    End If

                    ' This exit closes the recordset and restores the cursor but leaves the status
                    ' bar text unchanged.
                    If X_Nao_Enviar Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Rst_Config.Close()
                        Exit Sub
                    End If

                    ' Address, user and password must each be non-null. A missing one stops the
                    ' routine before any file is generated, read or sent, and the invoice stays
                    ' flagged as not sent.
                    If IsDBNull(Rst_Config.Fields("DS_ENDERECO_FTP_NFE").Value) Then
                        MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Rst_Config.Close()
                        Exit Sub
                    End If
                    If IsDBNull(Rst_Config.Fields("DS_USUARIO_FTP").Value) Then
                        MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Rst_Config.Close()
                        Exit Sub
                    End If
                    If IsDBNull(Rst_Config.Fields("DS_SENHA_FTP").Value) Then
                        MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Rst_Config.Close()
                        Exit Sub
                    End If

                    ' Runs before the local file lookup below, so anything it writes to the
                    ' distribution folder is seen by the existence checks.
                    Gera_XML_Distribuicao(False)

                    ' Strips dots, slashes and hyphens, so "12.345.678/0001-90" becomes the
                    ' 14-digit "12345678000190" and "123.456.789-01" becomes the 11-digit
                    ' "12345678901". The digit count is used below to choose the file prefix.
                    Dim Nr_CPF_CNPJ As String = Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Cliente, "", ""), ".", "")
                    Nr_CPF_CNPJ = Replace(Nr_CPF_CNPJ, "/", "")
                    Nr_CPF_CNPJ = Replace(Nr_CPF_CNPJ, "-", "")

                    Dim Ds_Endereco_FTP As String = ""
                    ' With X_ENDERECO_FTP_NFE_CNPJ set, each client gets its own subfolder under
                    ' the configured address, named by its digits-only CPF/CNPJ; otherwise every
                    ' file goes straight into the base folder.
                    If Rst_Config.Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then
                        Ds_Endereco_FTP = Rst_Config.Fields("DS_ENDERECO_FTP_NFE").Value & "/" & Nr_CPF_CNPJ
                    Else
                        Ds_Endereco_FTP = Rst_Config.Fields("DS_ENDERECO_FTP_NFE").Value
                    End If
                    Dim Ds_Usuario_FTP As String = Rst_Config.Fields("DS_USUARIO_FTP").Value
                    Dim Ds_Senha_FTP As String = Rst_Config.Fields("DS_SENHA_FTP").Value

                    Dim Ds_Path_Completo As String = ""
                    Dim Nr_Arquivo As String = ""

                    'Agora Verifica se o Arquivo Existe na Pasta de Distribuição. Caso Contrário Busca na Pasta de Assinadas
                    Dim Nr_Recibo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & Cod_Lancamento_NF & ")", "", "")
                    ' The authorized distribution file, keyed by the receipt number, is preferred
                    ' over the signed file keyed by the access key. If neither exists,
                    ' Ds_Path_Completo stays empty, ReadAllBytes below throws, and the outer
                    ' handler reports it without flagging the invoice.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Recibo & "-procNFe.xml") = True Then
                        Ds_Path_Completo = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Recibo & "-procNFe.xml"
                        Nr_Arquivo = Nr_Recibo & "-procNFe.xml"
                    ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") = True Then
                        Ds_Path_Completo = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"
                        Nr_Arquivo = Nr_Chave_NFE & "-nfe_sign.xml"
                    End If

                    ' NR_NOME_ARQUIVOS = 1 replaces the local file name with a fixed pattern: "J"
                    ' for a 14-digit document, otherwise "F", then the document padded to 14
                    ' digits, then the invoice number padded to 8. CNPJ 12345678000190 with
                    ' Nr_Documento "1234" gives "J1234567800019000001234.xml", and CPF 12345678901
                    ' gives "F0001234567890100001234.xml".
                    If Rst_Config.Fields("NR_NOME_ARQUIVOS").Value = 1 Then
                        If Len(Nr_CPF_CNPJ) = 14 Then
                            Nr_Arquivo = "J" & Nr_CPF_CNPJ.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento), "00000000") & ".xml"
                        Else
                            Nr_Arquivo = "F" & Nr_CPF_CNPJ.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento), "00000000") & ".xml"
                        End If
                    End If

                    ' The target URI is the chosen folder plus "/" plus the final file name.
                    ' Create returns a WebRequest that is implicitly narrowed to FtpWebRequest.
                    Dim Obj_Upload_File As System.Net.FtpWebRequest = System.Net.FtpWebRequest.Create(Ds_Endereco_FTP & "/" & Nr_Arquivo)

                    Obj_Upload_File.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                    Obj_Upload_File.Credentials = New System.Net.NetworkCredential(Ds_Usuario_FTP, Ds_Senha_FTP)

                    ' The whole XML is read into memory before the connection is opened, so a
                    ' local read failure never leaves a half-written remote file.
                    Dim Array_Bytes() As Byte = System.IO.File.ReadAllBytes(Ds_Path_Completo)
                    Dim Object_Stream As System.IO.Stream = Nothing

                    Try
                        ' The FTP connection is opened only when the request stream is requested.
                        ' If Write fails before Close, the Finally block still disposes the
                        ' stream.
                        Object_Stream = Obj_Upload_File.GetRequestStream
                        Object_Stream.Write(Array_Bytes, 0, Array_Bytes.Length)
                        Object_Stream.Close()
                        Object_Stream.Dispose()

                    Catch ex As System.Net.WebException
                        ' "File unavailable" is the wording the .NET FTP client uses for a 550
                        ' reply, which occurs for instance when the per-client subfolder does not
                        ' exist on the server. That case gets its own message; any other
                        ' WebException shows the general one.
                        If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then
                            MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine & "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbNewLine & "Erro Original: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Else
                            MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine & "Motivo: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If

                        ' After a failed upload the sent flag is left untouched, so a later call
                        ' with X_Gravar_Novamente False will try again.
                        Rst_Config.Close()
                        Exit Sub
                    Finally
                        If Object_Stream IsNot Nothing Then Object_Stream.Dispose()
                    End Try

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."
                    System.Windows.Forms.Application.DoEvents()

                    ' Reached only after the bytes were written without a WebException. Setting
                    ' the flag makes later non-forced calls skip this invoice.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_GRAVOU_XML_FTP = 1 WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                    ' Uses the same CD_LANCAMENTO filter and table as the update just above, so it
                    ' acts on the row whose flag was just changed.
                    Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento_NF), "TBL_NOTAS_FATURAMENTO", "")
                Else
                    ' When the branch has uploads turned off, only an explicit resend tells the
                    ' user; routine calls stay silent.
                    If X_Gravar_Novamente = True Then
                        MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
            End If

            Rst_Config.Close()
            Tb_Config_NFe = Nothing
            Rst_Config = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Other failures, such as a missing local file or a number that CDbl cannot convert,
            ' end here with the method name attached. The cursor and status text are not reset on
            ' this path.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Headers are addressed by column name, so a name missing from the designer grid throws and
    ''' skips the remaining lines, AutoGenerateColumns included. Load calls this before any data is
    ''' bound.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            Me.dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Nota.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Nota.Columns("DS_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Nota.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DS_ESPECIE_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Nota.Columns("DS_ORIGEM_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns False, binding a data source fills only the
            ' designer-defined columns instead of adding one column per source field.
            dgv_Nota.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric value such as "abc" becomes 0 first, so the "Standard" format always receives
    ''' a number and shows two decimals with group separators for the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.txt_VlInicial.Text) = False Then
                Me.txt_VlInicial.Text = 0
            End If

            If IsNumeric(Me.txt_VlFinal.Text) = False Then
                Me.txt_VlFinal.Text = 0
            End If

            Me.txt_VlInicial.Text = Format(Me.txt_VlInicial.Text, "Standard")
            Me.txt_VlFinal.Text = Format(Me.txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FORMULÁRIO"

    Private Sub frm_Impressao_Coletiva_Notas_Fiscais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift = 0 compares the Boolean with zero, so the shortcut fires only without Shift
            ' held. The search key reloads the grid only while the "Notas Fiscais" tab is
            ' selected; other tabs ignore it.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                Select Case tab_Principal.SelectedTab.Text

                    Case "Notas Fiscais"
                        Call Carrega_Grid_Notas()

                End Select
            End If

            ' The table-information and exit shortcuts work on any tab, with the same no-Shift
            ' rule.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "", "")
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Impressao_Coletiva_Notas_Fiscais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions, menu tips, header alignment, images and saved form settings come first, then
    ''' the configuration datasets. Each dataset is read only when it has a table with at least one
    ''' row; otherwise the related form-level variable keeps its previous value.
    ''' </summary>
    Private Sub frm_Impressao_Coletiva_Notas_Fiscais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Dim Ds_Configurações_NfE As New DataSet
            Ds_Configurações_NfE = Get_Configuracoes_NFE()
            If Ds_Configurações_NfE.Tables.Count > 0 Then
                If Ds_Configurações_NfE.Tables(0).Rows.Count > 0 Then
                    ' ToString turns a DBNull column into an empty string, so a null setting is
                    ' stored as "" rather than raising an error.
                    X_Recepcao_NFE_Eventos = Ds_Configurações_NfE.Tables(0).Rows(0)("X_RECEPCAO_NFE_EVENTOS").ToString
                End If
            End If

            'Leitura do Arquivo de Configurações Faturamento / Restrições Pedidos
            Dim Ds_Configurações_Gerais As New DataSet
            Ds_Configurações_Gerais = Get_Configuracoes_Faturamento()
            If Ds_Configurações_Gerais.Tables.Count > 0 Then
                If Ds_Configurações_Gerais.Tables(0).Rows.Count > 0 Then
                    Me.txt_SerieNF.Text = Ds_Configurações_Gerais.Tables(0).Rows(0)("CD_SERIE_PADRAO_NF").ToString
                End If
            End If

            ' The series validator is called directly with a fresh CancelEventArgs so the series
            ' is checked and displayed without the user leaving the field. Its Cancel result is
            ' ignored, and a non-numeric default skips the call.
            If IsNumeric(txt_SerieNF.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_SerieNF_Validating(Me, ee)
            End If

            Dim Ds_Configurações_NfS As New DataSet
            Ds_Configurações_NfS = Get_Configuracoes_Filial()
            If Ds_Configurações_NfS.Tables.Count > 0 Then
                If Ds_Configurações_NfS.Tables(0).Rows.Count > 0 Then
                    Ds_Software_NFSE = Ds_Configurações_NfS.Tables(0).Rows(0)("DS_SOFTWARE_NFSE").ToString
                End If
            End If

            Dim Ds_Configurações_Pedido As New DataSet
            Ds_Configurações_Pedido = Get_Configuracoes_Pedidos()
            If Ds_Configurações_Pedido.Tables.Count > 0 Then
                If Ds_Configurações_Pedido.Tables(0).Rows.Count > 0 Then
                    'Verifica se Usa Restrição Carteiras/Formas de Pagamento para Bloqueio de Crédito
                    X_Usa_Restricao = Ds_Configurações_Pedido.Tables(0).Rows(0)("X_USA_RESTRICAO").ToString
                    ' These flags are kept as strings (via ToString) because code elsewhere in the
                    ' class reads them in that form.
                    X_OBS_Carteira_NF = Ds_Configurações_Pedido.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString
                    X_OBS_FrPagto_NF = Ds_Configurações_Pedido.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString
                    X_OBS_Vendedor_NF = Ds_Configurações_Pedido.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString
                    X_Agrupar = Ds_Configurações_Pedido.Tables(0).Rows(0)("X_AGRUPAR_PRODUTOS_IMPORTACAO").ToString
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando CNPJ Filial."
            System.Windows.Forms.Application.DoEvents()

            ' The branch CNPJ is reduced to trimmed digits, so "12.345.678/0001-90 " becomes
            ' "12345678000190", the same format as the client number built in the FTP routine.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & _
                                                                                                                                                        " AND CD_FILIAL = " & Codigo_Filial, "", "")

            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")
            Nr_CNPJ_Filial = Trim(Nr_CNPJ_Filial)

            ' The single Boolean from the system defaults table is stored in
            ' validarFiliaisCarteiraPagamento for use by other parts of this class.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The branch field defaults to the logged-in branch, and its description is filled
            ' here directly because setting Text does not raise Validating.
            Me.txt_Filial.Text = Codigo_Filial
            If IsNumeric(Me.txt_Filial.Text) Then
                Me.lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Me.txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FILIAL"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Every typed character is replaced by the code NumerosP returns for it, which is how the
        ' field restricts its input.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The field-search key opens the same branch search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped and the label and error
            ' icon stay as they were.
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Fil As New ADODB.Recordset
                Dim Sql As String

                Dim Rst_Fil As ADODB.Recordset = Tb_Fil
                With Rst_Fil
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Fil, Sql)
                Sql = String.Empty

                ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in the
                ' field until it is corrected. A found code fills the label and clears the icon.
                If Rst_Fil.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Filial.Text = Rst_Fil.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Fil.Close()
                Tb_Fil = Nothing
                Rst_Fil = Nothing
            Else
                ' A non-numeric entry, including an empty one, clears the label and the error icon
                ' without blocking focus, so the branch filter can be left blank.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' frm_Nome is set to this form's name before the search form is opened, so it holds
            ' this form's name when the search form runs.
            dalroLor.Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ENTIDADE"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            ' Same shortcut as the branch field: the field-search key runs the entity search
            ' button's handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
