' Event handlers for the production-record correction form. Branch validation looks the typed code
' up, for the chosen company, in SEL_EMPRESAS_FILIAIS and fills lab_Filial from the result. Other
' handlers open search forms for branch, change history and product. Before each Centra_Pesquisa
' call, frm_Nome is set to this form's name, so that shared variable must be assigned first.
' Exceptions are caught and reported through Trata_Erros together with the method name.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Excecoes
Imports Mivorio.Empresarial.Repositorio
Imports System.Windows.Forms

Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form

#Region " Eventos do Formulário "
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            ' An empty field is accepted: the label and error icon are cleared and no query runs.
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lab_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim rs As ADODB.Recordset = New ADODB.Recordset
                Dim Sql_Aux As String
                With rs
                    .ActiveConnection = CnBanco
                    ' A value of 3 selects a client-side cursor, which gives a real RecordCount
                    ' for the zero-row check below.
                    .CursorLocation = 3
                    If .State = 1 Then .Close()
                End With

                ' CDec followed by invariant formatting makes "12" become "12" with a dot decimal
                ' separator whatever the locale. If txt_Empresa is not numeric, CDec throws and
                ' the Catch reports it.
                Sql_Aux = "SELECT CD_FILIAL, DS_FILIAL FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & CDec(txt_Empresa.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                Sql_Aux = Sql_Aux & " AND " & "CD_FILIAL = " & CDec(txt_Filial.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql_Aux)

                Sql_Aux = String.Empty
                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the event keeps focus in the field until a code that exists is
                    ' entered.
                    e.Cancel = True
                Else
                    lab_Filial.Text = rs.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                With rs
                    .Close()
                End With
                rs = Nothing

            Else

                ' Non-numeric text opens the branch search instead of querying.
                If txt_Filial.Text <> "" Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")

                    ' If the text is still not numeric when the search returns, no branch was
                    ' chosen, so the field, label and icon are cleared.
                    If Not IsNumeric(txt_Filial.Text) Then
                        txt_Filial.Text = ""
                        lab_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lab_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            ' The message includes the handler name so the report shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history opens only for a saved correction. AndAlso checks IsNumeric first, so the
        ' CD_CORRECAO filter is built only from numeric text.
        If ((IsNumeric(txt_Codigo.Text)) AndAlso (Busca_Count("TBL_CORRECAO_APONTAMENTOS_PRODUCAO", ("CD_CORRECAO = " & txt_Codigo.Text)) > 0)) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

    Private Sub txt_Produto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq reuses the product button's click handler,
            ' passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
