' Handles the invoice form's transport, volume, weight, exit date and time, NF-e type, freight and
' series fields, plus the buttons that open reports, XML files and other forms for the current
' record. Each lookup field follows one pattern: GotFocus and LostFocus call ComFocus and
' SemFocus, KeyPress passes keys through Numeros or NumerosD, and Validating queries the open
' CnBanco connection through a client-side ADODB recordset. Results go to a label, and errors
' appear on frm_Principal.ErrorProvider. Buttons that act on a saved record first require lbl_Cod
' to be numeric. Handlers that open another form assign the shared frm_Nome or frm_Chamou just
' before the call.
Imports System.ComponentModel
Imports ADODB
Imports nMivorio.Negocios
Imports dalroLor.ConexaoBd
Imports dalroLor.Variaveis
Imports dalroLor.Validacoes
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports TabOrder
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports Mivorio.Empresarial.Entities.Entidades

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one company row for Codigo_Empresa into the shared settings Cod_Tipo_Empresa,
    ''' UsaControleLotes and TipoEmpresa; the first and third both come from NR_TIPO_EMPRESA, as
    ''' Long and Integer.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try

            ' The status text is set and DoEvents is called so the message repaints before the
            ' query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Windows.Forms.Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Sql As String
            With Tabela

                .ActiveConnection = CnBanco
                ' 3 is adUseClient; with a client cursor ADO fetches the rows up front, so
                ' RecordCount is exact.
                .CursorLocation = 3 'CursorLocationEnum.adUseClient

                Sql = "SELECT CD_MODELO, " &
                "X_USA_CONTROLE_LOTES, " &
                "NR_TIPO_EMPRESA " &
                "FROM DBO.TBL_EMPRESAS " &
                "WHERE CD_EMPRESA = " & Codigo_Empresa

                ' The recordset is opened by the shared Abrir_RecordSet helper, which receives the
                ' current method name and form name along with the SQL.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)
                Sql = String.Empty

                ' Fields are read from the first row; if no company matches, or a column is NULL
                ' and cannot be converted, the read throws, the Finally still closes the recordset
                ' and the outer Catch reports the error.
                Try
                    Cod_Tipo_Empresa = CLng(.Fields("NR_TIPO_EMPRESA").Value)
                    UsaControleLotes = CBool(.Fields("X_USA_CONTROLE_LOTES").Value)
                    TipoEmpresa = CInt(.Fields("NR_TIPO_EMPRESA").Value)
                Finally
                    ' State 0 is adStateClosed, so Close runs only on an open recordset and cannot
                    ' raise a second error inside the Finally.
                    If .State <> 0 Then .Close()
                End Try

            End With
            Tabela = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Entering the box passes ComFocus the hint text for the vehicle code; LostFocus calls
    ''' SemFocus with the same form and control.
    ''' </summary>
    Private Sub txt_Veiculo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus

        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)

    End Sub

    Private Sub txt_Veiculo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Veiculo.LostFocus

        Call SemFocus(Me, txt_Veiculo, 1)

    End Sub

    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress

        ' The typed key code goes through Numeros and the key is replaced with whatever code it
        ' returns, so that routine decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Veiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown

        Try

            ' Cd_Campo_Pesq is the shared search key; pressing it runs the same vehicle search as
            ' the button, including its transporter check.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Veiculo_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating

        Try

            ' When the text equals txt_DescCampo, validation stops at once, leaving the label and
            ' error icon unchanged.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub

            ' Vehicles are looked up per transporter, so a non-numeric transporter code clears the
            ' vehicle and its label; e.Cancel stays False, so focus can still leave.
            If Not IsNumeric(txt_Transportador.Text) Then

                MsgBox("O Transportador deve ser Informado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Veiculo.Text = ""
                lbl_Veiculo.Text = ""
                Exit Sub

            End If

            ' A blank or non-numeric vehicle code is accepted here: the label and error icon are
            ' cleared without querying.
            If IsNumeric(txt_Veiculo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Windows.Forms.Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim Sql As String
                With Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'CursorLocationEnum.adUseClient

                    ' Only an active vehicle registered under the typed transporter matches; a
                    ' valid vehicle code under a different transporter returns no row.
                    Sql = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS " &
                    "WHERE CD_VEICULO = " & txt_Veiculo.Text & " " &
                    "AND (CD_TRANSPORTADOR = " & txt_Transportador.Text & ") " &
                    "AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)
                    Sql = String.Empty

                    ' A zero count shows the error icon and sets e.Cancel, which keeps focus in
                    ' the box until a valid code is typed or it is cleared.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' The description comes from the first row, and the error icon is then
                        ' cleared.
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With
                Tabela = Nothing

            Else

                lbl_Veiculo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same transporter guard as the Validating handler, since the vehicle search
    ''' depends on a transporter being chosen.
    ''' </summary>
    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click

        Try

            If Not IsNumeric(txt_Transportador.Text) Then

                MsgBox("O Transportador deve ser Informado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub

            End If

            ' frm_Nome is a shared variable and must be assigned before Centra_Pesquisa opens the
            ' vehicle search.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_QtdeVolumes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_QtdeVolumes.GotFocus

        Call ComFocus(Me, txt_QtdeVolumes, "Quantidade de Volumes.", 0)

    End Sub

    Private Sub txt_QtdeVolumes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_QtdeVolumes.KeyPress

        ' NumerosD receives the key code and the current text of the focused box, which during
        ' KeyPress is this box, and returns the replacement key code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_QtdeVolumes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_QtdeVolumes.LostFocus

        Call SemFocus(Me, txt_QtdeVolumes, 1)

    End Sub

    Private Sub txt_QtdeVolumes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_QtdeVolumes.Validating

        ' The volume and both weight boxes all reformat through Formata_Campos on validation and
        ' never set e.Cancel, so their content never blocks focus.
        Call Formata_Campos()

    End Sub

    Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus

        Call ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.", 0)

    End Sub

    Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus

        Call SemFocus(Me, txt_NrPeso_Liquido, 1)

    End Sub

    Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus

        Call ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)

    End Sub

    Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus

        Call SemFocus(Me, txt_NrPeso_Bruto, 1)

    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' Opens the prescription form for this invoice, making sure the record is saved first.
    ''' </summary>
    Private Sub btn_Receituario_Click(sender As Object, e As EventArgs) Handles btn_Receituario.Click

        Try

            ' When VerificarExistenciaReceitasCrea returns False for the current branch, nothing
            ' is saved and no form opens.
            If Not VerificarExistenciaReceitasCrea(CInt(Codigo_Filial)) Then

                Exit Sub

            End If


            ' A non-numeric lbl_Cod means the record has no code yet, so Gravar(0) runs; if
            ' lbl_Cod is still not numeric afterwards the save did not produce a code and the form
            ' is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True _
                AndAlso Not btn_Editar.Enabled Then

                ' A saved record with X_ALTERAR permission and btn_Editar disabled asks before
                ' saving; answering No still opens the prescription form with the stored data.
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Call Gravar(0)

                End If

            End If

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_Receituarios, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Importing documents needs a saved record; frm_Chamou tells the shared state which form
    ''' opened the import window.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click

        If Not IsNumeric(lbl_Cod.Text) Then

            Exit Sub

        End If

        frm_Chamou = Me.Name

        Call Procedures.Centra_Detalhamento(frm_Importar_Arquivos, 0)

    End Sub

    Private Sub txt_DtSaida_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.GotFocus

        Call ComFocus(Me, txt_DtSaida, "Data de Saída.", 0)

    End Sub

    Private Sub txt_DtSaida_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.LostFocus

        Call SemFocus(Me, txt_DtSaida, 1)

    End Sub

    Private Sub txt_DtSaida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtSaida.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A blank exit date is accepted with no checks.
    ''' </summary>
    Private Sub txt_DtSaida_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtSaida.Validating


        Try

            If Trim(txt_DtSaida.Text) <> "" Then

                ' A failed Format_Data sets e.Cancel, but the order check below still runs on
                ' whatever text the box then holds.
                If Not Format_Data(txt_DtSaida, txt_DtSaida.Text) Then

                    e.Cancel = True

                Else

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                ' Unless X_Digitacao_Retroativa is set, an exit date before the emission date is
                ' rejected; for example, emission 10/05 and exit 09/05 raise the error and cancel.
                ' A non-date emission box makes CDate throw, and the Catch reports it.
                If Not X_Digitacao_Retroativa _
                    AndAlso IsDate(txt_DtSaida.Text) _
                    AndAlso CDate(txt_DtSaida.Text) < CDate(txt_DtEmissao.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida, "A Data de Saída não pode ser Inferior a Data de Emissão.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                End If

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Hora_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.GotFocus

        Call ComFocus(Me, txt_Hora_Saida, "Hora de Saida.", 0)

    End Sub

    Private Sub txt_Hora_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.LostFocus

        Call SemFocus(Me, txt_Hora_Saida, 1)

    End Sub

    Private Sub txt_Hora_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Hora_Saida.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A blank time is accepted; a time Format_Hora rejects cancels the move, and no error icon is
    ''' set or cleared here.
    ''' </summary>
    Private Sub txt_Hora_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Saida.Validating

        Try

            If Trim(txt_Hora_Saida.Text) <> "" Then

                If Not Format_Hora(txt_Hora_Saida, txt_Hora_Saida.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_VisualizarDanfe_Click(sender As Object, e As EventArgs) Handles btn_VisualizarDanfe.Click

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' X_Serie_NFSE picks the report: the RPS report for that series, otherwise the DANFE
            ' with both flags False.
            If X_Serie_NFSE Then

                Call Relatorio_RPS()

            Else

                Call Relatorio_Danfe(False, False)

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_VisualizarNF_Click(sender As Object, e As EventArgs) Handles btn_VisualizarNF.Click

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Requires a saved record and then prints the invoice report with argument 0.
            Call Relatorio(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Both frm_Chamou and frm_Nome are set to this form's name before the cost breakdown detail
    ''' form opens for the saved record.
    ''' </summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click

        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Chamou = Me.Name

        frm_Nome = Me.Name

        Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)

    End Sub

    Private Sub txt_Tipo_NFe_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.GotFocus

        Call ComFocus(Me, txt_Tipo_NFe, "Código do Tipo de NF-e.", 1)

    End Sub

    Private Sub txt_Tipo_NFe_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.LostFocus

        Call SemFocus(Me, txt_Tipo_NFe, 1)

    End Sub

    Private Sub txt_Tipo_NFe_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_NFe.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Tipo_NFe_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_NFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_NFe.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Tipo_NFe_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_NFe.Validating

        Try

            ' A blank or non-numeric type shows the required-field error and clears the box and
            ' label; e.Cancel is never set in this handler, so focus can leave with the icon
            ' shown.
            If Not IsNumeric(txt_Tipo_NFe.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                txt_Tipo_NFe.Text = ""
                lbl_Tipo_NFe.Text = ""
                Exit Sub

            End If

            If IsNumeric(txt_Tipo_NFe.Text) Then

                ' The comparison is on text, so only the exact strings 1 to 7 pass; "01" is
                ' numeric yet falls to Case Else and is rejected.
                Select Case txt_Tipo_NFe.Text

                    Case CStr(1), CStr(2), CStr(3), CStr(4), CStr(5), CStr(6), CStr(7)

                    Case Else

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e INVÁLIDA!.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        txt_Tipo_NFe.Text = ""
                        lbl_Tipo_NFe.Text = ""
                        Exit Sub

                End Select

            End If

            ' The txt_DescCampo check comes after the range check, so it is reached only by a
            ' valid code.
            If txt_Tipo_NFe.Text = txt_DescCampo Then Exit Sub

            ' The label shows the description Get_Tipo_NFe returns for the code, and the error
            ' icon is then cleared.
            lbl_Tipo_NFe.Text = Get_Tipo_NFe(CLng(txt_Tipo_NFe.Text))

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tipo_NFe_Click(sender As Object, e As EventArgs) Handles btn_Tipo_NFe.Click

        Try

            ' The search key on the type box lands here, so the lookup is this fixed message
            ' listing instead of a search form.
            MsgBox("1 - NORMAL" & vbCrLf & vbCrLf &
                   "3 - CONTINGÊNCIA - SCAN" & vbCrLf & vbCrLf &
                   "5 - CONTINGÊNCIA - FS DA" & vbCrLf & vbCrLf &
                   "6 - CONTINGÊNCIA - SVC-AN" & vbCrLf & vbCrLf &
                   "7 - CONTINGÊNCIA - SVC-RS", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_NFe_VisualizarXML_Click(sender As Object, e As EventArgs) Handles btn_NFe_VisualizarXML.Click

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim Cb_Arquivo As New nfe

            ' Model "62" opens the XML with argument 8; every other model uses 1.
            If lbl_Cod_Modelo.Text = "62" Then

                Cb_Arquivo.Abrir_XML(CLng(lbl_Cod.Text), ed_NFE.Text, 8, True, True)

            Else

                ' ed_Status.Text is compared with the number 4 through implicit conversion, so
                ' non-numeric status text throws and the Catch reports it. Status 4 also opens the
                ' cancellation XML after the invoice XML.
                If ed_Status.Text <> 4 Then

                    Cb_Arquivo.Abrir_XML(CLng(lbl_Cod.Text), ed_NFE.Text, 1, True, True)

                Else

                    Cb_Arquivo.Abrir_XML(CLng(lbl_Cod.Text), ed_NFE.Text, 1, True, True)
                    Cb_Arquivo.Abrir_XML_Cancelamento(CLng(lbl_Cod.Text), ed_NFE.Text, 1, True)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other record buttons, this one does not require a saved code; Localizar runs
    ''' right after Centra_Detalhamento returns, to reload the form.
    ''' </summary>
    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click

        frm_Chamou = Me.Name

        Call Procedures.Centra_Detalhamento(frm_Importar_Lancamentos, 0)

        Call Localizar()

    End Sub

    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus

        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)

    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus

        Call SemFocus(Me, txt_Frete, 1)

    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Frete_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating

        Try

            ' An empty freight code shows the required error and clears the label but does not
            ' cancel, so the user can still move on.
            If txt_Frete.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub

            End If

            ' A text equal to txt_DescCampo skips the lookup.
            If txt_Frete.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Windows.Forms.Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim Sql As String
                With Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)
                    Sql = String.Empty

                    ' With the client cursor the count is exact; no matching freight sets the
                    ' error and e.Cancel, keeping focus in the box.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With
                Tabela = Nothing

            Else

                ' A non-numeric code gets the same required message as an empty one, again without
                ' cancelling.
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Frete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Frete.Click

        Try

            ' Here frm_Nome gets the suffix "_Frete", so the value differs from the plain form
            ' name used by the other lookups in this file before frm_PesqPadrao opens.
            frm_Nome = Me.Name & "_Frete"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Entering the series box passes ComFocus its hint text; LostFocus calls SemFocus with the
    ''' same form and control.
    ''' </summary>
    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus

        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)

    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus

        Call SemFocus(Me, txt_SerieNF, 1)

    End Sub


End Class
