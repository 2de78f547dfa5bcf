' Event handlers for the service invoice entry screen. Link labels and search buttons put a code
' into the shared globals frm_Nome, Codigo_Pesquisado and frm_Chamou, then open another screen, so
' each assignment must come before that call. The action buttons work only on a saved entry,
' identified by a numeric lbl_Cod, and check its status in ed_Status before doing anything.
' Validating handlers look a typed code up through parameterised ADODB commands on CnBanco, fill
' the matching description label and set or clear the icon on frm_Principal's ErrorProvider.
' Exceptions are sent to Trata_Erros along with the method name.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Cadastros Vinculados"

    ''' <summary>
    ''' Each link handler here follows the same pattern: it marks the call as "CHAMOU_CADASTRO",
    ''' puts the typed code in Codigo_Pesquisado and passes the register screen to CentraMDIFilho
    ''' with 0.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Text that is not numeric, including an empty box, leaves Codigo_Pesquisado holding
        ' whatever value it had before. CLng rounds decimals, so "12.7" becomes 13.
        If IsNumeric(ed_Filial.Text) Then Codigo_Pesquisado = CLng(ed_Filial.Text)
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Indicador_Venda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then Codigo_Pesquisado = CLng(txt_Vendedor_Indicador_Venda.Text)
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Cidade_Prestacao_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cidade_Prestacao_Servico.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Cidade.Text) Then Codigo_Pesquisado = CLng(txt_Cidade.Text)
        Call CentraMDIFilho(frm_Principal, frm_Cidades, 0)
    End Sub

    Private Sub lbl_Orcamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_Orcamento.LinkClicked
        Try
            ' Only a saved entry whose record holds a numeric CD_ORCAMENTO opens its quote.
            If IsNumeric(lbl_Cod.Text) Then
                If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    frm_Chamou = Me.Name
                    ' The field value is assigned directly to the global and converted implicitly;
                    ' the IsNumeric test above has already rejected null or text values.
                    Codigo_Pesquisado = TbNotaFaturamento.Fields("CD_ORCAMENTO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Orçamento Padrão."
                    ' DoEvents lets the status text paint before the configuration lookup blocks
                    ' the UI thread.
                    Application.DoEvents()
                    ' 0 opens frm_Orcamentos and 1 frm_Orcamentos_Balcao; no setting opens frm_Orcamentos.
                    Dim Z_Tela_Abrir As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_ORCAMENTO_ABRIR", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                    If IsNumeric(Z_Tela_Abrir) Then
                        ' The string is compared against integer cases by numeric conversion, so
                        ' "1" matches Case 1. A numeric setting other than 0 or 1, such as 2,
                        ' matches no case and no screen opens.
                        Select Case Z_Tela_Abrir
                            Case 0
                                CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                            Case 1
                                CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 1)
                        End Select
                    Else
                        CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, including the configuration lookup, goes to Trata_Erros with this
            ' method's name, and no screen is opened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões"

    Private Sub btn_Ajustar_Click(sender As Object, e As EventArgs) Handles btn_Ajustar.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' An invoiced entry (status 2) is not adjusted, as on the goods invoice screen.
            If Val(ed_Status.Text) = 2 Then Exit Sub

            ' The adjustment screen lists the withheld service taxes when frm_Nome names this form.
            frm_Nome = Me.Name
            ' frm_Nome must already name this form when the adjustment screen is opened, so the
            ' assignment above cannot move below this call.
            Centra_Detalhamento_Sem_Maximizar(frm_Notas_Faturamento_Ajuste, 1)
            Codigo_Pesquisado = lbl_Cod.Text
            ' The entry is reloaded from its own code after the adjustment call returns.
            ' Codigo_Pesquisado receives the label text through implicit conversion to the
            ' global's type.
            Localizar()
        End If
    End Sub

    Private Sub btn_Contratos_Vinculados_Click(sender As System.Object, e As System.EventArgs) Handles btn_Contratos_Vinculados.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."
            Application.DoEvents()

            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = CnBanco
            ' GROUP BY gives each contract once, even when the view holds several rows that link
            ' it to the same entry.
            cmd.CommandText = "SELECT CD_CONTRATO FROM DBO.SEL_CONTRATOS_GESTAO_NOTAS_PESQUISA WHERE CD_LANCAMENTO_FATURAMENTO = ? GROUP BY CD_CONTRATO"
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(lbl_Cod.Text)))
            Dim TbContratos As ADODB.Recordset = cmd.Execute()

            ' Codes are collected as strings so String.Join can build one line, for example
            ' contracts 5 and 9 give "Contratos Nr.: 5, 9".
            Dim Contratos As New List(Of String)
            While Not TbContratos.EOF
                Contratos.Add(CStr(TbContratos.Fields("CD_CONTRATO").Value))
                TbContratos.MoveNext()
            End While
            ' The recordset is closed before any message box appears, so no cursor stays open
            ' while the dialog waits for the user.
            TbContratos.Close()

            ' An empty list means the entry has no linked contract, and a separate information
            ' message is shown instead.
            If Contratos.Count > 0 Then
                MsgBox(":: CONTRATOS VINCULADOS ::" & vbNewLine & vbNewLine & "Contratos Nr.: " & String.Join(", ", Contratos), MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Nenhum Contrato Vinculado ao Lançamento Atual!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vincular_Contratos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vincular_Contratos.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The linking screen reads the entry from this form when frm_Nome names it.
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Notas_Faturamento_Contratos_Vinculados, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order of checks matters. The entry must be saved, have a numeric payment form and be
    ''' invoiced, and that payment form must generate receivables; only then are the old receivables
    ''' deleted and new ones generated.
    ''' </summary>
    Private Sub btn_Reprocessar_Contas_AReceber_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Contas_AReceber.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            ' Receivables are rebuilt only for an invoiced entry (status 2).
            If Val(ed_Status.Text) <> 2 Then
                MsgBox("O STATUS ATUAL NÃO PERMITE GERAR CONTAS A RECEBER!" & vbNewLine & "PROCESSO NÃO PODE CONTINUAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' True from Verifica_Forma_Pagamento means the payment form generates no receivables.
            If Verifica_Forma_Pagamento(CLng(txt_FrPagto.Text)) Then
                MsgBox("FORMA DE PAGAMENTO NÃO CONFIGURADA PARA GERAR CONTAS A RECEBER!" & vbNewLine & "PROCESSO NÃO PODE CONTINUAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' If the deletion reports failure, generation never starts, so old and new receivables
            ' are not mixed.
            If Not ExcluirFinanceiro() Then Exit Sub

            ' The success message appears only when GerarFinanceiro returns True. A False result
            ' ends the handler silently, and any messages come from that function itself.
            If GerarFinanceiro(False) Then
                MsgBox("CONTAS A RECEBER REPROCESSADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos"

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        ComFocus(Me, txt_Cidade, "Código da Cidade do Serviço.", 1)
    End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        SemFocus(Me, txt_Cidade, 1)
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Every typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            ' The search key configured in Variaveis.Cd_Campo_Pesq opens the same city search as
            ' btn_Cidade.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cidade.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the lookup, and the label and error icon
            ' are left as they are.
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()

                Dim cmd As New ADODB.Command
                cmd.ActiveConnection = CnBanco
                cmd.CommandText = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = ?"
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(txt_Cidade.Text)))
                Dim rs As ADODB.Recordset = cmd.Execute()

                ' An unknown code shows the error and sets e.Cancel, which keeps the focus in the
                ' field until the code is valid or removed.
                If rs.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows the city and its state joined by a slash, for example
                    ' "Campinas/SP".
                    lbl_Cidade.Text = rs.Fields("DS_CIDADE").Value & "/" & rs.Fields("DS_UF").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                rs.Close()
            Else
                ' Non-numeric text, including an empty box, is accepted: the label is cleared and
                ' any error icon removed.
                lbl_Cidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Try
            ' frm_Nome is set to this form's plain name before the city search opens.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.GotFocus
        ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.LostFocus
        SemFocus(Me, txt_DtCompetencia, 1)
    End Sub

    ''' <summary>
    ''' Four digits are read as MMYY (century 20) and six as MMYYYY, both shown as MM/YYYY.
    ''' </summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            ' Slashes are removed first, so a value already shown as "03/2024" becomes "032024"
            ' and passes the six-digit branch again without change.
            txt_DtCompetencia.Text = txt_DtCompetencia.Text.Replace("/", "")
            If Trim(txt_DtCompetencia.Text) <> "" Then
                ' Fewer than two characters cannot hold a month, so Substring(0, 2) below always
                ' has two digits to read.
                If Not IsNumeric(txt_DtCompetencia.Text) OrElse txt_DtCompetencia.Text.Length < 2 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf CDbl(txt_DtCompetencia.Text.Substring(0, 2)) > 12 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 4 Then
                    ' Example: "0324" becomes "03/2024".
                    txt_DtCompetencia.Text = String.Format("{0}/20{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 2))
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 6 Then
                    ' Example: "032024" becomes "03/2024".
                    txt_DtCompetencia.Text = String.Format("{0}/{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 4))
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Any other length, such as "032" or "03202", is reported as an invalid
                    ' format.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try
            If txt_Vendedor_Indicador_Venda.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Unlike the city field, a non-numeric value here clears only the label and leaves the
            ' ErrorProvider state as it was.
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim cmd As New ADODB.Command
                cmd.ActiveConnection = CnBanco
                cmd.CommandText = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?"
                cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(txt_Vendedor_Indicador_Venda.Text)))
                Dim TbVendedor As ADODB.Recordset = cmd.Execute()

                If TbVendedor.EOF Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' e.Cancel keeps the focus here until the salesperson code exists in
                    ' TBL_ENTIDADES or is removed.
                    e.Cancel = True
                Else
                    lbl_Vendedor_Indicador_Venda.Text = TbVendedor.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbVendedor.Close()
            Else
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
