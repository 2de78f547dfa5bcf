' Event handlers for one part of the NF-e import form. They cover an SPED observation code checked
' against TBL_MENSAGENS, and a 44-character NF-e key that opens the recipient-manifest form or
' downloads the note's XML and imports it. A button writes each product-grid NCM into
' TBL_MATERIAIS, and lookups open the subgroup, lot and accounting-table forms. Shared variables
' such as frm_Nome, frm_Chamou and Codigo_Pesquisado are set before a search or registration form
' opens, and Codigo_Pesquisado carries the chosen code back. ArrayComparer, at the end, holds one
' string and tests other strings against it.
Imports System.IO
Imports ADODB

Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed character is replaced by whatever Numeros returns for its code; e.Handled is never
    ''' set, so the filtering depends entirely on that returned character.
    ''' </summary>
    Private Sub txt_ObsSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' Apenas Numeros
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ObsSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            '** Tecla F12, chama a pesquisa.
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The key event arguments are passed on as the click's EventArgs; the click
                ' handler does not read its arguments.
                Call btn_ObsSped_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ObsSped_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns before any lookup, leaving
            ' the label and error icon as they were.
            If txt_OBSSped.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is looked up; any other text clears the description and the error
            ' icon without cancelling, so focus can leave the field.
            If IsNumeric(txt_OBSSped.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Consulta_campos As New ADODB.Recordset
                Dim ds_sql As String

                With Consulta_campos
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With
                ds_sql = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & txt_OBSSped.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0&, Consulta_campos, ds_sql)
                ds_sql = ""
                With Consulta_campos
                    ' With no matching row the error icon is shown and e.Cancel keeps focus in the
                    ' field; lbl_OBSSped keeps whatever text it had before.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' Only the first returned row is read.
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                Consulta_campos = Nothing

            Else
                lbl_OBSSped.Text = "" '** Limpa o Nome

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            ' The search form receives the calling form's name with the "_Mensagem" suffix through
            ' frm_Nome; this handler does not read any result back.
            frm_Nome = Me.Name & "_Mensagem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)                       'Funções da Pesquisa Padrão\Foco de Grupos.

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Chave_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.GotFocus
        Call ComFocus(Me, txt_Chave_NFE, "Número da Chave da NF-e.", 0)
    End Sub

    Private Sub txt_Chave_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.LostFocus
        Call SemFocus(Me, txt_Chave_NFE, 1)
    End Sub

    Private Sub txt_Chave_NFE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Chave_NFE.KeyPress
        ' Apenas Numeros e Teclas de Controle
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validation never sets e.Cancel, so a wrong length only shows the icon. For example, 43
    ''' digits shows the message, 44 digits clears it, and empty or txt_DescCampo text leaves it
    ''' cleared.
    ''' </summary>
    Private Sub txt_Chave_NFE_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Chave_NFE.Validating
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "", ErrorIconAlignment.MiddleLeft)

        If txt_Chave_NFE.Text <> txt_DescCampo AndAlso Trim(txt_Chave_NFE.Text) <> "" Then
            If Len(txt_Chave_NFE.Text) <> 44 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btn_Manifestar_NFE_Click(sender As Object, e As EventArgs) Handles btn_Manifestar_NFE.Click
        Try

            ' A key of any other length exits silently; only a 44-character key that is not
            ' numeric reaches the message box.
            If Len(txt_Chave_NFE.Text) <> 44 Then Exit Sub

            If IsNumeric(txt_Chave_NFE.Text) Then
                frm_Nome = Me.Name
                ' A manifest form that is still alive is disposed before Centra_Detalhamento is
                ' called with it.
                If frm_NFE_Manifesto_Destinatario.IsDisposed = False Then frm_NFE_Manifesto_Destinatario.Dispose()
                Call Centra_Detalhamento(frm_NFE_Manifesto_Destinatario, 1)
            Else
                MsgBox("Chave da NF-e deve ser Informada para Lançamento de Manifesto Eletrônico!", vbExclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Download_NFE_Click(sender As Object, e As EventArgs) Handles btn_Download_NFE.Click
        Try

            If Len(txt_Chave_NFE.Text) <> 44 Then Exit Sub

            Dim NFe As New nfe

            ' Without the central certificate service a certificate name is needed. If none is
            ' stored yet, it is fetched once through Busca_Nome_X509 and kept in Variaveis for
            ' later calls; if it is still blank, the download is abandoned.
            If Not Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Variaveis.Ds_Nome_Certificado = NFe.Busca_Nome_X509
                    ' Se năo encontrar o Certificado, entăo cancela.
                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
                End If
            End If

            ' XML_Download_NFE runs first, then WS_Download_NFE calls the NFeDistribuicaoDFE
            ' address returned by WS_Endereco with the stored certificate name.
            NFe.XML_Download_NFE(0, Nr_CNPJ_Filial, txt_Chave_NFE.Text, 1, 0)

            NFe.WS_Download_NFE(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), txt_Chave_NFE.Text, 8)

            ' Se a Nota foi criada, entăo simular para a tela da NFe.
            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao\" & txt_Chave_NFE.Text & ".xml") Then
                ' Success is judged by the file's presence, not by a return value. For example,
                ' the key's XML is looked for under the application folder as
                ' NFe\Download\Recepcao\<key>.xml, and its path is put in ed_ArquivoXML before
                ' Importar_XML runs.
                ed_ArquivoXML.Text = My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao\" & txt_Chave_NFE.Text & ".xml"
                Importar_XML()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_NCM_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_NCM.Click
        Try
            Dim Tem_Ncm_Atualizado As Boolean = False

            ' One recordset is reused for every row and closed before each reopen, since ADO
            ' raises an error when Open is called on an already open recordset.
            Dim Consulta As New ADODB.Recordset
            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
            End With

            Dim ds_sql As String = ""

            '***** Confirma a Atualizaçăo dos Códigos.
            If MsgBox("CONFIRMA ATUALIZAR CÓDIGOS NCM's?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Busca a lista de NCM's dos produtos.
            For i As Long = 0 To dgv_Produtos.RowCount - 1
                ' A row is processed only when both its NCM and its linked material code are
                ' numeric; other rows are skipped without a message.
                If IsNumeric(dgv_Produtos.Rows(i).Cells("CD_NCM_ITEM").Value) Then
                    If IsNumeric(dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value) Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto - " & dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value
                        Application.DoEvents()

                        With Consulta
                            ' Se o Recordset estiver aberto, entăo fechar.
                            If .State = ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If

                            ds_sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0&, Consulta, ds_sql)
                            ds_sql = ""

                            ' Rows whose linked material does not exist in TBL_MATERIAIS are
                            ' skipped.
                            If .RecordCount > 0 Then
                                ' Atualiza o material
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando NCM do Produto"
                                Application.DoEvents()

                                Dim Ds_Ncm As String = CStr(dgv_Produtos.Rows(i).Cells("CD_NCM_ITEM").Value)
                                Dim Registros_Afetados As Object = Nothing

                                ds_sql = "UPDATE DBO.TBL_MATERIAIS SET CD_NCM = ? WHERE CD_MATERIAL = ?"
                                Dim Atualiza_Ncm As New ADODB.Command
                                With Atualiza_Ncm
                                    .ActiveConnection = CnBanco
                                    .CommandType = CommandTypeEnum.adCmdText
                                    .CommandText = ds_sql
                                    ' The varchar size is at least 1 because ADO needs a positive
                                    ' size for variable-length parameters; for example, "84713012"
                                    ' gets size 8.
                                    .Parameters.Append(.CreateParameter("CD_NCM", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Ds_Ncm.Length), Ds_Ncm))
                                    ' The material code is sent as a double, a fixed-size type, so
                                    ' size 0 is accepted.
                                    .Parameters.Append(.CreateParameter("CD_MATERIAL", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value)))
                                    ' adExecuteNoRecords means no recordset is built; the affected
                                    ' count lands in Registros_Afetados but is not checked.
                                    .Execute(Registros_Afetados, Type.Missing, CInt(CommandTypeEnum.adCmdText) Or CInt(ExecuteOptionEnum.adExecuteNoRecords))
                                End With
                                Atualiza_Ncm = Nothing
                                ds_sql = ""

                                ' Grava MD5 para controle de atualizaçăo.
                                Call GravarMD5(String.Format("CD_MATERIAL = {0}", dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value), "TBL_MATERIAIS", "")

                                ' One successful row is enough for the success message. For
                                ' example, with three grid rows of which only one matches a
                                ' material, the success message is shown.
                                Tem_Ncm_Atualizado = True
                            End If
                        End With
                    End If
                End If
            Next

            With Consulta
                ' Se o Recordset estiver aberto, entăo fechar.
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With
            ' The recordset is closed once more after the loop, because the last row's query may
            ' have left it open.
            Consulta = Nothing

            If Tem_Ncm_Atualizado = True Then
                MsgBox("NCM's ATUALIZADOS COM SUCESSO!", vbInformation, My.Application.Info.Title)
            Else
                MsgBox("NENHUM NCM's FOI ATUALIZADO!" & vbNewLine & vbNewLine & _
                       "VERIFIQUE OS CÓDIGOS DO PRODUTO NO SISTEMA OU SE O NCM FOI INFORMADO NO ARQUIVO NF-e.", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' These shared variables tell the registration form who called it; unlike the lot link,
        ' nothing is re-validated after it closes.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_SubGrupo.Text) Then Codigo_Pesquisado = txt_SubGrupo.Text

        Call CentraMDIFilho_Modal(frm_Materiais_SubGrupo)
    End Sub

    Private Sub ed_ArquivoXML_GotFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.GotFocus
        Call ComFocus(Me, ed_ArquivoXML, "Arquivo XML da NF-e.", 0)
    End Sub

    Private Sub ed_ArquivoXML_LostFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.LostFocus
        Call SemFocus(Me, ed_ArquivoXML, 1)
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        ' Setar variáveis.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then Codigo_Pesquisado = txt_Lote.Text

        ' Setar o Provider\Funçăo de Pesquisa.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        Call CentraMDIFilho_Modal(frm_Lotes)

        If txt_Lote.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Lote.Text) Then
                ' Validation runs by hand with a fresh CancelEventArgs whose Cancel result is
                ' ignored, then focus returns to the field.
                Dim e1 As New System.ComponentModel.CancelEventArgs()
                txt_Lote_Validating(Me, e1)
                txt_Lote.Focus()
            End If
        End If

    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        ' A blank code clears both the error icon and the description instead of running a lookup.
        If txtTabelaContabil.Text.Trim() = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            lblTabelaContabil.Text = ""
            Return
        End If

        Call BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try
            frm_Nome = Me.Name
            ' Resetting Codigo_Pesquisado to 0 stops a code left over from an earlier search from
            ' being taken as this dialog's choice; after the dialog, a value above 0 means a row
            ' was picked.
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa

            parametros.tituloFormulario = "Pesquisa Tabela Contábil"
            parametros.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            ' Tables tied to the current company and tables with no company are both listed.
            parametros.sqlPesquisa = String.Format("SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {0} OR CD_EMPRESA IS  NULL", Variaveis.Codigo_Empresa)

            Dim pesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
            pesquisa.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                txtTabelaContabil.Text = CStr(Codigo_Pesquisado)

                Call BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        ' The search key opens the same dialog as the button.
        If e.KeyCode = Cd_Campo_Pesq Then
            btnTabelaContabil_Click(sender, e)
        End If
    End Sub
End Class

''' <summary>
''' Holds one string and offers one-argument Boolean tests, so either method can serve as a
''' Predicate(Of String) when searching an array.
''' </summary>
Public Class ArrayComparer
    Private _compareTo As String
    Sub New(compareTo As String)
        Me._compareTo = compareTo
    End Sub
    Public Function Contains(s As String) As Boolean
        ' String.Contains compares ordinally and case-sensitively; a Nothing argument throws
        ' NullReferenceException.
        Return s.Contains(_compareTo)
    End Function
    Public Function StartsWith(s As String) As Boolean
        ' String.StartsWith(String) compares using the current culture, so its results can differ
        ' from Contains for the same input.
        Return s.StartsWith(_compareTo)
    End Function
End Class
