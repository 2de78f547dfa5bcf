' Event handlers for frm_Filial's code lookup boxes, report-layout pickers, logo picture and
' detail buttons. Each code box follows the same cycle. GotFocus and LostFocus pass the box to
' ComFocus and SemFocus, and KeyPress runs every typed character through Numeros. The
' Variaveis.Cd_Campo_Pesq key opens the same search as the box's button. Validating looks the
' typed code up through Executar_Consulta, then either fills the paired label or flags the box on
' frm_Principal.ErrorProvider. Search and detail buttons set the shared Variaveis.frm_Nome (or
' frm_Chamou) before calling Centra_Pesquisa or Centra_Detalhamento, so that value has to be in
' place before the call. Handlers wrapped in Try send the exception message and their own method
' name to Trata_Erros.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

#Region "Históricos de Pagamentos"
    ''' <summary>
    ''' ComFocus receives the form, the box and the hint text for this field. The trailing 0 here
    ''' and the 1 given to SemFocus on LostFocus are the same for every code box in this file.
    ''' </summary>
    Private Sub txt_Historico_Pagamentos_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Pagamentos.GotFocus
        Call ComFocus(Me, txt_Historico_Pagamentos, "Código do Histórico de Pagamentos.", 0)
    End Sub
    Private Sub txt_Historico_Pagamentos_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Pagamentos.LostFocus
        Call SemFocus(Me, txt_Historico_Pagamentos, 1)
    End Sub
    ''' <summary>
    ''' The key held in Variaveis.Cd_Campo_Pesq opens the history search exactly as a button click
    ''' does, passing the KeyEventArgs on as the click's EventArgs.
    ''' </summary>
    Private Sub txt_Historico_Pagamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Pagamentos.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_Pagamentos_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for it, so
    ''' Numeros alone decides which keys reach the box. Pasted text does not pass through here,
    ''' which is why Validating still checks IsNumeric.
    ''' </summary>
    Private Sub txt_Historico_Pagamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Pagamentos.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>As the form's other history fields: only active history rows (X_ATIVO = 1) are accepted.</summary>
    Private Sub txt_Historico_Pagamentos_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_Pagamentos.Validating
        Try
            ' When the box holds the shared Variaveis.txt_DescCampo text, nothing is looked up,
            ' and the label and error icon keep their current state.
            If txt_Historico_Pagamentos.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up. Empty or other text goes to the Else branch, which
            ' clears the label and icon without cancelling, so the field may be left blank.
            If IsNumeric(txt_Historico_Pagamentos.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Pagamentos."
                ' Lets the status-bar message repaint before the query blocks the UI thread.
                Application.DoEvents()
                ' CLng turns the text into the query parameter. Text that IsNumeric accepts but
                ' that is beyond the Long range makes CLng throw; the Catch then reports it with
                ' e.Cancel still False.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = ?) AND (X_ATIVO = 1)", CLng(txt_Historico_Pagamentos.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Pagamentos, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a known code, or non-numeric text,
                    ' is entered.
                    e.Cancel = True
                Else
                    ' Appending "" turns a database Null description into an empty label instead
                    ' of an error.
                    lbl_Historico_Pagamentos.Text = Rst.Fields("DS_HISTORICO").Value & ""
                    ' An empty message removes any icon left by an earlier failed lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Pagamentos, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both the found and the not-found path.
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Historico_Pagamentos.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Pagamentos, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Pagamentos_Click(sender As Object, e As EventArgs) Handles btn_Historico_Pagamentos.Click
        Try
            ' frm_Nome has to be set before Centra_Pesquisa runs. The suffix is the only thing
            ' that tells this search apart from the Juros button's, since both open
            ' frm_Contabil_Historicos through frm_PesqPadrao with the same two False flags.
            Variaveis.frm_Nome = Me.Name & "_Pagamentos_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same cycle as the payment-history box above, for the Juros history code. Only the hint,
    ''' status text, label and frm_Nome suffix differ.
    ''' </summary>
    Private Sub txt_Historico_Juros_Pag_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Juros_Pag.GotFocus
        Call ComFocus(Me, txt_Historico_Juros_Pag, "Código do Histórico de Juros de Pagamentos.", 0)
    End Sub
    Private Sub txt_Historico_Juros_Pag_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Juros_Pag.LostFocus
        Call SemFocus(Me, txt_Historico_Juros_Pag, 1)
    End Sub
    Private Sub txt_Historico_Juros_Pag_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Juros_Pag.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_Juros_Pag_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_Juros_Pag_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Juros_Pag.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>As the form's other history fields: only active history rows (X_ATIVO = 1) are accepted.</summary>
    Private Sub txt_Historico_Juros_Pag_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_Juros_Pag.Validating
        Try
            If txt_Historico_Juros_Pag.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico_Juros_Pag.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Juros de Pagamentos."
                Application.DoEvents()
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = ?) AND (X_ATIVO = 1)", CLng(txt_Historico_Juros_Pag.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Pag, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico_Juros_Pag.Text = Rst.Fields("DS_HISTORICO").Value & ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Pag, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Historico_Juros_Pag.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Juros_Pag, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Juros_Pag_Click(sender As Object, e As EventArgs) Handles btn_Historico_Juros_Pag.Click
        Try
            ' The _Juros_Pagamento_Historicos suffix is what sets this search apart from
            ' btn_Historico_Pagamentos_Click's.
            Variaveis.frm_Nome = Me.Name & "_Juros_Pagamento_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Centros de Custo"
    ''' <summary>
    ''' Cost-centre box. Its lookup adds a company filter and two rules beyond existence, and unlike
    ''' the history boxes it has no X_ATIVO condition in the query itself.
    ''' </summary>
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Centro_Custo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>As the cost-centre fields of the other screens: synthetic or inactive centres are refused.</summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                Application.DoEvents()
                ' The lookup is limited to the current Codigo_Empresa, so a code that exists only
                ' under another company reaches the EOF branch and is refused with the error icon.
                Dim Rst As Recordset = Executar_Consulta("SELECT X_ATIVO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE (CD_CENTRO_CUSTO = ?) AND (CD_EMPRESA = ?)", CLng(txt_Centro_Custo.Text), CLng(Codigo_Empresa))
                ' Only the missing-code case cancels and keeps focus. The synthetic and inactive
                ' cases below let focus move on.
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                ElseIf Rst.Fields("X_TIPO_CONTA").Value = "S" Then
                    MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lbl_Centro_Custo.Text = ""
                    ' A rejected centre empties both the label and the box, and the error icon is
                    ' left untouched. Changing Text from inside Validating does not raise
                    ' Validating again.
                    txt_Centro_Custo.Text = ""
                ElseIf Not Rst.Fields("X_ATIVO").Value Then
                    MsgBox("Centro de Custo se encontra desabilitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lbl_Centro_Custo.Text = ""
                    txt_Centro_Custo.Text = ""
                Else
                    ' Only a centre that exists, is not synthetic and is active gets its
                    ' description shown and the icon cleared.
                    lbl_Centro_Custo.Text = Rst.Fields("DS_CENTRO_CUSTO").Value & ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Centro_Custo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            ' Unlike the history buttons, frm_Nome gets no suffix here. Both cost-centre buttons
            ' therefore set the same value and make the same Centra_Pesquisa call to
            ' frm_PesqCentro_Custos.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' CMV cost-centre box. It has the same company filter, rule order and messages as
    ''' txt_Centro_Custo, but writes to lblCentroCustoCMV and txtCentroCustoCMV.
    ''' </summary>
    Private Sub txtCentroCustoCMV_GotFocus(sender As Object, e As EventArgs) Handles txtCentroCustoCMV.GotFocus
        Call ComFocus(Me, txtCentroCustoCMV, "Código do Centro de Custo do CMV.", 0)
    End Sub
    Private Sub txtCentroCustoCMV_LostFocus(sender As Object, e As EventArgs) Handles txtCentroCustoCMV.LostFocus
        Call SemFocus(Me, txtCentroCustoCMV, 1)
    End Sub
    Private Sub txtCentroCustoCMV_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCentroCustoCMV.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btnCentroCustoCMV_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtCentroCustoCMV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCentroCustoCMV.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>As the cost-centre fields of the other screens: synthetic or inactive centres are refused.</summary>
    Private Sub txtCentroCustoCMV_Validating(sender As Object, e As CancelEventArgs) Handles txtCentroCustoCMV.Validating
        Try
            If txtCentroCustoCMV.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txtCentroCustoCMV.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo."
                Application.DoEvents()
                Dim Rst As Recordset = Executar_Consulta("SELECT X_ATIVO, DS_CENTRO_CUSTO, X_TIPO_CONTA FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE (CD_CENTRO_CUSTO = ?) AND (CD_EMPRESA = ?)", CLng(txtCentroCustoCMV.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCentroCustoCMV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                ElseIf Rst.Fields("X_TIPO_CONTA").Value = "S" Then
                    MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lblCentroCustoCMV.Text = ""
                    txtCentroCustoCMV.Text = ""
                ElseIf Not Rst.Fields("X_ATIVO").Value Then
                    MsgBox("Centro de Custo se encontra desabilitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    lblCentroCustoCMV.Text = ""
                    txtCentroCustoCMV.Text = ""
                Else
                    lblCentroCustoCMV.Text = Rst.Fields("DS_CENTRO_CUSTO").Value & ""
                    Provider_Erro(frm_Principal.ErrorProvider, txtCentroCustoCMV, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lblCentroCustoCMV.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCentroCustoCMV, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCentroCustoCMV_Click(sender As Object, e As EventArgs) Handles btnCentroCustoCMV.Click
        Try
            ' Same frm_Nome and call as btn_Centro_Custo_Click.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Contador"
    Private Sub txt_Contador_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador.GotFocus
        Call ComFocus(Me, txt_Contador, "Código do Contador Responsável pelo estabelecimento.", 0)
    End Sub
    Private Sub txt_Contador_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador.LostFocus
        Call SemFocus(Me, txt_Contador, 1)
    End Sub
    Private Sub txt_Contador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contador.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Contador_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Contador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Contador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador.Validating
        Try
            If txt_Contador.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Contador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contador."
                Application.DoEvents()
                ' Entities are matched by code only, with no company or X_ATIVO condition, so any
                ' existing TBL_ENTIDADES row is accepted for the Contador field.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = ?)", CLng(txt_Contador.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' As with the history boxes, an unknown code is the only case that cancels.
                    e.Cancel = True
                Else
                    lbl_Contador.Text = Rst.Fields("DS_ENTIDADE").Value & ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Contador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Contador_Click(sender As Object, e As EventArgs) Handles btn_Contador.Click
        Try
            ' The _Contador suffix is set before Centra_Pesquisa opens frm_PesqEntidades under the
            ' frm_Clientes name, with the same two False flags as the history searches.
            frm_Nome = Me.Name & "_Contador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Relatórios das Notas"
    ''' <summary>
    ''' The two report-name boxes have no KeyPress filter and no Validating, so any typed text is
    ''' kept as it is.
    ''' </summary>
    Private Sub txt_Nome_NFVendas_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFVendas.GotFocus
        Call ComFocus(Me, txt_Nome_NFVendas, "Nome do Relatório de Notas de Vendas/Serviços.", 0)
    End Sub
    Private Sub txt_Nome_NFVendas_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFVendas.LostFocus
        Call SemFocus(Me, txt_Nome_NFVendas, 1)
    End Sub
    Private Sub txt_Nome_NFOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFOutras.GotFocus
        Call ComFocus(Me, txt_Nome_NFOutras, "Nome do Relatório de Outras Notas.", 0)
    End Sub
    Private Sub txt_Nome_NFOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_NFOutras.LostFocus
        Call SemFocus(Me, txt_Nome_NFOutras, 1)
    End Sub
    Private Sub btn_Nome_NFVendas_Click(sender As Object, e As EventArgs) Handles btn_Nome_NFVendas.Click
        Try
            ' A new dialog is built on every click. It opens in the application's
            ' rpt\Personalizado folder and lists only .lay files.
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Title = "Selecione o Documento"
            fd.InitialDirectory = My.Application.Info.DirectoryPath & "\rpt\Personalizado"
            fd.Filter = "Documento (*.lay) |*.lay"
            If fd.ShowDialog() = DialogResult.OK Then
                ' Only the file name is kept, without its folder. A layout picked from another
                ' folder is stored as the same bare name.
                txt_Nome_NFVendas.Text = New IO.FileInfo(fd.FileName).Name
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same picker as btn_Nome_NFVendas_Click, writing the chosen name into txt_Nome_NFOutras
    ''' instead.
    ''' </summary>
    Private Sub btn_Nome_NFOutras_Click(sender As Object, e As EventArgs) Handles btn_Nome_NFOutras.Click
        Try
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Title = "Selecione o Documento"
            fd.InitialDirectory = My.Application.Info.DirectoryPath & "\rpt\Personalizado"
            fd.Filter = "Documento (*.lay) |*.lay"
            If fd.ShowDialog() = DialogResult.OK Then
                txt_Nome_NFOutras.Text = New IO.FileInfo(fd.FileName).Name
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The SEAPA and RENASEM registration boxes only get focus hints here. They have no key filter
    ''' or lookup, so any text is accepted.
    ''' </summary>
    Private Sub txt_NrSeapa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSeapa.GotFocus
        Call ComFocus(Me, txt_NrSeapa, "Número do Registro no SEAPA.", 0)
    End Sub
    Private Sub txt_NrSeapa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSeapa.LostFocus
        Call SemFocus(Me, txt_NrSeapa, 1)
    End Sub
    Private Sub txt_NrRenasem_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRenasem.GotFocus
        Call ComFocus(Me, txt_NrRenasem, "Número do Registro no RENASEM.", 0)
    End Sub
    Private Sub txt_NrRenasem_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRenasem.LostFocus
        Call SemFocus(Me, txt_NrRenasem, 1)
    End Sub

#Region "Logomarca"
    ''' <summary>Gravar reads the picked file from lbl_CaminhoImagem into DS_LOGOMARCA.</summary>
    Private Sub btn_Localizar_Click(sender As Object, e As EventArgs) Handles btn_Localizar.Click
        Try
            ' Using disposes the dialog when the handler leaves, on Cancel as well as after a
            ' pick.
            Using Dialogo As New OpenFileDialog With {.Title = "Selecione a Imagem",
                                                      .Filter = "Imagens (*.jpg;*.jpeg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' The loaded image is copied into a new Bitmap and then disposed. This releases
                ' the file, which Image.FromFile keeps locked for as long as its image is alive,
                ' while the picture box holds only the copy.
                Using Original As Image = Image.FromFile(Dialogo.FileName)
                    img_Foto.Image = New Bitmap(Original)
                End Using
                ' The path is set only after the image loads. A file that is not a valid image
                ' throws first, leaving the previous picture and path in place.
                lbl_CaminhoImagem.Text = Dialogo.FileName
            End Using
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Only the picture on screen is cleared; Gravar then stores no logo.</summary>
    Private Sub btn_Apagar_Click(sender As Object, e As EventArgs) Handles btn_Apagar.Click
        img_Foto.Image = Nothing
        lbl_CaminhoImagem.Text = ""
    End Sub
#End Region

#Region "Detalhamentos"
    Private Sub btn_DadosAdicionais_Click(sender As Object, e As EventArgs) Handles btn_DadosAdicionais.Click
        Try
            ' Each detail button does nothing until txt_Codigo holds a numeric code. A record
            ' without a code therefore cannot open its detail forms.
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            ' This button sets frm_Chamou, while the other two detail buttons set frm_Nome; all
            ' three then call Centra_Detalhamento with 1.
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Filial_Dados_Adicionais, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_InscricaoSubstitutoTributario_Click(sender As Object, e As EventArgs) Handles btn_InscricaoSubstitutoTributario.Click
        Try
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Filial_Substituto_Tributario, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_ReceitaCrea_Click(sender As Object, e As EventArgs) Handles btn_ReceitaCrea.Click
        Try
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Filial_Receita_Crea, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
