' Builds fiscal output entries for a company and branch over a date range.
' Gerar_Arquivo_Saidas_Cupom_Fiscal and Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z follow the
' same sequence: ask for confirmation, mark invalid fields, query VW_NFE_SAIDA over cnBanco, then
' hand each returned key to a Mivorio_Tributario instance while updating a progress bar. Both
' routines drive that loop through the counters Nr_Registro and Nr_Registro_Atual, which are not
' declared in them. The txt_Entidade handlers check a typed customer code against ENTIDADES, or
' open the entity search when the text is not a number.
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal()
        Try
            Dim Ds_Arquivo As String
            Dim Mensagem As String
            Dim Rst_Mivorio As ADODB.Recordset
            Dim Ob_Mivorio_Tributario As Mivorio_Tributario

            ' Answering No leaves before any field is checked or any query is run.
            If MsgBox(Tem_Certeza, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' None of these checks exits on its own. Each one only marks its field, so every
            ' invalid field is flagged in a single pass before the combined check below.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Obrigatório preenchimento do Campo Dt. Inicial!")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Inválida!")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Obrigatório preenchimento do Campo Empresa!")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Obrigatório preenchimento do Campo Filial!")
            End If

            ' A customer is required when the box is enabled or when grouping by customer (index
            ' 1), because that mode passes txt_Entidade.Text to LctoFisSai_CupomFiscal.
            If (txt_Entidade.Enabled) Or cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 1 Then
                If Not IsNumeric(txt_Entidade.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Obrigatório preenchimento do Campo Cliente!")
                End If
            End If

            ' If any field was marked above, focus moves to the first error and nothing is
            ' queried.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Dim Resposta As MsgBoxResult = MsgBox("É necessário verificar os campos obrigatórios!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Ds_Arquivo holds only the FROM/WHERE tail here. The SELECT column is prepended
            ' below, according to the grouping choice.
            Ds_Arquivo = " from VW_NFE_SAIDA WHERE CD_FILIAL=" & txt_Filial.Text & " AND CD_EMPRESA=" & txt_Empresa.Text & ""
            ' Dates are written as yyyy/MM/dd, so the literal does not depend on the culture CDate
            ' parsed with. BETWEEN includes both ends. Both dates are checked above.
            Ds_Arquivo = Ds_Arquivo & " AND DT_EMISSAO_NF BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy\/MM\/dd") & "' AND '" & Format(CDate(txt_DtFinal.Text), "yyyy\/MM\/dd") & "'"

            ' The document-number range is applied only when the final number is numeric. If it is
            ' empty, every document in the date range is included.
            If IsNumeric(txt_NrDocumento_Final.Text) Then
                Ds_Arquivo = Ds_Arquivo & " AND NR_DOCUMENTO_ESTOQUE BETWEEN '" & Replace(txt_NrDocumento_Inicial.Text, "'", "''") & "' AND '" & txt_NrDocumento_Final.Text & "'"

            End If

            Rst_Mivorio = New ADODB.Recordset

            With Rst_Mivorio
                .ActiveConnection = cnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' progress bar and percentage depend on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Index 0 returns distinct stock document numbers with model '2D' and series 999.
                ' Any other index returns distinct customer codes with model '2D' and series below
                ' 900. Both are sorted descending.
                If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                    Mensagem = "SELECT DISTINCT(NR_DOCUMENTO_ESTOQUE) " & Ds_Arquivo & " AND MODELO_DOCTO_FISCAL='2D' AND SERIE=999 ORDER BY 1 DESC"
                Else
                    Mensagem = "SELECT DISTINCT(CD_ENTIDADE) " & Ds_Arquivo & " AND MODELO_DOCTO_FISCAL='2D' AND SERIE<900 ORDER BY 1 DESC"
                End If

                ' The values 2 and 1 are the ADO dynamic cursor type and read-only lock. With a
                ' client cursor, ADO delivers a static snapshot.
                .Open(Mensagem, , 2, 1)
                Mensagem = ""


                If .RecordCount > 0 Then
                    ' The counter starts at 1 so that the first row already shows progress. With 8
                    ' rows, the first shows 12.50% and the last 100.00%.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Ob_Mivorio_Tributario = New Mivorio_Tributario

                    .MoveFirst()

                    Try
                        Do While Not .EOF

                            ' The title shows the share of rows reached so far. For example, row 3
                            ' of 8 gives 3/8*100 = 37.50%.
                            Me.Text = Variaveis.Tela_Cliente & " - (" & (Format(Nr_Registro_Atual / Nr_Registro * 100, "0.00")) & "%)"

                            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                                txt_Processados.Text = "REGISTRO: " & CStr(Nr_Registro_Atual) & "/" & CStr(Nr_Registro) & " - " & .Fields("NR_DOCUMENTO_ESTOQUE").Value
                            Else
                                txt_Processados.Text = "REGISTRO: " & CStr(Nr_Registro_Atual) & "/" & CStr(Nr_Registro) & " - " & .Fields("CD_ENTIDADE").Value
                            End If

                            ' Yielding here lets the title and counter repaint before the
                            ' processing call for this row, which may take a while. It also means
                            ' user input is handled during the loop.
                            Application.DoEvents()

                            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                                ' By document, the routine passes the document number with both
                                ' flags False and an empty text. By customer, it passes the
                                ' customer code with the third flag True and the typed customer.
                                ' CInt throws if the value does not fit in an Integer, and the
                                ' catch below handles that.
                                Ob_Mivorio_Tributario.LctoFisSai_CupomFiscal(CInt(.Fields("NR_DOCUMENTO_ESTOQUE").Value), False, False, "")
                            Else
                                Ob_Mivorio_Tributario.LctoFisSai_CupomFiscal(CInt(.Fields("CD_ENTIDADE").Value), False, True, txt_Entidade.Text)
                            End If

                            ProgressBar.Value += 1

                            Nr_Registro_Atual = Nr_Registro_Atual + 1

                            Application.DoEvents()

                            .MoveNext()
                        Loop
                    Catch
                        .Close()
                        Throw
                    End Try


                    ' The success message appears only after every row has been processed.
                    Dim SenalMsg As MsgBoxResult = MsgBox(Integracao_OK, MsgBoxStyle.Information, My.Application.Info.Title)

                Else
                    MsgBox(Nenhum_reg_encontrado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                ' This closes the recordset on both the found and the empty path.
                .Close()

            End With

            Rst_Mivorio = Nothing

        Catch Excecao As Exception
            ' The message names this routine by reflection, so a log entry can be traced to it.
            Call Trata_Erros(Excecao.Message & " Função: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()
        Try
            Dim Ds_Arquivo As String
            Dim Mensagem As String
            Dim Rst_Mivorio As ADODB.Recordset
            Dim Ob_Mivorio_Tributario As Mivorio_Tributario

            If MsgBox(Tem_Certeza, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The fields are checked the same way as for coupon outputs. No customer field is
            ' checked here, because this routine never uses txt_Entidade.
            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Obrigatório preenchimento do Campo Dt. Inicial!")
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Inválida!")
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Obrigatório preenchimento do Campo Empresa!")
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Obrigatório preenchimento do Campo Filial!")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("É necessário verificar os campos obrigatórios!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Unlike the coupon routine, the full statement, SELECT included, is built in
            ' Ds_Arquivo. There is no document-number range.
            Ds_Arquivo = "SELECT DISTINCT(NR_DOCUMENTO_ESTOQUE)"
            Ds_Arquivo = Ds_Arquivo & " from VW_NFE_SAIDA WHERE CD_FILIAL=" & txt_Filial.Text & " AND CD_EMPRESA=" & txt_Empresa.Text & ""
            Ds_Arquivo = Ds_Arquivo & " AND DT_EMISSAO_NF BETWEEN '" & Format(CDate(txt_DtInicial.Text), "yyyy\/MM\/dd") & "' AND '" & Format(CDate(txt_DtFinal.Text), "yyyy\/MM\/dd") & "'"

            Rst_Mivorio = New ADODB.Recordset

            With Rst_Mivorio
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Only model '2B' rows are selected, with no series filter and no ORDER BY. Rows
                ' are processed in whatever order the view returns.
                Mensagem = Ds_Arquivo & " AND MODELO_DOCTO_FISCAL='2B'"

                .Open(Mensagem, , 2, 1)
                Mensagem = ""


                If .RecordCount > 0 Then
                    ' These counters are the same ones used by the coupon routine, so they are
                    ' reset here before the loop.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount
                    Application.DoEvents()

                    Ob_Mivorio_Tributario = New Mivorio_Tributario

                    .MoveFirst()

                    Try
                        Do While Not .EOF

                            Me.Text = Variaveis.Tela_Cliente & " - (" & (Format(Nr_Registro_Atual / Nr_Registro * 100, "0.00")) & "%)"
                            txt_Processados.Text = "REGISTRO: " & CStr(Nr_Registro_Atual) & "/" & CStr(Nr_Registro) & " - " & .Fields("NR_DOCUMENTO_ESTOQUE").Value
                            Application.DoEvents()

                            ' Each distinct document number is processed once, with the flag
                            ' False. A number that does not fit in an Integer throws into the
                            ' catch below.
                            Ob_Mivorio_Tributario.LctoFisSai_Reducao_Z(CInt(.Fields("NR_DOCUMENTO_ESTOQUE").Value), False)


                            ProgressBar.Value += 1

                            Nr_Registro_Atual = Nr_Registro_Atual + 1

                            Application.DoEvents()

                            .MoveNext()
                        Loop
                    Catch
                        .Close()
                        Throw
                    End Try

                    MsgBox(Integracao_OK, MsgBoxStyle.Information, My.Application.Info.Title)

                Else
                    Dim Resposta As MsgBoxResult = MsgBox(Nenhum_reg_encontrado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                .Close()

            End With

            Rst_Mivorio = Nothing

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " Função: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' ComFocus here and SemFocus on LostFocus form a pair for the same box and index.
        Call ComFocus(Me, txt_Entidade, ttProvider, 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each keystroke is replaced by whatever Letras returns, so a typed character can be
        ' altered or swapped before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same entity search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " Função: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            Dim Rst_Entidade As ADODB.Recordset
            Dim Ds_Sql As String

            ' When the text equals txt_DescCampo, validation stops with no lookup and no error
            ' mark.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub


            ' A numeric code is looked up by its name. If no row is found, the field is flagged
            ' and e.Cancel keeps focus in the box until the code is corrected or cleared.
            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = Voce_esta_no + Tela_Entidades
                Application.DoEvents()

                Rst_Entidade = New ADODB.Recordset

                With Rst_Entidade
                    .ActiveConnection = cnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Ds_Sql = "SELECT NM_RAZAO_SOCIAL FROM ENTIDADES WHERE CD_ENTIDADE=" & txt_Entidade.Text & " AND CD_ENTIDADE=" & txt_Entidade.Text & " ORDER BY 1"

                    .Open(Ds_Sql, , 2, 1)
                    Ds_Sql = ""

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Não existe nenhuma entidade com este Código!")

                        e.Cancel = True

                    Else
                        lbl_Entidade.Text = .Fields("NM_RAZAO_SOCIAL").Value
                        ' An empty message clears any earlier error mark on the box once the code
                        ' is found.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                    End If

                    .Close()
                End With

                Rst_Entidade = Nothing

            Else

                If txt_Entidade.Text <> "" Then

                    ' The first 19 characters of this form's name plus "_Entidade" gives
                    ' "frm_Integracao_Mivo_Entidade". This differs from btn_Entidade_Click, which
                    ' uses the full form name.
                    frm_Nome = Mid(Me.Name, 1, 19) & "_Entidade"

                    Call Centra_Pesquisa(frm_PesqEntidades, Pesquisa_Entidade)

                    ' If the text is still not numeric after the search, the box and label are
                    ' cleared, so text that is not a code is never kept.
                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                    End If
                Else
                    ' A blank box is accepted. The label and any error mark are cleared, and
                    ' nothing is looked up.
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                End If

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " Função: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' Before the search opens, frm_Nome is set to this form's full name.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, Pesquisa_Entidade)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & " Função: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
